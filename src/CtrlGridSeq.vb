Namespace Library
Public Class CtrlGridSeq
    '<Summary>
    '   CtrlLbl Table to store grid column sequence number
    '</Summary>
    Private Shared moDV As DataView
    ''' <summary>
    ''' Set by Load; each lookup checks it first and returns an empty result instead of searching a
    ''' view that is still Nothing.
    ''' </summary>
    Private Shared mbLoaded As Boolean


    '<Summary>
    '   Load Method
    '</Summary>
    Public Shared ReadOnly Property Loaded() As Boolean
        Get
            Return mbLoaded
        End Get
    End Property
    Public Shared Sub Load()
        ' Reads the grid sequence rows from XML rather than the database; each call replaces the
        ' shared view.
        moDV = XMLLoader.Load("CtrlGridSeq").Tables(0).DefaultView
        ' Find matches keys in sort order, so strFind must hold the SP name first and the user ID
        ' second.
        moDV.Sort = "GSEQ_SPName,GSEQ_UserID"
        mbLoaded = True
    End Sub

    '<Summary>
    '   GetTimeStamp Method
    '</Summary>
    Public Shared Function GetTimeStamp(ByVal pSPName As String, ByVal pEmplCode As String) As Byte()
        ' Upper bound 1 gives two elements, one per sort column.
        Dim strFind(1) As String
        Dim liIndex As Integer

        ' Nothing keys become "" so Find compares against empty strings.
        strFind(0) = IIf(pSPName Is Nothing, "", pSPName)
        strFind(1) = IIf(pEmplCode Is Nothing, "", pEmplCode)

        If mbLoaded Then
            ' Both keys must match; a row stored for the same SP name under another user ID is not
            ' returned.
            liIndex = moDV.Find(strFind)
            If liIndex > -1 Then
                ' The timestamp comes back as the stored byte array; Nothing means the pair was
                ' not found or Load has not run.
                Return CType(moDV(liIndex).Item("GSEQ_TimeStamp"), Byte())
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    '<Summary>
    '   GetString Method
    '</Summary>
    Public Shared Function GetString(ByVal pSPName As String, ByVal pEmplCode As String, ByVal pType As GridTemplateType) As String
        Dim strFind(1) As String
        Dim liIndex As Integer

        strFind(0) = IIf(pSPName Is Nothing, "", pSPName)
        strFind(1) = IIf(pEmplCode Is Nothing, "", pEmplCode)

        If mbLoaded Then
            liIndex = moDV.Find(strFind)
            If liIndex > -1 Then
                ' Sequence, Group and Sort read GSEQ_Text_1, _2 and _3; any other pType leaves the
                ' Select without a Return, so the function yields Nothing rather than an empty
                ' string.
                Select Case pType
                    Case GridTemplateType.Sequence
                        Return CType(moDV(liIndex).Item("GSEQ_Text_1"), String)
                    Case GridTemplateType.Group
                        Return CType(moDV(liIndex).Item("GSEQ_Text_2"), String)
                    Case GridTemplateType.Sort
                        Return CType(moDV(liIndex).Item("GSEQ_Text_3"), String)
                End Select
            Else
                ' A missing SP name and user pair gives an empty string, as does an unloaded
                ' table.
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    '<Summary>
    '   GetGrpString Method
    '</Summary>
    Public Shared Function GetGrpString(ByVal pSPName As String, ByVal pEmplCode As String) As String
        Dim strFind(1) As String
        Dim liIndex As Integer

        strFind(0) = IIf(pSPName Is Nothing, "", pSPName)
        strFind(1) = IIf(pEmplCode Is Nothing, "", pEmplCode)

        If mbLoaded Then
            liIndex = moDV.Find(strFind)
            If liIndex > -1 Then
                ' Same lookup as GetString with GridTemplateType.Group, returning GSEQ_Text_2 for
                ' the SP name and user pair.
                Return CType(moDV(liIndex).Item("GSEQ_Text_2"), String)
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

End Class
End Namespace
