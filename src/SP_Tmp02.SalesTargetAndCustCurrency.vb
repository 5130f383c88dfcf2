' Builds SqlCommand objects that call stored procedures for cheque details, customer currencies,
' sales targets by office, large-vehicle merging, settlements, sign-in records, supporting files
' and SI word files. Every function creates a new command with CommandType.StoredProcedure, fills
' its parameters and returns it without opening a connection or executing anything, so the caller
' must attach a connection (and any transaction) and run it. Save functions read their values from
' a DataRowView by column name, while lookups take plain arguments. Many functions also read the
' shared Login state for the acting user, company or language. Several mark a key parameter
' InputOutput so the caller can read back what the procedure wrote after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp02

    ''' <summary>
    ''' Maps the STC_ columns of the bound row onto the cheque procedure's parameters; a missing
    ''' column name makes the DataRowView indexer throw, and a DBNull cell is passed on as SQL NULL.
    ''' </summary>
    Public Function ChequeInfoSave(ByVal moDRV As DataRowView, ByVal saveMode As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "ChequeInfoSave"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        ' SqlClient truncates input strings to the declared Size, so a 35-character cheque number
        ' reaches the procedure as its first 30 characters; the other sizes here act the same way.
        oParams.Add("@chequeNum", SqlDbType.VarChar, 30).Value = moDRV("STC_ChequeNum")
        ' InputOutput lets the procedure write a value back; after execution the caller reads it
        ' from oCmd.Parameters("@chequeNum").Value.
        oParams("@chequeNum").Direction = ParameterDirection.InputOutput
        oParams.Add("@custCode", SqlDbType.NVarChar, 20).Value = moDRV("STC_CustCode")
        oParams.Add("@chequeName", SqlDbType.NVarChar, 100).Value = moDRV("STC_ChequeName")
        oParams.Add("@taxPayerNum", SqlDbType.NVarChar, 50).Value = moDRV("STC_TaxPayerNum")
        oParams.Add("@chequeAddress", SqlDbType.NVarChar, 150).Value = moDRV("STC_ChequeAddress")
        oParams.Add("@chequePhoneNum", SqlDbType.NVarChar, 50).Value = moDRV("STC_ChequePhoneNum")
        oParams.Add("@chequeBank", SqlDbType.NVarChar, 50).Value = moDRV("STC_ChequeBank")
        oParams.Add("@chequeAccountNum", SqlDbType.NVarChar, 50).Value = moDRV("STC_ChequeAccountNum")
        ' saveMode is passed through unchanged, so the procedure alone decides what each mode
        ' value means.
        oParams.Add("@saveCode", SqlDbType.NVarChar, 8).Value = saveMode
        ' This procedure records the employee code as the actor, while most other save functions
        ' in this module send Login.UserID instead.
        oParams.Add("@ActionBy", SqlDbType.NVarChar, 20).Value = Login.EmplCode
        Return oCmd
    End Function

    '================客户币制编辑===============
    Public Function CustCurrencySave(ByVal moDRV As DataRowView, ByVal saveMode As String, ByVal OldCurrencyCode As String) As SqlCommand
        ' Builds the customer-currency save call from the row's CustCode and CurrencyCode columns,
        ' using the same mode-string pattern as the other save functions.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "CustCurrencySave"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@CustCode", SqlDbType.VarChar, 10).Value = moDRV("CustCode")
        oParams.Add("@CurrencyCode", SqlDbType.VarChar, 10).Value = moDRV("CurrencyCode")
        oParams.Add("@SaveCode", SqlDbType.NVarChar, 10).Value = saveMode
        ' The caller supplies the previous currency separately from the row, so the procedure
        ' receives both the row's current CurrencyCode and the value passed in.
        oParams.Add("@OldCurrencyCode", SqlDbType.VarChar, 10).Value = OldCurrencyCode
        Return oCmd
    End Function

    '============大车合并/取消（Update）=============
    Public Function LargeVehicleMerger(ByVal LVDM_LvNum As String, ByVal aoRowVersion As Object, ByVal LV_DeclaratForm As String) As SqlCommand
        ' Sends the vehicle number, the acting user, the row version the caller holds and a
        ' declaration form value to the merge procedure.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "LargeVehicleMerger"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@LVNum", SqlDbType.NVarChar, 15).Value = LVDM_LvNum
        ' The acting user here is Login.UserID, sent in a 500-character parameter.
        oParams.Add("@ActionBy", SqlDbType.NVarChar, 500).Value = Login.UserID
        ' A parameter whose Value is Nothing is not sent to the server, so Nothing is turned into
        ' DBNull.Value, which sends SQL NULL. IIf returns Object, so any byte array the caller
        ' passes is sent as it is.
        oParams.Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, DBNull.Value, aoRowVersion)
        oParams.Add("@LV_DeclaratForm", SqlDbType.VarChar, 20).Value = LV_DeclaratForm
        Return oCmd
    End Function


    ''' <summary>
    ''' Same shape as LargeVehicleMerger without the declaration form; the row version goes through
    ''' the same Nothing-to-DBNull step.
    ''' </summary>
    Public Function LargeVehicleMergerReOpen(ByVal LVDM_LvNum As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "LargeVehicleReOpen"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@LVNum", SqlDbType.NVarChar, 15).Value = LVDM_LvNum
        oParams.Add("@ActionBy", SqlDbType.NVarChar, 500).Value = Login.UserID
        oParams.Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, DBNull.Value, aoRowVersion)
        Return oCmd
    End Function

    ''' <summary>
    ''' Single-input list call; the year goes as an Int with no range check on this side.
    ''' </summary>
    Public Function SalesTargetByOfficeList(ByVal year As Integer) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SalesTargetByOfficeList"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@year", SqlDbType.Int).Value = year
        Return oCmd
    End Function

    ''' <summary>
    ''' Takes the same three inputs as SalesTargetByOfficeSave and builds an identical parameter
    ''' set; only the procedure name differs.
    ''' </summary>
    Public Function SalesTargetByOfficeEditSerial(ByVal Year As Integer, ByVal Office As String, ByVal target As Decimal) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SalesTargetByOfficeEditSerial"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@Year", SqlDbType.Int).Value = Year
        oParams.Add("@Office", SqlDbType.NVarChar, 50).Value = Office
        ' No precision or scale is set on the Decimal parameter, so SqlClient infers them from the
        ' value assigned.
        oParams.Add("@Target", SqlDbType.Decimal).Value = target
        Return oCmd
    End Function
    Public Function SalesTargetByOfficeSave(ByVal Year As Integer, ByVal Office As String, ByVal target As Decimal) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SalesTargetByOfficeSave"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@Year", SqlDbType.Int).Value = Year
        oParams.Add("@Office", SqlDbType.NVarChar, 50).Value = Office
        oParams.Add("@Target", SqlDbType.Decimal).Value = target
        Return oCmd
    End Function
    ''' <summary>
    ''' Takes Office before Year, the reverse of the edit and save functions, so callers must watch
    ''' the argument order.
    ''' </summary>
    Public Function SalesTargetByOfficeDelete(ByVal Office As String, ByVal Year As Integer) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SalesTargetByOfficeDelete"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        ' SqlClient passes stored-procedure parameters by name, so the lower-case names and their
        ' order in the collection do not change the binding.
        oParams.Add("@office", SqlDbType.NVarChar, 50).Value = Office
        oParams.Add("@year", SqlDbType.Int).Value = Year
        Return oCmd
    End Function
    ''' <summary>
    ''' Sends only the current language number from Login, as a TinyInt, which holds values 0 to
    ''' 255.
    ''' </summary>
    Public Function tblOfficeBinding() As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "tblOfficeBinding"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        Return oCmd
    End Function
    ''' <summary>
    ''' Carries no parameters; the command is complete as soon as the procedure name is set.
    ''' </summary>
    Public Function GetYearOfCommb() As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "GetYearOfCommb"
        Return oCmd
    End Function
    '====================合成报关发票-表头查询===================
    Public Function SynopsisDeclarationInfoList(ByVal asStatusCode As String, ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSalesman As String, ByVal asCS As String, ByVal asNotCreateRount As Boolean, ByVal asBindTypeText As String, ByVal asPriceTermText As String, ByVal asSONum As String, ByVal asCustCode As String) As SqlCommand
        ' Combines the caller's filters with the company code and language from Login into one
        ' list query.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SalesOrderFileList"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        ' The company always comes from the logged-in session, never from an argument, so a caller
        ' cannot query another company through this function.
        oParams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        oParams.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
        oParams.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        oParams.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
        oParams.Add("@Salesman", SqlDbType.NVarChar, 50).Value = asSalesman
        oParams.Add("@CS", SqlDbType.NVarChar, 50).Value = asCS
        ' The Boolean argument maps directly to a Bit parameter, True becoming 1 and False 0.
        oParams.Add("@NotCreateRount", SqlDbType.Bit).Value = asNotCreateRount
        oParams.Add("@BindTypeText", SqlDbType.NVarChar, 50).Value = asBindTypeText
        oParams.Add("@PriceTermText", SqlDbType.NVarChar, 50).Value = asPriceTermText
        ' Empty filter strings are sent as empty strings, not as NULL; unlike
        ' CustProfileSearch4ChequeInfo, this function does no empty-to-NULL conversion.
        oParams.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
        oParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        oParams.Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
        Return oCmd
    End Function


    ''' <summary>
    ''' STM_OrderNum has no declared type, so it is Object and whatever value the caller passes goes
    ''' straight into the VarChar(30) parameter.
    ''' </summary>
    Public Function SettlementMasterReopen(ByVal STM_OrderNum) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SettlementMasterReopen"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@STM_OrderNum", SqlDbType.VarChar, 30).Value = STM_OrderNum
        ' The acting user is sent in a 10-character VarChar, so a longer user ID is truncated to
        ' its first 10 characters.
        oParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        Return oCmd

    End Function

    '查询客户信息
    Public Function CustProfileSearch4ChequeInfo(ByVal asWHOwnerCode As String, ByVal asCode As String, ByVal asName As String, ByVal asCurrCode As String, ByVal asPayTermCode As String, ByVal asPrintNum As String) As SqlCommand
        ' Customer search for the cheque screens; only the company argument gets special handling,
        ' and every other filter is passed through as given.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "CustProfileSearch4ChequeInfo"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        ' An empty asWHOwnerCode, or Nothing (which VB compares as equal to ""), becomes SQL NULL.
        ' For example, "" sends NULL, while "HK01" sends "HK01".
        oParams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asWHOwnerCode = "", DBNull.Value, asWHOwnerCode)
        oParams.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        oParams.Add("@Name", SqlDbType.NVarChar, 60).Value = asName
        oParams.Add("@CurrCode", SqlDbType.VarChar, 10).Value = asCurrCode
        oParams.Add("@PayTermCode", SqlDbType.VarChar, 10).Value = asPayTermCode
        oParams.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        Return oCmd
    End Function


    ''' <summary>
    ''' Single-key print query; the print number is sent as NVarChar(100), wider than the
    ''' VarChar(15) or VarChar(30) print-number parameters used elsewhere in this module.
    ''' </summary>
    Public Function PrnJOOtherOfBookContent(ByVal printNum As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PrnJOOtherOfBookContent"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = printNum
        Return oCmd

    End Function



    ''' <summary>
    ''' Same one-parameter shape as PrnJOOtherOfBookContent, aimed at a different procedure.
    ''' </summary>
    Public Function PrnJOOtherOfCustomsClaration(ByVal printNum As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PrnJOOtherOfCustomsClaration"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = printNum
        Return oCmd

    End Function


    '修改结算单明细的重开原因
    Public Function SettlementReopenReasonSave(ByVal asInvNo As String, ByVal asReason As String)
        ' Sends the order number, the reason text and the acting user; no return type is declared,
        ' so callers receive the built command typed as Object.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SettlementReopenReasonSave"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@OrderNum", SqlDbType.VarChar, 30).Value = asInvNo
        ' The reason is limited to 50 characters by the declared size, and longer text is
        ' truncated before it is sent.
        oParams.Add("@Reason", SqlDbType.NVarChar, 50).Value = asReason
        oParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        Return oCmd

    End Function


    '获取所有客户币制信息
    Public Function CustCurrencyGetAll(ByVal asCustCode As String) As SqlCommand
        ' Lists a customer's currencies, with the language number from Login sent alongside the
        ' customer code.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "CustCurrencyGetAll"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        oParams.Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
        Return oCmd
    End Function

    '获取客户币制信息
    Public Function CustCurrencyGetOne(ByVal asCustCode As String, ByVal asCustCurrency As String) As SqlCommand
        ' Adds the currency code to the GetAll parameters to pick out a single customer-currency
        ' pair.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "CustCurrencyGetOne"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        oParams.Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
        oParams.Add("@CurrencyCode", SqlDbType.VarChar, 10).Value = asCustCurrency
        Return oCmd
    End Function


    '删除放行通知单上传文件
    Public Function JOFileDelete(ByVal printNum As String, ByVal lineNum As String) As SqlCommand
        ' Identifies the file to delete by print number and line number, and records the acting
        ' employee code.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "JOFileDelete"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
        oParams.Add("@PrintNum", SqlDbType.VarChar, 30).Value = printNum
        ' lineNum arrives as a String and is assigned to an Int parameter, so it is converted when
        ' the command runs; a non-numeric value fails at execution, not here.
        oParams.Add("@LineNum", SqlDbType.Int).Value = lineNum
        Return oCmd

    End Function


    ''' <summary>
    ''' Parameters are added currency first although the arguments come customer first; binding is
    ''' by name, so this order has no effect.
    ''' </summary>
    Public Function CustCurrencyDelete(ByVal asCustCode As String, ByVal asCurrencyCode As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "CustCurrencyDelete"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@CurrencyCode", SqlDbType.VarChar, 10).Value = asCurrencyCode
        oParams.Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
        Return oCmd

    End Function

    '===========================删除委托通知相同工作=====================================
    Public Function SIFileCommonJob4Delete(ByVal asSIID As String, ByVal asPrintNum As String) As SqlCommand
        ' Both values go as NVarChar(20); the print-number parameter name is used exactly as the
        ' procedure is called with it.
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SIFileCommonJob4Delete"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@SIFJ_SIID", SqlDbType.NVarChar, 20).Value = asSIID
        oParams.Add("@PirntNum", SqlDbType.NVarChar, 20).Value = asPrintNum
        Return oCmd
    End Function


    ''' <summary>
    ''' One-parameter check keyed by print number, sent as VarChar(30).
    ''' </summary>
    Public Function JOFileIsUpload(ByVal PrintNum As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "JOFileIsUpload"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
        Return oCmd

    End Function

    ''' <summary>
    ''' Gets every supporting record for one customer code, sent as VarChar(10).
    ''' </summary>
    Public Function PoteialCustProfileSupportingsGetAll(ByVal CustCode As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PoteialCustProfileSupportingsGetAll"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@CUST_Code", SqlDbType.VarChar, 10).Value = CustCode
        Return oCmd
    End Function

    ''' <summary>
    ''' Gets one supporting record by customer code and line number.
    ''' </summary>
    Public Function PoteialCustProfileSupportingsGetOne(ByVal CustNum As String, ByVal LineNum As Integer) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PoteialCustProfileSupportingsGetOne"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        ' An empty CustNum becomes SQL NULL, and the parameter here is declared 30 characters wide
        ' instead of the 10 used in the GetAll call.
        oParams.Add("@CUST_Code", SqlDbType.VarChar, 30).Value = IIf(CustNum = "", DBNull.Value, CustNum)
        oParams.Add("@LineNum", SqlDbType.Int).Value = LineNum
        Return oCmd

    End Function
     

    ''' <summary>
    ''' Single lookup by delivery number; the Hong Kong version below has the same shape.
    ''' </summary>
    Public Function MainlandSignInGetOne(ByVal DeliveryNum As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "MainlandSignInGetOne"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@DeliveryNum", SqlDbType.NVarChar, 20).Value = DeliveryNum
        Return oCmd

    End Function

    ''' <summary>
    ''' Same parameter set as MainlandSignInGetOne, against the Hong Kong procedure.
    ''' </summary>
    Public Function HongKongSignInGetOne(ByVal DeliveryNum As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "HongKongSignInGetOne"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@DeliveryNum", SqlDbType.NVarChar, 20).Value = DeliveryNum
        Return oCmd

    End Function


    ''' <summary>
    ''' Lists sign-in records for one delivery number, mirroring the GetOne call's parameter.
    ''' </summary>
    Public Function MainlandSignInList(ByVal DeliveryNum As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "MainlandSignInList"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@DeliveryNum", SqlDbType.NVarChar, 20).Value = DeliveryNum
        Return oCmd
    End Function


    ''' <summary>
    ''' Hong Kong counterpart of MainlandSignInList, with an identical parameter definition.
    ''' </summary>
    Public Function HongKongSignInList(ByVal DeliveryNum As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "HongKongSignInList"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@DeliveryNum", SqlDbType.NVarChar, 20).Value = DeliveryNum
        Return oCmd

    End Function

    ''' <summary>
    ''' Builds the supporting-record save from the PCUSS_ columns of the row plus the mode string
    ''' and the acting user.
    ''' </summary>
    Public Function PoteialCustProfileSupportingsSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PoteialCustProfileSupportingsSave"

        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@CUSTCode", SqlDbType.VarChar, 15).Value = aoDRV("PCUSS_Code")
        oParams.Add("@LineNum", SqlDbType.Int).Value = aoDRV("PCUSS_LineNo")
        ' The line number is InputOutput, so after execution the caller can read back the line
        ' number the procedure set and store it in the row.
        oParams("@LineNum").Direction = ParameterDirection.InputOutput
        oParams.Add("@Remark", SqlDbType.NVarChar, 200).Value = aoDRV("PCUSS_Remark")

        oParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        ' SaveMode is a fixed-length Char(10), so the procedure sees a shorter mode string padded
        ' with spaces to 10 characters.
        oParams.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        Return oCmd

    End Function
    ''' <summary>
    ''' Same pattern as the supporting-record save, reading the MSI_ columns of the row.
    ''' </summary>
    Public Function MainlandSignInSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "MainlandSignInSave"


        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@DeliveryNum", SqlDbType.NVarChar, 20).Value = aoDRV("MSI_DeliveryNum")
        oParams.Add("@PrintNum", SqlDbType.NVarChar, 16).Value = aoDRV("MSI_PrintNum")
        oParams.Add("@MSI_LineNum", SqlDbType.Int).Value = aoDRV("MSI_LineNum")
        ' The line-number value the procedure writes back is readable from this parameter after
        ' the command runs.
        oParams("@MSI_LineNum").Direction = ParameterDirection.InputOutput
        oParams.Add("@Remark", SqlDbType.NVarChar, 180).Value = aoDRV("MSI_Remark")

        oParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        oParams.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        Return oCmd

    End Function

    ''' <summary>
    ''' The SI number comes from the argument, not the row, while the line number and description
    ''' come from the row's SILineNum and SIWordDesc columns.
    ''' </summary>
    Public Function SIFile4WordSave(ByVal SINum As String, ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SIFile4WordSave"
        Dim oParams As SqlParameterCollection = oCmd.Parameters

        oParams.Add("@SIW_SIID", SqlDbType.VarChar, 30).Value = SINum
        oParams.Add("@SIW_LineNo", SqlDbType.Int).Value = aoDRV("SILineNum")
        ' Marked InputOutput like the other save functions' line numbers, so the caller can read
        ' it back after execution.
        oParams("@SIW_LineNo").Direction = ParameterDirection.InputOutput
        oParams.Add("@SIW_Remark", SqlDbType.NVarChar, 200).Value = aoDRV("SIWordDesc")

        oParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        oParams.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        Return oCmd

    End Function

    ''' <summary>
    ''' Identifies one SI word entry by SI number and line, using the same parameter names as the
    ''' save function.
    ''' </summary>
    Public Function SIFile4WordGetOne(ByVal SINum As String, ByVal LineNum As Integer) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SIFile4WordGetOne"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@SIW_SIID", SqlDbType.VarChar, 30).Value = SINum
        oParams.Add("@SIW_LineNo", SqlDbType.Int).Value = LineNum

        Return oCmd

    End Function


    ''' <summary>
    ''' Hong Kong counterpart of MainlandSignInSave, reading the HK_ columns with the same sizes and
    ''' modes.
    ''' </summary>
    Public Function HongKongSignInSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "HongKongSignInSave"

        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@DeliveryNum", SqlDbType.NVarChar, 20).Value = aoDRV("HK_DeliveryNum")
        oParams.Add("@PrintNum", SqlDbType.NVarChar, 16).Value = aoDRV("HK_PrintNum")
        oParams.Add("@HK_LineNum", SqlDbType.Int).Value = aoDRV("HK_LineNum")
        ' The caller reads the line number back from here after execution.
        oParams("@HK_LineNum").Direction = ParameterDirection.InputOutput
        oParams.Add("@Remark", SqlDbType.NVarChar, 180).Value = aoDRV("HK_Remark")

        oParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        oParams.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        Return oCmd

    End Function

    ''' <summary>
    ''' Stores a file path and URL against one supporting record, identified by customer code and
    ''' line.
    ''' </summary>
    Public Function PotentialCustProfileSupportingsFileUpdate(ByVal CUSTCode As String, ByVal LineNum As String, ByVal JOFilePath As String, ByVal JOFileURL As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialCustProfileSupportingsFileUpdate"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        ' Empty customer code is sent as SQL NULL; LineNum is a String converted to Int when the
        ' command runs.
        oParams.Add("@CUST_Code", SqlDbType.VarChar, 10).Value = IIf(CUSTCode = "", DBNull.Value, CUSTCode)
        oParams.Add("@LineNum", SqlDbType.Int).Value = LineNum
        oParams.Add("@FilePath", SqlDbType.NVarChar, 150).Value = JOFilePath
        oParams.Add("@FileURL", SqlDbType.NVarChar, 150).Value = JOFileURL
        Return oCmd

    End Function


    ''' <summary>
    ''' Stores the file path and URL for a mainland sign-in by delivery number; no line number is
    ''' sent.
    ''' </summary>
    Public Function MainlandSignInUpdate(ByVal DeliveryNum As String, ByVal JOFilePath As String, ByVal JOFileURL As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "MainlandSignInUpdate"
        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@MSI_DeliveryNum", SqlDbType.NVarChar, 20).Value = DeliveryNum
        oParams.Add("@MSI_FilePath", SqlDbType.NVarChar, 150).Value = JOFilePath
        oParams.Add("@MSI_FileURL", SqlDbType.NVarChar, 150).Value = JOFileURL
        Return oCmd

    End Function

    ''' <summary>
    ''' Stores the file path and URL for one SI word line.
    ''' </summary>
    Public Function SIFile4WordUpdate(ByVal SINum As String, ByVal LineNum As Integer, ByVal JOFilePath As String, ByVal JOFileURL As String) As SqlCommand
        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SIFile4WordUpdate"

        Dim oParams As SqlParameterCollection = oCmd.Parameters
        oParams.Add("@SIW_SIID", SqlDbType.VarChar, 30).Value = SINum
        oParams.Add("@SIW_LineNo", SqlDbType.Int).Value = LineNum
        ' Path and URL are limited to 100 characters here, compared with 150 in the other
        ' file-update functions, so longer paths are truncated sooner.
        oParams.Add("@SIW_FilePath", SqlDbType.NVarChar, 100).Value = JOFilePath
        oParams.Add("@SIW_FileURL", SqlDbType.NVarChar, 100).Value = JOFileURL

        Return oCmd
    End Function

End Module
End Namespace
