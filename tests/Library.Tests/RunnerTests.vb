Imports System.Data.SqlClient

''' <summary>
''' J11-J13, J2, J3: real builders (MatAlloLotList, MatAlloLotAdd) handed to the runners. MatAlloLotAdd
''' inserts the allocation, then answers SP_RETURN (what the lot has left) or QTYOVER with the
''' quantity asked and what the lot had left. Item P-200 (lots L200-1 of 100, L200-2 of 60) is
''' this class's own: its allocations are removed before each test.
''' </summary>
Public Class RunnerTests

    Public Sub New()
        TestServer.SignIn()
        MsgText.Load()
        CompanyPar.Load()
        TestServer.Query("DELETE FROM MatAlloLot WHERE MAL_ItemNum = 'P-200'")
        Dialogs.Reset()
    End Sub

    Private Shared Function Add(ByVal asMANum As String, ByVal asLotNum As String, ByVal asQty As String) As SqlCommand
        Return SP.MatAlloLotAdd(asMANum, "P-200", asLotNum, asQty)
    End Function

    ''' <summary>The allocations of P-200 in the stand-in, as "MA=qty" in MA order.</summary>
    Friend Shared Function Allocations() As String
        Return String.Join(" ", TestServer.Query("SELECT MAL_MANum, MAL_AlloQty FROM MatAlloLot WHERE MAL_ItemNum = 'P-200' ORDER BY MAL_MANum").
            Rows.Cast(Of DataRow).Select(Function(r) r(0) & "=" & CInt(r(1))))
    End Function

    Friend Shared Function Texts() As String()
        Return Dialogs.All().Select(Function(d) d.Text).ToArray()
    End Function

    <Fact>
    Public Sub QueryRunnersReturnTheBuildersResultSetsAsNamedTables()
        Dim loDS = App.GetDataSet(SP.MatAlloLotList("MA0001", "P-100"))
        Assert.Equal("MatAlloLotList", loDS.SqlCommand.CommandText)
        Assert.Equal(2, loDS.Tables.Count)
        ' L100-1 holds 500, of which MA0001 takes 120 and MA0002 50.
        Assert.Equal(330, loDS.Tables(0).Rows(0)("LOT_FreeQty"))
        Assert.Equal({120D, 80D}, loDS.Tables(1).Rows.Cast(Of DataRow).Select(Function(r) r("MAL_AlloQty")).ToArray())
        Assert.Equal(50D, CDec(App.GetDataSet_No_Tran(SP.MatAlloLotList("MA0002", "P-100")).Tables(1).Rows(0)("MAL_AlloQty")))

        Dim loFilled As New CustDataSet()
        App.FillData(SP.MatAlloLotList("MA0001", "P-100"), loFilled, "Lots", "Allocations")
        Assert.Equal({"Lots", "Allocations"}, loFilled.Tables.Cast(Of DataTable).Select(Function(t) t.TableName).ToArray())

        ' A relation whose parent table is missing is skipped; the other joins lots to allocations.
        loFilled.MyDataRelationCollection.Add(New myDataRelation("Skipped", "Orders", "LOT_LotNum", "Allocations", "MAL_LotNum"))
        loFilled.MyDataRelationCollection.Add(New myDataRelation("LotAllo", "Lots", "LOT_LotNum", "Allocations", "MAL_LotNum"))
        loFilled.ApplyRelation()
        Assert.Equal({"LotAllo"}, loFilled.Relations.Cast(Of DataRelation).Select(Function(r) r.RelationName).ToArray())
        Assert.Equal(80D, CDec(loFilled.Tables("Lots").Rows(1).GetChildRows("LotAllo").Single()("MAL_AlloQty")))
        Assert.Empty(Dialogs.All())
    End Sub

    <Fact>
    Public Sub RunSQLCommitsOnReturnAndRollsBackOnError()
        Dim lsLeft As Object = Nothing
        Assert.True(App.RunSQL(Add("MA-R1", "L200-1", "30"), lsLeft))
        Assert.Equal("70", lsLeft)

        Assert.False(App.RunSQL(Add("MA-R2", "L200-1", "80"), lsLeft))
        Assert.Equal("70", lsLeft)
        Dim loBox = Dialogs.All().Single()
        Assert.Equal("Quantity 80 exceeds the limit 70.", loBox.Text)
        Assert.Equal("Error", loBox.Caption)
        ' The procedure had inserted MA-R2 before it answered QTYOVER: the rollback took it out.
        Assert.Equal("MA-R1=30", Allocations())
    End Sub

    <Fact>
    Public Sub ExecuteSQLAndGetDataSetWithReturnErrorReadTheStatusRow()
        Dim lsLeft As Object = Nothing
        Dim loCmd = Add("MA-E1", "L200-2", "15")
        loCmd.Connection = App.OpenConnection()
        Try
            Assert.True(App.ExecuteSQL(loCmd, lsLeft))
            Assert.Equal("45", lsLeft)
            loCmd = Add("MA-E2", "L200-2", "50")
            loCmd.Connection = App.OpenConnection()
            Assert.False(App.ExecuteSQL(loCmd))
            ' A numeric SP_RETURN comes back as its text.
            Assert.True(App.ExecuteSQL(New SqlCommand("SELECT 7 AS SP_RETURN", loCmd.Connection), lsLeft))
            Assert.Equal("7", lsLeft)
        Finally
            loCmd.Connection.Close()
        End Try
        Assert.Equal({"Quantity 50 exceeds the limit 45."}, Texts())

        Dim llResult As Boolean
        Dim loDS = App.GetDataSetWithReturnError(Add("MA-E3", "L200-1", "100"), llResult)
        Assert.True(llResult)
        Assert.Equal("0", loDS.Tables(0).Rows(0)("SP_RETURN"))
        loDS = App.GetDataSetWithReturnError(Add("MA-E4", "L200-1", "1"), llResult)
        Assert.False(llResult)
        Assert.Equal("QTYOVER", loDS.Tables(0).Rows(0)("SP_ERROR"))
        Assert.Equal("Quantity 1 exceeds the limit 0.", Texts().Last())
        ' A command that returns no result set is committed.
        loDS = App.GetDataSetWithReturnError(New SqlCommand("INSERT INTO MatAlloLot VALUES ('MA-E5', 'P-200', 'L200-2', 1)"), llResult)
        Assert.True(llResult)
        ' ExecuteSQL has no transaction, so MA-E2 stays; GetDataSetWithReturnError rolled MA-E4 back.
        Assert.Equal("MA-E1=15 MA-E2=50 MA-E3=100 MA-E5=1", Allocations())
    End Sub

    <Fact>
    Public Sub NoTransactionRunnersLeaveTheProcedureStatementsApplied()
        Dim lsLeft As Object = Nothing
        Assert.False(App.RunSQL_no_trans_new(Add("MA-N1", "L200-2", "70"), lsLeft))
        Assert.False(App.RunSQL_no_trans1(Add("MA-N2", "L200-1", "101"), lsLeft))
        Assert.Equal({"Quantity 70 exceeds the limit 60.", "Quantity 101 exceeds the limit 100."}, Texts())
        ' RunSQL_no_trans reads no status row: it answers True and shows nothing.
        Assert.True(App.RunSQL_no_trans(Add("MA-N3", "L200-2", "5")))
        Assert.Equal(2, Dialogs.All().Count)
        Assert.Equal("MA-N1=70 MA-N2=101 MA-N3=5", Allocations())
    End Sub

    <Fact>
    Public Sub RunSQLBatchSkipsElementZeroAndTheLastResultDecides()
        Dim lsLeft As Object = Nothing
        ' Element 0 never runs; element 1's QTYOVER is not looked at, so it is committed with the rest.
        Assert.True(App.RunSQLBatch({Add("MA-B0", "L200-1", "10"), Add("MA-B1", "L200-2", "70"), Add("MA-B2", "L200-1", "40")}, lsLeft))
        Assert.Equal("60", lsLeft)
        Assert.Empty(Dialogs.All())
        Assert.Equal("MA-B1=70 MA-B2=40", Allocations())

        ' The last one breaks the rule: the whole batch is rolled back.
        Assert.False(App.RunSQLBatch({Nothing, Add("MA-B3", "L200-1", "10"), Add("MA-B4", "L200-1", "55")}, lsLeft))
        Assert.Equal({"Quantity 55 exceeds the limit 50."}, Texts())
        Assert.Equal("MA-B1=70 MA-B2=40", Allocations())
    End Sub

    <Fact>
    Public Sub MultipleTableRunnerStopsAtTheFirstFlaggedCommand()
        Dim lsLeft As Object = Nothing
        Dim loLeft As Object = Nothing
        Assert.True(App.RunSQL4HandlingMultipleTableReturn(Add("MA-M1", "L200-2", "20"), lsLeft, loLeft))
        Assert.Equal("40", lsLeft)
        Assert.Equal("40", loLeft)

        Assert.False(App.RunSQL4HandlingMultipleTableReturn({Add("MA-M2", "L200-1", "5"), Add("MA-M3", "L200-1", "30"),
            Add("MA-M4", "L200-2", "41"), Add("MA-M5", "L200-1", "5")}, lsLeft, loLeft))
        Assert.Equal("70", lsLeft)
        Assert.Equal({"Quantity 41 exceeds the limit 40."}, Texts())
        ' No transaction: MA-M3 and the flagged MA-M4 stay; MA-M5 after it never ran.
        Assert.Equal("MA-M1=20 MA-M3=30 MA-M4=41", Allocations())
    End Sub

    <Fact>
    Public Sub PCPModuleConnectsThroughItsOwnKeysAndRuns()
        TestServer.WriteIni("wrong")
        Try
            Assert.True(App4PCP.GetConnection())
        Finally
            TestServer.WriteIni("erp-secret")
        End Try
        Assert.Equal("PCP", App4PCP.DatabaseName)
        Assert.Equal("127.0.0.1," & TestServer.Port, App4PCP.InstanceName)
        Dim lsLeft As Object = Nothing
        Assert.True(App4PCP.RunSQL(Add("MA-P1", "L200-1", "25"), lsLeft))
        Assert.Equal("75", lsLeft)
        Assert.False(App4PCP.RunSQL(Add("MA-P2", "L200-1", "80"), lsLeft))
        Assert.Equal({"Quantity 80 exceeds the limit 75."}, Texts())
        Assert.Equal("MA-P1=25", Allocations())
    End Sub

    <Fact>
    Public Sub StatesModuleConnectsThroughItsOwnKeysAndRuns()
        TestServer.WriteIni("wrong")
        Try
            Assert.True(App4States.GetConnection())
        Finally
            TestServer.WriteIni("erp-secret")
        End Try
        Assert.Equal("States", App4States.DatabaseName)
        Assert.Equal("127.0.0.1," & TestServer.Port, App4States.InstanceName)
        Dim lsLeft As Object = Nothing
        Assert.True(App4States.RunSQL(Add("MA-S1", "L200-2", "60"), lsLeft))
        Assert.Equal("0", lsLeft)
        Assert.False(App4States.RunSQL(Add("MA-S2", "L200-2", "1"), lsLeft))
        Assert.Equal({"Quantity 1 exceeds the limit 0."}, Texts())
        Assert.Equal("MA-S1=60", Allocations())
    End Sub

End Class
