' Looks up message text by code in the table XMLLoader reads from MsgText.xml, in the current
' login language, with up to two placeholder substitutions. Load must run first; until then
' GetText returns the code and GetRow returns Nothing.
Namespace Library
Public Class MsgText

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
    Shared Sub New()
    End Sub

    Public Shared Sub Load()

        moDV = XMLLoader.Load("MsgText").Tables(0).DefaultView
        ' DataView.Find searches the sort column, so lookups match on MSGT_Code only.
        moDV.Sort = "MSGT_Code"

        mbLoaded = True

    End Sub

    Public Shared Function GetText(ByVal asMsgTextCode As String, Optional ByVal asSubst1 As String = "", Optional ByVal asSubst2 As String = "") As String


        Dim loValues(0) As String
        Dim liIndex As Integer
        Dim loLangSeq As EnumLangSeq

        ' Language 0 falls back to English; the enum's numeric value then picks the column, e.g.
        ' value 2 reads MSGT_Desc_2.
        loLangSeq = CType(IIf(Login.LangSeqNum = 0, EnumLangSeq.ENG, Login.LangSeqNum), EnumLangSeq)
        loValues(0) = (IIf(asMsgTextCode Is Nothing, "", asMsgTextCode))

        If mbLoaded Then

            liIndex = moDV.Find(loValues)
            If liIndex > -1 Then

                Dim lsDesc As String
                lsDesc = CStr(moDV.Item(liIndex).Item("MSGT_Desc_" & loLangSeq))
                ' Every backquote becomes asSubst1 and every tilde becomes asSubst2; an empty
                ' substitute leaves its marker in the text.
                If Not asSubst1 = "" Then
                    lsDesc = Replace(lsDesc, "`", asSubst1)
                End If
                If Not asSubst2 = "" Then
                    lsDesc = Replace(lsDesc, "~", asSubst2)
                End If

                Return lsDesc

            End If
            ' An unknown code comes back unchanged instead of raising an error.
            Return asMsgTextCode

        Else

            Return asMsgTextCode

        End If


    End Function
    Public Shared Function GetRow(ByVal asCode As String) As DataRowView
        Dim loValues(0) As String
        Dim liIndex As Integer

        loValues(0) = (IIf(asCode Is Nothing, "", asCode))

        If mbLoaded Then
            liIndex = moDV.Find(loValues)

            If liIndex > -1 Then
                Return moDV.Item(liIndex)
            Else
                Return Nothing
            End If

        Else
            Return Nothing
        End If
    End Function
#End Region

End Class
End Namespace
