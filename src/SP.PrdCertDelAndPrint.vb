' Builds stored-procedure commands for production certificates. The commands save rows of three
' certificate kinds, delete certificates of six kinds by number, fill lookup combos, clone a
' record and fetch print data. Each function creates a new SqlCommand, sets it to StoredProcedure
' with a fixed procedure name, adds typed parameters and returns it with no connection, no
' transaction and without running it, so the caller attaches those and executes it. The save
' builders read their values from a DataRowView whose column names carry a prefix for each
' certificate kind, and most builders also send the module-level UserID as @ActionBy. UserID and
' LangSeqNum are read when the command is built, so a command built before either changes still
' carries the old value.
Namespace Library
Partial Public Module SP

#Region " PrdCert "

    '創建時間：09/07/2008
    'Storeprocedure_Name: PrdCert4BindedGoodsSave
    'Version : 2005
    Public Function PrdCert4BindedGoodsSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' With no As clause the result is typed Object, so a caller that needs SqlCommand members
        ' must convert it. Every value comes from aoDRV columns prefixed PCBG_. A DataRowView
        ' throws ArgumentException for a column name its table lacks, so the row must come from a
        ' table that has the full column set.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4BindedGoodsSave"
            With .Parameters
                ' Column values are copied into the parameters as they are read, so a DBNull in
                ' the row goes to the procedure as SQL NULL. A string longer than a parameter's
                ' size is cut down by SqlParameter rather than rejected; a 32-character
                ' certificate number, for example, reaches the procedure as its first 30
                ' characters.
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCBG_PCNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PCBG_LineNum")
                ' @LineNum is both sent and returned. After the command has run, the caller can
                ' read loCmd.Parameters("@LineNum").Value to get whatever number the procedure
                ' wrote back, which matters when saving a row whose line number is not yet known.
                ' If the command is run with a data reader, that output value is only filled in
                ' once the reader is closed.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@LotNum", SqlDbType.Int).Value = aoDRV("PCBG_LotNum")
                .Add("@PrdDate", SqlDbType.DateTime).Value = aoDRV("PCBG_PrdDate")
                .Add("@ShiftCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCBG_ShiftCode")
                .Add("@IsOSO", SqlDbType.Bit).Value = aoDRV("PCBG_IsOSO")
                .Add("@JORMNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCBG_JORMNum")
                .Add("@OGRNNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCBG_OGRNNum")
                .Add("@OGRNLineNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCBG_OGRNLineNum")
                .Add("@FinishQty", SqlDbType.Int).Value = aoDRV("PCBG_FinishQty")
                .Add("@WastedQty", SqlDbType.Int).Value = aoDRV("PCBG_WastedQty")
                .Add("@BaseQty", SqlDbType.Int).Value = aoDRV("PCBG_BaseQty")
                .Add("@LevelQty", SqlDbType.Int).Value = aoDRV("PCBG_LevelQty")
                .Add("@SigCount", SqlDbType.Int).Value = aoDRV("PCBG_SigCount")
                .Add("@PieceQty", SqlDbType.Int).Value = aoDRV("PCBG_PieceQty")
                .Add("@RemainQty", SqlDbType.Int).Value = aoDRV("PCBG_RemainQty")
                .Add("@RecordedPerson", SqlDbType.NVarChar, 10).Value = aoDRV("PCBG_RecordedPerson")
                .Add("@RecordedDate", SqlDbType.DateTime).Value = aoDRV("PCBG_RecordedDate")
                .Add("@InitLocation", SqlDbType.NText, 100).Value = aoDRV("PCBG_InitLocation")
                .Add("@CurrLocation", SqlDbType.NText, 100).Value = aoDRV("PCBG_CurrLocation")
                .Add("@IsIn", SqlDbType.Bit).Value = aoDRV("PCBG_IsIn")
                .Add("@IsLast", SqlDbType.Bit).Value = aoDRV("PCBG_IsLast")
                .Add("@IsSuppliment", SqlDbType.Bit).Value = aoDRV("PCBG_IsSuppliment")
                .Add("@IsChecked", SqlDbType.Bit).Value = aoDRV("PCBG_IsChecked")
                .Add("@KnifeQty", SqlDbType.Int).Value = aoDRV("PCBG_KnifeQty")
                .Add("@IsSample", SqlDbType.Bit).Value = aoDRV("PCBG_IsSample")
                .Add("@IsGlobal", SqlDbType.Bit).Value = aoDRV("PCBG_IsGlobal")
                .Add("@SigText", SqlDbType.NText, 20).Value = aoDRV("PCBG_SigText")
                .Add("@SigQty", SqlDbType.Int).Value = aoDRV("PCBG_SigQty")
                .Add("@ConnectTypeCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCBG_ConnectTypeCode")
                .Add("@IsDoubleBind", SqlDbType.Bit).Value = aoDRV("PCBG_IsDoubleBind")
                .Add("@IsUnfinish", SqlDbType.Bit).Value = aoDRV("PCBG_IsUnfinish")
                .Add("@Remark", SqlDbType.NText, 1000).Value = aoDRV("PCBG_Remark")
                .Add("@StatusCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCBG_StatusCode")
                ' @RowVersion keeps the default Input direction, so any new row version produced
                ' by the save is not passed back through this command. The row has to be reloaded
                ' to get the current value before it is saved again.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PCBG_RowVersion")
                '----------------------------Save Trace-----------------------
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
                ' asSaveMode is passed through unchanged and is not checked here, so its meaning
                ' is decided entirely by the procedure.
                .Add("@SaveMode", SqlDbType.NText, 10).Value = asSaveMode
                '----------------------------Save Trace-----------------------
            End With
        End With
        ' The caller owns the returned command and is responsible for its connection, its
        ' execution and its disposal.
        Return loCmd
    End Function

    '创建时间：08/16/2008
    'Storeprocedure_Name: PrdCert4PostpressSave
    'Version : 2005
    Public Function PrdCert4PostpressSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' Follows the same pattern as the bound-goods save but reads PCPP_ columns. It adds
        ' compress, transform, cut-paper quantity, unit code and @Long, and drops the base, level,
        ' signature-count, piece, remain and knife quantities. Its result is also typed Object.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4PostpressSave"
            With .Parameters
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCPP_PCNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PCPP_LineNum")
                ' @LineNum is two-way here too; read it back from the parameter collection only
                ' after the command has executed.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@LotNum", SqlDbType.Int).Value = aoDRV("PCPP_LotNum")
                .Add("@PrdDate", SqlDbType.DateTime).Value = aoDRV("PCPP_PrdDate")
                .Add("@ShiftCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCPP_ShiftCode")
                .Add("@IsOSO", SqlDbType.Bit).Value = aoDRV("PCPP_IsOSO")
                .Add("@JORMNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCPP_JORMNum")
                .Add("@OGRNNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCPP_OGRNNum")
                .Add("@OGRNLineNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCPP_OGRNLineNum")
                .Add("@FinishQty", SqlDbType.Int).Value = aoDRV("PCPP_FinishQty")
                .Add("@WastedQty", SqlDbType.Int).Value = aoDRV("PCPP_WastedQty")
                .Add("@RecordedPerson", SqlDbType.NVarChar, 10).Value = aoDRV("PCPP_RecordedPerson")
                .Add("@RecordedDate", SqlDbType.DateTime).Value = aoDRV("PCPP_RecordedDate")
                .Add("@InitLocation", SqlDbType.NText, 100).Value = aoDRV("PCPP_InitLocation")
                .Add("@CurrLocation", SqlDbType.NText, 100).Value = aoDRV("PCPP_CurrLocation")
                .Add("@IsIn", SqlDbType.Bit).Value = aoDRV("PCPP_IsIn")
                .Add("@IsLast", SqlDbType.Bit).Value = aoDRV("PCPP_IsLast")
                .Add("@IsSuppliment", SqlDbType.Bit).Value = aoDRV("PCPP_IsSuppliment")
                .Add("@IsCompress", SqlDbType.Bit).Value = aoDRV("PCPP_IsCompress")
                .Add("@IsChecked", SqlDbType.Bit).Value = aoDRV("PCPP_IsChecked")
                .Add("@TransformNum", SqlDbType.Bit).Value = aoDRV("PCPP_TransformNum")
                .Add("@CutPaperQty", SqlDbType.Decimal, 9).Value = aoDRV("PCPP_CutPaperQty")
                .Add("@UOMCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCPP_UOMCode")
                .Add("@IsSample", SqlDbType.Bit).Value = aoDRV("PCPP_IsSample")
                .Add("@SigText", SqlDbType.NText, 20).Value = aoDRV("PCPP_SigText")
                .Add("@IsUnfinish", SqlDbType.Bit).Value = aoDRV("PCPP_IsUnfinish")
                .Add("@Remark", SqlDbType.NText, 1000).Value = aoDRV("PCPP_Remark")
                .Add("@Long", SqlDbType.Decimal).Value = aoDRV("PCPP_Long")
                .Add("@StatusCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCPP_StatusCode")
                ' The row version in the PCPP_ column is sent as input only, so after a successful
                ' save the view holds a stale value until it is refreshed.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PCPP_RowVersion")
                '----------------------------Save Trace-----------------------
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
                ' @ActionBy and @SaveMode are added after the row columns, but a stored-procedure
                ' call binds parameters by name, so this order does not matter to the server.
                .Add("@SaveMode", SqlDbType.NText, 10).Value = asSaveMode
                '----------------------------Save Trace-----------------------
            End With
        End With
        Return loCmd
    End Function

    '创建时间：08/16/2008
    'Storeprocedure_Name: PrdCert4OthersSave
    'Version : 2005
    Public Function PrdCert4OthersSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' Reads PCOT_ columns. Instead of the printing quantities it sends worker count, work
        ' time, rework time and work centre, and it has no wasted quantity. As in the other two
        ' save builders, the result is typed Object.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4OthersSave"
            With .Parameters
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCOT_PCNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PCOT_LineNum")
                ' The line number returned through this parameter is not copied back into aoDRV
                ' here; the caller must do that if the row should show it.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@LotNum", SqlDbType.Int).Value = aoDRV("PCOT_LotNum")
                .Add("@PrdDate", SqlDbType.DateTime).Value = aoDRV("PCOT_PrdDate")
                .Add("@ShiftCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCOT_ShiftCode")
                .Add("@IsOSO", SqlDbType.Bit).Value = aoDRV("PCOT_IsOSO")
                .Add("@JORMNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCOT_JORMNum")
                .Add("@OGRNNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCOT_OGRNNum")
                .Add("@OGRNLineNum", SqlDbType.NVarChar, 30).Value = aoDRV("PCOT_OGRNLineNum")
                .Add("@FinishQty", SqlDbType.Int).Value = aoDRV("PCOT_FinishQty")
                .Add("@RecordedPerson", SqlDbType.NVarChar, 10).Value = aoDRV("PCOT_RecordedPerson")
                .Add("@RecordedDate", SqlDbType.DateTime).Value = aoDRV("PCOT_RecordedDate")
                .Add("@InitLocation", SqlDbType.NText, 100).Value = aoDRV("PCOT_InitLocation")
                .Add("@CurrLocation", SqlDbType.NText, 100).Value = aoDRV("PCOT_CurrLocation")
                .Add("@IsIn", SqlDbType.Bit).Value = aoDRV("PCOT_IsIn")
                .Add("@IsLast", SqlDbType.Bit).Value = aoDRV("PCOT_IsLast")
                .Add("@IsChecked", SqlDbType.Bit).Value = aoDRV("PCOT_IsChecked")
                .Add("@WorkerNum", SqlDbType.Int).Value = aoDRV("PCOT_WorkerNum")
                .Add("@WorkTime", SqlDbType.Decimal, 9).Value = aoDRV("PCOT_WorkTime")
                .Add("@ReWorkTime", SqlDbType.Decimal, 9).Value = aoDRV("PCOT_ReWorkTime")
                .Add("@WorkCentreCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCOT_WorkCentreCode")
                .Add("@IsSample", SqlDbType.Bit).Value = aoDRV("PCOT_IsSample")
                .Add("@SigText", SqlDbType.NText, 20).Value = aoDRV("PCOT_SigText")
                .Add("@IsUnfinish", SqlDbType.Bit).Value = aoDRV("PCOT_IsUnfinish")
                .Add("@Remark", SqlDbType.NText, 1000).Value = aoDRV("PCOT_Remark")
                .Add("@StatusCode", SqlDbType.NVarChar, 10).Value = aoDRV("PCOT_StatusCode")
                ' As in the other save builders, a missing PCOT_RowVersion column throws when this
                ' line runs, and the parameters added before it stay on the discarded command.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PCOT_RowVersion")
                '----------------------------Save Trace-----------------------
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NText, 10).Value = asSaveMode
                '----------------------------Save Trace-----------------------
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' This delete builder and the five after it send only the certificate number and the current
    ''' UserID. No row data or row version goes with them, so the procedure receives no concurrency
    ''' value from the client.
    ''' </summary>
    Public Function PrdCert4PrintDel(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4PrintDel"
            With .Parameters
                ' Passing Nothing leaves the parameter value null, which ADO.NET treats as not
                ' supplied rather than as SQL NULL. Pass DBNull.Value when NULL is meant.
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = asPCNum
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as the print delete; only the procedure name differs.
    ''' </summary>
    Public Function PrdCert4WebpressDel(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4WebpressDel"
            With .Parameters
                ' Certificate numbers over 30 characters are truncated by the parameter size, so
                ' two long numbers that share their first 30 characters would reach the procedure
                ' as the same value.
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = asPCNum
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two-parameter delete, aimed at the bind procedure.
    ''' </summary>
    Public Function PrdCert4BindDel(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4BindDel"
            With .Parameters
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = asPCNum
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two-parameter delete for bound goods; it has no DataRowView counterpart, unlike
    ''' PrdCert4BindedGoodsSave.
    ''' </summary>
    Public Function PrdCert4BindedGoodsDel(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4BindedGoodsDel"
            With .Parameters
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = asPCNum
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two-parameter delete for postpress certificates.
    ''' </summary>
    Public Function PrdCert4PostpressDel(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4PostpressDel"
            With .Parameters
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = asPCNum
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same two-parameter delete for the others kind.
    ''' </summary>
    Public Function PrdCert4OthersDel(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCert4OthersDel"
            With .Parameters
                .Add("@PCNum", SqlDbType.NVarChar, 30).Value = asPCNum
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the type-list combo query, filtered by group code and localised by the current
    ''' language number.
    ''' </summary>
    Public Function PrdCertTypeListCombo(ByVal asPrdCertGroupCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertTypeListCombo"
            With .Parameters
                ' "ALL" is turned into DBNull before sending: "ALL" goes as SQL NULL, while a code
                ' such as "G1" goes through as "G1". IIf evaluates both branches and returns
                ' Object, which is fine here because both branches are plain values. Under Option
                ' Compare Binary the test is case-sensitive, so "all" is sent literally.
                .Add("@PrdCertGroupCode", SqlDbType.NVarChar, 10).Value = IIf(asPrdCertGroupCode = "ALL", DBNull.Value, asPrdCertGroupCode)
                ' LangSeqNum is read when the command is built; a command built and then reused
                ' after a language switch still asks for the earlier language.
                .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The only input is the current language number, so every call at the same LangSeqNum produces
    ''' an identical request.
    ''' </summary>
    Public Function Routing4MachineTypeListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Routing4MachineTypeListCombo"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' This command has no parameters, so its result depends neither on the user nor on the
    ''' language setting.
    ''' </summary>
    Public Function PrdCertGroupListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertGroupListCombo"
        End With
        Return loCmd
    End Function

    '09/26/2008
    Public Function BookPartListComboWithDefineParts() As SqlClient.SqlCommand
        ' Also parameterless; the procedure's name alone decides what the combo receives.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartListComboWithDefineParts"
        End With
        Return loCmd
    End Function

    '創建時間：08/26/2008
    'Storeprocedure_Name: JOISClone
    'Version : 2005
    Public Function JOISClone(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        ' asLineNum arrives as a string but feeds an Int parameter.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOISClone"
            With .Parameters
                ' The print number is limited to 15 characters, half the size used for certificate
                ' numbers elsewhere in this module; longer input is truncated.
                .Add("@PrintNum", SqlDbType.NVarChar, 15).Value = asPrintNum
                ' The string is converted only when the command executes, not when this line runs.
                ' "12" is sent as 12, while "" or "A1" makes execution fail, so a bad line number
                ' shows up at the caller's Execute call.
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
                '----------------------------Save Trace-----------------------
                .Add("@ActionBy", SqlDbType.NVarChar, 10).Value = UserID
                '----------------------------Save Trace-----------------------
            End With
        End With
        Return loCmd
    End Function

    '创建时间：09/11/2008
    '功能：印刷订单数码打印P12-17
    Public Function PRN_PrdCert4Print(ByVal asPCNum As String) As SqlClient.SqlCommand
        ' The six print builders take one string and send it as NText up to 4000 characters,
        ' unlike the 30-character NVarChar used by the deletes, so they accept much longer input.
        ' None of them sends UserID or the language number.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_PrdCert4Print"
            With .Parameters
                ' The value is passed as given; the procedure alone interprets its content.
                .Add("@PCNum", SqlDbType.NText, 4000).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function

    '创建时间：09/11/2008
    '功能：印刷订单数码打印P12-18
    Public Function PRN_PrdCert4Webpress(ByVal asPCNum As String) As SqlClient.SqlCommand
        ' Same single-parameter print request, for the webpress procedure.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_PrdCert4Webpress"
            With .Parameters
                .Add("@PCNum", SqlDbType.NText, 4000).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function

    '创建时间：09/11/2008
    '功能：印刷订单数码打印P12-19
    Public Function PRN_PrdCert4Bind(ByVal asPCNum As String) As SqlClient.SqlCommand
        ' Same single-parameter print request, for the bind procedure.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_PrdCert4Bind"
            With .Parameters
                .Add("@PCNum", SqlDbType.NText, 4000).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function

    '创建时间：08/26/2008
    '功能：印刷订单数码打印P12-23
    Public Function PRN_PrdCert4BindedGoods(ByVal asPCNum As String) As SqlClient.SqlCommand
        ' Same single-parameter print request for bound goods, the reporting side of
        ' PrdCert4BindedGoodsSave.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_PrdCert4BindedGoods"
            With .Parameters
                .Add("@PCNum", SqlDbType.NText, 4000).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function

    '创建时间：08/26/2008
    '功能：印刷订单数码打印P12-25
    Public Function PRN_PrdCert4Postpress(ByVal asPCNum As String) As SqlClient.SqlCommand
        ' Same single-parameter print request for postpress certificates.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_PrdCert4Postpress"
            With .Parameters
                .Add("@PCNum", SqlDbType.NText, 4000).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function

    '创建时间：08/26/2008
    '功能：印刷订单数码打印P12-26
    Public Function PRN_PrdCert4Others(ByVal asPCNum As String) As SqlClient.SqlCommand
        ' Same single-parameter print request for the others kind, the last of the six print
        ' builders.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_PrdCert4Others"
            With .Parameters
                .Add("@PCNum", SqlDbType.NText, 4000).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function

#End Region

End Module
End Namespace
