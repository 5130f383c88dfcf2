' Builds ready-to-run SqlCommand objects for the OSO stored procedures that list, read, save and
' change the status of OSO masters, their routing counts and their detail lines. Each function
' creates a new command whose CommandText is the procedure of the same name, fills its parameters,
' and returns it without a connection, so the caller must attach a connection (and any
' transaction), execute it and dispose of it. CompanyCode, UserID and LangSeqNum are not passed in
' but read when each function runs, so they must be set before the first call. Write commands
' carry the row's timestamp RowVersion, and the save builders mark it and generated keys as
' InputOutput so the caller can copy them back into the row after execution.
Option Explicit On

Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Nel

#Region "OSO Master"

    ''' <summary>
    ''' Builds the master search command. Every filter except the salesman goes to the procedure
    ''' exactly as given, so how a blank status, number or name is matched is decided there. Date is
    ''' a value type, so an unset argument arrives as Date.MinValue, which is below the SQL DateTime
    ''' lower bound of 1753 and makes execution fail. Callers must always supply real bounds for
    ''' both date ranges.
    ''' </summary>
    Public Function OSOMasterList(ByVal asStatusCode As String, ByVal asOSONum As String, ByVal asPrintNum As String, ByVal asSuppName As String, _
                                    ByVal adOrderDateFrom As Date, ByVal adOrderDateTo As Date, ByVal adExpFinishDateFrom As Date, ByVal adExpFinishDateTo As Date, _
                                    ByVal asSalesman As String, ByVal asReferedPerson As String, ByVal asOSOType As String) As SqlCommand

        Dim sqlcmd As New SqlCommand
        ' No Connection is set here, so ExecuteReader or a data adapter Fill on the returned
        ' command fails until the caller assigns one.
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterList"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
            .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
            .Add("@ExpFinishDateFrom", SqlDbType.DateTime).Value = adExpFinishDateFrom
            .Add("@ExpFinishDateTo", SqlDbType.DateTime).Value = adExpFinishDateTo
            ' VB's = treats Nothing as equal to "", so both Nothing and "" become DBNull.Value,
            ' while a code such as "S01" is sent unchanged. IIf evaluates both branches and
            ' returns Object; that is harmless here because neither branch has side effects.
            .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = IIf(asSalesman = "", DBNull.Value, asSalesman)
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ReferedPerson", SqlDbType.NVarChar, 30).Value = asReferedPerson
            ' The language sequence is read at the moment the command is built, so changing
            ' LangSeqNum afterwards does not affect a command already returned.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            .Add("@OSOType", SqlDbType.VarChar, 10).Value = asOSOType
        End With

        Return sqlcmd

    End Function

    ''' <summary>
    ''' Takes the same filters as OSOMasterList except the expected-finish range. Parameter names,
    ''' types and sizes mirror that function, so a size change in one usually belongs in both.
    ''' </summary>
    Public Function OSORoutingList(ByVal asStatusCode As String, ByVal asOSONum As String, ByVal asPrintNum As String, ByVal asSuppName As String, _
                                      ByVal adOrderDateFrom As Date, ByVal adOrderDateTo As Date, _
                                      ByVal asSalesman As String, ByVal asReferedPerson As String, ByVal asOSOType As String) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSORoutingList"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
            .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
            ' Same Nothing-or-empty rule as in OSOMasterList: "" or Nothing sends DBNull, anything
            ' else is sent as typed.
            .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = IIf(asSalesman = "", DBNull.Value, asSalesman)
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ReferedPerson", SqlDbType.NVarChar, 30).Value = asReferedPerson
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            .Add("@OSOType", SqlDbType.VarChar, 10).Value = asOSOType
        End With

        Return sqlcmd

    End Function

    ''' <summary>
    ''' Post, reopen, amend, approve, close, delete and void all build this same shape: order
    ''' number, status code, acting user and row version, every one input-only. The row version is
    ''' taken as Object so the byte array held in a DataRow can be handed over unchanged.
    ''' </summary>
    Public Function OSOMasterPost(ByVal asOSONum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterPost"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' Input-only, so this command returns no new version. If the procedure updates the
            ' row, SQL Server changes its timestamp, and any later write on the same order needs a
            ' freshly read value, for example from OSOMasterGetOne.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        Return sqlcmd

    End Function

    Public Function OSOMasterReopen(ByVal asOSONum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterReopen"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        Return sqlcmd
    End Function

    Public Function OSOMasterAmend(ByVal asOSONum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterAmend"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        Return sqlcmd

    End Function

    Public Function OSOMasterApprove(ByVal asOSONum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterApprove"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        Return sqlcmd

    End Function

    ''' <summary>
    ''' Unlike the status builders, this one sends no status or row version, only the order, the
    ''' current company and the acting user.
    ''' </summary>
    Public Function OSO_OSOProgressAddNew(ByVal asOSONum As String) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSO_OSOProgressAddNew"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With

        Return sqlcmd

    End Function

    Public Function OSOMasterClose(ByVal asOSONum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterClose"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        Return sqlcmd

    End Function

    Public Function OSOMasterDel(ByVal asOSONum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterDel"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        Return sqlcmd

    End Function

    Public Function OSOMasterVoid(ByVal asOSONum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterVoid"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        Return sqlcmd

    End Function

    ''' <summary>
    ''' Reads one master by number, optionally with the row version the caller already holds.
    ''' </summary>
    Public Function OSOMasterGetOne(ByVal asOSONum As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterGetOne"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            ' Passing Nothing sends DBNull, so a first read with no stored version still gets a
            ' valid parameter; a byte array from an earlier read is sent as is.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, DBNull.Value, aoRowVersion)
        End With

        Return sqlcmd

    End Function

    ''' <summary>
    ''' Maps one edited master row onto the save procedure. Each column named below must exist in
    ''' the row view's table, or the DataRowView indexer throws before any command is returned.
    ''' Columns holding DBNull are sent as SQL NULL; only the payment term also turns an empty
    ''' string into NULL.
    ''' </summary>
    Public Function OSOMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSOMasterSave"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = aoDRV("OSOM_OSONum")
            ' InputOutput so any order number the procedure writes back can be read from
            ' Parameters("@OSONum").Value after execution and stored in OSOM_OSONum.
            .Item("@OSONum").Direction = ParameterDirection.InputOutput
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_CompanyCode")
            ' Size limits the value sent to 15 characters, while the list builders accept print
            ' numbers of up to 22 characters as a filter.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("OSOM_PrintNum")
            .Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_SuppCode")
            .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("OSOM_OrderDate")
            .Add("@OSOTCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_OSOTCode")
            .Add("@ExpFinishDate", SqlDbType.DateTime).Value = aoDRV("OSOM_ExpFinishDate")
            .Add("@PrePressFormeIssueTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_PrePressFormeIssueTypeCode")
            .Add("@OSOReasonCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_OSOReasonCode")
            .Add("@ReferedPerson", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_ReferedPerson")
            .Add("@SuppContactPerson", SqlDbType.NVarChar, 50).Value = aoDRV("OSOM_SuppContactPerson")
            .Add("@SuppDeliAddress", SqlDbType.NVarChar, 200).Value = aoDRV("OSOM_SuppDeliAddress")
            .Add("@ReturnAddress", SqlDbType.NVarChar, 200).Value = aoDRV("OSOM_ReturnAddress")
            .Add("@Detail", SqlDbType.NVarChar, 4000).Value = aoDRV("OSOM_Detail")
            .Add("@CurrCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_CurrCode")
            ' DBNull.ToString returns "", so a DBNull cell and an empty string both send DBNull,
            ' while a code such as "P01" is sent as stored. This keeps a blank payment term from
            ' going out as an empty code.
            .Add("@PayTermCode", SqlDbType.VarChar, 10).Value = IIf(aoDRV("OSOM_PayTermCode").ToString = "", DBNull.Value, aoDRV("OSOM_PayTermCode"))
            .Add("@OtherCharges", SqlDbType.Decimal, 9).Value = aoDRV("OSOM_OtherCharges")
            .Add("@ProgressRemark", SqlDbType.NVarChar, 500).Value = aoDRV("OSOM_ProgressRemark")
            .Add("@RoutingDesc", SqlDbType.NVarChar, 500).Value = aoDRV("OSOM_RoutingDesc")
            .Add("@Remark", SqlDbType.NVarChar, 2000).Value = aoDRV("OSOM_Remark")
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_StatusCode")
            ' Read from an OPGM_ column, not an OSOM_ one, so the row view passed in must carry
            ' this column as well.
            .Add("@OwnReply", SqlDbType.NVarChar, 200).Value = aoDRV("OPGM_OwnReply")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OSOM_RowVersion")
            ' InputOutput so the caller can copy the version returned after execution back into
            ' OSOM_RowVersion; keeping the old value would hand a stale version to the next save
            ' or status change.
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            ' Sent verbatim; which mode strings are accepted, and what each does, is decided by
            ' the procedure.
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
        End With

        Return sqlcmd

    End Function

    Public Function OSONumOfRoutingSave(ByVal aoDRV As DataRowView) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSONumOfRoutingSave"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = aoDRV("ONOR_OSONum")
            .Add("@ONOR_MachNumPRT", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_MachNumPRT")
            .Add("@ONOR_ColorNumPRT", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_ColorNumPRT")
            .Add("@ONOR_MachNumWEB", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_MachNumWEB")
            .Add("@ONOR_ColorNumWEB", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_ColorNumWEB")
            .Add("@ONOR_Folding", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Folding")
            .Add("@ONOR_Gathering", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Gathering")
            .Add("@ONOR_Sewing", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Sewing")
            .Add("@ONOR_SaddleStitch", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_SaddleStitch")
            .Add("@ONOR_Limpbound", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Limpbound")
            .Add("@ONOR_CoverWithFalp", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_CoverWithFalp")
            .Add("@ONOR_CaseMaking", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_CaseMaking")
            .Add("@ONOR_CaseBound", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_CaseBound")
            .Add("@ONOR_UV", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_UV")
            .Add("@ONOR_SpotUV", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_SpotUV")
            .Add("@ONOR_Lamination", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Lamination")
            .Add("@ONOR_PotanEmboss", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_PotanEmboss")
            .Add("@ONOR_Die", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Die")
            .Add("@ONOR_Graining", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Graining")
            .Add("@ONOR_Sorting", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Sorting")
            .Add("@ONOR_Wrapping", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Wrapping")
            .Add("@ONOR_HandBook", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_HandBook")
            .Add("@ONOR_Potan", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Potan")
            .Add("@ONOR_Shrinkwrapp", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Shrinkwrapp")
            .Add("@ONOR_SingerSewn", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_SingerSewn")
            .Add("@ONOR_Box", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Box")
            .Add("@ONOR_HandBottle", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_HandBottle")
            .Add("@ONOR_Envelop", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Envelop")
            .Add("@ONOR_Other", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Other")
            .Add("@ONOR_Handfold", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_Handfold")
            .Add("@ONOR_HandGather", SqlDbType.Decimal, 9).Value = aoDRV("ONOR_HandGather")
            .Add("@User", SqlDbType.NVarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ONOR_RowVersion")
            ' InputOutput so the caller can refresh ONOR_RowVersion from this parameter after
            ' execution before saving the same routing row again.
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
        End With

        Return sqlcmd

    End Function


#End Region

#Region "OSO Detail"

    ''' <summary>
    ''' Returns the command for every detail line of one order, with text in the current language
    ''' sequence.
    ''' </summary>
    Public Function OSODetGetAll(ByVal asOSONum As String) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSODetGetAll"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
        End With

        Return sqlcmd

    End Function

    ''' <summary>
    ''' Reads one detail line by order number and line number.
    ''' </summary>
    Public Function OSODetGetOne(ByVal asOSONum As String, ByVal aiLineNum As Integer) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSODetGetOne"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            ' SmallInt holds -32768 to 32767, so a larger line number fails when the command
            ' executes, even though OSODetSave sends LineNum as Int.
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
        End With

        Return sqlcmd

    End Function

    ''' <summary>
    ''' Saves one detail line from a row view that must hold both OSOD_ and OSOM_ columns.
    ''' </summary>
    Public Function OSODetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.CommandText = "OSODetSave"

        With sqlcmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = aoDRV("OSOD_OSONum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("OSOD_LineNum")
            ' InputOutput so a line number the procedure writes back, for example for a new line,
            ' can be read after execution and stored in OSOD_LineNum.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@JORLineNum", SqlDbType.Int).Value = aoDRV("OSOD_JORLineNum")
            .Add("@OSRTNum", SqlDbType.VarChar, 30).Value = aoDRV("OSOD_OSRTNum")
            .Add("@OSOQty", SqlDbType.Decimal, 9).Value = aoDRV("OSOD_OSOQty")
            .Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("OSOD_UnitPrice")
            .Add("@OtherCharges", SqlDbType.Decimal, 9).Value = aoDRV("OSOD_OtherCharges")
            .Add("@NoticeDate", SqlDbType.DateTime).Value = aoDRV("OSOD_NoticeDate")
            .Add("@ExpReturnDate", SqlDbType.DateTime).Value = aoDRV("OSOD_ExpReturnDate")
            ' Status and row version come from the OSOM_ columns, not OSOD_ ones, so the detail
            ' row view must carry the master's current values; a stale master version there is
            ' what gets sent.
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_StatusCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OSOM_RowVersion")
            ' The version handed back after execution should be copied into OSOM_RowVersion so the
            ' next detail or master write starts from it.
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            ' Passed through unchanged, as in OSOMasterSave; the procedure decides what each mode
            ' means.
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
        End With

        Return sqlcmd

    End Function

#End Region

End Module
End Namespace
