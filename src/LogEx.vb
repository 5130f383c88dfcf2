' Appends text to a UTF-8 log file, creating the file on the first write; the shared lock makes
' callers within this process write one at a time.
Imports System.IO
Namespace Library
Public Class LogEx
    Protected Shared objLocker As New Object()
    Public Shared Sub AppendInfoFile(ByVal furl As String, ByVal info As String)
        Dim strm As StreamWriter = Nothing
        Try
            SyncLock objLocker
                ' Existing files get a newline before the new text, so entries are separated with
                ' no trailing newline; any exception is discarded.
                If File.Exists(furl) Then
                    strm = New StreamWriter(furl, True, System.Text.Encoding.GetEncoding("UTF-8"))
                    strm.Write(System.Environment.NewLine + info)
                Else
                    strm = New StreamWriter(furl, False, System.Text.Encoding.GetEncoding("UTF-8"))
                    strm.Write(info)
                End If
                strm.Flush()
            End SyncLock
        Catch ex As Exception
        Finally
            If strm IsNot Nothing Then
                strm.Close()
            End If
        End Try
    End Sub
End Class
End Namespace
