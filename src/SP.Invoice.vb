' Builds stored-procedure commands for debit/credit notes, potential customer profiles, customer
' lookups for invoicing and A/R invoices. Each function creates a new SqlCommand, points it at the
' stored procedure of the same name, and fills named parameters from its arguments, from a
' DataRowView row, or from session values read off Login. No function sets Connection or
' Transaction or executes anything, so the caller must attach a connection, add any transaction,
' and run the command itself. The three save builders mark a key parameter InputOutput, so the
' caller reads a value set by the server from the returned command's Parameters after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region "D/C Note"
    ''' <summary>
    ''' Maps one note body row to the procedure's parameters. Every DCB_ column read below must
    ''' exist in the view's table, or the DataRowView indexer throws ArgumentException; a DBNull
    ''' cell reaches the server as SQL NULL. Unlike the body values, the customer code and save mode
    ''' come in as separate arguments.
    ''' </summary>
    Public Function DebitCreditNoteBodySave(ByVal aoDRV As DataRowView, _
                                ByVal CustCode As String, _
                                 ByVal asSaveMode As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteBodySave"
            With .Parameters
                .Add("@DCB_RefNo", SqlDbType.NVarChar, 100).Value = aoDRV("DCB_RefNo")
                .Add("@DCB_LineNo", SqlDbType.Int).Value = aoDRV("DCB_LineNo")
                ' InputOutput lets the procedure hand back the line number it stores. After
                ' ExecuteNonQuery the caller reads it from Parameters("@DCB_LineNo").Value, and
                ' can copy it into the row so that a later save of the same row carries that
                ' number.
                .Item("@DCB_LineNo").Direction = ParameterDirection.InputOutput


                .Add("@DCB_PrintNum", SqlDbType.NVarChar, 100).Value = aoDRV("DCB_PrintNum")
                .Add("@DCB_PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("DCB_PrintName")
                .Add("@DCB_AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("DCB_AltPrintName")
                .Add("@DCB_Qty", SqlDbType.Decimal).Value = aoDRV("DCB_Qty")
                .Add("@DCB_Unit", SqlDbType.NVarChar, 100).Value = aoDRV("DCB_Unit")
                .Add("@DCB_UnitPrice", SqlDbType.Decimal).Value = aoDRV("DCB_UnitPrice")
                .Add("@DCB_Description", SqlDbType.NVarChar, 200).Value = aoDRV("DCB_Description")
                .Add("@DCB_Amount", SqlDbType.Decimal).Value = aoDRV("DCB_Amount")
                .Add("@DCB_NotDisplayQTY", SqlDbType.Bit).Value = aoDRV("DCB_NotDisplayQTY")
                .Add("@DCB_NotDisplayUP", SqlDbType.Bit).Value = aoDRV("DCB_NotDisplayUP")


                ' The only value in this command that comes from an argument rather than from the
                ' row, so the caller decides which customer the line is saved under.
                .Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
                ' The mode string is passed through unchanged, and the procedure decides what each
                ' mode means. With the size declared as 10, a longer string is cut to its first 10
                ' characters when the command is sent.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return aoCommand
    End Function
    ''' <summary>
    ''' Posts the note header named by its reference number. The acting user is copied from
    ''' Login.UserID when the command is built, not when it runs, so a command built earlier keeps
    ''' the user who was logged in at that moment.
    ''' </summary>
    Public Function DebitCreditNoteHDPost(ByVal DCH_RefNo As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteHDPost"
            With .Parameters

                .Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
                ' VarChar(10): a user ID longer than 10 characters is cut to 10 when sent.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

            End With


        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Has the same shape as the post builder and differs only in procedure name, so the rules for
    ''' approving a note live in the procedure.
    ''' </summary>
    Public Function DebitCreditNoteHDApprove(ByVal DCH_RefNo As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteHDApprove"
            With .Parameters

                .Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

            End With


        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Same two parameters as post and approve; whether the note can be deleted in its current
    ''' state is left to the procedure.
    ''' </summary>
    Public Function DebitCreditNoteHDDelete(ByVal DCH_RefNo As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteHDDelete"
            With .Parameters

                .Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

            End With


        End With
        Return aoCommand
    End Function
#End Region

#Region "Potential Cust Profile"
    ''' <summary>
    ''' Builds the filtered potential-customer list. The filter strings go through exactly as given,
    ''' with no empty-to-NULL conversion like the customer search builders apply, so the procedure
    ''' decides how an empty filter behaves. The login identity sent here is Login.LoginID, while
    ''' InvoiceMasterList sends Login.EmplCode under the same parameter name.
    ''' </summary>
    Public Function PotentialCustProfileMasterList( _
                             ByVal PCUST_CompanyCode As String, _
                             ByVal PCUST_StatusCode As String, _
                             ByVal PCUST_Code As String, _
                             ByVal PCUST_Name As String, _
                             ByVal PCUST_CTRY_Code As String, _
                             ByVal PCUST_SalesmanCode As String, _
                             ByVal CreateDateStart As Date, _
                             ByVal CreateDateEnd As Date) As SqlCommand

        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileMasterList"
            With .Parameters
                .Add("@LoginEmpl_Code", SqlDbType.NVarChar, 30).Value = Login.LoginID
                .Add("@PCUST_CompanyCode", SqlDbType.NVarChar, 10).Value = PCUST_CompanyCode
                .Add("@PCUST_StatusCode", SqlDbType.NVarChar, 10).Value = PCUST_StatusCode
                ' Declared with 10 characters here, while GetOne and Save declare the same code
                ' with 50.
                .Add("@PCUST_Code", SqlDbType.NVarChar, 10).Value = PCUST_Code
                .Add("@PCUST_Name", SqlDbType.NVarChar, 100).Value = PCUST_Name
                .Add("@PCUST_CTRY_Code", SqlDbType.NVarChar, 10).Value = PCUST_CTRY_Code
                .Add("@PCUST_SalesmanCode", SqlDbType.NVarChar, 10).Value = PCUST_SalesmanCode
                ' The date bounds are already typed Date, so nothing is parsed here, unlike
                ' InvoiceMasterList, which converts strings with CDate.
                .Add("@CreateDateStart", SqlDbType.DateTime).Value = CreateDateStart
                .Add("@CreateDateEnd", SqlDbType.DateTime).Value = CreateDateEnd
                ' The language number is sent as TinyInt, so its value has to fit in 0 to 255.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Fetches one potential customer by code, with the session language number included so the
    ''' procedure can pick language-specific text.
    ''' </summary>
    Public Function PotentialCustProfileGetOne(ByVal PCUST_Code As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileGetOne"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@PCUST_Code", SqlDbType.NVarChar, 50).Value = PCUST_Code
            End With
        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Saves one potential-customer row under the given mode. Two parameters are InputOutput, so
    ''' after execution the caller reads both the flag and the customer code back from the returned
    ''' command. Columns are read by name from the view, and a missing column throws before the
    ''' command is returned.
    ''' </summary>
    Public Function PotentialCustProfileSave(ByVal aoDRV As DataRowView, _
                                     ByVal asSaveMode As String, _
                                     ByVal asFlag As Integer) As SqlCommand

        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileSave"
            With .Parameters

                .Add("@Flag", SqlDbType.Int).Value = asFlag
                ' The caller's integer goes in, and the value the procedure leaves in @Flag is
                ' readable afterwards through Parameters("@Flag").Value.
                .Item("@Flag").Direction = ParameterDirection.InputOutput

                .Add("@PCUST_Code", SqlDbType.NVarChar, 50).Value = aoDRV("PCUST_Code")
                ' The code is InputOutput, and its declared size of 50 also bounds the string the
                ' procedure can hand back.
                .Item("@PCUST_Code").Direction = ParameterDirection.InputOutput

                .Add("@PCUST_Name_1", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_Name_1")
                .Add("@PCUST_Name_2", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_Name_2")
                .Add("@PCUST_Name_3", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_Name_3")

                .Add("@PCUST_AddressLine1", SqlDbType.NVarChar, 300).Value = aoDRV("PCUST_AddressLine1")
                .Add("@PCUST_AddressLine2", SqlDbType.NVarChar, 300).Value = aoDRV("PCUST_AddressLine2")
                .Add("@PCUST_AddressLine3", SqlDbType.NVarChar, 300).Value = aoDRV("PCUST_AddressLine3")
                .Add("@PCUST_CTRY_Code", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_CTRY_Code")
                .Add("@PCUST_PhoneNum", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_PhoneNum")
                .Add("@PCUST_FaxNum", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_FaxNum")
                .Add("@PCUST_ConPersonName", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_ConPersonName")
                .Add("@PCUST_StatementEmail", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_StatementEmail")
                .Add("@PCUST_CompanyEmail", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_CompanyEmail")
                .Add("@PCUST_WWWAddress", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_WWWAddress")
                .Add("@PCUST_SalesmanCode", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_SalesmanCode")
                .Add("@PCUST_SalesGroupCode", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_SalesGroupCode")
                .Add("@PCUST_BankReference", SqlDbType.NVarChar, 300).Value = aoDRV("PCUST_BankReference")
                .Add("@PCUST_TradeReference", SqlDbType.NVarChar, 300).Value = aoDRV("PCUST_TradeReference")
                ' Taken straight from the row. DBNull becomes NULL, and a cell that cannot convert
                ' to Int raises when the command executes.
                .Add("@PCUST_HeadCount", SqlDbType.Int).Value = aoDRV("PCUST_HeadCount")
                .Add("@PCUST_CredLimECICBal", SqlDbType.Decimal).Value = aoDRV("PCUST_CredLimECICBal")
                .Add("@PCUST_CredLimOpACBal", SqlDbType.Decimal).Value = aoDRV("PCUST_CredLimOpACBal")
                .Add("@PCUST_ECICPrefix", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_ECICPrefix")
                .Add("@PCUST_ECICSuffix", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_ECICSuffix")
                .Add("@PCUST_CustProfileCode", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_CustProfileCode")
                .Add("@PCUST_Issuspend", SqlDbType.Bit).Value = aoDRV("PCUST_Issuspend")
                .Add("@PCUST_ApplyPayTermCode", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_ApplyPayTermCode")
                .Add("@PCUST_DepositPercentage", SqlDbType.Decimal).Value = aoDRV("PCUST_DepositPercentage")
                .Add("@PCUST_InitialPayTermCode", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_InitialPayTermCode")
                .Add("@PCUST_InititalOrderCurr_Code", SqlDbType.NVarChar, 20).Value = aoDRV("PCUST_InititalOrderCurr_Code")
                .Add("@PCUST_InitialOrder", SqlDbType.Decimal).Value = aoDRV("PCUST_InitialOrder")
                .Add("@PCUST_FstOrderAmmo", SqlDbType.Decimal).Value = aoDRV("PCUST_FstOrderAmmo")
                .Add("@PCUST_CompanyCode", SqlDbType.NVarChar, 100).Value = aoDRV("PCUST_CompanyCode")
                .Add("@PCUST_IsApplyECIC", SqlDbType.Bit).Value = aoDRV("PCUST_IsApplyECIC")
                .Add("@PCUST_IsApplyDNB", SqlDbType.Bit).Value = aoDRV("PCUST_IsApplyDNB")
                .Add("@PCUST_IsApplyChinaCred", SqlDbType.Bit).Value = aoDRV("PCUST_IsApplyChinaCred")
                .Add("@PCUST_Remarks", SqlDbType.NVarChar, 300).Value = aoDRV("PCUST_Remarks")
                ' The acting user comes from the session, not the row, so it cannot be set through
                ' the DataRowView.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                ' Added after @SaveMode, but the order has no effect, because SqlClient binds
                ' stored-procedure parameters by name.
                .Add("@PCUST_SalesUnit", SqlDbType.NVarChar, 16).Value = aoDRV("PCUST_SalesUnit")

            End With
        End With

        Return aoCommand
    End Function
#End Region

#Region "Customer Master"
    ''' <summary>
    ''' Looks up one customer for invoicing. The company code is sent as SQL NULL when the owner
    ''' code is empty; since VB string equality treats Nothing as equal to "", a Nothing argument
    ''' also becomes NULL.
    ''' </summary>
    Public Function CustProfileSearchOne4Invoice(ByVal asCode As String, ByVal asWHOwnerCode As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileSearchOne4Invoice"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                ' IIf evaluates both branches and returns Object. That is harmless here because
                ' both branches are plain values, and the parameter then receives either
                ' DBNull.Value or the string.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asWHOwnerCode = "", DBNull.Value, asWHOwnerCode)
            End With
        End With

        Return aoCommand
    End Function
    ''' <summary>
    ''' Searches customers for invoicing. Only the company code gets the empty-to-NULL treatment;
    ''' the other filters, including empty strings, are sent as they are.
    ''' </summary>
    Public Function CustProfileSearch4Invoice(ByVal asWHOwnerCode As String, _
                                ByVal asCode As String, _
                                 ByVal asName As String, _
                                 ByVal asCurrCode As String, _
                                 ByVal asPayTermCode As String, _
                                 ByVal asPrintNum As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileSearch4Invoice"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asWHOwnerCode = "", DBNull.Value, asWHOwnerCode)
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                ' The name is NVarChar, so non-ASCII names survive, while the code filters around
                ' it use VarChar.
                .Add("@Name", SqlDbType.NVarChar, 60).Value = asName
                .Add("@CurrCode", SqlDbType.VarChar, 10).Value = asCurrCode
                .Add("@PayTermCode", SqlDbType.VarChar, 10).Value = asPayTermCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With

        Return aoCommand
    End Function
#End Region

#Region "A/R Invoice"
    ''' <summary>
    ''' The four date bounds come in as strings and are converted with CDate using the current
    ''' culture. An empty or unparsable string throws InvalidCastException while the command is
    ''' still being built, so every bound must be a valid date string even when searching by month.
    ''' </summary>
    Public Function InvoiceMasterList(ByVal asStatusCode As String, _
                           ByVal asCustomer As String, _
                           ByVal asSalesman As String, _
                           ByVal asPrintNum As String, _
                           ByVal asInvoiceStartDate As String, _
                           ByVal asInvoiceEndDate As String, _
                           ByVal asApproveStartDate As String, _
                           ByVal asApproveEndDate As String, _
                           ByVal InvNoReplaced As Boolean, _
                           ByVal aiInShanghai As Integer, _
                           ByVal aiSearchByMonth As Integer, _
                            ByVal asMonth As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterList"

            With .Parameters
                ' The company always comes from the session, so this list cannot be filtered to
                ' another company through its arguments.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@Customer", SqlDbType.NVarChar, 100).Value = asCustomer
                .Add("@Salesman", SqlDbType.NVarChar, 100).Value = asSalesman
                .Add("@InvStartDate", SqlDbType.DateTime).Value = CDate(asInvoiceStartDate)
                .Add("@InvEndDate", SqlDbType.DateTime).Value = CDate(asInvoiceEndDate)
                .Add("@ApproveStartDate", SqlDbType.DateTime).Value = CDate(asApproveStartDate)
                .Add("@ApproveEndDate", SqlDbType.DateTime).Value = CDate(asApproveEndDate)
                ' The employee code from the session is sent so the procedure can relate the
                ' listing to the logged-in employee.
                .Add("@LoginEmpl_Code", SqlDbType.NVarChar, 100).Value = Login.EmplCode
                .Add("@InvNoReplaced", SqlDbType.Bit).Value = InvNoReplaced
                .Add("@IsInShanghai", SqlDbType.Int).Value = aiInShanghai
                ' The month flag and the month string are both always sent, alongside the date
                ' ranges, and the procedure chooses which to apply.
                .Add("@SearchByMonth", SqlDbType.Int).Value = aiSearchByMonth
                .Add("@Month", SqlDbType.NVarChar, 50).Value = asMonth
            End With
        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Posts one invoice to a period. Year and month are sent as plain integers, with no range
    ''' check here, so invalid combinations reach the procedure unchanged.
    ''' </summary>
    Public Function InvoiceMasterPost(ByVal asOrderNum As String, ByVal asYear As Integer, ByVal asMonth As Integer) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterPost"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@Year", SqlDbType.Int).Value = asYear
                .Add("@Month", SqlDbType.Int).Value = asMonth
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return aoCommand
    End Function
    ''' <summary>
    ''' Reopen, approve, delete and void all take just the order number plus the acting user. They
    ''' differ only in procedure name, so each status change is decided inside its procedure.
    ''' </summary>
    Public Function InvoiceMasterReopen(ByVal asOrderNum As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterReopen"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Approval is recorded against Login.UserID as it stood when this command was built.
    ''' </summary>
    Public Function InvoiceMasterApprove(ByVal asOrderNum As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterApprove"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Deletion sends the same two parameters; nothing here checks the invoice's state first.
    ''' </summary>
    Public Function InvoiceMasterDel(ByVal asOrderNum As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterDel"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Voiding, like the other status builders, returns the command unexecuted, so the caller can
    ''' run several in one transaction.
    ''' </summary>
    Public Function InvoiceMasterVoid(ByVal asOrderNum As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterVoid"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return aoCommand
    End Function
    ''' <summary>
    ''' Loads the invoice header only. The lines come from InvoiceBodyGetAll, so a full invoice
    ''' needs both commands run with the same order number.
    ''' </summary>
    Public Function InvoiceMasterGetOne(ByVal asOrderNum As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterGetOne"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return aoCommand
    End Function
    ''' <summary>
    ''' Returns all lines of the invoice in the session's language; pairs with InvoiceMasterGetOne
    ''' for the header.
    ''' </summary>
    Public Function InvoiceBodyGetAll(ByVal asOrderNum As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceBodyGetAll"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return aoCommand
    End Function
    Public Function InvoiceMasterSave(ByVal aoDRV As DataRowView, _
                                    ByVal asSaveMode As String) As SqlCommand
        Dim aoCommand As New SqlCommand
        With aoCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceMasterSave"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = aoDRV("SIH_InvNo")
                ' InputOutput so the invoice number the procedure keeps, such as a newly assigned
                ' one, can be read back. The size of 30 bounds the returned string.
                .Item("@OrderNum").Direction = ParameterDirection.InputOutput
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("SIH_InvDate")
                .Add("@DueDate", SqlDbType.DateTime).Value = aoDRV("SIH_DueDate")
                .Add("@CustCode", SqlDbType.NVarChar, 60).Value = aoDRV("SIH_Cust_Code")
                .Add("@PaymentTermCode", SqlDbType.VarChar, 10).Value = aoDRV("SIH_PayTermCode")
                .Add("@CurrencyCode", SqlDbType.VarChar, 10).Value = aoDRV("SIH_CurrCode")
                ' Here the third argument to Add gives the parameter a Size of 9, and the deposit
                ' value itself comes unchanged from the row.
                .Add("@Deposit", SqlDbType.Decimal, 9).Value = aoDRV("SIH_Deposit")
                .Add("@SalesAccount", SqlDbType.VarChar, 30).Value = aoDRV("SIH_SalesAccount")
                .Add("@SalesUnit", SqlDbType.VarChar, 50).Value = aoDRV("SIH_SalesUnit")
                .Add("@TeamCode", SqlDbType.VarChar, 30).Value = aoDRV("SIH_TeamCode")
                .Add("@ProductLine", SqlDbType.VarChar, 30).Value = aoDRV("SIH_ProductLine")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Fixed-length Char(10), whereas the other save builders send the mode as
                ' NVarChar.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return aoCommand
    End Function

#End Region


End Module
End Namespace
