''' <summary>
''' Checks that Datamanage.importToServer and DeleteToServer throw an Exception reading "Error: "
''' plus the provider's own message when the Jet OLE DB provider cannot open the workbook. The test
''' first opens a connection itself to learn that message.
''' </summary>
Public Class ImportTests

    <Fact>
    Public Sub WithoutTheJetProviderImportAndDeleteReportTheError()
        Dim lsBook = Path.Combine(Path.GetTempPath(), "none-" & Guid.NewGuid().ToString("N") & ".xls")
        ' What the OLE DB layer of this machine says when asked for the Jet provider.
        Dim lsProvider As String = Nothing
        Try
            Using loConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lsBook)
                loConnection.Open()
            End Using
        Catch ex As Exception
            lsProvider = ex.Message
        End Try
        ' Opening must really fail, so that the expected message is known.
        Assert.NotNull(lsProvider)

        Dim loImport As New Datamanage()
        Dim loError = Assert.Throws(Of Exception)(Sub() loImport.importToServer(lsBook, "127.0.0.1", "ERP", "erp", "erp-secret", "ImportedRows"))
        Assert.Equal("Error: " & lsProvider, loError.Message)
        loError = Assert.Throws(Of Exception)(Sub() loImport.DeleteToServer(lsBook, "127.0.0.1", "ERP", "erp", "erp-secret", "ImportedRows"))
        Assert.Equal("Error: " & lsProvider, loError.Message)
    End Sub

End Class
