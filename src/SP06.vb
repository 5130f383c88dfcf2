' Builds ready-to-run SqlCommand objects for stored procedures, one function per procedure. The
' procedures cover invoices, customer receivables, combo lists and job-order notifications. Each
' function creates a new command of type StoredProcedure, sets the procedure name, adds typed
' parameters from its arguments and returns the command with no connection attached. The caller
' must therefore assign a connection, and any transaction, before executing it. Several functions
' copy the user ID, company code or language number from Login when the command is built, so a
' command built before a login change keeps the old values. Output parameters are readable only
' after execution.
Option Explicit On 

Imports System.Data
Imports System.Data.SqlClient

Namespace Library
''' <summary>
''' The module holds no fields, so every call returns a separate, independent command object, and no
''' call order among these functions is required.
''' </summary>
Public Module SP06

    ''' <summary>
    ''' Sends the whole print-number list as one NVarChar string. This code does not split or
    ''' validate it; the procedure receives it exactly as passed.
    ''' </summary>
    Public Function InvoiceMasterPopupList(ByVal asPrintNumList As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        ' CommandType.StoredProcedure makes CommandText a procedure name rather than SQL text, so
        ' arguments travel only as typed parameters and are never spliced into the text.
        loCmd.CommandText = "InvoiceMasterPopupList"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        ' A list longer than 3000 characters is cut to 3000 when sent, because Size limits how
        ' much of a variable-length string parameter is transmitted.
        loPara.Add("@PrintNumList", SqlDbType.NVarChar, 3000).Value = asPrintNumList
        ' The language number is read from Login when the command is built and is typed Int here,
        ' while the job-order builders below send it as TinyInt.
        loPara.Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum

        Return loCmd
    End Function

    Public Function getUploadFile4Invoice(ByVal asInvNo As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "getUploadFile4Invoice"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        ' An invoice number over 30 characters is cut to 30 when sent.
        loPara.Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo

        Return loCmd
    End Function

    ''' <summary>
    ''' getEmployeeName and getEmployeeEnglishName build identical parameter sets and differ only in
    ''' the procedure they name. A change to the employee-code width has to be made in both.
    ''' </summary>
    Public Function getEmployeeName(ByVal asEmplCode As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "getEmployeeName"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@EmplCode", SqlDbType.VarChar, 30).Value = asEmplCode

        Return loCmd
    End Function

    Public Function getEmployeeEnglishName(ByVal asEmplCode As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "getEmployeeEnglishName"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@EmplCode", SqlDbType.VarChar, 30).Value = asEmplCode

        Return loCmd
    End Function

    ''' <summary>
    ''' The three list builders that take abIsOversea send it as a Bit, so True becomes 1 and False
    ''' becomes 0. Any filtering by that flag happens inside each procedure.
    ''' </summary>
    Public Function SalesAccountListCombo(ByVal abIsOversea As Boolean) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SalesAccountListCombo"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@IsOversea", SqlDbType.Bit).Value = abIsOversea

        Return loCmd
    End Function

    Public Function SalesUnitListCombo(ByVal abIsOversea As Boolean) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SalesUnitListCombo"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@IsOversea", SqlDbType.Bit).Value = abIsOversea

        Return loCmd
    End Function

    Public Function TeamCodeListCombo(ByVal abIsOversea As Boolean) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "TeamCodeListCombo"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@IsOversea", SqlDbType.Bit).Value = abIsOversea

        Return loCmd
    End Function

    ''' <summary>
    ''' No parameters are added: loPara is fetched but left empty, so the procedure runs with no
    ''' arguments.
    ''' </summary>
    Public Function ProductLine4MainlandListCombo() As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductLine4MainlandListCombo"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters

        Return loCmd
    End Function

    Public Function getEnclosureNote4Invoice(ByVal asInvNo As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "getEnclosureNote4Invoice"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo

        Return loCmd
    End Function

    ''' <summary>
    ''' Has no As clause, so its declared return type is Object even though the value returned is
    ''' the SqlCommand built here.
    ''' </summary>
    Public Function InvoiceRequestReopenSave(ByVal asInvNo As String, ByVal asReason As String)
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "InvoiceRequestReopenSave"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        ' The invoice number is sent under the name @OrderNum. A reason longer than 50 characters
        ' is cut to 50 when sent, and the acting user comes from Login.UserID at build time.
        loPara.Add("@OrderNum", SqlDbType.VarChar, 30).Value = asInvNo
        loPara.Add("@Reason", SqlDbType.NVarChar, 50).Value = asReason
        loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loCmd
    End Function

    Public Function getInvoiceRequestReopenReason(ByVal asInvNo As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "getInvoiceRequestReopenReason"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists receivables for one ledger code, with a fallback ledger when none is given.
    ''' </summary>
    Public Function CustARList(ByVal asLedger As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustARList"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        ' Only Nothing is replaced by "OP1"; an empty string is passed through unchanged. IIf
        ' evaluates both branches, which has no effect here since neither branch has side effects.
        loPara.Add("@Ledger", SqlDbType.VarChar, 10).Value = IIf(asLedger Is Nothing, "OP1", asLedger)

        Return loCmd
    End Function

    ''' <summary>
    ''' Every string argument except asInvDate, asDueDate and asPaytermCode has its .Length read.
    ''' Passing Nothing for any of those others throws a NullReferenceException before a command is
    ''' returned.
    ''' </summary>
    Public Function CustARSave(ByVal asInvNo As String, ByVal asType As String _
                                  , ByVal asInvDate As String, ByVal asDueDate As String _
                                  , ByVal asCUSTCode As String, ByVal asFiscalMonth As String _
                                  , ByVal asVoucher As String, ByVal asCurrCode As String _
                                  , ByVal adExchRate As Double, ByVal adAmount As Double, ByVal adUnpaidAmount As Double _
                                  , ByVal asPaytermCode As String, ByVal asRemarks As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustARSave"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        ' Each Substring(0, IIf(Length >= N, N, Length)) keeps at most the first N characters.
        ' With N = 11, the 13-character "ABCDEFGHIJKLM" becomes "ABCDEFGHIJK", while a 5-character
        ' value is kept whole and an empty string stays empty. The cut-offs 11, 21, 10, 7, 10, 3
        ' and 119 are tighter than the declared sizes, so they set the effective limits.
        loPara.Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo.Substring(0, IIf(asInvNo.Length >= 11, 11, asInvNo.Length))
        loPara.Add("@InvType", SqlDbType.VarChar, 30).Value = asType.Substring(0, IIf(asType.Length >= 21, 21, asType.Length))
        ' In VB, Nothing compared with "" is True, so both an empty and a Nothing date become
        ' DBNull, i.e. SQL NULL. Any other text is sent as a string and converted to DateTime only
        ' when the command executes, so an unparseable date fails at execution, not here.
        loPara.Add("@InvDate", SqlDbType.DateTime).Value = IIf(asInvDate = "", DBNull.Value, asInvDate)
        loPara.Add("@DueDate", SqlDbType.DateTime).Value = IIf(asDueDate = "", DBNull.Value, asDueDate)
        loPara.Add("@CUSTCode", SqlDbType.VarChar, 30).Value = asCUSTCode.Substring(0, IIf(asCUSTCode.Length >= 10, 10, asCUSTCode.Length))
        loPara.Add("@FiscalMonth", SqlDbType.VarChar, 30).Value = asFiscalMonth.Substring(0, IIf(asFiscalMonth.Length >= 7, 7, asFiscalMonth.Length))
        loPara.Add("@Voucher", SqlDbType.VarChar, 30).Value = asVoucher.Substring(0, IIf(asVoucher.Length >= 10, 10, asVoucher.Length))
        loPara.Add("@CurrCode", SqlDbType.VarChar, 30).Value = asCurrCode.Substring(0, IIf(asCurrCode.Length >= 3, 3, asCurrCode.Length))
        ' The three amounts arrive as Double and go out under SqlDbType.Decimal; Precision and
        ' Scale are not set in this code.
        loPara.Add("@ExchRate", SqlDbType.Decimal, 9).Value = adExchRate
        loPara.Add("@Amount", SqlDbType.Decimal, 9).Value = adAmount
        loPara.Add("@UnpaidAmt", SqlDbType.Decimal, 9).Value = adUnpaidAmount
        ' Nothing becomes an empty string rather than SQL NULL. Unlike the other codes this value
        ' is not pre-truncated, so only the parameter size of 30 limits what is sent.
        loPara.Add("@PaytermCode", SqlDbType.VarChar, 30).Value = IIf(asPaytermCode Is Nothing, "", asPaytermCode)
        ' Remarks are capped at 119 characters although the parameter allows 120.
        loPara.Add("@Remarks", SqlDbType.NVarChar, 120).Value = asRemarks.Substring(0, IIf(asRemarks.Length >= 119, 119, asRemarks.Length))

        Return loCmd
    End Function

    ''' <summary>
    ''' Adds no parameters and does not even fetch the collection; what gets reset is decided
    ''' entirely by the procedure.
    ''' </summary>
    Public Function CustARReset() As SqlCommand
        Dim loCmd As SqlCommand

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustARReset"

        Return loCmd
    End Function

    Public Function LedgerCompanyListCombo() As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LedgerCompanyListCombo"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no arguments; the procedure alone determines which fiscal month is returned.
    ''' </summary>
    Public Function GetLastFiscalMonth() As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetLastFiscalMonth"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends six status flags as Bits, together with the company code and language number read from
    ''' Login at build time.
    ''' </summary>
    Public Function JOMasterSearchOne4JONotification(ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsClose As Boolean, ByVal abIsAmend As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean) As SqlCommand
        Dim loPara As SqlParameterCollection
        Dim loCmd As SqlCommand

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOMasterSearchOne4JONotification"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        ' @PrintNum is added with no Value assigned here. A caller that wants to search by print
        ' number sets it through the returned command's Parameters collection before executing.
        loPara.Add("@PrintNum", SqlDbType.VarChar, 15)

        loPara.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        loPara.Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
        loPara.Add("@IsPost", SqlDbType.Bit).Value = abIsPost
        loPara.Add("@IsClose", SqlDbType.Bit).Value = abIsClose
        loPara.Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
        loPara.Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
        loPara.Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
        ' TinyInt holds 0 to 255, so a language number outside that range cannot be sent in this
        ' parameter and fails when the command executes.
        loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loCmd
    End Function

    Public Function JONotificationMasterGetOne(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationMasterGetOne"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum

        Return loCmd
    End Function

    Public Function JONotificationDetGetAll(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationDetGetAll"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Copies one header row into parameters by column name, so each JONM_ column must exist in the
    ''' row's table or the Item lookup throws. DBNull values in the row are passed on as SQL NULL.
    ''' asSaveMode goes into a Char(10), a fixed-length type padded to 10 characters.
    ''' </summary>
    Public Function JONotificationMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand
        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationMasterSave"
        'with sqlcmd.parameters
        loPara = loCmd.Parameters

        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("JONM_PrintNum")
        ' @OrderDate is the only DateTime parameter in this row; the milestone dates further down
        ' go across as NVarChar text with no date conversion.
        loPara.Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV.Item("JONM_Date")
        loPara.Add("@PONum", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_PONum")
        loPara.Add("@QTNum", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_QTNum")
        loPara.Add("@Qty", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_Qty")
        loPara.Add("@PrintName", SqlDbType.NVarChar, 200).Value = aoDRV.Item("JONM_PrintName")
        loPara.Add("@Version", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_Version")
        loPara.Add("@Format", SqlDbType.NVarChar, 10).Value = aoDRV.Item("JONM_Format")
        loPara.Add("@TrimmedSize", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_TrimmedSize")
        loPara.Add("@PPQty", SqlDbType.NVarChar, 100).Value = aoDRV.Item("JONM_PPQty")
        ' The two preparation flags are Bits, so the row values must be convertible to Boolean,
        ' such as True/False or 1/0, when the command executes.
        loPara.Add("@PrepPap", SqlDbType.Bit).Value = aoDRV.Item("JONM_PrepPap")
        loPara.Add("@PrepMat", SqlDbType.Bit).Value = aoDRV.Item("JONM_PrepMat")
        loPara.Add("@CustPap", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_CustPap")
        loPara.Add("@Delivery", SqlDbType.NVarChar, 500).Value = aoDRV.Item("JONM_Delivery")
        loPara.Add("@Description", SqlDbType.NVarChar, 1000).Value = aoDRV.Item("JONM_Description")
        loPara.Add("@BindStyle", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindStyle")
        ' Fifteen routing slots and seven description slots map one to one from columns with the
        ' same number suffix. Adding a slot means adding both the row column and the parameter
        ' here.
        loPara.Add("@BindRouting1", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting1")
        loPara.Add("@BindRouting2", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting2")
        loPara.Add("@BindRouting3", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting3")
        loPara.Add("@BindRouting4", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting4")
        loPara.Add("@BindRouting5", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting5")
        loPara.Add("@BindRouting6", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting6")
        loPara.Add("@BindRouting7", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting7")
        loPara.Add("@BindRouting8", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting8")
        loPara.Add("@BindRouting9", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting9")
        loPara.Add("@BindRouting10", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting10")
        loPara.Add("@BindRouting11", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting11")
        loPara.Add("@BindRouting12", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting12")
        loPara.Add("@BindRouting13", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting13")
        loPara.Add("@BindRouting14", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting14")
        loPara.Add("@BindRouting15", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindRouting15")
        loPara.Add("@BindDesc1", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindDesc1")
        loPara.Add("@BindDesc2", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindDesc2")
        loPara.Add("@BindDesc3", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindDesc3")
        loPara.Add("@BindDesc4", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindDesc4")
        loPara.Add("@BindDesc5", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindDesc5")
        loPara.Add("@BindDesc6", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindDesc6")
        loPara.Add("@BindDesc7", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JONM_BindDesc7")
        loPara.Add("@Other", SqlDbType.NVarChar, 100).Value = aoDRV.Item("JONM_Other")
        loPara.Add("@BindNTransport", SqlDbType.NVarChar, 100).Value = aoDRV.Item("JONM_BindNTransport")
        loPara.Add("@SampleInfo", SqlDbType.NVarChar, 200).Value = aoDRV.Item("JONM_SampleInfo")
        loPara.Add("@MatInDate", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_MatInDate")
        loPara.Add("@ColorPressDate", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_ColorPressDate")
        loPara.Add("@OzalidDate", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_OzalidDate")
        loPara.Add("@OKPressDate", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_OKPressDate")
        loPara.Add("@PaperArrivalDate", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_PaperArrivalDate")
        loPara.Add("@ExFacDate", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JONM_ExFacDate")
        ' The user ID is copied from Login when the command is built, not when it runs.
        loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        loPara.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

        Return loCmd
    End Function

    ''' <summary>
    ''' Has no As clause, so the returned command is typed Object. Copies one detail line, keyed by
    ''' print number and line number, from the row by column name.
    ''' </summary>
    Public Function JONotificationDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand
        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationDetSave"
        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("JOND_PrintNum")
        loPara.Add("@LineNum", SqlDbType.Int).Value = aoDRV.Item("JOND_LineNum")
        ' @SeqNum is always sent as 0; no sequence column is read from the row.
        loPara.Add("@SeqNum", SqlDbType.Int).Value = 0
        loPara.Add("@BookPart", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JOND_BookPart")
        loPara.Add("@PageQty", SqlDbType.NVarChar, 50).Value = aoDRV.Item("JOND_PageQty")
        loPara.Add("@Color", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JOND_Color")
        loPara.Add("@Size", SqlDbType.NVarChar, 30).Value = aoDRV.Item("JOND_Size")
        loPara.Add("@Weight", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JOND_Weight")
        loPara.Add("@PapType", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JOND_PapType")
        loPara.Add("@PapBrand", SqlDbType.NVarChar, 30).Value = aoDRV.Item("JOND_PapBrand")
        loPara.Add("@PapGrain", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JOND_PapGrain")
        loPara.Add("@Qty", SqlDbType.NVarChar, 20).Value = aoDRV.Item("JOND_Qty")
        loPara.Add("@Remark", SqlDbType.NVarChar, 100).Value = aoDRV.Item("JOND_Remark")

        Return loCmd
    End Function

    ''' <summary>
    ''' All four filters are passed exactly as given, including Nothing or empty values. Any meaning
    ''' of an empty filter is left to the procedure.
    ''' </summary>
    Public Function JONotificationMasterList(ByVal asStatusCode As String, ByVal asPrintNum As String, ByVal asSalesman As String, ByVal asCS As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand
        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationMasterList"
        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
        ' The print-number filter is limited to 15 characters here, against 30 in the header and
        ' line reads.
        loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        loPara.Add("@Salesman", SqlDbType.NVarChar, 50).Value = asSalesman
        loPara.Add("@CS", SqlDbType.NVarChar, 50).Value = asCS
        loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Post and Reopen send the same two parameters, a print number capped at 15 characters and the
    ''' user ID from Login, and differ only in the procedure they call.
    ''' </summary>
    Public Function JONotificationMasterPost(ByVal asPrintNum As String) As SqlCommand
        Dim loPara As SqlParameterCollection
        Dim loCmd As SqlCommand

        'Get Data
        loCmd = New SqlCommand
        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationMasterPost"
        'with sqlcmd.parameters
        loPara = loCmd.Parameters

        loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loCmd
    End Function

    Public Function JONotificationMasterReopen(ByVal asPrintNum As String) As SqlCommand
        Dim loPara As SqlParameterCollection
        Dim loCmd As SqlCommand

        'Get Data
        loCmd = New SqlCommand
        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationMasterReopen"
        'with sqlcmd.parameters
        loPara = loCmd.Parameters

        loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loCmd
    End Function

    Public Function PRN_JONotification(ByVal asOrderNum As String) As SqlCommand
        Dim loPara As SqlParameterCollection
        Dim loCmd As SqlCommand

        'Get Data
        loCmd = New SqlCommand
        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PRN_JONotification"
        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 100).Value = asOrderNum
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no parameters; loPara is fetched and left empty.
    ''' </summary>
    Public Function BindTypeListCombo4SO() As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BindTypeListCombo4SO"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends a source print number and a target print number, and the target can be rewritten by
    ''' the procedure.
    ''' </summary>
    Public Function JONotificationClone(ByVal asPrintNum_Ori As String, ByVal asPrintNum_New As String) As SqlCommand
        Dim loPara As SqlParameterCollection
        Dim loCmd As SqlCommand

        'Get Data
        loCmd = New SqlCommand
        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationClone"
        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        ' Both print numbers are capped at 15 characters when sent.
        loPara.Add("@PrintNum_Ori", SqlDbType.VarChar, 15).Value = asPrintNum_Ori
        loPara.Add("@PrintNum_New", SqlDbType.VarChar, 15).Value = asPrintNum_New
        ' InputOutput lets the procedure write a print number back into @PrintNum_New. The caller
        ' reads it from Parameters("@PrintNum_New").Value after the command has run and any reader
        ' is closed. Because Size is 15, a returned value is limited to 15 characters.
        loPara("@PrintNum_New").Direction = ParameterDirection.InputOutput

        loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loCmd
    End Function

    ''' <summary>
    ''' Has no As clause, so its declared return type is Object. The reason allows 100 characters
    ''' here, against 50 in InvoiceRequestReopenSave.
    ''' </summary>
    Public Function JONotificationMasterReopenReasonSave(ByVal asPrintNum As String, ByVal asReason As String)
        Dim loPara As SqlParameterCollection
        Dim loCmd As SqlCommand

        'Get Data
        loCmd = New SqlCommand
        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JONotificationMasterReopenReasonSave"
        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
        loPara.Add("@Reason", SqlDbType.NVarChar, 100).Value = asReason
        loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loCmd
    End Function

    ''' <summary>
    ''' getEmails4JONotificationReopen and getEmails4JONotificationPost take the same single print
    ''' number and differ only in the procedure name.
    ''' </summary>
    Public Function getEmails4JONotificationReopen(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "getEmails4JONotificationReopen"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum

        Return loCmd
    End Function

    Public Function getEmails4JONotificationPost(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "getEmails4JONotificationPost"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum

        Return loCmd
    End Function

    Public Function getJONotificationMasterReopenReason(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "getJONotificationMasterReopenReason"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Like every builder here, this only prepares the call; the check itself and the shape of its
    ''' result are defined by the procedure.
    ''' </summary>
    Public Function checkDiffCS(ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "checkDiffCS"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Keyed by a sales-order number of up to 30 characters rather than a print number.
    ''' </summary>
    Public Function checkSOStatus(ByVal asSONum As String) As SqlCommand
        Dim loCmd As SqlCommand
        Dim loPara As SqlParameterCollection

        'Get Data
        loCmd = New SqlCommand

        'with sqlcmd do
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "checkSOStatus"

        'with sqlcmd.parameters
        loPara = loCmd.Parameters
        loPara.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum

        Return loCmd
    End Function

End Module
End Namespace
