' Builds stored-procedure commands for a late-arrival report, a chargeable lookup and print
' logging. Each function returns a new SqlCommand with no connection set, so the caller must
' attach one and execute it.
Namespace Library
Partial Public Module SP_Tmp03

#Region "Prn_LateComeMonthReport"

    Public Function Prn_LateComeMonthReport(ByVal BeginDate As String, ByVal EndDate As String) As SqlClient.SqlCommand
        Dim SQLCmd As New SqlClient.SqlCommand

        SQLCmd.CommandType = CommandType.StoredProcedure
        SQLCmd.CommandText = "Prn_LateComeMonthReport"
        With SQLCmd.Parameters
            ' The string dates go into DateTime parameters and are converted when the command
            ' runs, so text that cannot be parsed fails at execution, not here.
            .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
            .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
        End With
        Return SQLCmd
    End Function

#End Region

#Region "ChargeableBind"
   
    Public Function ChargeableBind() As SqlClient.SqlCommand
        Dim SQLCmd As New SqlClient.SqlCommand

        SQLCmd.CommandType = CommandType.StoredProcedure
        ' No parameters are added, so the procedure is called with none.
        SQLCmd.CommandText = "ChargeableBind"

        Return SQLCmd
    End Function

#End Region

#Region "Insert Into PrintInfo"
    Public Function InsertIntoPrintInfo(ByVal PrintNum As String) As SqlClient.SqlCommand

        Dim SQLCmd As New SqlClient.SqlCommand

        SQLCmd.CommandType = CommandType.StoredProcedure
        SQLCmd.CommandText = "InsertIntoPrintInfo"
        ' The parameter's size of 15 means longer print numbers are cut to 15 characters when
        ' sent.
        SQLCmd.Parameters.Add("@PrintNo", SqlDbType.VarChar, 15).Value = PrintNum
        Return SQLCmd

    End Function
#End Region


End Module
End Namespace
