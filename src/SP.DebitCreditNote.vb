' Builds ready-to-run stored-procedure commands for overseas delivery, sales order booking,
' customer addresses and debit/credit notes with their journal, sales journal and body lines. Each
' function creates a new SqlCommand, names a procedure identical to the function, binds any
' parameters from its arguments, from a DataRowView row, or from the shared Login user id and
' language number, and returns the command with no connection set. The caller must attach a
' connection and any transaction, then execute it. For the save functions, the caller reads the
' InputOutput parameter back after execution to get the key value the procedure left in it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.VisualBasic


Namespace Library
Partial Public Module SP


#Region " OverSeaDelivery "


    Function OverSeaDeliveryDetDeleteAll(ByVal PackingListNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryDetDeleteAll"

        With loCmd.Parameters
            .Add("@PackingNum", SqlDbType.NVarChar, 100).Value = PackingListNum
        End With

        Return loCmd
    End Function

    Function OverSeaDeliverySubstitutedAdd(ByVal PackingListNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliverySubstitutedAdd"

        With loCmd.Parameters
            .Add("@OSD_Num", SqlDbType.NVarChar, 100).Value = PackingListNum
            ' The user id goes as non-Unicode VarChar of size 10, so ids longer than ten
            ' characters reach the procedure shortened.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
        End With

        Return loCmd
    End Function
#End Region

#Region "Sales Order Management"

#Region "Sales Order Header"

    ''' <summary>
    ''' Lists booking rows for one sales order. Login.LangSeqNum is bound as TinyInt, so it must fit
    ''' 0 to 255, and it is read at build time rather than at execution.
    ''' </summary>
    Function SODetBookList(ByVal SOOrderNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SODetBookList"

        With loCmd.Parameters
            .Add("@SOOrderNum", SqlDbType.NVarChar, 100).Value = SOOrderNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Maps one booking row of the view onto the save procedure. Every SODB_ column named below
    ''' must exist in the row's table, or the column lookup throws before the command is returned. A
    ''' column holding DBNull is passed through and reaches the procedure as SQL NULL.
    ''' </summary>
    Function SOProduceForecartSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SOProduceForecartSave"

        With loCmd.Parameters

            .Add("@SONum", SqlDbType.VarChar, 30).Value = aoDRV.Item("SODB_SOOrderNum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV.Item("SODB_SODLineNum")
            .Add("@BookLineNum", SqlDbType.Int).Value = aoDRV.Item("SODB_LineNum")
            ' Marked InputOutput so the procedure can write a line number back. After execution
            ' the caller reads it from Parameters("@BookLineNum").Value; the row itself is not
            ' updated by this function.
            .Item("@BookLineNum").Direction = ParameterDirection.InputOutput
            .Add("@Version", SqlDbType.NVarChar, 20).Value = aoDRV.Item("SODB_Version")
            ' The dates come in three parallel sets of thirteen milestones each: Expected here,
            ' then Actual, then Factory. Adding a milestone means adding a column to all three
            ' sets. Values are stored as objects and only converted to DateTime when the command
            ' runs, so a non-date cell fails at execution, not here.
            .Add("@ExpectedMatInDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedMatInDate")
            .Add("@ExpectedFirstProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedFirstProofDate")
            .Add("@ExpectedSecondProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedSecondProofDate")
            .Add("@ExpectedThirdProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedThirdProofDate")
            .Add("@ExpectedOzalidDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedOzalidDate")
            .Add("@ExpectedOKPressDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedOKPressDate")
            .Add("@ExpectedPaperCutOffDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedPaperCutOffDate")
            .Add("@ExpectedPaperArrivalDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedPaperArrivalDate")
            .Add("@ExpectedColorInspectionDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedColorInspectionDate")
            .Add("@ExpectedFNGDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedFNGDate")
            .Add("@ExpectedExFacDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedExFacDate")
            .Add("@ExpectedETDDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedETDDate")
            .Add("@ExpectedETADate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ExpectedETADate")
            ' Actual dates follow the same milestone order as the expected set above.
            .Add("@ActualMatInDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualMatInDate")
            .Add("@ActualFirstProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualFirstProofDate")
            .Add("@ActualSecondProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualSecondProofDate")
            .Add("@ActualThirdProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualThirdProofDate")
            .Add("@ActualOzalidDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualOzalidDate")
            .Add("@ActualOKPressDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualOKPressDate")
            .Add("@ActualPaperCutOffDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualPaperCutOffDate")
            .Add("@ActualPaperArrivalDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualPaperArrivalDate")
            .Add("@ActualColorInspectionDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualColorInspectionDate")
            .Add("@ActualFNGDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualFNGDate")
            .Add("@ActualExFacDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualExFacDate")
            .Add("@ActualETDDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualETDDate")
            .Add("@ActualETADate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_ActualETADate")
            ' Factory dates repeat the same thirteen milestones once more.
            .Add("@FactoryMatInDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryMatInDate")
            .Add("@FactoryFirstProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryFirstProofDate")
            .Add("@FactorySecondProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactorySecondProofDate")
            .Add("@FactoryThirdProofDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryThirdProofDate")
            .Add("@FactoryOzalidDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryOzalidDate")
            .Add("@FactoryOKPressDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryOKPressDate")
            .Add("@FactoryPaperCutOffDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryPaperCutOffDate")
            .Add("@FactoryPaperArrivalDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryPaperArrivalDate")
            .Add("@FactoryColorInspectionDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryColorInspectionDate")
            .Add("@FactoryFNGDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryFNGDate")
            .Add("@FactoryExFacDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryExFacDate")
            .Add("@FactoryETDDate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryETDDate")
            .Add("@FactoryETADate", SqlDbType.DateTime).Value = aoDRV.Item("SODB_FactoryETADate")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' Sends back the row's timestamp bytes exactly as they were loaded into the view.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("SODB_RowVersion")
            ' Save mode is bound as fixed-length Char of size 10, so a shorter mode string reaches
            ' the server padded with trailing spaces.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up the status of one sales order by its number, with no user or language value
    ''' attached.
    ''' </summary>
    Function SOMsterGetStatus(ByVal SOOrderNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SOMsterGetStatus"

        With loCmd.Parameters
            .Add("@SOOrderNum", SqlDbType.NVarChar, 100).Value = SOOrderNum
        End With

        Return loCmd
    End Function

#End Region

#End Region

#Region "SIAddress"
    ''' <summary>
    ''' Fetches the addresses of one customer. The language number is taken from Login at build
    ''' time, like the other list calls.
    ''' </summary>
    Function SIAddressGetAllByCust(ByVal CustCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SQLCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SIAddressGetAllByCust"

        With loCmd.Parameters
            .Add("@SIA_CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With

        Return loCmd
    End Function

#End Region

#Region "Credit Debit Note"

#Region "Credit Debit Note"

    ''' <summary>
    ''' Both date bounds are non-nullable Date values, so the caller must always supply a range.
    ''' Callers that want no date limit have to pass wide dates themselves. The reference, type and
    ''' status filters are passed as given, including empty strings.
    ''' </summary>
    Function DebitCreditNoteHDList(ByVal DCH_RefNo As String, ByVal DCH_Type As String, ByVal CreatedDataFrom As Date, ByVal CreatedDataTo As Date, ByVal StatusCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteHDList"

        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
            .Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
            .Add("@DCH_Type", SqlDbType.NVarChar, 100).Value = DCH_Type
            .Add("@CreatedDateFrom", SqlDbType.DateTime).Value = CreatedDataFrom
            .Add("@CreatedDataTo ", SqlDbType.DateTime).Value = CreatedDataTo
            .Add("@StatusCode", SqlDbType.NVarChar, 100).Value = StatusCode
        End With
        Return loCmd
    End Function

    Function DebitCreditNoteHDSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String, ByVal Type As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteHDSave"

        With loCmd.Parameters
            .Add("@DCH_RefNo", SqlDbType.VarChar, 30).Value = aoDRV("DCH_RefNo")
            ' InputOutput lets the procedure return a reference number. The caller reads it from
            ' this parameter after execution; the DataRowView is left unchanged by this function.
            .Item("@DCH_RefNo").Direction = ParameterDirection.InputOutput
            .Add("@DCH_Date", SqlDbType.DateTime).Value = aoDRV("DCH_Date")
            .Add("@DCH_CurrCode", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_CurrCode")
            ' The exchange rate is bound as NVarChar, so whatever the cell holds is converted to
            ' text on the client before it is sent.
            .Add("@DCH_ExchRate", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_ExchRate")
            .Add("@DCH_CUST_Code", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_CUST_Code")
            .Add("@DCH_CustName", SqlDbType.NVarChar, 200).Value = aoDRV("DCH_CustName")
            .Add("@DCH_InvNo", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_InvNo")
            .Add("@DCH_Type", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_Type")
            .Add("@DCH_SUPP_Code", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_SUPP_Code")
            .Add("@DCH_Address", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_Address")
            .Add("@DCH_Remarks", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_Remarks")
            .Add("@DCH_FiscalMonth", SqlDbType.NVarChar, 100).Value = aoDRV("DCH_FiscalMonth")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
            ' The header's concurrency value comes from the DCH_RowVersion column and is sent
            ' unchanged as a Timestamp.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("DCH_RowVersion")
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            ' Save mode and type are both NVarChar of size 10 here, unlike the Char binding used
            ' by the booking save.
            .Add("@Type", SqlDbType.NVarChar, 10).Value = Type

        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches a single header by reference number. This call takes no language number, unlike the
    ''' list calls.
    ''' </summary>
    Function DebitCreditNoteHDGetOne(ByVal DCH_RefNo As String) As SqlClient.SqlCommand
        Dim loCmd As New SQLCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteHDGetOne"

        With loCmd.Parameters
            .Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo

        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no parameters. It only names the procedure that returns the note types for a combo
    ''' list.
    ''' </summary>
    Function DebitCreditNoteTypeListCobmo() As SqlClient.SqlCommand
        Dim loCmd As New SQLCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteTypeListCobmo"

        Return loCmd
    End Function

#End Region

#Region "Credit Debit Note Journal"

#Region "Credit Debit Note Accounting Jouranl"

    ''' <summary>
    ''' Saves one journal line. The customer code comes from the CustCode argument rather than from
    ''' the row, so the caller must pass the header's customer.
    ''' </summary>
    Function DebitCreditNoteJournalSave(ByVal aoDRV As System.Data.DataRowView, ByVal CustCode As String, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteJournalSave"

        With loCmd.Parameters
            .Add("@DCJ_RefNo", SqlDbType.NVarChar, 100).Value = aoDRV("DCJ_RefNo")
            .Add("@DCJ_LineNo", SqlDbType.Int).Value = aoDRV("DCJ_LineNo")
            ' The line number is InputOutput. After execution the caller reads the value the
            ' procedure leaves here, for example to learn the number given to an inserted line.
            .Item("@DCJ_LineNo").Direction = ParameterDirection.InputOutput
            .Add("@DCJ_PrintNum", SqlDbType.NVarChar, 100).Value = aoDRV("DCJ_PrintNum")
            .Add("@DCJ_PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("DCJ_PrintName")
            .Add("@DCJ_AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("DCJ_AltPrintName")
            .Add("@DCJ_AcCode", SqlDbType.NVarChar, 100).Value = aoDRV("DCJ_AcCode")
            .Add("@DCJ_Description", SqlDbType.NVarChar, 100).Value = aoDRV("DCJ_Description")
            ' The amount is bound as Decimal with no precision or scale set on the parameter,
            ' taking whatever the DCJ_Amount cell holds.
            .Add("@DCJ_Amount", SqlDbType.Decimal).Value = aoDRV("DCJ_Amount")
            .Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            ' The user id is read from Login when the command is built, not when it is executed.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists all journal lines for one reference number, with labels in the current Login language.
    ''' </summary>
    Function DebitCreditNoteJournalGetAll(ByVal DCJ_RefNo As String) As SqlClient.SqlCommand
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteJournalGetAll"
        With loCmd.Parameters
            .Add("@DCJ_RefNo", SqlDbType.NVarChar, 100).Value = DCJ_RefNo
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one journal line identified by its reference number and line number together.
    ''' </summary>
    Function DebitCreditNoteJournalGetOne(ByVal DCJ_RefNo As String, ByVal DCJ_LineNo As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteJournalGetOne"
        With loCmd.Parameters
            .Add("@DCJ_RefNo", SqlDbType.NVarChar, 100).Value = DCJ_RefNo
            .Add("@DCJ_LineNo", SqlDbType.Int).Value = DCJ_LineNo
        End With
        Return loCmd
    End Function


    ''' <summary>
    ''' The caller's WhatForm string is the only input. It is passed through so the procedure can
    ''' return the account list meant for that screen.
    ''' </summary>
    Function AccountCodeListCombo(ByVal WhatForm As String) As SqlClient.SqlCommand
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "AccountCodeListCombo"
        With loCmd.Parameters
            .Add("@WhatForm", SqlDbType.NVarChar, 100).Value = WhatForm
        End With
        Return loCmd
    End Function

#End Region

#Region "Credit Debit Note Sales Accounting Jouranl"

    ''' <summary>
    ''' Lists the sales-journal lines of a note, using DCN_ names for the same reference number the
    ''' DCJ_ calls use.
    ''' </summary>
    Function DebitCreditNoteSalesJournalGetAll(ByVal DCN_RefNo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteSalesJournalGetAll"
        With loCmd.Parameters
            .Add("@DCN_RefNo", SqlDbType.NVarChar, 100).Value = DCN_RefNo
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one sales-journal line by reference number and line number.
    ''' </summary>
    Function DebitCreditNoteSalesJournalGetOne(ByVal DCN_RefNo As String, ByVal DCN_LineNo As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteSalesJournalGetOne"
        With loCmd.Parameters
            .Add("@DCN_RefNo", SqlDbType.NVarChar, 100).Value = DCN_RefNo
            .Add("@DCN_LineNo", SqlDbType.Int).Value = DCN_LineNo
        End With
        Return loCmd
    End Function


    Function DebitCreditNoteSalesJournalSave(ByVal aoDRV As System.Data.DataRowView, ByVal CustCode As String, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteSalesJournalSave"

        With loCmd.Parameters
            .Add("@DCN_RefNo", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_RefNo")
            .Add("@DCN_LineNo", SqlDbType.Int).Value = aoDRV("DCN_LineNo")
            ' The line number is InputOutput, so the caller reads the procedure's line number back
            ' from this parameter after execution.
            .Item("@DCN_LineNo").Direction = ParameterDirection.InputOutput
            .Add("@DCN_PrintNum", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_PrintNum")
            .Add("@DCN_PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_PrintName")
            .Add("@DCN_AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_AltPrintName")
            .Add("@DCN_SalesUnit", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_SalesUnit")
            .Add("@DCN_CTRY_Code", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_CTRY_Code")
            .Add("@DCN_ProductLine", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_ProductLine")
            .Add("@DCN_SalesAccount", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_SalesAccount")
            .Add("@DCN_Description", SqlDbType.NVarChar, 100).Value = aoDRV("DCN_Description")
            .Add("@DCN_Amount", SqlDbType.Decimal).Value = aoDRV("DCN_Amount")
            ' As in the journal save, the customer code comes from the argument, not from the view
            ' row.
            .Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

#End Region

#Region "Credit Debit Note Body"
    ''' <summary>
    ''' Lists the body lines of a note, with the Login language number read at build time.
    ''' </summary>
    Function DebitCreditNoteBodyGetAll(ByVal DCB_RefNo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteBodyGetAll"
        With loCmd.Parameters
            .Add("@DCB_RefNo", SqlDbType.NVarChar, 100).Value = DCB_RefNo
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one body line by reference number and line number, without a language number.
    ''' </summary>
    Function DebitCreditNoteBodyGetOne(ByVal DCB_RefNo As String, ByVal DCB_LineNo As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DebitCreditNoteBodyGetOne"
        With loCmd.Parameters
            .Add("@DCB_RefNo", SqlDbType.NVarChar, 100).Value = DCB_RefNo
            .Add("@DCB_LineNo", SqlDbType.Int).Value = DCB_LineNo
        End With
        Return loCmd
    End Function
#End Region

#End Region


#End Region

End Module
End Namespace
