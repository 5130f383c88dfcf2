' Builds the data behind a machine production forecast report: two functions merge result sets by
' machine name in memory, and the rest create stored-procedure commands for the queries. unittb
' joins a capacity table with a usage table, computes a saturation percentage per row, and inserts
' a summary row after the fifth row. unittb2 sums two count tables by name and then folds one
' named row into another. Each command builder sets only the procedure name and parameters on a
' new SqlCommand, so the caller must attach a connection and execute it. The merge functions read
' only Tables(0) of each input and compare names after trimming spaces.
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP_Tmp03

    ''' <summary>
    ''' Each d1 row supplies the name, the two maximum quantities and the values copied into FOR_PRO
    ''' and MT_B_TYPE_NO. The first d2 row with the same trimmed name supplies counts and
    ''' mcolorcount, so d1 rows with no match keep DBNull there. d2 names that are absent from d1
    ''' are appended at the end. Every d1 row is compared with every d2 row, so the cost grows with
    ''' the product of the row counts.
    ''' </summary>
    Public Function unittb(ByVal d1 As DataSet, ByVal d2 As DataSet) As CustDataSet
        Dim Ds As CustDataSet
        Dim dr As System.Data.DataRow
        Dim dt As New DataTable
        ' Cells are filled by index below, so this column order fixes the mapping: 3 is counts, 4
        ' the saturation text and 5 mcolorcount.
        dt.Columns.Add("MT_B_TYPE_NAME", System.Type.GetType("System.String"))
        dt.Columns.Add("MT_MAX_QTY", System.Type.GetType("System.Int64"))
        dt.Columns.Add("MT_MAXSL_QTY", System.Type.GetType("System.Int64"))
        dt.Columns.Add("counts", System.Type.GetType("System.Int64"))
        dt.Columns.Add("staturation", System.Type.GetType("System.String"))
        dt.Columns.Add("mcolorcount", System.Type.GetType("System.Int64"))
        dt.Columns.Add("FOR_PRO", System.Type.GetType("System.String"))
        dt.Columns.Add("MT_B_TYPE_NO", System.Type.GetType("System.String"))

        Dim aa As Boolean = False

        For i As Integer = 0 To d1.Tables(0).Rows.Count - 1
            dr = dt.NewRow()
            dr.Item(0) = d1.Tables(0).Rows(i).Item(0)
            dr.Item(1) = d1.Tables(0).Rows(i).Item(1)
            dr.Item(2) = d1.Tables(0).Rows(i).Item(2)
            dr.Item(6) = d1.Tables(0).Rows(i).Item(3)
            dr.Item(7) = d1.Tables(0).Rows(i).Item(4)
            For j As Integer = 0 To d2.Tables(0).Rows.Count - 1
                If Convert.ToString(d1.Tables(0).Rows(i).Item(0)).Trim = Convert.ToString(d2.Tables(0).Rows(j).Item(0)).Trim Then
                    dr.Item(3) = d2.Tables(0).Rows(j).Item(1)
                    ' A zero maximum would mean dividing by zero, so the row shows N/A instead of
                    ' a percentage.
                    If Convert.ToInt64(d1.Tables(0).Rows(i).Item(1)) = 0 Then
                        dr.Item(4) = "N/A"
                    Else
                        ' Saturation is counts times 100 divided by the maximum, rounded to a
                        ' whole number. For example, counts 7 over maximum 20 gives 700 / 20 = 35,
                        ' stored as "35%", and 1 over 3 gives 33.33, stored as "33%".
                        ' Convert.ToInt64 on the Double quotient rounds halves to the even
                        ' neighbour.
                        dr.Item(4) = Convert.ToString(Convert.ToInt64((Convert.ToInt64(d2.Tables(0).Rows(j).Item(1)) * 100) / Convert.ToInt64(d1.Tables(0).Rows(i).Item(1)))) & "%"
                    End If
                    dr.Item(5) = d2.Tables(0).Rows(j).Item(2)

                    ' Only the first matching d2 row is used. Later d2 rows with the same name are
                    ' also never appended by the second pass, because their name exists in d1.
                    Exit For
                End If
            Next
            dt.Rows.Add(dr)
            ' The summary row goes in right after the fifth d1 row, so at that moment dt rows 0 to
            ' 4 are exactly the first five d1 rows. With fewer than five d1 rows, no summary is
            ' produced.
            If i = 4 Then
                Dim tmp As DataRow


                tmp = dt.NewRow
                tmp.Item(0) = "平張印刷機匯總"
                tmp.Item(1) = Convert.ToInt64(dt.Rows(0).Item(1)) + Convert.ToInt64(dt.Rows(1).Item(1)) + Convert.ToInt64(dt.Rows(2).Item(1)) + Convert.ToInt64(dt.Rows(3).Item(1)) + Convert.ToInt64(dt.Rows(4).Item(1))
                tmp.Item(2) = Convert.ToInt64(dt.Rows(0).Item(2)) + Convert.ToInt64(dt.Rows(1).Item(2)) + Convert.ToInt64(dt.Rows(2).Item(2)) + Convert.ToInt64(dt.Rows(3).Item(2)) + Convert.ToInt64(dt.Rows(4).Item(2))
                ' Unmatched rows hold DBNull in counts, which Convert.ToString turns into an empty
                ' string, so such rows add 0 to the total.
                tmp.Item(3) = Convert.ToInt64(IIf(Convert.ToString(dt.Rows(0).Item(3)) = "", 0, dt.Rows(0).Item(3))) _
                + Convert.ToInt64(IIf(Convert.ToString(dt.Rows(1).Item(3)) = "", 0, dt.Rows(1).Item(3))) _
                + Convert.ToInt64(IIf(Convert.ToString(dt.Rows(2).Item(3)) = "", 0, dt.Rows(2).Item(3))) _
                + Convert.ToInt64(IIf(Convert.ToString(dt.Rows(3).Item(3)) = "", 0, dt.Rows(3).Item(3))) _
                + Convert.ToInt64(IIf(Convert.ToString(dt.Rows(4).Item(3)) = "", 0, dt.Rows(4).Item(3)))
                ' The summary uses the same rule on the totals: counts totalling 50 over maxima
                ' totalling 200 gives "25%".
                If Convert.ToInt64(tmp.Item(1)) = 0 Then
                    tmp.Item(4) = "N/A"
                Else
                    tmp.Item(4) = Convert.ToString(Convert.ToInt64((Convert.ToInt64(tmp.Item(3)) * 100) / Convert.ToInt64(tmp.Item(1)))) & "%"
                End If
                tmp.Item(5) = Convert.ToInt64(IIf(Convert.ToString(dt.Rows(0).Item(5)) = "", 0, dt.Rows(0).Item(5))) _
                + Convert.ToInt64(IIf(Convert.ToString(dt.Rows(1).Item(5)) = "", 0, dt.Rows(1).Item(5))) _
                + Convert.ToInt64(IIf(Convert.ToString(dt.Rows(2).Item(5)) = "", 0, dt.Rows(2).Item(5))) _
                + Convert.ToInt64(IIf(Convert.ToString(dt.Rows(3).Item(5)) = "", 0, dt.Rows(3).Item(5))) _
                + Convert.ToInt64(IIf(Convert.ToString(dt.Rows(4).Item(5)) = "", 0, dt.Rows(4).Item(5)))
                ' The summary's FOR_PRO and MT_B_TYPE_NO are copied from the third row rather than
                ' combined.
                tmp.Item(6) = dt.Rows(2).Item(6)
                tmp.Item(7) = dt.Rows(2).Item(7)
                dt.Rows.Add(tmp)

            End If

        Next
        ' This second pass appends d2 names that have no d1 row. These rows get no maximum, so
        ' their saturation stays DBNull.
        For i As Integer = 0 To d2.Tables(0).Rows.Count - 1
            aa = False
            For j As Integer = 0 To d1.Tables(0).Rows.Count - 1
                If CStr(d2.Tables(0).Rows(i).Item(0)).Trim = CStr(d1.Tables(0).Rows(j).Item(0)).Trim Then
                    aa = True
                    Exit For
                End If
            Next
            If aa = False And i < d2.Tables(0).Rows.Count Then
                dr = dt.NewRow()
                dr.Item(0) = d2.Tables(0).Rows(i).Item(0)
                dr.Item(3) = d2.Tables(0).Rows(i).Item(1)
                dr.Item(5) = d2.Tables(0).Rows(i).Item(2)
                dt.Rows.Add(dr)
            End If
        Next

        Ds = New CustDataSet
        Ds.Tables.Add(dt)
        ' AcceptChanges marks every row unchanged, so the returned set reports no pending edits.
        Ds.AcceptChanges()
        Return Ds

    End Function
    ''' <summary>
    ''' Merges two count tables by trimmed name into rows of name, counts and mcolorcount, summing
    ''' both numeric columns where a name appears in both tables. The table with more rows is walked
    ''' first, and d2 is walked first when the sizes are equal, so that table's order leads. Names
    ''' found only in the other table are appended after it.
    ''' </summary>
    Public Function unittb2(ByVal d1 As DataSet, ByVal d2 As DataSet) As CustDataSet
        Dim System_Inbox As System.Data.DataSet
        System_Inbox = New CustDataSet
        Dim dr As DataRow
        Dim drObj As DataRow
        Dim dt As New DataTable
        dt.Columns.Add("machinedo_name", System.Type.GetType("System.String"))
        dt.Columns.Add("counts", System.Type.GetType("System.Int64"))
        dt.Columns.Add("mcolorcount", System.Type.GetType("System.Int64"))

        Dim aa As Boolean = False
        Dim recordCount_d1 As Integer = d1.Tables(0).Rows.Count   ' The Total number of returned(Results)
        Dim recordCount_d2 As Integer = d2.Tables(0).Rows.Count   ' The Total number of returned(Results)
        ' For example, with 6 rows in d1 and 4 in d2, d1's order leads; with 4 and 4, the Else
        ' branch runs and d2's order leads.
        If d1.Tables(0).Rows.Count > d2.Tables(0).Rows.Count Then
            For i As Integer = 0 To d1.Tables(0).Rows.Count - 1
                dr = dt.NewRow()
                dr.Item(0) = d1.Tables(0).Rows(i).Item(0)
                dr.Item(1) = d1.Tables(0).Rows(i).Item(1)
                dr.Item(2) = d1.Tables(0).Rows(i).Item(2)
                For j As Integer = 0 To d2.Tables(0).Rows.Count - 1
                    If CStr(d1.Tables(0).Rows(i).Item(0)).Trim = CStr(d2.Tables(0).Rows(j).Item(0)).Trim Then
                        ' Matched values are added together, so counts 10 in d1 and 4 in d2 become
                        ' 14. Only the first matching d2 row is used.
                        dr.Item(1) = Convert.ToInt64(dr.Item(1)) + Convert.ToInt64(d2.Tables(0).Rows(j).Item(1))
                        dr.Item(2) = Convert.ToInt64(dr.Item(2)) + Convert.ToInt64(d2.Tables(0).Rows(j).Item(2))
                        Exit For
                    End If
                Next
                dt.Rows.Add(dr)
            Next
            For i As Integer = 0 To d2.Tables(0).Rows.Count - 1
                aa = False
                For j As Integer = 0 To d1.Tables(0).Rows.Count - 1
                    If CStr(d2.Tables(0).Rows(i).Item(0)).Trim = CStr(d1.Tables(0).Rows(j).Item(0)).Trim Then
                        aa = True
                        Exit For
                    End If
                Next
                If aa = False And i < d2.Tables(0).Rows.Count Then
                    dr = dt.NewRow()
                    dr.Item(0) = d2.Tables(0).Rows(i).Item(0)
                    dr.Item(1) = d2.Tables(0).Rows(i).Item(1)
                    dr.Item(2) = d2.Tables(0).Rows(i).Item(2)
                    dt.Rows.Add(dr)
                End If
            Next
        Else
            For i As Integer = 0 To d2.Tables(0).Rows.Count - 1
                drObj = dt.NewRow()
                drObj(0) = d2.Tables(0).Rows(i).Item(0)
                drObj(1) = d2.Tables(0).Rows(i).Item(1)
                drObj(2) = d2.Tables(0).Rows(i).Item(2)
                For j As Integer = 0 To d1.Tables(0).Rows.Count - 1
                    If Convert.ToString(d2.Tables(0).Rows(i).Item(0)).Trim = Convert.ToString(d1.Tables(0).Rows(j).Item(0)).Trim Then
                        drObj(1) = Convert.ToInt64(d1.Tables(0).Rows(j).Item(1)) + Convert.ToInt64(drObj(1))
                        drObj(2) = Convert.ToInt64(d1.Tables(0).Rows(j).Item(2)) + Convert.ToInt64(drObj(2))
                        Exit For
                    End If
                Next
                dt.Rows.Add(drObj)
            Next
            For i As Integer = 0 To d1.Tables(0).Rows.Count - 1
                aa = False
                For j As Integer = 0 To d2.Tables(0).Rows.Count - 1
                    If CStr(d1.Tables(0).Rows(i).Item(0)).Trim = CStr(d2.Tables(0).Rows(j).Item(0)).Trim Then
                        aa = True
                        Exit For
                    End If
                Next
                If aa = False And d1.Tables(0).Rows.Count Then
                    drObj = dt.NewRow()
                    drObj(0) = d1.Tables(0).Rows(i).Item(0)
                    drObj(1) = d1.Tables(0).Rows(i).Item(1)
                    drObj(2) = d1.Tables(0).Rows(i).Item(2)
                    dt.Rows.Add(drObj)
                End If
            Next
        End If

        ' Scanning d1 from the end finds its last row named 對開底面機. That row's counts and
        ' mcolorcount are added to every dt row named 單雙色機, and the dt rows named 對開底面機 are
        ' deleted. Exit For limits this to one d1 row.
        For k As Integer = d1.Tables(0).Rows.Count - 1 To 0 Step -1
            If CStr(d1.Tables(0).Rows(k).Item(0)).Trim = "對開底面機" Then
                ' The loop runs backwards because Delete on a newly added row removes it from the
                ' collection at once. Running forwards would shift the indexes of rows not yet
                ' visited.
                For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                    If CType(dt.Rows(i).Item(0), String).Trim = "單雙色機" Then
                        ' Only d1's amount is added, not any d2 amount that was merged into the
                        ' deleted row. For example, 單雙色機 at 30 plus a d1 value of 5 gives 35.
                        dt.Rows(i).Item(1) = Convert.ToInt64(dt.Rows(i).Item(1)) + Convert.ToInt64(d1.Tables(0).Rows(k).Item(1))
                        dt.Rows(i).Item(2) = Convert.ToInt64(dt.Rows(i).Item(2)) + Convert.ToInt64(d1.Tables(0).Rows(k).Item(2))
                    End If
                    If CType(dt.Rows(i).Item(0), String).Trim = "對開底面機" Then
                        dt.Rows(i).Delete()
                    End If
                Next
                Exit For
            End If
        Next
        ' AcceptChanges finalises the deletions and leaves every row unchanged before the table is
        ' returned.
        dt.AcceptChanges()
        System_Inbox.Tables.Add(dt)
        Return System_Inbox

    End Function
    ''' <summary>
    ''' Returns an unconnected call to the stored procedure of the same name with the start and end
    ''' of a date range. The string arguments become the values of DateTime parameters, so they must
    ''' be convertible to dates when the command runs.
    ''' </summary>
    Public Function GroecassttProductionSearch1(ByVal BeginDate As String, ByVal EndDate As String) As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "GroecassttProductionSearch1"
        With sql.Parameters
            .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
            .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
        End With
        Return sql
    End Function
    ''' <summary>
    ''' Same shape as GroecassttProductionSearch1; only the procedure name differs.
    ''' </summary>
    Public Function GroecassttProductionSearch2(ByVal BeginDate As String, ByVal EndDate As String) As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "GroecassttProductionSearch2"
        With sql.Parameters
            .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
            .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
        End With
        Return sql
    End Function
    ''' <summary>
    ''' Same shape as GroecassttProductionSearch1; only the procedure name differs.
    ''' </summary>
    Public Function GroecassttProductionSearch3(ByVal BeginDate As String, ByVal EndDate As String) As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "GroecassttProductionSearch3"
        With sql.Parameters
            .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
            .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
        End With
        Return sql
    End Function
    ''' <summary>
    ''' Adds three filters to the date range. They are typed Object, so any value, including
    ''' DBNull.Value, can be assigned, and each is declared as VarChar of size 10.
    ''' </summary>
    Public Function Forecasstt4Custom(ByVal BeginDate As String, ByVal EndDate As String, ByVal CustCode As Object, ByVal CompanyCode As Object, ByVal SaleMan As Object) As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "Forecasstt4Custom"
        With sql.Parameters
            .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
            .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
            .Add("@CUST_code", SqlDbType.VarChar, 10).Value = CustCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@SaleMan", SqlDbType.VarChar, 10).Value = SaleMan
        End With
        Return sql
    End Function
    ''' <summary>
    ''' MachineName is declared as NVarChar of size 10, unlike the VarChar filters of
    ''' Forecasstt4Custom.
    ''' </summary>
    Public Function ForecasttBasicByMachineType(ByVal BeginDate As String, ByVal EndDate As String, ByVal MachineName As String) As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "ForecasttBasicByMachineType"
        With sql.Parameters
            .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
            .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
            .Add("@MachineName", SqlDbType.NVarChar, 10).Value = MachineName
        End With
        Return sql
    End Function
    ''' <summary>
    ''' Takes no parameters; the procedure is called with its own defaults.
    ''' </summary>
    Public Function BindSalseMan4Forecastt() As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "BindSalseMan4Forecastt"
        Return sql
    End Function
    ''' <summary>
    ''' Takes no parameters, like BindSalseMan4Forecastt.
    ''' </summary>
    Public Function BindCreated4Forecastt() As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "BindCreated4Forecastt"
        Return sql
    End Function
    ''' <summary>
    ''' Login.LangSeqNum is read when the command is built, so its current value is fixed into this
    ''' command object even if it changes later.
    ''' </summary>
    Public Function GetSalesOffice() As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "GetSalesOffice"
        sql.Parameters.Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        Return sql
    End Function
    ''' <summary>
    ''' Reads Login.LangSeqNum at build time, in the same way as GetSalesOffice.
    ''' </summary>
    Public Function GetSalesGroup() As SqlCommand
        Dim sql As SqlCommand
        sql = New SqlCommand
        sql.CommandType = CommandType.StoredProcedure
        sql.CommandText = "GetSalesGroup"
        sql.Parameters.Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        Return sql
    End Function
End Module
End Namespace
