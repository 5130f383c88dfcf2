Imports System.Threading

''' <summary>
''' J14 and J15: SQL errors from a real builder (MatAlloLotAdd on this class's own item P-200: a
''' quantity of 0 or less breaks the table's CHECK rule, error 547, which has no MsgText row; the
''' same allocation twice breaks its key, error 2627, which has one), the error log, the SQL log.
''' </summary>
Public Class ErrorReportingTests

    Public Sub New()
        TestServer.SignIn()
        MsgText.Load()
        CompanyPar.Load()
        TestServer.Query("DELETE FROM MatAlloLot WHERE MAL_ItemNum = 'P-200'; DELETE FROM ErrorLog")
        Dialogs.Reset()
    End Sub

    Private Shared Function Thrown() As Exception
        Try
            Throw New InvalidOperationException("Pallet count is unknown.")
        Catch ex As Exception
            Return ex
        End Try
    End Function

    <Fact>
    Public Sub SqlErrorShowsTheErrorBoxOrTheMessageTextOfItsNumber()
        Assert.False(App.RunSQL(SP.MatAlloLotAdd("MA-X1", "P-200", "L200-1", "-5")))
        Dim loBox = Dialogs.All().Single().Fields
        Assert.Contains("CHECK constraint failed: MAL_AlloQty > 0", loBox("txtMessage"))
        Assert.Equal("System.Data.SqlClient.SqlException", loBox("txtExType"))
        Assert.EndsWith(".Net SqlClient Data Provider", loBox("txtExSource"))
        Assert.Contains("Library.App.RunSQL", loBox("txtTrace"))
        Assert.Equal("Continue", loBox("cmdClose"))

        ' 2627 has a MsgText row: its text shows instead, unless in debug mode.
        Assert.True(App.RunSQL(SP.MatAlloLotAdd("MA-X1", "P-200", "L200-1", "5")))
        Dialogs.Reset()
        Assert.False(App.RunSQL(SP.MatAlloLotAdd("MA-X1", "P-200", "L200-1", "5")))
        Assert.Equal("The record already exists.", Dialogs.All().Single().Text)
        App.DebugMode = True
        Try
            Assert.False(App.RunSQL(SP.MatAlloLotAdd("MA-X1", "P-200", "L200-1", "5")))
        Finally
            App.DebugMode = False
        End Try
        Assert.Contains("UNIQUE constraint failed", Dialogs.All().Last().Fields("txtMessage"))
        Assert.Equal("MA-X1=5", RunnerTests.Allocations())
    End Sub

    <Fact>
    Public Sub HandlersShowTheExceptionAndWhetherTheProgramEnds()
        Dim loError = Thrown()
        ErrorHandler.MyExceptionHandler(Nothing, New UnhandledExceptionEventArgs(loError, True))
        ErrorHandler.InitErrorHandler()
        Application.OnThreadException(loError)
        Dim laBoxes = Dialogs.All().Select(Function(d) d.Fields).ToArray()
        Assert.Equal("Pallet count is unknown.", laBoxes(0)("txtMessage"))
        Assert.Equal("System.InvalidOperationException", laBoxes(0)("txtExType"))
        Assert.Equal("Library.Tests", laBoxes(0)("txtExSource"))
        Assert.Contains("Thrown", laBoxes(0)("txtTrace"))
        Assert.Equal("Close", laBoxes(0)("cmdClose"))
        ' The thread handler that InitErrorHandler attached keeps the program running.
        Assert.Contains(laBoxes.Skip(1), Function(f) f("txtMessage") = "Pallet count is unknown." AndAlso f("cmdClose") = "Continue")
    End Sub

    <Fact>
    Public Sub WriteErrorLogSendsBothKindsOfErrorToErrorLogAdd()
        CompanyPar.Update("WRITEERRORLOG", "2020-01-01", "1")
        CompanyPar.Load()
        Try
            Assert.False(App.RunSQL_no_trans_new(SP.MatAlloLotAdd("MA-L1", "P-200", "L200-1", "0")))
            ErrorHandler.ShowErrorBox(Thrown())
        Finally
            CompanyPar.Update("WRITEERRORLOG", "2020-01-01", "0")
            CompanyPar.Load()
        End Try
        Assert.Equal(2, Dialogs.All().Count)
        Dim laLog = TestServer.Query("SELECT * FROM ErrorLog ORDER BY rowid").Rows.Cast(Of DataRow).ToArray()
        Assert.Equal(2, laLog.Length)
        ' User and version come from the stand-in's UserProfile and AppVersion tables.
        Assert.Equal({"U001", "3.1.4.15", "MatAlloLotAdd"}, {laLog(0)("ERRL_UserCode"), laLog(0)("ERRL_AppVersion"), laLog(0)("ERRL_Procedure")})
        Assert.Contains("CHECK constraint failed", CStr(laLog(0)("ERRL_Message")))
        Assert.Equal({"U001", "Library.Tests", "Thrown", "Pallet count is unknown."},
                     {laLog(1)("ERRL_UserCode"), laLog(1)("ERRL_Provider"), laLog(1)("ERRL_Procedure"), laLog(1)("ERRL_Message")})
    End Sub

    <Fact>
    Public Sub DebugModeLogsEachCommandThatRuns()
        Dim lsLog = Path.Combine(Application.StartupPath, "SqlLog.txt")
        File.Delete(lsLog)
        Dim loCmd = SP.MatAlloLotAdd("MA-D1", "P-200", "L200-2", "7")
        Assert.Equal("MatAlloLotAdd @MANum = N'MA-D1', @ItemNum = N'P-200', @LotNum = N'L200-2', @AlloQty = N'7'", App.GetSQLCommand(loCmd, False))
        Assert.False(File.Exists(lsLog))
        ' A database null is rendered as NULL, not left out.
        Dim loNullCmd As SqlClient.SqlCommand = SP.MatAlloLotAdd("MA-D2", "P-200", "L200-2", "7")
        loNullCmd.Parameters("@LotNum").Value = DBNull.Value
        Assert.Equal("MatAlloLotAdd @MANum = N'MA-D2', @ItemNum = N'P-200', @LotNum = NULL, @AlloQty = N'7'", App.GetSQLCommand(loNullCmd, False))
        ' Quote doubles quotes; blank text is N'' or, where allowed, NULL.
        Assert.Equal({"N'O''Neil'", "N''", "NULL"}, {App.Quote("O'Neil"), App.Quote(" "), App.Quote(" ", True)})

        App.DebugMode = True
        Try
            Assert.True(App.RunSQL(loCmd))
            Assert.NotNull(App.GetDataSet(SP.MatAlloLotList("MA-D1", "P-200")))
        Finally
            App.DebugMode = False
        End Try
        Dim lsText = File.ReadAllText(lsLog)
        Assert.Contains("MatAlloLotAdd" & vbCrLf & vbTab & "@MANum = MA-D1" & vbCrLf & vbTab & "@ItemNum = P-200", lsText)
        Assert.Contains("MatAlloLotList" & vbCrLf & vbTab & "@MANum = MA-D1" & vbCrLf & vbTab & "@ItemNumActual = P-200", lsText)
        ' Only while DebugMode is on: the rendering above logged nothing.
        Assert.Equal(2, lsText.Split(vbLf).Count(Function(l) Not l.StartsWith(vbTab)))
    End Sub

End Class
