Imports iTextSharp.text
Imports iTextSharp.text.pdf

Public Class PdfTests

    ''' <summary>
    ''' Builds a two-page A4 PDF with iTextSharp. Close finishes the document so that PdfReader can
    ''' open the file afterwards.
    ''' </summary>
    Private Shared Function MakeTwoPagePdf(ByVal asPath As String) As String
        Dim loDoc As New Document(PageSize.A4)
        PdfWriter.GetInstance(loDoc, New FileStream(asPath, FileMode.Create))
        loDoc.Open()
        loDoc.Add(New Paragraph("page one"))
        loDoc.NewPage()
        loDoc.Add(New Paragraph("page two"))
        loDoc.Close()
        Return asPath
    End Function

    <Fact>
    Public Sub EveryPageCarriesTheMessage()
        ' GUID-based names keep the temporary files of separate runs from colliding.
        Dim lsSource = MakeTwoPagePdf(Path.Combine(Path.GetTempPath(), "src-" & Guid.NewGuid().ToString("N") & ".pdf"))
        Dim lsTarget = Path.Combine(Path.GetTempPath(), "out-" & Guid.NewGuid().ToString("N") & ".pdf")

        Assert.True(App.ffnAddMessageToPDF(lsSource, lsTarget, "COPY 42"))

        Dim loReader As New PdfReader(lsTarget)
        Assert.Equal(2, loReader.NumberOfPages)
        For liPage = 1 To 2
            ' PDF content streams write literal text inside parentheses, so "(COPY 42)" shows that
            ' the message was drawn on that page.
            Assert.Contains("(COPY 42)", Text.Encoding.ASCII.GetString(loReader.GetPageContent(liPage)))
        Next
        loReader.Close()
    End Sub

    <Fact>
    Public Sub MissingSourceReturnsFalseAndWritesNothing()
        Dim lsTarget = Path.Combine(Path.GetTempPath(), "out-" & Guid.NewGuid().ToString("N") & ".pdf")
        ' The optional fourth argument is passed too. A missing source makes the call return False
        ' instead of throwing, and no target file is created.
        Assert.False(App.ffnAddMessageToPDF("/nonexistent/none.pdf", lsTarget, "X", 150))
        Assert.False(File.Exists(lsTarget))
    End Sub

End Class
