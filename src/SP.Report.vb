' Builds SqlCommand objects that call named stored procedures for monthly and daily stock reports,
' item cost history, purchase order undeletion and a user function-group check. Each function
' creates a new command, marks it as a stored procedure, adds typed parameters in a fixed order
' and returns it without a connection, so the caller must attach one, execute it and dispose of
' it. Several functions read the shared Login values (LangSeqNum, UserID, CompanyCode) at build
' time, so the login must be populated before any of them is called. Optional filters become
' DBNull by different tests: some check for Nothing, others for an empty string or zero.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Both date strings go through CDate, which parses using the current culture, so an
    ''' unparseable string throws InvalidCastException here, before any command is returned. Filter
    ''' arguments that are Nothing become SQL NULL; an empty string is not treated as missing and is
    ''' sent as an empty varchar.
    ''' </summary>
    Public Function RPX_MonthlyPaperByPaperType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asWHOwnerCode As String, _
                                            ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abHideTransfer As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_MonthlyPaperByPaperType"

        With loCommand.Parameters
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' IsNothing catches only Nothing, so "" passes through as a real value. Because the
            ' parameter size is 10, SqlClient sends at most 10 characters of a longer code.
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' IIf returns the Object 1 or 0, which the Bit parameter sends as true or false.
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer = True, 1, 0)
            ' The language number is taken from Login when the command is built, not when it runs,
            ' so a command built before a language change keeps the old value.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Uses the same parameter list and null mapping as RPX_MonthlyPaperByPaperType, and only the
    ''' procedure name differs, so a change to one parameter set usually needs the same change in
    ''' the other.
    ''' </summary>
    Public Function RPX_MonthlyMaterialByItemType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asWHOwnerCode As String, _
                                            ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abHideTransfer As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_MonthlyMaterialByItemType"

        With loCommand.Parameters
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer = True, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Year and month arrive as Short. Month is sent as TinyInt, which only holds 0 to 255, so a
    ''' negative month fails when the command executes rather than here.
    ''' </summary>
    Public Function RPX_MonthlyBalanceSummary4Pap(ByVal aiYear As Short, ByVal aiMonth As Short, ByVal asCompanyCode As String, ByVal asItemTypeCode As String, ByVal abFilterZeroQty As Boolean, ByVal abFilterZeroCost As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_MonthlyBalanceSummary4Pap"

        With loCommand.Parameters
            .Add("@Year", SqlDbType.SmallInt).Value = aiYear
            .Add("@Month", SqlDbType.TinyInt).Value = aiMonth
            ' The company code has no null mapping, so Nothing is passed through as the parameter
            ' value unchanged.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            ' This branch reads .Length, so a Nothing item type code throws
            ' NullReferenceException, unlike the IsNothing checks above. An empty string is the
            ' only way to send NULL, for example "" becomes DBNull and "AB" is sent as "AB".
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = _
                IIf(asItemTypeCode.Length = 0, DBNull.Value, asItemTypeCode)
            .Add("@FilterZeroQty", SqlDbType.Bit, 2).Value = IIf(abFilterZeroQty, 1, 0)
            .Add("@FilterZeroCost", SqlDbType.Bit, 2).Value = IIf(abFilterZeroCost, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Same parameters, order and mapping as RPX_MonthlyBalanceSummary4Pap, with only the procedure
    ''' name changed.
    ''' </summary>
    Public Function RPX_MonthlyBalanceSummary4Mat(ByVal aiYear As Short, ByVal aiMonth As Short, ByVal asCompanyCode As String, ByVal asItemTypeCode As String, ByVal abFilterZeroQty As Boolean, ByVal abFilterZeroCost As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_MonthlyBalanceSummary4Mat"

        With loCommand.Parameters
            .Add("@Year", SqlDbType.SmallInt).Value = aiYear
            .Add("@Month", SqlDbType.TinyInt).Value = aiMonth
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = _
                IIf(asItemTypeCode.Length = 0, DBNull.Value, asItemTypeCode)
            .Add("@FilterZeroQty", SqlDbType.Bit, 2).Value = IIf(abFilterZeroQty, 1, 0)
            .Add("@FilterZeroCost", SqlDbType.Bit, 2).Value = IIf(abFilterZeroCost, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Same parameter shape as the other balance summary builders, so Nothing for the item type
    ''' code also throws here.
    ''' </summary>
    Public Function RPX_MonthlyBalanceSummary4CustPap(ByVal aiYear As Short, ByVal aiMonth As Short, ByVal asCompanyCode As String, ByVal asItemTypeCode As String, ByVal abFilterZeroQty As Boolean, ByVal abFilterZeroCost As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_MonthlyBalanceSummary4CustPap"

        With loCommand.Parameters
            .Add("@Year", SqlDbType.SmallInt).Value = aiYear
            .Add("@Month", SqlDbType.TinyInt).Value = aiMonth
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = _
                IIf(asItemTypeCode.Length = 0, DBNull.Value, asItemTypeCode)
            .Add("@FilterZeroQty", SqlDbType.Bit, 2).Value = IIf(abFilterZeroQty, 1, 0)
            .Add("@FilterZeroCost", SqlDbType.Bit, 2).Value = IIf(abFilterZeroCost, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Last of the four balance summary builders that share one parameter layout, differing only in
    ''' the procedure called.
    ''' </summary>
    Public Function RPX_MonthlyBalanceSummary4CustMat(ByVal aiYear As Short, ByVal aiMonth As Short, ByVal asCompanyCode As String, ByVal asItemTypeCode As String, ByVal abFilterZeroQty As Boolean, ByVal abFilterZeroCost As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_MonthlyBalanceSummary4CustMat"

        With loCommand.Parameters
            .Add("@Year", SqlDbType.SmallInt).Value = aiYear
            .Add("@Month", SqlDbType.TinyInt).Value = aiMonth
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = _
                IIf(asItemTypeCode.Length = 0, DBNull.Value, asItemTypeCode)
            .Add("@FilterZeroQty", SqlDbType.Bit, 2).Value = IIf(abFilterZeroQty, 1, 0)
            .Add("@FilterZeroCost", SqlDbType.Bit, 2).Value = IIf(abFilterZeroCost, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Takes no parameters, so the procedure's result depends only on server-side data, and the
    ''' returned command is ready to execute once a connection is attached.
    ''' </summary>
    Public Function TransReportTypeListCombo() As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "TransReportTypeListCombo"
        Return loCommand
    End Function


    ''' <summary>
    ''' Year and month are Integer here but are sent as SmallInt and TinyInt, so values above 32767
    ''' or 255 fail at execution. Zero is the "not given" value, for example a year of 0 and a month
    ''' of 3 sends NULL and 3.
    ''' </summary>
    Public Function ItemCostHistoryGetAll(ByVal aiYear As Integer, ByVal aiMonth As Integer, ByVal asCompanyCode As String, _
                                        ByVal asMatTypeCode As String, ByVal abispaper As Boolean, _
                                        ByVal asItemTypeCode As String, ByVal asItemNum As String) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemCostHistoryGetAll"

        With loCommand.Parameters
            .Add("@Year", SqlDbType.SmallInt).Value = IIf(aiYear = 0, DBNull.Value, aiYear)
            .Add("@Month", SqlDbType.TinyInt).Value = IIf(aiMonth = 0, DBNull.Value, aiMonth)
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            ' A VB string comparison treats Nothing as equal to "", so both Nothing and an empty
            ' string become NULL for the three code filters in this function.
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMatTypeCode = "", DBNull.Value, asMatTypeCode)
            ' Paper versus non-paper is always sent as 1 or 0 and has no NULL option, unlike the
            ' other filters.
            .Add("@IsPaper", SqlDbType.Bit).Value = IIf(abispaper = True, 1, 0)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(asItemTypeCode = "", DBNull.Value, asItemTypeCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(asItemNum = "", DBNull.Value, asItemNum)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
        Return loCommand
    End Function

    Public Function ItemCostHistoryCheckExist(ByVal aiYear As Integer, ByVal aiMonth As Integer, ByVal asCompanyCode As String, _
                                              ByVal asMatType As String, ByVal abIsPaper As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemCostHistoryCheckExist"

        With loCommand.Parameters
            .Add("@Year", SqlDbType.SmallInt).Value = IIf(aiYear = 0, DBNull.Value, aiYear)
            .Add("@Month", SqlDbType.TinyInt).Value = IIf(aiMonth = 0, DBNull.Value, aiMonth)
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            ' As above, Nothing compares equal to "", so a Nothing material type is also sent as
            ' NULL.
            .Add("@MatType", SqlDbType.VarChar, 20).Value = IIf(asMatType = "", DBNull.Value, asMatType)
            .Add("@IsPaper", SqlDbType.Bit).Value = IIf(abIsPaper = True, 1, 0)
        End With
        Return loCommand
    End Function

    ''' <summary>
    ''' The PO number is passed as given, with no null mapping and at most 15 characters sent.
    ''' </summary>
    Public Function POUnDel(ByVal asPONum As String) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "POUnDel"
        With loCommand.Parameters
            .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
            ' The acting user comes from Login.UserID rather than from an argument, so the command
            ' records whoever is logged in when it is built.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCommand
    End Function

    ''' <summary>
    ''' Company code comes from Login, while the user code is an argument, so this can check another
    ''' user within the current company. The description is NVarChar, so non-ASCII group names keep
    ''' their characters.
    ''' </summary>
    Public Function CheckUserBelongToFuncGrp(ByVal asUserCode As String, _
                                             ByVal asFuncGrpDesc As String) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "CheckUserBelongToFuncGrp"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@UserCode", SqlDbType.VarChar, 10).Value = asUserCode
            .Add("@FuncGrpDesc", SqlDbType.NVarChar, 50).Value = asFuncGrpDesc
            ' Output-only parameter with no value set here. After execution, the caller reads
            ' Parameters("@IsUserBelongToGrp").Value, which holds DBNull if the procedure never
            ' assigns it. With a data reader, the value is only available after the reader is
            ' closed.
            .Add("@IsUserBelongToGrp", SqlDbType.Bit).Direction = ParameterDirection.Output
        End With

        Return loCommand
    End Function

#Region "Daily CustPaper By Trans reports"

    ''' <summary>
    ''' The date strings are assigned directly to DateTime parameters, so conversion is left to
    ''' SqlClient at execution time, and a bad string fails then rather than when the command is
    ''' built.
    ''' </summary>
    Public Function RPX_DailyCustPaperByTrans(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, _
                                    ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, _
                                    ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, _
                                    ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, _
                                    ByVal abHideTransfer As Boolean, _
                                    ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_DailyCustPaperByTrans"

        With loCommand.Parameters
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = asTransDateFrom
            .Add("@TransDateTo", SqlDbType.DateTime).Value = asTransDateTo
            ' Each optional filter uses the IsNothing rule, so only Nothing becomes NULL and "" is
            ' sent as an empty code.
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' The Booleans for direction and transfer are assigned directly, which the Bit
            ' parameter accepts. The two weight flags use IIf to send 1 or 0, giving the same
            ' result.
            .Add("@ShowIn", SqlDbType.Bit).Value = abShowIn
            .Add("@ShowOut", SqlDbType.Bit).Value = abShowOut
            .Add("@HideTransfer", SqlDbType.Bit).Value = abHideTransfer
            .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight = True, 1, 0)
            .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight = True, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
        Return loCommand
    End Function

    ''' <summary>
    ''' Same parameters, order and conversions as RPX_DailyCustPaperByTrans, and only the procedure
    ''' name differs, so the two must change together.
    ''' </summary>
    Public Function RPX_DailyCustPaperByTransInPaperTypeSeq(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, _
                                        ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, _
                                        ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, _
                                        ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, _
                                        ByVal abHideTransfer As Boolean, _
                                        ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_DailyCustPaperByTransInPaperTypeSeq"

        With loCommand.Parameters
            ' As in RPX_DailyCustPaperByTrans, the string dates are converted by SqlClient only
            ' when the command executes.
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = asTransDateFrom
            .Add("@TransDateTo", SqlDbType.DateTime).Value = asTransDateTo
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@ShowIn", SqlDbType.Bit).Value = abShowIn
            .Add("@ShowOut", SqlDbType.Bit).Value = abShowOut
            .Add("@HideTransfer", SqlDbType.Bit).Value = abHideTransfer
            .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight = True, 1, 0)
            .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight = True, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
        Return loCommand
    End Function

    ''' <summary>
    ''' Takes the same arguments as the other daily builders but converts dates with CDate and every
    ''' flag with IIf to 1 or 0, so a bad date string throws here at build time.
    ''' </summary>
    Public Function RPX_DailyCustPaperByPaperType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, _
                                    ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, _
                                    ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, _
                                    ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, _
                                    ByVal abHideTransfer As Boolean, _
                                    ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlCommand
        Dim loCommand As New SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_DailyCustPaperByPaperType"

        With loCommand.Parameters
            ' CDate makes parsing depend on the current culture, so the same text can be read as
            ' different days under different regional settings.
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' Each Boolean flag is sent as 1 or 0, and nothing here stops both ShowIn and ShowOut
            ' from being false, so how that combination is handled is up to the procedure.
            .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn = True, 1, 0)
            .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut = True, 1, 0)
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer = True, 1, 0)
            .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight = True, 1, 0)
            .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight = True, 1, 0)
            ' The language number is the last parameter in every daily builder, read from Login at
            ' build time like the monthly reports.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
        Return loCommand
    End Function

#End Region

End Module
End Namespace
