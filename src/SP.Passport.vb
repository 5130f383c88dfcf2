' Builds SqlCommand objects for stored procedures that save, list, post and print passport
' registration details and invoices, plus the sales-target, job-order, paper-fee and cut-paper
' procedures. Each function only creates the command, sets it to CommandType.StoredProcedure,
' names the procedure and adds typed parameters. It returns the command with no connection, so the
' caller must attach a connection or transaction and execute it. The caller also reads any output
' parameter from the returned command after execution. LangSeqNum, CompanyCode, EmplCode and
' Login.UserID are read when each command is built, not when it runs, so a change to them
' afterwards does not reach an already built command.
Imports System.Data
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    Public Function PassportRegistDetailSave(ByVal asDR As DataRow, ByVal asSaveMode As String) As SqlCommand

        Dim loPrm As SqlParameter

        Dim loSQLCmd As New SqlCommand

        loSQLCmd.CommandType = CommandType.StoredProcedure
        loSQLCmd.CommandText = "PassportRegistDetailSave"
        With loSQLCmd.Parameters
            ' Columns assigned without conversion go through as objects, so a DBNull in the row
            ' reaches the procedure as SQL NULL.
            .Add("@PRD_Code", SqlDbType.VarChar).Value = asDR("PRD_Code")
            .Add("@PRD_PrintNum", SqlDbType.VarChar).Value = asDR("PRD_PrintNum")
            ' CInt throws InvalidCastException on DBNull, so PRD_LineNum, PRD_UpkCount,
            ' PRD_TextCount, PRD_PrintCount and PRD_TypeDesc must hold values before this is
            ' called. A string "7" becomes 7, and a Double 2.5 rounds to even, giving 2.
            .Add("@PRD_LineNum", SqlDbType.Int).Value = CInt(asDR("PRD_LineNum"))
            .Add("@PRD_ISBN", SqlDbType.VarChar).Value = asDR("PRD_ISBN")
            .Add("@PRD_LangCode", SqlDbType.VarChar).Value = asDR("PRD_LangCode")
            .Add("@PRD_LangText", SqlDbType.VarChar).Value = asDR("PRD_LangText")
            .Add("@PRD_UpkCount", SqlDbType.Int).Value = CInt(asDR("PRD_UpkCount"))
            .Add("@PRD_TextCount", SqlDbType.Int).Value = CInt(asDR("PRD_TextCount"))
            .Add("@PRD_PrintCount", SqlDbType.Int).Value = CInt(asDR("PRD_PrintCount"))
            ' The row value is passed as is to a Bit parameter, so it must be something
            ' convertible to Boolean or DBNull.
            .Add("@PRD_IsReprint", SqlDbType.Bit).Value = asDR("PRD_IsReprint")
            .Add("@PRD_TypeDesc", SqlDbType.Int).Value = CInt(asDR("PRD_TypeDesc"))
            .Add("@PRD_Remark", SqlDbType.VarChar).Value = asDR("PRD_Remark")
            .Add("@PRD_Status", SqlDbType.VarChar).Value = asDR("PRD_Status")
            ' ToShortDateString formats by the current thread culture, so the text the procedure
            ' receives changes with the machine's regional settings.
            .Add("@PRD_CreateOn", SqlDbType.VarChar).Value = Today.ToShortDateString
            .Add("@PRD_CreateBy", SqlDbType.VarChar).Value = Login.UserID
            .Add("@PRD_LastUpdOn", SqlDbType.VarChar).Value = Today.ToShortDateString
            .Add("@PRD_LastUpdBy", SqlDbType.VarChar).Value = Login.UserID

            .Add("@Mode", SqlDbType.VarChar).Value = asSaveMode

            ' A variable-length output parameter needs an explicit size or execution fails; 15
            ' caps the code that can be returned.
            loPrm = .Add("@PRD_Code_Out", SqlDbType.VarChar, 15)
            loPrm.Direction = ParameterDirection.Output
        End With

        Return loSQLCmd
    End Function

    ''' <summary>
    ''' The line number goes in as text on a VarChar parameter, unlike the Int used for PRD_LineNum
    ''' in the save command.
    ''' </summary>
    Public Function UnRegistDetailGetOne(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "UnRegistDetailGetOne"
        With oSQLCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar).Value = asPrintNum
            .Add("@LineNum", SqlDbType.VarChar).Value = asLineNum
            ' LangSeqNum is sent as its string form, e.g. 2 becomes "2".
            .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
        End With
        Return oSQLCmd

    End Function

    ''' <summary>
    ''' Both the post and the reopen stamps are always sent with today and the current user;
    ''' asAction alone tells the procedure which operation is meant. When asPrintNum is omitted, an
    ''' empty string is sent, not NULL.
    ''' </summary>
    Public Function PassportRegistDetailOperate(ByVal asPRDCode As String _
                                          , ByVal asAction As String, Optional ByVal asPrintNum As String = "") As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PassportRegistDetailOperate"
        With oSQLCmd.Parameters
            .Add("@PRD_Code", SqlDbType.VarChar).Value = asPRDCode
            .Add("@PrintNum", SqlDbType.VarChar).Value = asPrintNum
            .Add("@PostOn", SqlDbType.VarChar).Value = Today.ToShortDateString
            .Add("@PostBy", SqlDbType.VarChar).Value = Login.UserID
            .Add("@ReopenOn", SqlDbType.VarChar).Value = Today.ToShortDateString
            .Add("@ReopenBy", SqlDbType.VarChar).Value = Login.UserID
            .Add("@Action", SqlDbType.VarChar).Value = asAction
        End With
        Return oSQLCmd

    End Function
    ''' <summary>
    ''' All filters, including the two delivery-date bounds, travel as strings, so the caller
    ''' controls their date format. Empty strings are sent as they are.
    ''' </summary>
    Public Function PassportInvoicesList(ByVal asPrintNum As String, ByVal asISBN As String _
                                        , ByVal asDeliDateA As String, ByVal asDeliDateB As String _
                                        , ByVal asStatus As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PassportInvoicesList"
        With oSQLCmd.Parameters
            .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
            .Add("@PrintNum", SqlDbType.VarChar).Value = asPrintNum
            .Add("@ISBN", SqlDbType.VarChar).Value = asISBN
            .Add("@DeliDateA", SqlDbType.VarChar).Value = asDeliDateA
            .Add("@DeliDateB", SqlDbType.VarChar).Value = asDeliDateB
            .Add("@Status", SqlDbType.VarChar).Value = asStatus
        End With
        Return oSQLCmd
    End Function

    Public Function PassportInvoicesGetOne(Optional ByVal asPIOCode As String = "") As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PassportInvoicesGetOne"
        With oSQLCmd.Parameters
            .Add("@PIO_Code", SqlDbType.VarChar).Value = asPIOCode
        End With
        Return oSQLCmd

    End Function

    Public Function PassportInvoicesSaveInfo(ByVal asDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loPrm As SqlParameter
        Dim loSQLCmd As New SqlCommand

        loSQLCmd.CommandType = CommandType.StoredProcedure
        loSQLCmd.CommandText = "PassportInvoicesSaveInfo"
        With loSQLCmd.Parameters
            .Add("@PIO_Code", SqlDbType.VarChar).Value = asDRV("PIO_Code")
            .Add("@PIO_Name", SqlDbType.VarChar).Value = asDRV("PIO_Name")
            ' A null validity date is forwarded as DBNull. Any other value goes through CDate and
            ' is re-sent as a short date string in the current culture. A string that CDate cannot
            ' parse throws before the command is returned.
            If asDRV("PIO_Validate") Is DBNull.Value Then
                .Add("@PIO_Validate", SqlDbType.VarChar).Value = asDRV("PIO_Validate")
            Else
                .Add("@PIO_Validate", SqlDbType.VarChar).Value = CDate(asDRV("PIO_Validate")).ToShortDateString
            End If
            .Add("@PIO_PassCode", SqlDbType.VarChar).Value = asDRV("PIO_PassCode")
            ' The status is always sent as "DRAFT" here; any PIO_Status in the row is ignored.
            .Add("@PIO_Status", SqlDbType.VarChar).Value = "DRAFT" 'Default
            .Add("@PIO_Remark", SqlDbType.VarChar).Value = asDRV("PIO_Remark")
            .Add("@PIO_CreateOn", SqlDbType.VarChar).Value = Today.ToShortDateString
            .Add("@PIO_CreateBy", SqlDbType.VarChar).Value = Login.UserID
            .Add("@PIO_LastUpdOn", SqlDbType.VarChar).Value = Today.ToShortDateString
            .Add("@PIO_LastUpdBy", SqlDbType.VarChar).Value = Login.UserID

            .Add("@Mode", SqlDbType.VarChar).Value = asSaveMode

            ' Sized 15 for the same reason as the detail save's output parameter.
            loPrm = .Add("@PIO_Code_Out", SqlDbType.VarChar, 15)
            loPrm.Direction = ParameterDirection.Output
        End With

        Return loSQLCmd
    End Function

    ''' <summary>
    ''' Pairs an invoice code with a registration-detail code. asMode is forwarded unchanged, so its
    ''' allowed values are whatever the procedure accepts.
    ''' </summary>
    Public Function PassportInvoicesDetailInOut(asPIOCode As String, asPRDCode As String, asMode As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PassportInvoicesDetailInOut"
        With oSQLCmd.Parameters
            .Add("@PIOD_PIOCode", SqlDbType.VarChar).Value = asPIOCode
            .Add("@PIOD_PRDCode", SqlDbType.VarChar).Value = asPRDCode
            .Add("@Mode", SqlDbType.VarChar).Value = asMode
        End With
        Return oSQLCmd
    End Function


    ''' <summary>
    ''' type, Year_ and month_ are Short values widened to Int. amount is a Single widened to Float,
    ''' so 0.1 arrives as about 0.100000001490116 because of Single precision.
    ''' </summary>
    Public Function SO_ListEstMonExp(ByVal type As Short, ByVal Office As String, ByVal Year_ As Short, ByVal month_ As Short, ByVal amount As Single, ByVal model As String) As SqlCommand

        Dim oSQLCmd As New SqlCommand

        oSQLCmd.CommandType = CommandType.StoredProcedure

        oSQLCmd.CommandText = "SO_ListEstMonExp"

        With oSQLCmd.Parameters
            .Add("@type", SqlDbType.Int).Value = type
            .Add("@Code", SqlDbType.VarChar).Value = Office
            .Add("@year", SqlDbType.Int).Value = Year_
            .Add("@month", SqlDbType.Int).Value = month_
            .Add("@amount", SqlDbType.Float).Value = amount
            .Add("@model", SqlDbType.NVarChar).Value = model
            ' Today is a Date at midnight sent as DateTime, unlike the short-date strings used by
            ' the passport commands.
            .Add("@CreateOn", SqlDbType.DateTime).Value = Today
            .Add("@CreateBy", SqlDbType.VarChar).Value = Login.UserID
        End With

        Return oSQLCmd
    End Function
    ''' <summary>
    ''' Same filter shape as PassportInvoicesList without the status filter; the language number
    ''' comes from LangSeqNum, not from an argument.
    ''' </summary>
    Public Function PassportRegistDetailListUseInvoices(ByVal asPrintNum As String, ByVal asISBN As String, ByVal asDeliDateA As String, ByVal asDeliDateB As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PassportRegistDetailListUseInvoices"
        With oSQLCmd.Parameters
            .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
            .Add("@PrintNum", SqlDbType.VarChar).Value = asPrintNum
            .Add("@ISBN", SqlDbType.VarChar).Value = asISBN
            .Add("@DeliDateA", SqlDbType.VarChar).Value = asDeliDateA
            .Add("@DeliDateB", SqlDbType.VarChar).Value = asDeliDateB
        End With
        Return oSQLCmd
    End Function
    ''' <summary>
    ''' Filters by a single invoice code, with the language number added as text.
    ''' </summary>
    Public Function PassportInvoicesListGetByCode(ByVal asPIOCode As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PassportInvoicesListGetByCode"
        With oSQLCmd.Parameters
            .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
            .Add("@PIOCode", SqlDbType.VarChar).Value = asPIOCode
        End With
        Return oSQLCmd

    End Function

    ''' <summary>
    ''' Mirrors PassportRegistDetailOperate for invoices: post and reopen stamps are both always
    ''' filled, and asAction selects what the procedure does.
    ''' </summary>
    Public Function PassportInvoicesOperate(ByVal asPIOCode As String _
                                            , ByVal asAction As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PassportInvoicesOperate"
        With oSQLCmd.Parameters
            .Add("@PIO_Code", SqlDbType.VarChar).Value = asPIOCode
            .Add("@PostOn", SqlDbType.VarChar).Value = Today.ToShortDateString
            .Add("@PostBy", SqlDbType.VarChar).Value = Login.UserID
            .Add("@ReopenOn", SqlDbType.VarChar).Value = Today.ToShortDateString
            .Add("@ReopenBy", SqlDbType.VarChar).Value = Login.UserID
            .Add("@Action", SqlDbType.VarChar).Value = asAction
        End With
        Return oSQLCmd

    End Function
    Public Function SO_ListSalestargetmon(ByVal model As String, ByVal DeptandOffice As String, ByVal Year_ As Short, ByVal month_ As Short, ByVal amount As Single, ByVal type As String, ByVal begindate As String, ByVal enddate As String, ByVal minamount As Single, ByVal maxamount As Single, ByVal deptoroffice As String) As SqlCommand

        Dim oSQLCmd As New SqlCommand

        oSQLCmd.CommandType = CommandType.StoredProcedure

        oSQLCmd.CommandText = "SO_ListSalestargetmon"

        With oSQLCmd.Parameters
            .Add("@model", SqlDbType.NVarChar).Value = model
            .Add("@Code", SqlDbType.NVarChar).Value = DeptandOffice
            .Add("@year", SqlDbType.Int).Value = Year_
            .Add("@month", SqlDbType.Int).Value = month_
            .Add("@amount", SqlDbType.Float).Value = amount

            .Add("@CreateOn", SqlDbType.DateTime).Value = Today
            .Add("@CreateBy", SqlDbType.NVarChar).Value = Login.UserID
            .Add("@type", SqlDbType.NVarChar).Value = type
            .Add("@begindate", SqlDbType.NVarChar).Value = begindate
            .Add("@enddate", SqlDbType.NVarChar).Value = enddate
            .Add("@minamount", SqlDbType.Float).Value = minamount
            .Add("@maxamount", SqlDbType.Float).Value = maxamount
            .Add("@deptoroffice", SqlDbType.NVarChar).Value = deptoroffice
        End With

        Return oSQLCmd
    End Function

    ''' <summary>
    ''' Has the same parameter list and types as SO_ListEstMonExp and differs only in the procedure
    ''' name.
    ''' </summary>
    Public Function SO_ListSalestargetOfficemon(ByVal type As Short, ByVal Office As String, ByVal Year_ As Short, ByVal month_ As Short, ByVal amount As Single, ByVal model As String) As SqlCommand

        Dim oSQLCmd As New SqlCommand

        oSQLCmd.CommandType = CommandType.StoredProcedure

        oSQLCmd.CommandText = "SO_ListSalestargetOfficemon"

        With oSQLCmd.Parameters
            .Add("@type", SqlDbType.Int).Value = type
            .Add("@Code", SqlDbType.VarChar).Value = Office
            .Add("@year", SqlDbType.Int).Value = Year_
            .Add("@month", SqlDbType.Int).Value = month_
            .Add("@amount", SqlDbType.Float).Value = amount
            .Add("@model", SqlDbType.NVarChar).Value = model
            .Add("@CreateOn", SqlDbType.DateTime).Value = Today
            .Add("@CreateBy", SqlDbType.VarChar).Value = Login.UserID
        End With

        Return oSQLCmd
    End Function


    Public Function JOOtherOperate(ByVal asJOOCode As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "JOOtherOperate"
        With oSQLCmd.Parameters
            .Add("@JOO_PrintNum", SqlDbType.VarChar).Value = asJOOCode
        End With
        Return oSQLCmd
    End Function

    ''' <summary>
    ''' This and the next two print builders send the invoice code plus the language number as text.
    ''' The request-form, authorization and declare builders below send only the code.
    ''' </summary>
    Public Function PrintInvoicesDetailByCode(ByVal asPIOCode As String) As SqlCommand

        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PrintInvoicesDetailByCode"
        With oSQLCmd.Parameters
            .Add("@PIOCode", SqlDbType.VarChar).Value = asPIOCode
            .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
        End With
        Return oSQLCmd

    End Function

    Public Function PrintInvoicesDetailHasContentByCode(ByVal asPIOCode As String) As SqlCommand

        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PrintInvoicesDetailHasContentByCode"
        With oSQLCmd.Parameters
            .Add("@PIOCode", SqlDbType.VarChar).Value = asPIOCode
            .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
        End With
        Return oSQLCmd

    End Function

    Public Function PrintInvoicesDetailExpressByCode(ByVal asPIOCode As String) As SqlCommand

        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PrintInvoicesDetailExpressByCode"
        With oSQLCmd.Parameters
            .Add("@PIOCode", SqlDbType.VarChar).Value = asPIOCode
            .Add("@SeqNum", SqlDbType.VarChar).Value = LangSeqNum.ToString
        End With
        Return oSQLCmd

    End Function

    Public Function PrintInvoicesRequestFormByCode(ByVal asPIOCode As String) As SqlCommand

        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PrintInvoicesRequestFormByCode"
        With oSQLCmd.Parameters
            .Add("@PIOCode", SqlDbType.VarChar).Value = asPIOCode
        End With
        Return oSQLCmd

    End Function

    Public Function PrintInvoicesAuthorizationByCode(ByVal asPIOCode As String) As SqlCommand

        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PrintInvoicesAuthorizationByCode"
        With oSQLCmd.Parameters
            .Add("@PIOCode", SqlDbType.VarChar).Value = asPIOCode
        End With
        Return oSQLCmd

    End Function

    Public Function PrintInvoicesDeclareByCode(ByVal asPIOCode As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure
        oSQLCmd.CommandText = "PrintInvoicesDeclareByCode"
        With oSQLCmd.Parameters
            .Add("@PIOCode", SqlDbType.VarChar).Value = asPIOCode
        End With
        Return oSQLCmd
    End Function


    ''' <summary>
    ''' The two creation-time bounds are passed as NVarChar text, so their format is up to the
    ''' caller.
    ''' </summary>
    Public Function JOMasterSendCheckTotal(ByVal asTimeFrom As String, ByVal asTimeTo As String) As SqlCommand

        Dim oSQLCmd As New SqlCommand

        oSQLCmd.CommandType = CommandType.StoredProcedure

        oSQLCmd.CommandText = "JOMasterSendCheckTotal"

        With oSQLCmd.Parameters
            .Add("@CreatedOnFrom", SqlDbType.NVarChar).Value = asTimeFrom
            .Add("@CreatedOnTo", SqlDbType.NVarChar).Value = asTimeTo
        End With

        Return oSQLCmd
    End Function

    ''' <summary>
    ''' CStr(LangSeqNum) gives the same text as the ToString calls used elsewhere. An omitted print
    ''' number is sent as an empty string, and CompanyCode is added without being a parameter of
    ''' this function.
    ''' </summary>
    Public Function PaperFeeSearch(ByVal asTransDateFrom As String _
                                   , ByVal asTransDateTo As String _
                                   , Optional ByVal asPrintNum As String = "") As SqlCommand
        Dim loSQLCmd As New SqlCommand

        loSQLCmd.CommandType = CommandType.StoredProcedure
        loSQLCmd.CommandText = "PaperFeeSearch"
        With loSQLCmd.Parameters
            .Add("@SeqNum", SqlDbType.VarChar).Value = CStr(LangSeqNum)
            .Add("@PrintNum", SqlDbType.VarChar).Value = asPrintNum
            .Add("@TransDateFrom", SqlDbType.VarChar).Value = asTransDateFrom
            .Add("@TransDateTo", SqlDbType.VarChar).Value = asTransDateTo
            .Add("@CompanyCode", SqlDbType.VarChar).Value = CompanyCode
        End With

        Return loSQLCmd
    End Function


    ''' <summary>
    ''' Customer and print names come from the JOM_ columns of the row view, while company, employee
    ''' and user come from values in scope.
    ''' </summary>
    Public Function GetJoMasterID_CJ(ByVal aoDRV As DataRowView, ByVal ID As String) As SqlCommand
        Dim oSQLCmd As SqlCommand
        oSQLCmd = New SqlCommand
        oSQLCmd.CommandType = CommandType.StoredProcedure

        oSQLCmd.CommandText = "GetJoMasterID_CJ"

        With oSQLCmd.Parameters
            ' Declared InputOutput, so ID is both sent in and overwritten by whatever the
            ' procedure returns. The caller reads the result from Parameters("@ID").Value after
            ' executing, and the size of 6 also bounds that returned value.
            .Add("@ID", SqlDbType.VarChar, 6).Value = ID
            .Item("@ID").Direction = ParameterDirection.InputOutput

            ' If a JOM_ column is DBNull, it reaches the procedure as NULL; these values are not
            ' converted here.
            .Add("@CustCode", SqlDbType.NVarChar, 10).Value = aoDRV("JOM_CustCode")
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
            .Add("@AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_AltPrintName")
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@EmplCode", SqlDbType.NVarChar, 20).Value = EmplCode
            .Add("@CreatedBy", SqlDbType.VarChar, 10).Value = Login.UserID

        End With

        Return oSQLCmd
    End Function

    ''' <summary>
    ''' asStatusList is passed as one string of up to 200 characters, so any list syntax inside it
    ''' is the procedure's concern. All the optional filters default to empty strings, not NULL.
    ''' </summary>
    Public Function CutPaperNotifyInvoicesList(ByVal asStatusList As String, Optional ByVal asCPNICode As String = "", Optional ByVal asPrintNum As String = "", Optional ByVal asItemNum As String = "", _
                                     Optional ByVal asCreateOnFrom As String = "", Optional ByVal asCreateOnTo As String = "") As SqlCommand
        Dim loSQLCmd As New SqlCommand

        loSQLCmd.CommandType = CommandType.StoredProcedure
        loSQLCmd.CommandText = "CutPaperNotifyInvoicesList"
        With loSQLCmd.Parameters
            .Add("@StatusList", SqlDbType.VarChar, 200).Value = asStatusList
            .Add("@CPNICode", SqlDbType.VarChar, 20).Value = asCPNICode
            .Add("@PrintNum", SqlDbType.VarChar, 20).Value = asPrintNum
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@CreateOnFrom", SqlDbType.VarChar, 20).Value = asCreateOnFrom
            .Add("@CreateOnTo", SqlDbType.VarChar, 20).Value = asCreateOnTo
            ' The parameter named @LangCode receives the text of LangSeqNum, not a separate
            ' language code.
            .Add("@LangCode", SqlDbType.VarChar, 20).Value = LangSeqNum.ToString
            .Add("@CompanyCode", SqlDbType.VarChar, 20).Value = CompanyCode
        End With

        Return loSQLCmd
    End Function

    ''' <summary>
    ''' LangSeqNum goes out as TinyInt, which holds only 0 to 255; a value outside that range fails
    ''' when the command executes.
    ''' </summary>
    Public Function CutPaperLotNumLoadCombo(ByVal asCPNICode As String) As SqlCommand
        Dim loSQLCmd As New SqlCommand

        loSQLCmd.CommandType = CommandType.StoredProcedure
        loSQLCmd.CommandText = "CutPaperLotNumLoadCombo"
        With loSQLCmd.Parameters
            .Add("@CPNICode", SqlDbType.VarChar, 15).Value = asCPNICode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loSQLCmd
    End Function

    ''' <summary>
    ''' Uses the same TinyInt language parameter as the lot-number combo, keyed by the 20-character
    ''' cut-paper number.
    ''' </summary>
    Public Function CutPaperDetailInit(ByVal asCPNum As String) As SqlCommand
        Dim loSQLCmd As New SqlCommand

        loSQLCmd.CommandType = CommandType.StoredProcedure
        loSQLCmd.CommandText = "CutPaperDetailInit"
        With loSQLCmd.Parameters
            .Add("@CPNum", SqlDbType.VarChar, 20).Value = asCPNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loSQLCmd
    End Function


    ''' <summary>
    ''' Sends only the notify code, sized 20, with no user or date stamp, unlike the post and reopen
    ''' operations above.
    ''' </summary>
    Public Function CutNotifyFinish(ByVal asCPNINum As String) As SqlCommand
        Dim loSQLCmd As New SqlCommand

        loSQLCmd.CommandType = CommandType.StoredProcedure
        loSQLCmd.CommandText = "CutNotifyFinish"
        With loSQLCmd.Parameters
            .Add("@CPNICode", SqlDbType.VarChar, 20).Value = asCPNINum
        End With

        Return loSQLCmd
    End Function
    Public Function CutPaperNotifyGetOne(ByVal asCPNINum As String) As SqlCommand
        Dim loSQLCmd As New SqlCommand

        loSQLCmd.CommandType = CommandType.StoredProcedure
        loSQLCmd.CommandText = "CutPaperNotifyGetOne"
        With loSQLCmd.Parameters
            .Add("@CPNI_Code", SqlDbType.VarChar, 20).Value = asCPNINum
            ' Unlike the two builders that use TinyInt for this language value, this one declares
            ' it as Int.
            .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return loSQLCmd
    End Function

End Module
End Namespace
