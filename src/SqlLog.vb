Imports System.Data.SqlClient
Imports System.Text
Imports Library

Namespace SqlLog
''' <summary>
''' Logs each command before it runs. Only when App.DebugMode is True: the command's text and each
''' parameter's name and value are appended as one entry to SqlLog.txt beside the program.
''' </summary>
Public Class MDBLog

    Public Shared Sub ParserSqlCommand(ByVal aSqlCmd As SqlCommand)
        Dim lsEntry As New StringBuilder
        Dim loParam As SqlParameter

        If Not App.DebugMode OrElse aSqlCmd Is Nothing Then
            Return
        End If

        lsEntry.Append(Now.ToString("yyyy-MM-dd HH:mm:ss")).Append(" ").Append(aSqlCmd.CommandText)
        For Each loParam In aSqlCmd.Parameters
            lsEntry.Append(vbCrLf).Append(vbTab).Append(loParam.ParameterName).Append(" = ")
            If loParam.Value Is Nothing OrElse loParam.Value Is DBNull.Value Then
                lsEntry.Append("NULL")
            Else
                lsEntry.Append(loParam.Value.ToString())
            End If
        Next

        LogEx.AppendInfoFile(Application.StartupPath & "\SqlLog.txt", lsEntry.ToString())
    End Sub

End Class
End Namespace
