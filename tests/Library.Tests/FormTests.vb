Imports System.Drawing
Imports System.Threading

Public Class FormTests

    Public Sub New()
        Dialogs.Reset()
    End Sub

    <Fact>
    Public Sub StatusBarPanelsShowAndClearTheirTexts()
        ' ShowPanels makes the bar draw its panels instead of its single Text.
        Dim loBar As New StatusBar With {.ShowPanels = True}
        Dim loError As New StatusBarPanel(), loTip As New StatusBarPanel(), loStatus As New StatusBarPanel()
        loBar.Panels.AddRange({loError, loTip, loStatus})
        ' Image 12 alone is red, so the panel's icon shows which image it came from.
        Dim loImages As New ImageList()
        ' Indexes 0 through 12 give thirteen images, so index 12 exists.
        For liIndex = 0 To 12
            Dim loImage As New Bitmap(16, 16)
            Using loGraphics = Graphics.FromImage(loImage)
                loGraphics.Clear(If(liIndex = 12, Color.Red, Color.Blue))
            End Using
            loImages.Images.Add(loImage)
        Next
        App.ImageList = loImages
        App.ErrorMsgPanel = loError
        App.ToolTipPanel = loTip
        App.StatusPanel = loStatus
        Try
            App.SetErrorMsgPanel("Stock is short")
            App.SetToolTipPanel("Save the record")
            App.SetStatusPanel("Ready")
            Assert.Equal("Stock is short", loError.Text)
            ' The red centre pixel proves that SetErrorMsgPanel took image 12 from App.ImageList.
            Assert.Equal(Color.Red.ToArgb(), loError.Icon.ToBitmap().GetPixel(8, 8).ToArgb())
            Assert.Equal("Save the record", loTip.Text)
            Assert.Equal("Ready", loStatus.Text)

            ' Empty text, or Nothing, clears each panel. Clearing the error text also removes its
            ' icon.
            App.SetErrorMsgPanel("")
            App.SetToolTipPanel(Nothing)
            App.SetStatusPanel("")
            Assert.Null(loError.Icon)
            Assert.Equal("", loError.Text)
            Assert.Equal("", loTip.Text)
            Assert.Equal("", loStatus.Text)
        Finally
            ' These App properties are shared, so they are reset to keep later tests from writing
            ' into these panels.
            App.ErrorMsgPanel = Nothing
            App.ToolTipPanel = Nothing
            App.StatusPanel = Nothing
            App.ImageList = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub ChronometerCountsUntilStoppedAndReportsIt()
        Dim loChronometer As New Chronometer()
        Dim loWatch = Diagnostics.Stopwatch.StartNew()
        ' StartCount and StopCount are Shared, so every Chronometer instance sees the same count.
        Chronometer.StartCount()
        ' Another instance shares the running count and leaves it counting.
        Dim loSecond As New Chronometer()
        Thread.Sleep(500)
        ' A second start is refused while counting.
        Chronometer.StartCount()
        Dim ldSeconds = Chronometer.StopCount()
        ' It counted, in seconds: never more than the time that really passed.
        Assert.True(ldSeconds > 0)
        ' The stopwatch started before StartCount, so its time bounds the reading from above.
        Assert.True(ldSeconds <= CDec(loWatch.Elapsed.TotalSeconds))

        ' Benchmark reports the last count in a message box. The first box recorded is the warning
        ' from the second StartCount.
        Chronometer.Benchmark("Load")
        Dim laSeen = Dialogs.All()
        Assert.Equal(2, laSeen.Count)
        Assert.Equal("The chronometer has been started. Use Restart method.", laSeen(0).Text)
        Assert.Matches("^[\d.,]+ second\(s\) used in Load\.$", laSeen(1).Text)
    End Sub

    <Fact>
    Public Sub BenchmarkFormOpens()
        Using loForm As New Benchmark()
            loForm.Show()
            Application.DoEvents()
            Assert.True(loForm.Visible)
            ' Loading the form must fill ListBox1 with eight entries.
            Assert.Equal(8, CType(loForm.Controls("ListBox1"), ListBox).Items.Count)
            loForm.Close()
        End Using
    End Sub

End Class
