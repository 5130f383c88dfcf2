' Builds SqlCommand objects for stored procedures, one function per procedure. Each function
' creates a new command, marks it as a stored-procedure call, names the procedure and fills typed
' parameters from its arguments, from columns of a DataRowView, or from the module-level UserID
' and LangSeqNum values. No function attaches a connection or executes anything. The caller must
' set Connection (and any transaction), run the command, and read back any InputOutput or Output
' parameters afterwards. Apart from reading UserID and LangSeqNum, the functions share no state,
' so commands can be built in any order and reused independently.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    Function getEmails4InvoiceReopen(ByVal asInvNo As String) As SqlCommand
        ' Assigning to the function's own name sets the return value, and the With block below
        ' then configures that same object, so the command returned is the one built here.
        getEmails4InvoiceReopen = New SqlCommand
        With getEmails4InvoiceReopen
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getEmails4InvoiceReopen"
            With .Parameters
                ' The parameter is declared VarChar(30), so an invoice number longer than 30
                ' characters is cut to 30 when the command is sent rather than raising an error.
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With
    End Function

    Function getInvoiceReopenReason(ByVal asInvNo As String) As SqlCommand
        getInvoiceReopenReason = New SqlCommand
        With getInvoiceReopenReason
            .CommandType = CommandType.StoredProcedure
            .CommandText = "getInvoiceReopenReason"
            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = asInvNo
            End With
        End With
    End Function

    Function PotentialCustProfileApprovalGetAll(ByVal asPCUSTCode As String) As SqlCommand
        PotentialCustProfileApprovalGetAll = New SqlCommand
        With PotentialCustProfileApprovalGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileApprovalGetAll"

            With .Parameters
                .Add("@PCO_PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                ' LangSeqNum is read when the command is built, not when it runs, so a later
                ' change to it does not affect a command already created; as TinyInt it must fit
                ' in 0 to 255 or execution fails.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
    End Function

    Function PotentialCustProfileInvoiceDetGetAll(ByVal asPCICode As String) As SqlCommand
        PotentialCustProfileInvoiceDetGetAll = New SqlCommand
        With PotentialCustProfileInvoiceDetGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileInvoiceDetGetAll"

            With .Parameters
                ' The invoice code goes into @PCUSTi_InvCode, the same column name that
                ' PotentialCustProfileInvoiceDetSave reads from its row.
                .Add("@PCUSTi_InvCode", SqlDbType.VarChar, 30).Value = asPCICode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
    End Function

    Function PotentialCustProfileChinaCredGetAll(ByVal asPCUSTCode As String) As SqlCommand
        PotentialCustProfileChinaCredGetAll = New SqlCommand
        With PotentialCustProfileChinaCredGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileChinaCredGetAll"

            With .Parameters
                ' Only the customer code is sent; unlike the approval and invoice lists, this list
                ' passes no LangSeqNum.
                .Add("@PCCC_CUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
            End With
        End With
    End Function

    Function PotentialCustProfileApprove(ByVal asPCUSTCode As String, ByVal asAppStatus As String) As SqlCommand
        PotentialCustProfileApprove = New SqlCommand
        With PotentialCustProfileApprove
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileApprove"

            With .Parameters
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                ' The current UserID is stamped as @ActionBy; at VarChar(10), any ID longer than
                ' ten characters is cut when the command is sent.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' asAppStatus is passed through unchanged, so the caller decides the status text;
                ' anything over ten characters is cut.
                .Add("@AppStatus", SqlDbType.NVarChar, 10).Value = asAppStatus
            End With
        End With
    End Function

    Function PotentialCustProfilePost(ByVal asPCUSTCode As String) As SqlCommand
        PotentialCustProfilePost = New SqlCommand
        With PotentialCustProfilePost
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfilePost"

            With .Parameters
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
    End Function

    ''' <summary>
    ''' asLineNo is an Integer despite its prefix, and together with the customer code it selects
    ''' one credit line.
    ''' </summary>
    Function PotentialCustProfileChinaCredGetOne(ByVal asPCUSTCode As String, ByVal asLineNo As Integer) As SqlCommand
        PotentialCustProfileChinaCredGetOne = New SqlCommand
        With PotentialCustProfileChinaCredGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileChinaCredGetOne"

            With .Parameters
                .Add("@PCCC_CUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                .Add("@PCCC_LineNo", SqlDbType.Int).Value = asLineNo
            End With
        End With
    End Function

    ''' <summary>
    ''' Fields come from the DataRowView by column name, so the row must belong to a table with the
    ''' PCCC_ columns, or the indexer throws before any command is returned.
    ''' </summary>
    Function PotentialCustProfileChinaCredSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        PotentialCustProfileChinaCredSave = New SqlCommand
        With PotentialCustProfileChinaCredSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileChinaCredSave"

            With .Parameters
                .Add("@CUSTCode", SqlDbType.VarChar, 30).Value = aoDRV("PCCC_CUST_Code")
                .Add("@Remark", SqlDbType.NVarChar, 250).Value = aoDRV("PCCC_Remark")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PCCC_LineNo")
                ' Marking @LineNum as InputOutput lets the caller read back, from
                ' Parameters("@LineNum").Value after execution, whatever value the procedure
                ' leaves there, as well as sending the row's current line number.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' SqlDbType.Timestamp maps to the 8-byte rowversion type, so PCCC_RowVersion is
                ' sent exactly as it was read into the row.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PCCC_RowVersion")
            End With
        End With
    End Function

    Function PotentialCustProfileInvoiceDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        PotentialCustProfileInvoiceDetSave = New SqlCommand
        With PotentialCustProfileInvoiceDetSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileInvoiceDetSave"

            With .Parameters
                .Add("@PCUSTi_InvCode", SqlDbType.VarChar, 30).Value = aoDRV("PCUSTi_InvCode")
                .Add("@PCUSTi_LineNo", SqlDbType.Int).Value = aoDRV("PCUSTi_LineNo")
                ' IIf evaluates both branches, which is harmless here because both are simple
                ' reads. A DBNull print number is sent as an empty string, while the other columns
                ' below are passed as they are, DBNull included.
                .Add("@PCUSTi_PrintNum", SqlDbType.VarChar, 30).Value = _
                    IIf(aoDRV("PCUSTi_PrintNum") Is DBNull.Value, "", aoDRV("PCUSTi_PrintNum"))
                .Add("@PCUSTi_Description", SqlDbType.NVarChar, 63).Value = aoDRV("PCUSTi_Description")
                .Add("@PCUSTi_QTY", SqlDbType.Int).Value = aoDRV("PCUSTi_QTY")
                .Add("@PCUSTi_Unit", SqlDbType.NVarChar, 30).Value = aoDRV("PCUSTi_Unit")
                ' Amount and unit price are both sent as Decimal straight from the row, with no
                ' rounding or scaling applied here.
                .Add("@PCUSTi_Amount", SqlDbType.Decimal, 9).Value = aoDRV("PCUSTi_Amount")
                .Add("@PCUSTi_UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("PCUSTi_UnitPrice")
                ' HideUP is sent as a Bit, so the row value must be a Boolean, 0 or 1, or DBNull.
                .Add("@PCUSTi_HideUP", SqlDbType.Bit).Value = aoDRV("PCUSTi_HideUP")
                ' This command sets no @ActionBy, unlike the credit-line save, so no user is
                ' recorded by the parameters built here.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
    End Function

    Function PotentialCustProfileMailToSupDate(ByVal asPCUSTCode As String, ByVal asSup As String) As SqlCommand
        PotentialCustProfileMailToSupDate = New SqlCommand
        With PotentialCustProfileMailToSupDate
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileMailToSupDate"

            With .Parameters
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                ' asSup is passed through as NVarChar(10), and its meaning is left to the
                ' procedure.
                .Add("@Sup", SqlDbType.NVarChar, 10).Value = asSup
            End With
        End With
    End Function

    Function PrnPotentialCustProfileForInvioce(ByVal asPCICode As String) As SqlCommand
        PrnPotentialCustProfileForInvioce = New SqlCommand
        With PrnPotentialCustProfileForInvioce
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrnPotentialCustProfileForInvioce"

            With .Parameters
                ' The invoice code goes into @PCIM_InvCode, the same name used by the
                ' invoice-master add command.
                .Add("@PCIM_InvCode", SqlDbType.VarChar, 30).Value = asPCICode
            End With
        End With
    End Function

    Function PotentialCustProfileChinaCredFilePathUpdate(ByVal CUSTCode As String, ByVal LineNum As String, _
        ByVal JOFilePath As String, ByVal JOFileURL As String) As SqlCommand

        PotentialCustProfileChinaCredFilePathUpdate = New SqlCommand
        With PotentialCustProfileChinaCredFilePathUpdate
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileChinaCredFilePathUpdate"
            With .Parameters
                ' An empty customer code is sent as DBNull instead of an empty string. Any other
                ' value goes through as VarChar(10), so a code longer than ten characters is cut.
                .Add("@CUST_Code", SqlDbType.VarChar, 10).Value = IIf(CUSTCode = "", DBNull.Value, CUSTCode)
                ' LineNum arrives as a string but the parameter is Int. The conversion happens
                ' when the command executes, so text that is not a whole number (for example "1a")
                ' fails then, not here.
                .Add("@LineNum", SqlDbType.Int).Value = LineNum
                ' Path and URL are each capped at 150 characters by the NVarChar(150)
                ' declarations.
                .Add("@FilePath", SqlDbType.NVarChar, 150).Value = JOFilePath
                .Add("@FileURL", SqlDbType.NVarChar, 150).Value = JOFileURL
            End With
        End With
    End Function

    Function PrnPotentialCustProfile(ByVal asPCUSTCode As String) As SqlCommand
        PrnPotentialCustProfile = New SqlCommand
        With PrnPotentialCustProfile
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrnPotentialCustProfile"

            With .Parameters
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                ' Printing uses the same code-plus-LangSeqNum pair as the approval list.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
    End Function

    Function PotentialCustProfileReOpen(ByVal asPCUSTCode As String, ByVal asReturnCause As String) As SqlCommand
        PotentialCustProfileReOpen = New SqlCommand
        With PotentialCustProfileReOpen
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileReOpen"

            With .Parameters
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                ' The return cause allows up to 500 characters.
                .Add("@PCUST_ReturnCause", SqlDbType.NVarChar, 500).Value = asReturnCause
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
    End Function

    Function PotentialCustProfileInvoiceMasterAdd(ByVal asPCUSTCode As String) As SqlCommand
        PotentialCustProfileInvoiceMasterAdd = New SqlCommand
        With PotentialCustProfileInvoiceMasterAdd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileInvoiceMasterAdd"

            With .Parameters
                .Add("@PCIM_PotentialCustCode", SqlDbType.VarChar, 30).Value = asPCUSTCode
                ' The invoice code starts as an empty string and, because it is InputOutput, the
                ' value the procedure leaves in @PCIM_InvCode can be read back after execution.
                .Add("@PCIM_InvCode", SqlDbType.VarChar, 30).Value = ""
                .Item("@PCIM_InvCode").Direction = ParameterDirection.InputOutput
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
    End Function

    Function PotentialCustProfileInvoiceMasterGetAll(ByVal asPCUSTCode As String) As SqlCommand
        PotentialCustProfileInvoiceMasterGetAll = New SqlCommand
        With PotentialCustProfileInvoiceMasterGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileInvoiceMasterGetAll"

            With .Parameters
                ' This takes the customer code, unlike the invoice detail list, which takes an
                ' invoice code.
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
    End Function

    Function PotentialCustProfileDel(ByVal asPCUSTCode As String) As SqlCommand
        PotentialCustProfileDel = New SqlCommand
        With PotentialCustProfileDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileDel"

            With .Parameters
                ' Deletion sends only the code and the acting UserID; no row version is passed,
                ' unlike the credit-line save.
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
    End Function

    Function PotentialCustProfileGetOperaterEmail(ByVal asPCUSTCode As String) As SqlCommand
        PotentialCustProfileGetOperaterEmail = New SqlCommand
        With PotentialCustProfileGetOperaterEmail
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileGetOperaterEmail"

            With .Parameters
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                ' LangSeqNum accompanies the code here as in the other profile lookups.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
    End Function

    '仕入先見積
    Function RoutingPriceList(ByVal asRoutingCode As String, ByVal asSuppCode As String, ByVal asRoutingTypeCode As String, _
           ByVal asSuppTypeCode As String, ByVal asRout_Desc As String, ByVal asSupp_Name As String, ByVal asCreateTimeFrom As String, _
           ByVal asCreateTimeTo As String, ByVal asSeqNum As String) As SqlCommand

        RoutingPriceList = New SqlCommand
        With RoutingPriceList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingPriceList"

            With .Parameters
                ' None of these parameters sets a Size, so ADO.NET infers each one from the length
                ' of the value assigned. The date bounds go through as the strings the caller
                ' supplies, unparsed.
                .Add("@RP_RoutingCode", SqlDbType.VarChar).Value = asRoutingCode
                .Add("@RP_SuppCode", SqlDbType.VarChar).Value = asSuppCode
                .Add("@RoutingTypeCode", SqlDbType.VarChar).Value = asRoutingTypeCode
                .Add("@Supp_TypeCode", SqlDbType.VarChar).Value = asSuppTypeCode
                .Add("@ROUT_Desc", SqlDbType.NVarChar).Value = asRout_Desc
                .Add("@SUPP_Name", SqlDbType.NVarChar).Value = asSupp_Name
                .Add("@CreateTimeFrom", SqlDbType.VarChar).Value = asCreateTimeFrom
                .Add("@CreateTimeTo", SqlDbType.VarChar).Value = asCreateTimeTo
                ' asSeqNum is taken from the caller here, not from LangSeqNum, even though the
                ' passport lists fill their @SeqNum from LangSeqNum.
                .Add("@SeqNum", SqlDbType.VarChar).Value = asSeqNum
            End With
        End With
    End Function

    Function RoutingPriceGetOne(ByVal asRPCode As String) As SqlCommand
        RoutingPriceGetOne = New SqlCommand
        With RoutingPriceGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingPriceGetOne"

            With .Parameters
                ' The single price code selects the record, with no size limit declared.
                .Add("@RP_Code", SqlDbType.VarChar).Value = asRPCode
            End With
        End With
    End Function

    Function RoutingPriceSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String, Optional ByVal asRPCodeOutput As String = "") As SqlCommand

        RoutingPriceSave = New SqlCommand
        With RoutingPriceSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingPriceSave"

            With .Parameters
                .Add("@RP_Code", SqlDbType.VarChar).Value = aoDRV("RP_Code")
                .Add("@RP_RoutingCode", SqlDbType.VarChar).Value = aoDRV("RP_RoutingCode")
                .Add("@RP_SuppCode", SqlDbType.VarChar).Value = aoDRV("RP_SuppCode")
                ' CDate converts the row value to a date and ToShortDateString formats it with the
                ' current culture's short-date pattern. The time part is dropped, the text differs
                ' between cultures, and a DBNull value throws InvalidCastException here.
                .Add("@RP_ValidDate", SqlDbType.VarChar).Value = CDate(aoDRV("RP_ValidDate")).ToShortDateString
                ' Min and max quantities are sent as BigInt exactly as stored in the row, with no
                ' range check between them here.
                .Add("@RP_MinNumber", SqlDbType.BigInt).Value = aoDRV("RP_MinNumber")
                .Add("@RP_MaxNumber", SqlDbType.BigInt).Value = aoDRV("RP_MaxNumber")
                .Add("@RP_Price", SqlDbType.Decimal).Value = aoDRV("RP_Price")
                .Add("@RP_CurrCode", SqlDbType.VarChar).Value = aoDRV("RP_CurrCode")
                .Add("@RP_Remark", SqlDbType.VarChar).Value = aoDRV("RP_Remark")
                .Add("@RP_IsSuspend", SqlDbType.Bit).Value = aoDRV("RP_IsSuspend")
                .Add("@RP_IsEspecial", SqlDbType.Bit).Value = aoDRV("RP_IsEspecial")
                ' Creation and last-update fields are both set to today's short-date text and the
                ' current UserID on every call, whatever save mode is passed.
                .Add("@RP_CreateOn", SqlDbType.VarChar).Value = Today.ToShortDateString
                .Add("@RP_CreateBy", SqlDbType.VarChar).Value = UserID
                .Add("@RP_LastUpdOn", SqlDbType.VarChar).Value = Today.ToShortDateString
                .Add("@RP_LastUpdBy", SqlDbType.VarChar).Value = UserID
                ' The mode string is forwarded as @Mode, while the other save commands in this
                ' module name it @SaveMode.
                .Add("@Mode", SqlDbType.VarChar).Value = asSaveMode
                ' An Output string parameter needs an explicit Size, here ten characters. After
                ' execution, the code the procedure returns is read from
                ' Parameters("@RP_CodeOut").Value.
                .Add(New SqlParameter("@RP_CodeOut", SqlDbType.VarChar, 10) With {.Direction = ParameterDirection.Output})
            End With
        End With
    End Function

    Function RoutingPriceDel(ByVal asRPCode As String) As SqlCommand
        RoutingPriceDel = New SqlCommand
        With RoutingPriceDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingPriceDel"

            With .Parameters
                ' Only the price code is sent; no @ActionBy or row version accompanies the delete.
                .Add("@RP_Code", SqlDbType.VarChar).Value = asRPCode
            End With
        End With
    End Function
    '仕入先見積

    Function SO_ListExRateRange(ByVal par As String, ByVal model As String) As SqlCommand
        SO_ListExRateRange = New SqlCommand
        With SO_ListExRateRange
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SO_ListExRateRange"
            With .Parameters
                ' Both arguments go through as NVarChar with sizes inferred from the values.
                .Add("@Code", SqlDbType.NVarChar).Value = par
                .Add("@Model", SqlDbType.NVarChar).Value = model
            End With
        End With
    End Function
    Function SO_ExRateRangeSave(ByVal oaDRV As DataRowView, ByVal mntMode As String) As SqlCommand
        SO_ExRateRangeSave = New SqlCommand
        With SO_ExRateRangeSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SO_ExRateRangeSave"
            With .Parameters
                .Add("@Code", SqlDbType.NVarChar).Value = oaDRV("EXRR_CurrCode")
                ' The MIN and MAX bounds are sent as NVarChar text rather than numbers, so
                ' whatever the row holds is converted to its string form.
                .Add("@EXRR_MIN", SqlDbType.NVarChar).Value = oaDRV("EXRR_MIN")
                .Add("@EXRR_MAX", SqlDbType.NVarChar).Value = oaDRV("EXRR_MAX")
                .Add("@IsSuspend", SqlDbType.Bit).Value = oaDRV("EXRR_IsSuspend")
                ' The row's rowversion is sent alongside the currency code and flags as an 8-byte
                ' Timestamp parameter.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = oaDRV("EXRR_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' mntMode is forwarded as @SaveMode, capped at ten characters.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = mntMode
            End With
        End With
    End Function

    Function ExRateRangeListCombo(Optional ByVal asCompanyCode As String = "") As SqlCommand
        ExRateRangeListCombo = New SqlCommand
        With ExRateRangeListCombo
            .CommandType = CommandType.StoredProcedure
            ' The command is returned with no parameters added.
            .CommandText = "ExRateRangeListCombo"
        End With
    End Function
    Function PassportRegistDetailList(ByVal asPrintNum As String, ByVal asISBN As String, _
                                      ByVal asDeliDateA As String, ByVal asDeliDateB As String, _
                                      ByVal asStatus As String) As SqlCommand

        PassportRegistDetailList = New SqlCommand
        With PassportRegistDetailList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PassportRegistDetailList"
            With .Parameters
                ' LangSeqNum is converted to text and sent as VarChar, unlike the profile
                ' commands, which send it as TinyInt.
                .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
                .Add("@PrintNum", SqlDbType.VarChar).Value = asPrintNum
                .Add("@ISBN", SqlDbType.VarChar).Value = asISBN
                ' The delivery date bounds and the status are passed as raw strings; no parsing or
                ' validation happens before they reach the procedure.
                .Add("@DeliDateA", SqlDbType.VarChar).Value = asDeliDateA
                .Add("@DeliDateB", SqlDbType.VarChar).Value = asDeliDateB
                .Add("@Status", SqlDbType.VarChar).Value = asStatus
            End With
        End With
    End Function

    Function PassportRegistDetailListUNREGIST(ByVal asPrintNum As String, ByVal asISBN As String, _
                                     ByVal asDeliDateA As String, ByVal asDeliDateB As String, _
                                     ByVal asStatus As String) As SqlCommand

        ' The parameter set matches PassportRegistDetailList exactly, so the two commands differ
        ' only in the procedure they call.
        PassportRegistDetailListUNREGIST = New SqlCommand
        With PassportRegistDetailListUNREGIST
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PassportRegistDetailListUNREGIST"
            With .Parameters
                .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
                .Add("@PrintNum", SqlDbType.VarChar).Value = asPrintNum
                .Add("@ISBN", SqlDbType.VarChar).Value = asISBN
                .Add("@DeliDateA", SqlDbType.VarChar).Value = asDeliDateA
                .Add("@DeliDateB", SqlDbType.VarChar).Value = asDeliDateB
                .Add("@Status", SqlDbType.VarChar).Value = asStatus
            End With
        End With
    End Function
End Module
End Namespace
