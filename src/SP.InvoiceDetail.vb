' Builds stored-procedure SqlCommand objects for invoice body lines, print-number cost details and
' journal lines, plus the lookup lists, clone, supersede, reopen-reason and e-mail calls around
' them. Every function creates a new command, sets CommandType to StoredProcedure with CommandText
' equal to its own name, adds typed parameters and returns the command without a connection,
' transaction or execution; the caller supplies those and runs it. Parameter values come either
' from plain arguments or from named columns of a DataRowView. Several commands also read
' Login.UserID or Login.LangSeqNum at the moment they are built. Where a parameter is InputOutput,
' the caller reads its value back from the command after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    Function InvoiceDetSave(ByVal asOrderNum As String, ByVal aiLineNum As Integer, ByVal aiDisplayNum As Integer, _
        ByVal asPrintNum As String, ByVal aiJODLineNum As Integer, ByVal asDesc As String, ByVal aiQty As Integer, _
        ByVal asUnit As String, ByVal adUnitPrice As Decimal, ByVal adAmt As Decimal, ByVal asSaveMode As String) As SqlCommand

        ' Assigning to the function name sets the return value, and the command is returned when
        ' End Function is reached, still with no Connection set.
        InvoiceDetSave = New SqlCommand
        With InvoiceDetSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceDetSave"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                ' The colon joins two statements. The line number goes in as input, and after the
                ' caller executes the command, Parameters("@LineNum").Value holds whatever the
                ' procedure wrote back, so read it only after execution.
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum : .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@DisplayNum", SqlDbType.Int).Value = aiDisplayNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@JODLineNum", SqlDbType.Int).Value = aiJODLineNum
                .Add("@Description", SqlDbType.NVarChar, 50).Value = asDesc
                .Add("@Qty", SqlDbType.Int).Value = aiQty
                .Add("@Unit", SqlDbType.NVarChar, 50).Value = asUnit
                ' The third argument of this Add overload is Size, so 9 is the size. No precision
                ' or scale is set on this parameter.
                .Add("@UnitPrice", SqlDbType.Decimal, 9).Value = adUnitPrice
                .Add("@Amt", SqlDbType.Decimal, 9).Value = adAmt
                ' The acting user comes from the logged-in session rather than from an argument.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With

    End Function

    ''' <summary>
    ''' This lookup takes no arguments. The Parameters block is empty, so the procedure is called
    ''' with no parameters.
    ''' </summary>
    Function Unit4InvoiceListCombo() As SqlCommand

        Unit4InvoiceListCombo = New SqlCommand
        With Unit4InvoiceListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Unit4InvoiceListCombo"

            With .Parameters
            End With
        End With

    End Function

    Function InvoiceDetGetOne(ByVal asOrderNum As String, ByVal aiLineNum As Integer) As SqlCommand

        InvoiceDetGetOne = New SqlCommand
        With InvoiceDetGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceDetGetOne"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@LineNum", SqlDbType.TinyInt).Value = aiLineNum
            End With
        End With

    End Function

    Function PRN_Invoice(ByVal asOrderNum As String) As SqlCommand

        PRN_Invoice = New SqlCommand
        With PRN_Invoice
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_Invoice"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 100).Value = asOrderNum
            End With
        End With

    End Function

    ''' <summary>
    ''' Returns the detail lines of one order. Unlike InvoiceDetailGetAll further down, it sends no
    ''' language number.
    ''' </summary>
    Function InvoiceDetGetAll(ByVal asOrderNum As String) As SqlCommand

        InvoiceDetGetAll = New SqlCommand
        With InvoiceDetGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceDetGetAll"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
            End With
        End With

    End Function
    ''' <summary>
    ''' This unit lookup has no Parameters block at all. It builds the same parameterless command as
    ''' the other list functions.
    ''' </summary>
    Function InvoiceUnitListCombo() As SqlCommand
        InvoiceUnitListCombo = New SqlCommand
        With InvoiceUnitListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceUnitListCombo"
        End With
    End Function
    Function InvoiceBodySave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)

        Dim Comm = New SqlCommand
        With Comm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceBodySave"

            With .Parameters
                ' Column values are passed as read. A DBNull in any column other than SIB_PrintNum
                ' reaches the procedure as SQL NULL.
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = aoDRV("SIB_InvNo")
                .Add("@Type", SqlDbType.VarChar, 30).Value = aoDRV("SIB_Type")
                .Add("@LineNo", SqlDbType.Int).Value = aoDRV("SIB_LineNo")
                ' IIf evaluates both branches, and both only read the row. Example: a DBNull print
                ' number is sent as "", while "P100" is sent as "P100".
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = IIf(aoDRV("SIB_PrintNum") Is DBNull.Value, "", aoDRV("SIB_PrintNum"))
                .Add("@Description", SqlDbType.NVarChar, 63).Value = aoDRV("SIB_Description")
                .Add("@Qty", SqlDbType.Int).Value = aoDRV("SIB_Qty")
                .Add("@Unit", SqlDbType.NVarChar, 30).Value = aoDRV("SIB_Unit")
                .Add("@Amount", SqlDbType.Decimal, 9).Value = aoDRV("SIB_Amount")
                .Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("SIB_UnitPrice")
                ' @PageBreak is a Bit, so the column's Boolean True goes as 1 and False as 0.
                .Add("@PageBreak", SqlDbType.Bit).Value = aoDRV("SIB_PageBreak")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
            ' Return inside the With block exits the function at once. The End With below ends the
            ' block syntactically but is never reached at run time.
            Return Comm

        End With
    End Function
    ''' <summary>
    ''' Records the reason an invoice is reopened, together with the acting user. Like
    ''' InvoiceBodySave, it declares no return type, so the command comes back typed as Object. The
    ''' reason is NVarChar(50), and a longer value is cut to that size when sent.
    ''' </summary>
    Function InvoiceReopenReasonSave(ByVal asInvNo As String, ByVal asReason As String)

        Dim Comm = New SqlCommand
        With Comm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceReopenReasonSave"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asInvNo
                .Add("@Reason", SqlDbType.NVarChar, 50).Value = asReason
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
            Return Comm

        End With
    End Function

    Function InvoiceMasterClone(ByVal asOrderNum As String, ByVal asOrderNum_New As String) As SqlCommand

        InvoiceMasterClone = New SqlCommand
        With InvoiceMasterClone
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterClone"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                ' Nothing is replaced by "" so the parameter carries a value. Example: Nothing is
                ' sent as "", and "INV2" is sent as "INV2".
                .Add("@OrderNum_New", SqlDbType.VarChar, 30).Value = IIf(asOrderNum_New Is Nothing, "", asOrderNum_New)
                ' Direction is set through a separate Item lookup after Add. It must be in place
                ' before execution for the output value to come back.
                .Item("@OrderNum_New").Direction = ParameterDirection.InputOutput
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

    End Function
    ''' <summary>
    ''' Parameterless lookup; the empty block adds nothing.
    ''' </summary>
    Function SalesAccountListCombo() As SqlCommand

        SalesAccountListCombo = New SqlCommand
        With SalesAccountListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesAccountListCombo"

            With .Parameters
            End With
        End With

    End Function
    ''' <summary>
    ''' Parameterless lookup, built the same way as SalesAccountListCombo.
    ''' </summary>
    Function ProductLineListCombo() As SqlCommand

        ProductLineListCombo = New SqlCommand
        With ProductLineListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProductLineListCombo"

            With .Parameters
            End With
        End With

    End Function
    ''' <summary>
    ''' Parameterless unit lookup, separate from InvoiceUnitListCombo and JournalUnitListCombo, each
    ''' of which calls its own procedure.
    ''' </summary>
    Function SalesUnitListCombo() As SqlCommand

        SalesUnitListCombo = New SqlCommand
        With SalesUnitListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesUnitListCombo"

            With .Parameters
            End With
        End With

    End Function
    ''' <summary>
    ''' Parameterless lookup, like the other ListCombo functions.
    ''' </summary>
    Function TeamCodeListCombo() As SqlCommand

        TeamCodeListCombo = New SqlCommand
        With TeamCodeListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TeamCodeListCombo"

            With .Parameters
            End With
        End With

    End Function
    Function IsValidPrintNum(ByVal asPrintNum As String, ByVal asCustCode As String, ByVal asIsValid As String) As SqlCommand

        IsValidPrintNum = New SqlCommand
        With IsValidPrintNum
            .CommandType = CommandType.StoredProcedure
            .CommandText = "IsValidPrintNum"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
                .Add("@IsValid", SqlDbType.VarChar, 10).Value = asIsValid : .Item("@IsValid").Direction = ParameterDirection.InputOutput
            End With
        End With

    End Function
    ''' <summary>
    ''' Like InvoiceDetGetAll, but it also sends the logged-in user's language number as a TinyInt,
    ''' read from Login.LangSeqNum when the command is built.
    ''' </summary>
    Function InvoiceDetailGetAll(ByVal asOrderNum As String) As SqlCommand

        InvoiceDetailGetAll = New SqlCommand
        With InvoiceDetailGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceDetailGetAll"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

    End Function

    ''' <summary>
    ''' Journal lines for an order, with the same order-number and language parameters as
    ''' InvoiceDetailGetAll.
    ''' </summary>
    Function InvoiceJournalGetAll(ByVal asOrderNum As String) As SqlCommand

        InvoiceJournalGetAll = New SqlCommand
        With InvoiceJournalGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceJournalGetAll"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

    End Function

    ''' <summary>
    ''' Fetches one print-number detail of an order. Both keys are sent as fixed-length Char(10)
    ''' rather than VarChar. A Nothing print number becomes "" so the parameter still has a value.
    ''' </summary>
    Function InvoiceDetailGetOne(ByVal asOrderNum As String, ByVal asPrintNum As String) As SqlCommand

        InvoiceDetailGetOne = New SqlCommand
        With InvoiceDetailGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceDetailGetOne"

            With .Parameters
                .Add("@OrderNum", SqlDbType.Char, 10).Value = asOrderNum
                .Add("@PrintNum", SqlDbType.Char, 10).Value = IIf(asPrintNum Is Nothing, "", asPrintNum)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

    End Function

    Function InvoiceDetailSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        InvoiceDetailSave = New SqlCommand
        With InvoiceDetailSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceDetailSave"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = aoDRV("SID_InvNo")
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("SID_PrintNum")
                ' Each cost component is forwarded as its own parameter. This function computes
                ' nothing from them.
                .Add("@Paper", SqlDbType.Decimal, 9).Value = aoDRV("SID_Paper")
                .Add("@PSCost", SqlDbType.Decimal, 9).Value = aoDRV("SID_PSCost")
                .Add("@Printing", SqlDbType.Decimal, 9).Value = aoDRV("SID_Printing")
                .Add("@Binding", SqlDbType.Decimal, 9).Value = aoDRV("SID_Binding")
                .Add("@Freight", SqlDbType.Decimal, 9).Value = aoDRV("SID_Freight")
                .Add("@Others", SqlDbType.Decimal, 9).Value = aoDRV("SID_Others")
                .Add("@Rounding", SqlDbType.Decimal, 9).Value = aoDRV("SID_Rounding")
                .Add("@Qty", SqlDbType.Int).Value = aoDRV("SID_Qty")
                .Add("@Unit", SqlDbType.NVarChar, 30).Value = aoDRV("SID_Unit")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With

    End Function

    ''' <summary>
    ''' Parameterless unit lookup used for journal lines.
    ''' </summary>
    Function JournalUnitListCombo() As SqlCommand
        JournalUnitListCombo = New SqlCommand
        With JournalUnitListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JournalUnitListCombo"
        End With
    End Function
    ''' <summary>
    ''' Saves one journal line from SIJ_ columns. The account code is VarChar(10) and the
    ''' description NVarChar(50), and the acting user and save mode are appended as in the other
    ''' save functions.
    ''' </summary>
    Function InvoiceJournalSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        InvoiceJournalSave = New SqlCommand
        With InvoiceJournalSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceJournalSave"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = aoDRV("SIJ_InvNo")
                .Add("@AccCode", SqlDbType.VarChar, 10).Value = aoDRV("SIJ_AccCode")
                .Add("@Description", SqlDbType.NVarChar, 50).Value = aoDRV("SIJ_Description")
                .Add("@Amount", SqlDbType.Decimal, 9).Value = aoDRV("SIJ_Amount")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With

    End Function
    ''' <summary>
    ''' Fetches one journal line by order number and account code, both sent as fixed-length
    ''' Char(10). A Nothing account code is sent as "" so the parameter still has a value.
    ''' </summary>
    Function InvoiceJournalGetOne(ByVal asOrderNum As String, ByVal asAccCode As String) As SqlCommand

        InvoiceJournalGetOne = New SqlCommand
        With InvoiceJournalGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceJournalGetOne"

            With .Parameters
                .Add("@OrderNum", SqlDbType.Char, 10).Value = asOrderNum
                .Add("@AccCode", SqlDbType.Char, 10).Value = IIf(asAccCode Is Nothing, "", asAccCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

    End Function

    Function InvoiceMasterSupersede(ByVal asOrderNum As String, ByVal asOrderNum_New As String) As SqlCommand

        InvoiceMasterSupersede = New SqlCommand
        With InvoiceMasterSupersede
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterSupersede"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@OrderNum_New", SqlDbType.VarChar, 30).Value = IIf(asOrderNum_New Is Nothing, "", asOrderNum_New)
                .Item("@OrderNum_New").Direction = ParameterDirection.InputOutput
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

    End Function
    ''' <summary>
    ''' Records a supersede reason with the same three parameters as InvoiceReopenReasonSave. It
    ''' also declares no return type.
    ''' </summary>
    Function InvoiceSupersedeReasonSave(ByVal asInvNo As String, ByVal asReason As String)

        Dim Comm = New SqlCommand
        With Comm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceSupersedeReasonSave"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asInvNo
                .Add("@Reason", SqlDbType.NVarChar, 50).Value = asReason
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
            Return Comm

        End With
    End Function
    Function InvoiceDetailDel(ByVal asOrderNum As String, ByVal asPrintNum As String) As SqlCommand

        InvoiceDetailDel = New SqlCommand
        With InvoiceDetailDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceDetailDel"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

    End Function

    ''' <summary>
    ''' Deletes one journal line keyed by order number and account code, the same pair
    ''' InvoiceJournalGetOne uses.
    ''' </summary>
    Function InvoiceJournalDel(ByVal asOrderNum As String, ByVal asAccCode As String) As SqlCommand

        InvoiceJournalDel = New SqlCommand
        With InvoiceJournalDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceJournalDel"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@AccCode", SqlDbType.VarChar, 10).Value = asAccCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

    End Function

    ''' <summary>
    ''' Fetches one book-detail row by three keys. Unlike most of this module, it sends the order
    ''' number as NVarChar(100).
    ''' </summary>
    Function SODetBookGetOne4SalesForeart(ByVal SOOrderNum As String, ByVal SODLineNum As Integer, _
                                          ByVal LineNum As Integer) As SqlCommand

        SODetBookGetOne4SalesForeart = New SqlCommand
        With SODetBookGetOne4SalesForeart
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookGetOne4SalesForeart"

            With .Parameters
                .Add("@SOOrderNum", SqlDbType.NVarChar, 100).Value = SOOrderNum
                .Add("@SODLineNum", SqlDbType.Int).Value = SODLineNum
                .Add("@LineNum", SqlDbType.Int).Value = LineNum
            End With
        End With

    End Function

    Function SODetBookSave4SalesForeart(ByVal aoDRV As DataRowView) As SqlCommand

        SODetBookSave4SalesForeart = New SqlCommand
        With SODetBookSave4SalesForeart
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookSave4SalesForeart"

            With .Parameters
                .Add("@SOOrderNum", SqlDbType.NVarChar, 100).Value = aoDRV("SODB_SOOrderNum")
                .Add("@SODLineNum", SqlDbType.Int).Value = aoDRV("SODB_SODLineNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("SODB_LineNum")
                .Add("@PrintQty", SqlDbType.Int).Value = aoDRV("SODB_PrintQty")
                .Add("@UnitPrice", SqlDbType.Decimal).Value = aoDRV("SODB_UnitPrice")
                .Add("@RunOnPrice", SqlDbType.Decimal).Value = aoDRV("SODB_RunOnPrice")
                .Add("@fcpercent", SqlDbType.Decimal, 9).Value = aoDRV("SOD_fcpercent")
                .Add("@SettlementCurrency", SqlDbType.NVarChar, 100).Value = aoDRV("SOM_SettlementCurrency")
                .Add("@ActionBy", SqlDbType.NVarChar, 100).Value = Login.UserID
                .Add("@ColorPrice", SqlDbType.Decimal, 9).Value = aoDRV("SODB_ColorPrice")
                .Add("@OtherFee", SqlDbType.Decimal, 9).Value = aoDRV("SODB_OtherFee")
                .Add("@SOM_QuotExchRate", SqlDbType.Decimal).Value = aoDRV("SOM_QuotExchRate")
            End With
        End With

    End Function
    Function getEmails4InvoiceApprove(ByVal asInvNo As String) As SqlCommand

        getEmails4InvoiceApprove = New SqlCommand
        With getEmails4InvoiceApprove
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getEmails4InvoiceApprove"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With

    End Function
    Function GetPrintNumSettlementMaster(ByVal asInvNo As String) As SqlCommand

        GetPrintNumSettlementMaster = New SqlCommand
        With GetPrintNumSettlementMaster
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetPrintNumSettlementMaster"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With

    End Function
    Function getPrintNum4Invoice(ByVal asInvNo As String) As SqlCommand

        getPrintNum4Invoice = New SqlCommand
        With getPrintNum4Invoice
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getPrintNum4Invoice"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With

    End Function

    Function getPackingList4Invoice(ByVal asInvNo As String) As SqlCommand

        getPackingList4Invoice = New SqlCommand
        With getPackingList4Invoice
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getPackingList4Invoice"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With

    End Function
    Function getSONum4Invoice(ByVal asInvNo As String) As SqlCommand

        getSONum4Invoice = New SqlCommand
        With getSONum4Invoice
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getSONum4Invoice"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With

    End Function
    Function ExportJournal4Invoice(ByVal asInvNo As String) As SqlCommand

        ExportJournal4Invoice = New SqlCommand
        With ExportJournal4Invoice
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExportJournal4Invoice"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With

    End Function
    ''' <summary>
    ''' Keyed by print number, VarChar(30), rather than by invoice number.
    ''' </summary>
    Function getPrintNumInvoiceInfo(ByVal asPrintNum As String) As SqlCommand

        getPrintNumInvoiceInfo = New SqlCommand
        With getPrintNumInvoiceInfo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getPrintNumInvoiceInfo"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
            End With
        End With

    End Function
    Function getInvoiceInfo(ByVal asInvNo As String) As SqlCommand

        getInvoiceInfo = New SqlCommand
        With getInvoiceInfo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getInvoiceInfo"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With

    End Function
    Function InvoiceMasterSendEmail(ByVal asInvNo As String) As SqlCommand

        InvoiceMasterSendEmail = New SqlCommand
        With InvoiceMasterSendEmail
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterSendEmail"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asInvNo
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

    End Function
    Function getEmails4InvoiceFinal(ByVal asInvNo As String) As SqlCommand

        getEmails4InvoiceFinal = New SqlCommand
        With getEmails4InvoiceFinal
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getEmails4InvoiceFinal"

            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With

    End Function
End Module
End Namespace
