''' <summary>
''' Checks App's data and formatting helpers and a few small support types, with no server involved.
''' Each test builds its input in memory, whether DataTables, bound controls, criteria lists or an
''' error stack, then calls one helper and asserts its exact output. The expected values pin down
''' column naming and order, zero and null filling, rounding direction, byte order and
''' identity-based removal. A change to any helper that alters those rules fails here even when the
''' result still looks plausible.
''' </summary>
Public Class DataHelperTests

    <Fact>
    Public Sub CrossTableSumsPerKeyAndColumn()
        Dim ldtSource As New DataTable()
        ldtSource.Columns.Add("Item", GetType(String))
        ldtSource.Columns.Add("Month", GetType(String))
        ldtSource.Columns.Add("Qty", GetType(Decimal))
        ldtSource.Rows.Add("A", "Jan", 5D)
        ldtSource.Rows.Add("A", "Jan", 3D)
        ldtSource.Rows.Add("B", "Feb", 2D)

        ' Two A/Jan rows are summed to 8. Month columns are named with an underscore prefix in the
        ' order first seen, and missing pairs hold 0 instead of DBNull. Rows.Find works because
        ' the result is keyed on the first column.
        Dim ldtResult = App.GenerateCrossTable(ldtSource)

        Assert.Equal({"Item", "_Jan", "_Feb"}, ldtResult.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal(8D, ldtResult.Rows.Find("A")("_Jan"))
        Assert.Equal(0D, ldtResult.Rows.Find("A")("_Feb"))
        Assert.Equal(0D, ldtResult.Rows.Find("B")("_Jan"))
        Assert.Equal(2D, ldtResult.Rows.Find("B")("_Feb"))
        ' A source with no rows gives Nothing instead of an empty table.
        Assert.Null(App.GenerateCrossTable(ldtSource.Clone()))

        ' A value that is part of an earlier one still gets its own column.
        Dim ldtNumbers = ldtSource.Clone()
        ldtNumbers.Rows.Add("A", "10", 1D)
        ldtNumbers.Rows.Add("A", "1", 4D)
        ' "10" comes first, yet "1" still gets its own _1 column with 4.
        Assert.Equal(4D, App.GenerateCrossTable(ldtNumbers).Rows.Find("A")("_1"))
    End Sub

    <Fact>
    Public Sub SigTextListsPagesAndRefusesEmptyRanges()
        Dim loDV As DataView = Nothing
        ' Spaces are allowed and ranges include both ends, so "2, 5-7" lists pages 2, 5, 6 and 7
        ' in a Page column.
        Assert.True(App.ValidateSigText("2, 5-7", loDV))
        Assert.Equal({2, 5, 6, 7}, loDV.Cast(Of DataRowView).Select(Function(r) CInt(r("Page"))).ToArray())

        ' A range whose ends are equal is refused, and the out view is cleared to Nothing.
        Assert.False(App.ValidateSigText("5-5", loDV))
        Assert.Null(loDV)
        Assert.False(App.ValidateSigText("3,", loDV))
    End Sub

    <Fact>
    Public Sub RoundToGoesHalfAwayFromZero()
        ' The default is one decimal place. 1.25 goes up to 1.3 and -1.25 to -1.3, symmetrically
        ' away from zero.
        Assert.Equal(1.3, App.RoundTo(1.25))
        Assert.Equal(-1.3, App.RoundTo(-1.25))
        Assert.Equal(2.46, App.RoundTo(2.455, 2), 10)
    End Sub

    <Fact>
    Public Sub RowVersionReadsEightBytesBigEndian()
        ' Only the first eight bytes count, read high byte first: 1×256+2=258. The ninth byte is
        ' ignored, and fewer than eight bytes give 0.
        Assert.Equal(258L, App.ConvertRowVersionToInt64(New Byte() {0, 0, 0, 0, 0, 0, 1, 2, 9}))
        Assert.Equal(0L, App.ConvertRowVersionToInt64(New Byte() {1, 2, 3}))
    End Sub

    <Fact>
    Public Sub BindingConvertersShapeDatesAndBits()
        Dim ldtData As New DataTable()
        ldtData.Columns.Add("Day", GetType(Date))
        ldtData.Columns.Add("Flag", GetType(Integer))
        ldtData.Rows.Add(New Date(2026, 3, 4), 0)

        Dim loText As New TextBox With {.BindingContext = New BindingContext()}
        Dim loDay As New Binding("Text", ldtData, "Day")
        AddHandler loDay.Format, AddressOf App.ConvertDateToStringHandler
        loText.DataBindings.Add(loDay)
        Assert.Equal(New Date(2026, 3, 4).ToShortDateString(), loText.Text)

        ' A NULL bit shows unchecked; the inverted converter shows a 0 bit as checked.
        ldtData.Rows(0)("Flag") = DBNull.Value
        Dim loCheck As New CheckBox With {.BindingContext = New BindingContext()}
        Dim loFlag As New Binding("Checked", ldtData, "Flag")
        AddHandler loFlag.Format, AddressOf App.ConvertBitToBooleanHandler
        loCheck.DataBindings.Add(loFlag)
        ' A NULL bit formats as False instead of failing the binding.
        Assert.False(loCheck.Checked)

        ldtData.Rows(0)("Flag") = 0
        Dim loInverted As New CheckBox With {.BindingContext = New BindingContext()}
        Dim loFlag2 As New Binding("Checked", ldtData, "Flag")
        AddHandler loFlag2.Format, AddressOf App.ConvertBitToBooleanHandler2
        loInverted.DataBindings.Add(loFlag2)
        ' The second handler inverts the bit, so 0 shows as checked.
        Assert.True(loInverted.Checked)
    End Sub

    <Fact>
    Public Sub CriteriaKeepSlotZeroEmptyAndErrorStackRemovesOnlyTheSameError()
        Dim loFind As New FindCriteria()
        loFind.Add("CUST_Code", "C01")
        loFind.Add("CUST_Name", "Acme")
        ' Two additions give a length of 3 because slot 0 stays empty. Items sit at 1 through
        ' Count.
        Assert.Equal(3, loFind.Criteria.Length)
        Assert.Null(loFind.Criteria(0))
        Assert.Equal("CUST_Name", loFind.Criteria(loFind.Count).FieldName)
        Dim loFilter As New FilterCriteria()
        loFilter.Add("Qty", 5)
        Assert.Null(loFilter.Criteria(0))
        Assert.Equal(5, loFilter.Criteria(1).Value)

        Dim loStack As New ErrorStack()
        Dim loError As New ErrorStackBase("Required", 3, Nothing)
        loStack.Add(loError)
        ' An equal-looking error is another instance: it is not found.
        Assert.Throws(Of ArgumentException)(Sub() loStack.Remove(New ErrorStackBase("Required", 3, Nothing)))
        Assert.Same(loError, loStack(0))
        loStack.Remove(loError)
        Assert.Equal(0, loStack.Count)
    End Sub

    <Fact>
    Public Sub ReportFormatsNumbersAndTheSystemDate()
        Dim loReport As New Rpt_DateTime()
        ' The text is turned into a number and formatted with the given pattern. PrintDate is
        ' today as MM-dd-yyyy, and empty text cannot be converted and throws.
        Assert.Equal(Format(1234.5, "#,##0.00"), loReport.FormatNumber("1234.5", "#,##0.00"))
        Assert.Equal(Today.ToString("MM-dd-yyyy"), loReport.PrintDate)
        Assert.Throws(Of InvalidCastException)(Function() loReport.FormatNumber("", "0"))
    End Sub

End Class
