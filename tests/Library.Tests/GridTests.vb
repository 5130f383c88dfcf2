Imports System.Drawing
Imports Janus.Windows.GridEX

Public Class GridTests

    ''' <summary>
    ''' These codes are read from SystemPar, so the tests follow the database rather than fixed
    ''' values.
    ''' </summary>
    Private ReadOnly msFailIQC As String
    Private ReadOnly msReturnStock As String
    ''' <summary>
    ''' This single column is shared by every row LoadRow builds. Its code cell is what
    ''' FormattingRow4InventoryType reads.
    ''' </summary>
    Private ReadOnly moCodeColumn As New GridEXColumn("IVLM_InventTypeCode", GetType(String))

    Public Sub New()
        Dialogs.Reset()
        TestServer.EnsureStarted()
        Assert.True(App.GetConnection())
        ' Loads the system parameters into the cache before any row is formatted.
        SystemPar.Load()
        msFailIQC = CStr(TestServer.Query("SELECT SYSP_Value FROM SystemPar WHERE SYSP_Code = 'FAILIQC'").Rows(0)(0))
        msReturnStock = CStr(TestServer.Query("SELECT SYSP_Value FROM SystemPar WHERE SYSP_Code = 'RTNSTOCK'").Rows(0)(0))
    End Sub

    ''' <summary>Raises RowLoad for a row of the given type and code in one table of the grid.</summary>
    Private Function LoadRow(ByVal aoGrid As GridEX, ByVal aiTable As Integer, ByVal asCode As String, Optional ByVal aType As RowType = RowType.Record) As GridEXRow
        ' A fresh RowStyle starts with BackColor Empty, so OtherRowsKeepTheirStyle can detect any
        ' change.
        Dim loRow As New GridEXRow(aoGrid, aoGrid.Tables(aiTable), aType) With {.RowStyle = New GridEXFormatStyle()}
        loRow.Cells.Add(New GridEXCell(moCodeColumn, asCode))
        ' The handler is called directly with hand-built event arguments instead of through data
        ' binding.
        App.FormattingRow4InventoryType(aoGrid, New RowLoadEventArgs(loRow))
        Return loRow
    End Function

    Private Shared Function Grid(ByVal aiTables As Integer) As GridEX
        Dim loGrid As New GridEX()
        For liIndex = 1 To aiTables
            loGrid.Tables.Add(New GridEXTable())
        Next
        Return loGrid
    End Function

    ''' <summary>
    ''' A coloured row also needs a white gradient in WindowsXP mode, with alpha taken from the back
    ''' colour.
    ''' </summary>
    Private Shared Sub AssertColours(ByVal aBack As Color, ByVal aoRow As GridEXRow)
        Assert.Equal(aBack, aoRow.RowStyle.BackColor)
        Assert.Equal(Color.White, aoRow.RowStyle.BackColorGradient)
        Assert.Equal(AlphaMode.UseBackColor, aoRow.RowStyle.BackColorAlphaMode)
        Assert.Equal(BackgroundGradientMode.WindowsXP, aoRow.RowStyle.BackgroundGradientMode)
    End Sub

    <Fact>
    Public Sub InventoryTypesColourTheirRows()
        ' The rows coloured are those in table 0 of a one-table grid and table 1 of a three-table
        ' grid.
        AssertColours(Color.Pink, LoadRow(Grid(1), 0, msFailIQC))
        AssertColours(Color.PaleGreen, LoadRow(Grid(1), 0, msReturnStock))
        AssertColours(Color.Pink, LoadRow(Grid(3), 1, msFailIQC))
        AssertColours(Color.PaleGreen, LoadRow(Grid(3), 1, msReturnStock))
    End Sub

    <Fact>
    Public Sub OtherRowsKeepTheirStyle()
        ' Five rows stay unstyled: an unknown code, a group header, tables 0 and 2 of three, and
        ' table 1 of two. Colouring therefore depends on the row type, the table count and the
        ' table index together.
        Dim loRows = {
            LoadRow(Grid(1), 0, "RAW"),
            LoadRow(Grid(1), 0, msFailIQC, RowType.GroupHeader),
            LoadRow(Grid(3), 0, msFailIQC),
            LoadRow(Grid(3), 2, msReturnStock),
            LoadRow(Grid(2), 1, msFailIQC)}
        For Each loRow In loRows
            Assert.Equal(Color.Empty, loRow.RowStyle.BackColor)
        Next
    End Sub

    <Fact>
    Public Sub TextParsesToTheColumnType()
        ' ParseText converts by the column's DataType. Typed expectations such as 12.5D and
        ' CShort(-7) check the boxed result's type as well.
        Dim Parse = Function(asText As String, aType As Type) App.ParseText(asText, New GridEXColumn("C", aType))
        Assert.Equal(12.5D, Parse("12.5", GetType(Decimal)))
        Assert.Equal(True, Parse("TRUE", GetType(Boolean)))
        Assert.Equal(New Date(2026, 3, 4), Parse("2026-03-04", GetType(Date)))
        Assert.Equal(CShort(-7), Parse("-7", GetType(Short)))
        Assert.Equal(40000, Parse("40000", GetType(Integer)))
        Assert.Equal(0.25, Parse("0.25", GetType(Double)))
        Assert.Equal("12.5", Parse("12.5", GetType(String)))

        ' Text that does not parse gives Nothing for every non-string type tried, rather than a
        ' default value.
        For Each loType In {GetType(Decimal), GetType(Boolean), GetType(Date), GetType(Short), GetType(Integer), GetType(Double)}
            Assert.Null(Parse("abc", loType))
        Next
        ' Only literal forms such as "TRUE" count as Boolean; "yes" does not.
        Assert.Null(Parse("yes", GetType(Boolean)))
    End Sub

End Class
