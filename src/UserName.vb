' Maps user codes to user names and employee names from a table fetched in the current login
' language. The table loads on the first lookup and stays until Unload. After Unload the next
' lookup fetches it again, so calling Unload after a language change gives names in the new
' language.
Namespace Library
Public Class UserName

#Region " Attributes "
    Private Shared moDV As DataView
    Private Shared mbLoaded As Boolean
#End Region

#Region " Property "
    Public Shared ReadOnly Property Loaded() As Boolean
        Get
            Return mbLoaded
        End Get
    End Property
#End Region

#Region " Methods "
    Public Shared Sub Load()

        ' Login.LangSeqNum is read at load time, so names stay in that language until Unload.
        moDV = App.GetDataSet(SP.UserNameGetAll(Login.LangSeqNum)).Tables(0).DefaultView
        moDV.Sort = "USRP_UserCode"

        mbLoaded = True
    End Sub

    Public Shared Sub Unload()

        moDV = Nothing
        mbLoaded = False

    End Sub


    Public Shared Function GetUserName(ByVal asUserCode As String) As String

        Dim loValues(0) As String
        Dim liIndex As Integer

        loValues(0) = (IIf(asUserCode Is Nothing, "", asUserCode))

        If mbLoaded Then

            liIndex = moDV.Find(loValues)
            If liIndex > -1 Then Return CStr(moDV.Item(liIndex).Item("USRP_UserName"))
            ' An unknown code returns the code itself here, but an empty string in
            ' GetEmployeeName.
            Return asUserCode

        Else

            ' When nothing is loaded yet, loads now and then searches as the loaded branch does.
            UserName.Load()
            liIndex = moDV.Find(loValues)
            If liIndex > -1 Then Return CStr(moDV.Item(liIndex).Item("USRP_UserName"))
            Return asUserCode

        End If

    End Function
    Public Shared Function GetEmployeeName(ByVal asUserCode As String) As String

        Dim loValues(0) As String
        Dim liIndex As Integer

        loValues(0) = (IIf(asUserCode Is Nothing, "", asUserCode))

        If mbLoaded Then

            liIndex = moDV.Find(loValues)
            If liIndex > -1 Then Return CStr(moDV.Item(liIndex).Item("EmployeeName"))
            Return ""

        Else

            UserName.Load()
            liIndex = moDV.Find(loValues)
            If liIndex > -1 Then Return CStr(moDV.Item(liIndex).Item("EmployeeName"))
            Return ""

        End If

    End Function

#End Region

End Class
End Namespace
