' Builds ready-to-run stored procedure commands for packing OSO records, email alert settings and
' recipient lookups, shipping-instruction job links, packing list files, settlement masters with
' their detail and money-project lines, and a few parameterless lookup lists. Every function
' creates a new SqlCommand, marks it as a stored procedure call, names the procedure and adds
' typed parameters. It then returns the command without a connection and without running it, so
' the caller must attach a connection (and any transaction) and execute it. Several functions read
' the shared Login state (UserID, EmplCode, LangSeqNum), so that state must be filled before they
' are called. The three Save functions copy columns from a DataRowView and mark their key
' parameter InputOutput, so the caller can read a value back from the command after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Nel

#Region "isPackingOSOMasterPOST"
    Function isPackingOSOMasterPOST(ByVal POSOMNum As String) As SqlCommand
        ' The command has no Connection or Transaction yet; executing it as returned fails until
        ' the caller assigns one.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "isPackingOSOMasterPOST"

        ' With Size 30, ADO.NET sends at most 30 characters of a longer string. Unlike
        ' PackingOSOMasterDel, an empty string is sent as an empty string here, not as NULL.
        loCmd.Parameters.Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum

        Return loCmd
    End Function
#End Region

#Region " PKNumAddrCombo Store Procedure "
    Function PKNumAddrCombo(ByVal printNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PKNumAddrCombo"

        With loCmd.Parameters
            ' This print number is capped at 15 characters, while most other print number
            ' parameters in this module allow 30. A 20-character value passed here would reach the
            ' procedure cut to 15.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = printNum
        End With

        Return loCmd
    End Function
#End Region

#Region "PackingOSOMaster Delete"
    Function PackingOSOMasterDel(ByVal POSOMNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingOSOMasterDel"

        With loCmd.Parameters
            ' In VB, Nothing = "" is True for a String, so both Nothing and "" become DBNull and
            ' reach the procedure as SQL NULL. Any other value, e.g. "PO001", is sent unchanged.
            ' IIf returns Object, which is why DBNull and a String can share one expression.
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = IIf(POSOMNum = "", DBNull.Value, POSOMNum)
        End With

        Return loCmd
    End Function
#End Region

#Region "PackingOSODet Delete"
    Function PackingOSODetDel(ByVal POSODMasterNum As String, ByVal POSODLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingOSODetDel"

        With loCmd.Parameters
            ' The empty-to-NULL mapping applies only to the master number. The line number below
            ' is an Integer and is always sent as a number, so 0 goes out as 0.
            .Add("@POSODMasterNum", SqlDbType.VarChar, 30).Value = IIf(POSODMasterNum = "", DBNull.Value, POSODMasterNum)
            .Add("@POSODLineNum", SqlDbType.Int).Value = POSODLineNum
        End With

        Return loCmd
    End Function
#End Region

#Region "Email Alert List Store Procedure"
    Function EmailAlertList(ByVal EAEmployNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "EmailAlertList"

        With loCmd.Parameters
            ' The employee number is sent as NVarChar(10), the same type and size that
            ' EmailAlertSave uses for @EAEmployNum.
            .Add("@EAEmployNum", SqlDbType.NVarChar, 10).Value = EAEmployNum
        End With

        Return loCmd
    End Function
#End Region

#Region "Email Alert Combo Store Procedure"
    Function EmailAlertCombo() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "EmailAlertCombo"

        ' No parameters are added, so the procedure receives no filter from this code.
        Return loCmd
    End Function
#End Region

#Region "EmailAlert Get One Store Procedure"
    Function EmailAlertGetOne(ByVal EAID As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "EmailAlertGetOne"

        With loCmd.Parameters
            ' The argument is a String but the parameter is Int. Conversion happens only when the
            ' command executes, so a value like "12" works, while "" or "abc" fails at execution
            ' time rather than here.
            .Add("@EAID", SqlDbType.Int).Value = EAID
        End With

        Return loCmd
    End Function
#End Region

#Region "EmailAlert Save Store Procedure"
    Function EmailAlertSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "EmailAlertSave"

        With loCmd.Parameters
            .Add("@EAID", SqlDbType.Int).Value = aoDRV("EAID")
            ' Because @EAID is InputOutput, the caller can read Parameters("@EAID").Value after
            ' executing to get whatever value the procedure writes back, e.g. a key for a newly
            ' added alert.
            .Item("@EAID").Direction = ParameterDirection.InputOutput
            .Add("@EAEmployNum", SqlDbType.NVarChar, 10).Value = aoDRV("EAEmployNum")
            .Add("@EAFormName", SqlDbType.NVarChar, 50).Value = aoDRV("EAFormName")
            ' The suspend flag is taken straight from the row as a Bit, so the row's column must
            ' hold a Boolean or DBNull.
            .Add("@EAIsSuspend", SqlDbType.Bit).Value = aoDRV("EAIsSuspend")
            ' The acting user comes from the login session, not from the row, so the same row
            ' saved by two users sends two different @ActionBy values.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The save mode is sent as fixed-length Char(10). Any string longer than 10 characters
            ' is cut to 10.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' The row's EARowVersion column is passed under the name @RowVersion. The column and
            ' parameter names differ, so renaming either side needs care.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("EARowVersion")
        End With

        Return loCmd
    End Function
#End Region

#Region "Get Email Address of Alert Store Procedure"
    Function GetAlertEmail(ByVal EAFormName As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetAlertEmail"

        With loCmd.Parameters
            ' The form name uses the same NVarChar(50) type and size that EmailAlertSave uses for
            ' @EAFormName.
            .Add("@EAFormName", SqlDbType.NVarChar, 50).Value = EAFormName
        End With

        Return loCmd
    End Function
#End Region

#Region "SIFileCommonJobGetAll Store Procedure"
    Function SIFileCommonJobGetAll(ByVal SIFJ_SIID As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SIFileCommonJobGetAll"

        With loCmd.Parameters
            ' The SI id is sent as VarChar(30), matching the @SIFJ_SIID parameter in
            ' SIFileCommonJobSave.
            .Add("@SIFJ_SIID", SqlDbType.VarChar, 30).Value = SIFJ_SIID
        End With

        Return loCmd
    End Function
#End Region

#Region "SIFileCommonJobSave Store Procedure"
    Function SIFileCommonJobSave(ByVal SIFJ_SIID As String, ByVal SIFJ_PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SIFileCommonJobSave"

        With loCmd.Parameters
            .Add("@SIFJ_SIID", SqlDbType.VarChar, 30).Value = SIFJ_SIID
            ' The print number here allows 30 characters, unlike the 15-character limit in
            ' PKNumAddrCombo.
            .Add("@SIFJ_PrintNum", SqlDbType.VarChar, 30).Value = SIFJ_PrintNum
        End With

        Return loCmd
    End Function
#End Region

#Region " Update PackingList File Path "
    Function PackingListFilePathUpdate(ByVal PLF_ID As String, ByVal PLF_FilePath As String, ByVal PLF_FileURL As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingListFilePathUpdate"

        ' Only the id maps "" or Nothing to NULL. An empty path or URL on the next lines is sent
        ' as an empty string.
        loCmd.Parameters.Add("@PLF_ID", SqlDbType.VarChar, 30).Value = IIf(PLF_ID = "", DBNull.Value, PLF_ID)
        loCmd.Parameters.Add("@PLF_FilePath", SqlDbType.NVarChar, 250).Value = PLF_FilePath
        loCmd.Parameters.Add("@PLF_FileURL", SqlDbType.NVarChar, 250).Value = PLF_FileURL

        Return loCmd
    End Function
#End Region

#Region " AllUserListCombo Store Procedure "
    Function AllUserListCombo(ByVal DEPT_Code As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "AllUserListCombo"

        With loCmd.Parameters
            ' The department code is passed as given, with no empty-to-NULL mapping.
            .Add("@DEPT_Code", SqlDbType.NVarChar, 20).Value = DEPT_Code
        End With

        Return loCmd
    End Function
#End Region

#Region " Get CustCode Store Procedure "
    Function GetCustCode(ByVal JOM_PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetCustCode"

        With loCmd.Parameters
            ' Like the other lookups keyed by job print number, this sends @JOM_PrintNum as
            ' VarChar(30).
            .Add("@JOM_PrintNum", SqlDbType.VarChar, 30).Value = JOM_PrintNum
        End With

        Return loCmd
    End Function
#End Region

#Region " Get OverseaOfice Email Store Procedure "
    Function GetOverseaOficeEmail(ByVal JOM_PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetOverseaOficeEmail"

        With loCmd.Parameters
            .Add("@JOM_PrintNum", SqlDbType.VarChar, 30).Value = JOM_PrintNum
        End With

        Return loCmd
    End Function
#End Region

#Region " Get Email Address by EMPL_Code Store Procedure "
    Function GetEmployEmail(ByVal EMPL_Code As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetEmployEmail"

        With loCmd.Parameters
            ' Employee code is NVarChar(10), while FindPeople sends the logged-in employee code as
            ' VarChar(10).
            .Add("@EMPL_Code", SqlDbType.NVarChar, 10).Value = EMPL_Code
        End With

        Return loCmd
    End Function
#End Region

#Region " Get CustCode and SalesEmployNum Store Procedure "
    Function GetCustAndSales(ByVal JOM_PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetCustAndSales"

        With loCmd.Parameters
            ' Same single print number input as GetCustCode, but the procedure name differs.
            .Add("@JOM_PrintNum", SqlDbType.VarChar, 30).Value = JOM_PrintNum
        End With

        Return loCmd
    End Function
#End Region

#Region " Get SIFileAppendData Procedure "
    Function SIFileAppendData(ByVal SIID As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SIFileAppendData"

        With loCmd.Parameters
            ' The argument name SIID is bound to a parameter of the same name, not to @SIFJ_SIID
            ' as in the SIFileCommonJob functions.
            .Add("@SIID", SqlDbType.VarChar, 30).Value = SIID
        End With

        Return loCmd
    End Function
#End Region

#Region " Get GetCreatorEmail Store Procedure "
    Function GetCreatorEmail(ByVal PLF_ID As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetCreatorEmail"

        With loCmd.Parameters
            ' The packing list id is passed as given. Unlike PackingListFilePathUpdate, "" is not
            ' turned into NULL here.
            .Add("@PLF_ID", SqlDbType.VarChar, 30).Value = PLF_ID
        End With

        Return loCmd
    End Function
#End Region

#Region " GetSalesAndCSEmailByPakingList Store Procedure "
    Function GetSalesAndCSEmailByPakingList(ByVal PLF_ID As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetSalesAndCSEmailByPakingList"

        With loCmd.Parameters
            ' Same @PLF_ID input as GetCreatorEmail and the other packing-list lookups below.
            .Add("@PLF_ID", SqlDbType.VarChar, 30).Value = PLF_ID
        End With

        Return loCmd
    End Function
#End Region

#Region " FindPeople Store Procedure "
    Function FindPeople() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "FindPeople"

        With loCmd.Parameters
            ' FindPeople takes no arguments; both values come from Login, so its results follow
            ' whoever is logged in. Login must be set before this is called.
            .Add("@EmplCode", SqlDbType.VarChar, 10).Value = Login.EmplCode
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
#End Region


#Region " FindCreatedByNameOfSettlement4MainLand Store Procedure "
    Function FindCreatedByNameOfSettlement4MainLand(ByVal OrderNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "FindCreatedByNameOfSettlement4MainLand"

        With loCmd.Parameters
            .Add("@OrderNum", SqlDbType.NVarChar, 30).Value = OrderNum
            ' The language sequence number comes from Login, so the same order number can be
            ' looked up with different language values depending on the session.
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
#End Region

#Region " FindCreatedByOfSettlement4MainLand Store Procedure "
    Function FindCreatedByOfSettlement4MainLand(ByVal OrderNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "FindCreatedByOfSettlement4MainLand"

        With loCmd.Parameters
            ' Same @OrderNum input as the ...NameOf... variant above, but without the language
            ' number.
            .Add("@OrderNum", SqlDbType.NVarChar, 30).Value = OrderNum
        End With

        Return loCmd
    End Function
#End Region

#Region " CustSalesGroupManagerGetAll Store Procedure "
    Function CustSalesGroupManagerGetAll(ByVal OrderNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustSalesGroupManagerGetAll"

        With loCmd.Parameters
            ' The order number is NVarChar(30) here, while the settlement master functions send
            ' order numbers as VarChar(30).
            .Add("@OrderNum", SqlDbType.NVarChar, 30).Value = OrderNum
        End With

        Return loCmd
    End Function
#End Region

#Region " FindFinancingEmailAddress Store Procedure "
    Function FindFinancingEmailAddress() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        ' No parameters are added.
        loCmd.CommandText = "FindFinancingEmailAddress"

        Return loCmd
    End Function
#End Region

#Region " GetOverseaOfficeEmailByPakingList Store Procedure "
    Function GetOverseaOfficeEmailByPakingList(ByVal PLF_ID As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetOverseaOfficeEmailByPakingList"

        With loCmd.Parameters
            ' Same @PLF_ID input as the other packing-list lookups.
            .Add("@PLF_ID", SqlDbType.VarChar, 30).Value = PLF_ID
        End With

        Return loCmd
    End Function
#End Region

#Region " GetJobInforByPakingList Store Procedure "
    Function GetJobInforByPakingList(ByVal PLF_ID As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetJobInforByPakingList"

        With loCmd.Parameters
            ' The packing list id is sent unchanged, with the same VarChar(30) limit.
            .Add("@PLF_ID", SqlDbType.VarChar, 30).Value = PLF_ID
        End With

        Return loCmd
    End Function
#End Region

#Region "PackingOSOReOpen Store Procedure"
    Function PackingOSOReOpen(ByVal POSOMNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingOSOReOpen"

        With loCmd.Parameters
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum
            ' The acting user is taken from Login.UserID, so Login must be set before building the
            ' command.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
#End Region

#Region "PackingOSOReOpenToPost Store Procedure"
    Function PackingOSOReOpenToPost(ByVal POSOMNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingOSOReOpenToPost"

        With loCmd.Parameters
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum
            ' The parameters are identical to PackingOSOReOpen; the two functions differ only in
            ' the procedure they name.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
#End Region

#Region "SynchronizeForeCast Store Procedure"
    Function SynchronizeForeCast(ByVal asSONum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SynchronizeForeCast"

        With loCmd.Parameters
            ' The argument asSONum is bound to @SOM_OrderNum.
            .Add("@SOM_OrderNum", SqlDbType.VarChar, 30).Value = asSONum
        End With

        Return loCmd
    End Function
#End Region

#Region " JOPrdStatus4ShipmentSaveWhenPrdClose Store Procedure "
    ''' <summary>
    ''' The status is the first argument but is added last. SqlClient binds stored procedure
    ''' parameters by name, so the order of Add calls does not matter, but callers must pass the
    ''' status first and the print numbers after.
    ''' </summary>
    Function JOPrdStatus4ShipmentSaveWhenPrdClose(ByVal PrdStatus4Shipment As String, ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOPrdStatus4ShipmentSaveWhenPrdClose"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' The sub print number is capped at 10 characters and the print number at 15, matching
            ' PKNumAddrCombo's 15.
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
            .Add("@PrdStatus", SqlDbType.NVarChar, 100).Value = PrdStatus4Shipment
        End With

        Return loCmd
    End Function
#End Region

#Region " SettlementMasterList Store Procedure "
    Function SettlementMasterList(ByVal STM_PrintNum As String, ByVal StatusCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMasterList"

        With loCmd.Parameters
            .Add("@STM_PrintNum", SqlDbType.VarChar, 30).Value = STM_PrintNum
            ' The status code is sent as VarChar(10) alongside the print number, with no
            ' empty-to-NULL mapping for either.
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
        End With

        Return loCmd
    End Function
#End Region

#Region " GetChequeNumByPrintNum Store Procedure "
    Function GetChequeNumByPrintNum(ByVal JOM_PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetChequeNumByPrintNum"

        With loCmd.Parameters
            ' Same @JOM_PrintNum input as the other print-number lookups.
            .Add("@JOM_PrintNum", SqlDbType.VarChar, 30).Value = JOM_PrintNum
        End With

        Return loCmd
    End Function
#End Region

#Region " GetInvoiceType Store Procedure "
    Function GetInvoiceType() As SqlCommand
        Dim loCmd As New SqlCommand

        ' No parameters are added; the invoice type codes it returns are the kind saved through
        ' @STM_InvoiceTypeCode.
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetInvoiceType"

        Return loCmd
    End Function
#End Region

#Region " GetTimes Store Procedure "
    Function GetTimes() As SqlCommand
        Dim loCmd As New SqlCommand

        ' No parameters are added; STM_TimesCode in SettlementMasterSave is sent under the
        ' matching name.
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetTimes"

        Return loCmd
    End Function
#End Region

#Region " GetTaxRate Store Procedure "
    Function GetTaxRate() As SqlCommand
        Dim loCmd As New SqlCommand

        ' No parameters are added; STM_TaxRateCode in SettlementMasterSave is sent under the
        ' matching name.
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetTaxRate"

        Return loCmd
    End Function
#End Region

#Region " SettlementMasterGetOne Store Procedure "
    Function SettlementMasterGetOne(ByVal STM_OrderNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMasterGetOne"

        With loCmd.Parameters
            ' This parameter is named @STM_OrderNum, with an underscore, unlike @STMOrderNum in
            ' the detail and money-project functions.
            .Add("@STM_OrderNum", SqlDbType.VarChar, 30).Value = STM_OrderNum
        End With

        Return loCmd
    End Function
#End Region

#Region " SettlementMasterSave Store Procedure "
    Function SettlementMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMasterSave"

        With loCmd.Parameters
            .Add("@STM_OrderNum", SqlDbType.VarChar, 30).Value = aoDRV("STM_OrderNum")
            ' @STM_OrderNum is InputOutput, so after execution the caller can read back whatever
            ' order number the procedure writes to it.
            .Item("@STM_OrderNum").Direction = ParameterDirection.InputOutput
            .Add("@STM_PrintNum", SqlDbType.VarChar, 30).Value = aoDRV("STM_PrintNum")
            ' The order date is taken from the row as DateTime; the row column must hold a date or
            ' DBNull.
            .Add("@STM_OrderDate", SqlDbType.DateTime).Value = aoDRV("STM_OrderDate")
            .Add("@STM_ContractNum", SqlDbType.NVarChar, 20).Value = aoDRV("STM_ContractNum")
            .Add("@STM_InvoiceTypeCode", SqlDbType.NVarChar, 20).Value = aoDRV("STM_InvoiceTypeCode")
            .Add("@STM_OtherChequeDesc", SqlDbType.NVarChar, 20).Value = aoDRV("STM_OtherChequeDesc")
            .Add("@STM_ChequeNum", SqlDbType.VarChar, 30).Value = aoDRV("STM_ChequeNum")
            .Add("@STM_TimesCode", SqlDbType.NVarChar, 20).Value = aoDRV("STM_TimesCode")
            .Add("@STM_Remark", SqlDbType.NVarChar, 250).Value = aoDRV("STM_Remark")
            ' For these Decimal parameters the third argument sets Size, not Precision or Scale,
            ' and those two stay unset in this code.
            .Add("@STM_PaperRate", SqlDbType.Decimal, 9).Value = aoDRV("STM_PaperRate")
            .Add("@STM_WorkRate", SqlDbType.Decimal, 9).Value = aoDRV("STM_WorkRate")
            .Add("@STM_EstPara", SqlDbType.Decimal, 9).Value = aoDRV("STM_EstPara")
            .Add("@STM_TaxRateCode", SqlDbType.NVarChar, 20).Value = aoDRV("STM_TaxRateCode")
            ' The acting user comes from Login.UserID, not from a row column.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' The row's STM_RowVersion column is sent as a Timestamp under the shorter name
            ' @RowVersion.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("STM_RowVersion")
        End With

        Return loCmd
    End Function
#End Region

#Region " SettlementDetGetAll Store Procedure "
    Function SettlementDetGetAll(ByVal STM_OrderNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementDetGetAll"

        With loCmd.Parameters
            ' The argument is STM_OrderNum but the parameter is @STMOrderNum, without an
            ' underscore.
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = STM_OrderNum
        End With

        Return loCmd
    End Function
#End Region

#Region " SettlementMoneyProjectGetAll Store Procedure "
    Function SettlementMoneyProjectGetAll(ByVal STM_OrderNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMoneyProjectGetAll"

        With loCmd.Parameters
            ' This uses the same @STMOrderNum name as SettlementDetGetAll.
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = STM_OrderNum
        End With

        Return loCmd
    End Function
#End Region

#Region " SettlementDetGetOne Store Procedure "
    Function SettlementDetGetOne(ByVal STMOrderNum As String, ByVal LineNum As Integer, ByVal MntModeType As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementDetGetOne"

        With loCmd.Parameters
            ' "" or Nothing becomes NULL, as in the delete functions. LineNum and MntModeType are
            ' Integers and are always sent as numbers.
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = IIf(STMOrderNum = "", DBNull.Value, STMOrderNum)
            .Add("@LineNum", SqlDbType.Int).Value = LineNum
            ' The argument MntModeType is bound to a parameter named @moMntModeType.
            .Add("@moMntModeType", SqlDbType.Int).Value = MntModeType
        End With

        Return loCmd
    End Function
#End Region

#Region " SettlementDetSave Store Procedure "
    Function SettlementDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementDetSave"

        With loCmd.Parameters
            ' The order number is read from the detail row's STD_STMOrderNum column. It is input
            ' only and is not mapped from empty to NULL.
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = aoDRV("STD_STMOrderNum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("STD_LineNum")
            ' @LineNum is InputOutput, so after execution the caller can read back the line number
            ' the procedure writes.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@STD_Desc", SqlDbType.NVarChar, 250).Value = aoDRV("STD_Desc")
            ' Quantity is a Decimal with no size argument, unlike the unit price below, which
            ' passes 9.
            .Add("@STD_Qty", SqlDbType.Decimal).Value = aoDRV("STD_Qty")
            .Add("@STD_UOM", SqlDbType.NVarChar, 20).Value = aoDRV("STD_UOM")
            .Add("@STD_UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("STD_UnitPrice")
            .Add("@STD_CurrencyCode", SqlDbType.NVarChar, 20).Value = aoDRV("STD_CurrencyCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("STD_RowVersion")
            ' SaveMode is added after RowVersion here, unlike the master saves. Binding is by
            ' name, so the order has no effect.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
#End Region

#Region " SettlementMoneyProjectGetOne Store Procedure "
    Function SettlementMoneyProjectGetOne(ByVal STMOrderNum As String, ByVal LineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMoneyProjectGetOne"

        With loCmd.Parameters
            ' "" or Nothing becomes NULL, as in SettlementDetGetOne, but no mode parameter is
            ' sent.
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = IIf(STMOrderNum = "", DBNull.Value, STMOrderNum)
            .Add("@LineNum", SqlDbType.Int).Value = LineNum
        End With

        Return loCmd
    End Function
#End Region

End Module
End Namespace
