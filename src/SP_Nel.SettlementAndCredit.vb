' Builds SqlCommand objects for stored procedures behind settlement screens, job-order files,
' e-mail logging, customer related contacts, credit control and settlement costing. Each function
' creates a new command, sets its type to StoredProcedure, adds parameters by name and returns it
' without a connection, transaction or execution, so the caller attaches those and runs it. Save
' functions read their values from a DataRowView by column name and stamp the current Login.UserID
' as the actor. Some commands carry InputOutput parameters whose values the caller must read from
' the command's Parameters collection after execution.
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP_Nel

#Region " 2006-7-19 Settlement "

#Region " Detail-Tab "

    '2006-10-11
    Public Function SettlementMoneyProjectSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        '功能:将Detail页面上部变动的数据插入更新到数据表tb_SettlementMoneyProject 中,同时返回该记录的LineNum 
        Dim loCmd As New SqlCommand
        ' No connection is set here, so the caller must assign one, and a transaction if it saves
        ' several rows together, before executing.
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMoneyProjectSave"
        With loCmd.Parameters
            ' Values are copied from the row view by column name, so every listed column must
            ' exist in the view's table or the indexer throws before the command is returned; a
            ' DBNull cell goes to the procedure as SQL NULL.
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = aoDRV("STPO_STMOrderNum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("STPO_LineNum")
            ' The row's current line number is sent in, and after execution the parameter holds
            ' whatever the procedure wrote back, so the caller reads Parameters("@LineNum").Value
            ' and copies it into the row.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@STPO_Project", SqlDbType.NVarChar, 50).Value = aoDRV("STPO_Project")
            .Add("@STPO_Qty", SqlDbType.Int).Value = aoDRV("STPO_Qty")
            .Add("@STPO_UOM", SqlDbType.NVarChar, 10).Value = aoDRV("STPO_UOM")
            ' The 9 is passed as Size, and no precision or scale is set on these decimal
            ' parameters.
            .Add("@STPO_Money", SqlDbType.Decimal, 9).Value = aoDRV("STPO_Money")
            .Add("@STPO_BuMoney", SqlDbType.Decimal, 9).Value = aoDRV("STPO_BuMoney")
            .Add("@STPO_QulityCost", SqlDbType.Decimal, 9).Value = aoDRV("STPO_QulityCost")
            .Add("@STPO_QtyReason", SqlDbType.Decimal, 9).Value = aoDRV("STPO_QtyReason")
            .Add("@STPO_CurrencyCode", SqlDbType.NVarChar, 10).Value = aoDRV("STPO_CurrencyCode")
            ' The user ID is read when the command is built, not when it runs, so a command built
            ' before a change of login still carries the earlier user.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The timestamp value is passed as it sits in the row view, so the view must still
            ' hold the version that was loaded with the row.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("STPO_RowVersion")
            ' Char(10) is fixed length, so a shorter mode string reaches the server padded with
            ' spaces, and a longer one is cut to 10 characters by the parameter size.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Removes one detail line, keyed on the settlement order number plus the line number within
    ''' it.
    ''' </summary>
    Public Function SettlementDetDel(ByVal STMOrderNum As String, ByVal LineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementDetDel"
        With loCmd.Parameters
            ' In VB a Nothing string compares equal to "", so both an empty and a null order
            ' number are sent as DBNull rather than as an empty varchar.
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = IIf(STMOrderNum = "", DBNull.Value, CType(STMOrderNum, Object))
            .Add("@LineNum", SqlDbType.Int).Value = LineNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the same two parameters as SettlementDetDel, with the same empty-to-DBNull rule, and
    ''' differs only in the procedure name.
    ''' </summary>
    Public Function SettlementMoneyProjectDel(ByVal STMOrderNum As String, ByVal LineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMoneyProjectDel"
        With loCmd.Parameters
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = IIf(STMOrderNum = "", DBNull.Value, CType(STMOrderNum, Object))
            .Add("@LineNum", SqlDbType.Int).Value = LineNum
        End With
        Return loCmd
    End Function

    '2006-7-27
    Public Function SettlementMasterDel(ByVal STM_OrderNum) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMasterDel"
        With loCmd.Parameters
            ' The parameter is untyped, so whatever object the caller passes is assigned as is;
            ' unlike the detail deletes, an empty string is sent as an empty varchar, not as NULL.
            .Add("@STM_OrderNum", SqlDbType.VarChar, 30).Value = STM_OrderNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function

    Public Function SettlementMasterPost(ByVal STM_OrderNum) As SqlCommand
        ' Has the same shape as SettlementMasterDel, with the order number and actor only, so a
        ' caller switches actions by choosing the function.
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMasterPost"
        With loCmd.Parameters
            .Add("@STM_OrderNum", SqlDbType.VarChar, 30).Value = STM_OrderNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function

    '20091203
    Public Function SettlementMasterApprove(ByVal STM_OrderNum) As SqlCommand
        ' Has the same two parameters as Post and Del; only the procedure name differs.
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementMasterApprove"
        With loCmd.Parameters
            .Add("@STM_OrderNum", SqlDbType.VarChar, 30).Value = STM_OrderNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' PrnSettlementMaster, PrnSettlementMoneyProject and PrnSettlementDet each take only the order
    ''' number, so a caller can build all three for one settlement from a single value.
    ''' </summary>
    Public Function PrnSettlementMaster(ByVal STMOrderNum As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "PrnSettlementMaster"
        With lcmd.Parameters
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = STMOrderNum
        End With
        Return lcmd
    End Function

    Public Function PrnSettlementMoneyProject(ByVal STMOrderNum As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "PrnSettlementMoneyProject"
        With lcmd.Parameters
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = STMOrderNum
        End With
        Return lcmd
    End Function

    Public Function PrnSettlementDet(ByVal STMOrderNum As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "PrnSettlementDet"
        With lcmd.Parameters
            .Add("@STMOrderNum", SqlDbType.VarChar, 30).Value = STMOrderNum
        End With
        Return lcmd
    End Function

#End Region

#Region "JO-FILE 2006-9-25"

    ''' <summary>
    ''' Lists job-order file rows for one print number, and JOFileGetOne fetches a single row by
    ''' print number and line.
    ''' </summary>
    Public Function JOFileGetAll(ByVal PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOFileGetAll"
        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
        End With
        Return loCmd
    End Function

    Public Function JOFileGetOne(ByVal PrintNum As String, ByVal LineNum As Int32) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOFileGetOne"
        With loCmd.Parameters
            ' An empty or Nothing print number becomes DBNull, the same rule the detail deletes
            ' use.
            .Add("@PrintNum", SqlDbType.VarChar, 30).Value = IIf(PrintNum = "", DBNull.Value, CType(PrintNum, Object))
            .Add("@JOF_LineNum", SqlDbType.Int).Value = LineNum
        End With
        Return loCmd
    End Function

    Public Function JOFileSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOFileSave"
        With loCmd.Parameters
            .Add("@FileType", SqlDbType.VarChar, 10).Value = aoDRV("JOF_FileType")
            ' This print number parameter is 15 characters wide while the other PrintNum
            ' parameters are 30, so a longer value is cut to 15.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOF_PrintNum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("JOF_LineNum")
            ' Works like @LineNum in SettlementMoneyProjectSave: the caller reads the returned
            ' line number after execution.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@JOF_Desc", SqlDbType.NVarChar, 250).Value = aoDRV("JOF_Desc")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' Stored procedure parameters bind by name, so putting SaveMode before RowVersion
            ' here, the reverse of the other save functions, has no effect.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOF_RowVersion")
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' LineNum arrives as a String but the parameter is Int, so a value such as "3" is converted to
    ''' 3 when the command runs, and non-numeric text fails at execution, not here.
    ''' </summary>
    Public Function JOFilePathUpdate(ByVal PrintNum As String, ByVal LineNum As String, ByVal JOFilePath As String, ByVal JOFileURL As String) As SqlCommand
        '2008-05-22
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOFilePathUpdate"
        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 30).Value = IIf(PrintNum = "", DBNull.Value, CType(PrintNum, Object))
            .Add("@LineNum", SqlDbType.Int).Value = LineNum
            ' The path and URL are limited to 150 characters each by the parameter size, and
            ' longer text is cut.
            .Add("@FilePath", SqlDbType.NVarChar, 150).Value = JOFilePath
            .Add("@FileURL", SqlDbType.NVarChar, 150).Value = JOFileURL
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-parameter lookup keyed on the print number; SettlementIsLast below has the same
    ''' shape.
    ''' </summary>
    Public Function GetContractNum(ByVal PrintNum As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "GetContractNum"
        With lcmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
        End With
        Return lcmd
    End Function

    Public Function SettlementIsLast(ByVal PrintNum As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "SettlementIsLast"
        With lcmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
        End With
        Return lcmd
    End Function

#End Region

#Region "添加收件人、发件人 2006-10-31"
    ''' <summary>
    ''' Each text is limited by its parameter size: 1000 for the error, 100 for the subject, 500 for
    ''' the body and 200 for recipients, and longer values are cut.
    ''' </summary>
    Public Function EmailErrorLog(ByVal EE_ErrorMessage As String, ByVal EE_Subject As String, ByVal EE_Body As String, ByVal EE_To As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "EmailErrorLog"
        With lcmd.Parameters
            .Add("@EE_ErrorMessage", SqlDbType.NVarChar, 1000).Value = EE_ErrorMessage
            .Add("@EE_Subject", SqlDbType.NVarChar, 100).Value = EE_Subject
            .Add("@EE_Body", SqlDbType.NVarChar, 500).Value = EE_Body
            .Add("@EE_To", SqlDbType.NVarChar, 200).Value = EE_To
        End With
        Return lcmd
    End Function

    ''' <summary>
    ''' Records one send attempt with its outcome; the form name and order number tie the entry to
    ''' where it came from.
    ''' </summary>
    Public Function EmailSendLog(ByVal EL_FormName As String, ByVal EL_IsSucess As Boolean, ByVal EL_OrderNum As String, ByVal EL_Subject As String, ByVal EL_Body As String, ByVal EL_To As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "EmailSendLog"
        With lcmd.Parameters
            .Add("@EL_FormName", SqlDbType.NVarChar, 50).Value = EL_FormName
            ' The Boolean maps directly to a SQL bit, True to 1 and False to 0.
            .Add("@EL_IsSucess", SqlDbType.Bit).Value = EL_IsSucess
            .Add("@EL_OrderNum", SqlDbType.VarChar, 30).Value = EL_OrderNum
            .Add("@EL_Subject", SqlDbType.NVarChar, 100).Value = EL_Subject
            .Add("@EL_Body", SqlDbType.NVarChar, 500).Value = EL_Body
            .Add("@EL_To", SqlDbType.NVarChar, 200).Value = EL_To
        End With
        Return lcmd
    End Function
#End Region

#Region "客戶相關聯系人 2006-11-03"
    ''' <summary>
    ''' Takes the same single customer-code parameter as CustRelatedList; only the procedure name
    ''' differs.
    ''' </summary>
    Public Function CustRelatedListCombo(ByVal CUST_Code As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "CustRelatedListCombo"
        With lcmd.Parameters
            .Add("@CUST_Code", SqlDbType.VarChar, 10).Value = CUST_Code
        End With
        Return lcmd
    End Function

    Public Function CustRelatedList(ByVal CUST_Code As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "CustRelatedList"
        With lcmd.Parameters
            .Add("@CUST_Code", SqlDbType.VarChar, 10).Value = CUST_Code
        End With
        Return lcmd
    End Function

    ''' <summary>
    ''' Save and delete both take the customer code and one related code, each limited to 10
    ''' characters.
    ''' </summary>
    Public Function CustRelatedSave(ByVal sCustCode As String, ByVal sCustRelated As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "CustRelatedSave"
        With lcmd.Parameters
            .Add("@Cust_Code", SqlDbType.VarChar, 10).Value = sCustCode
            .Add("@CustRelated", SqlDbType.VarChar, 10).Value = sCustRelated
        End With
        Return lcmd
    End Function


    Public Function CustRelatedDel(ByVal sCustCode As String, ByVal sCustRelated As String) As SqlCommand
        '2006/11/15
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "CustRelatedDel"
        With lcmd.Parameters
            .Add("@Cust_Code", SqlDbType.VarChar, 10).Value = sCustCode
            .Add("@CustRelated", SqlDbType.VarChar, 10).Value = sCustRelated
        End With
        Return lcmd
    End Function
    '2006/11/16
    Public Function GetCustRelatedDesc(ByVal sCustCode As String) As SqlCommand
        '在Cust_Code下所有的客戶聯系人代碼與客戶聯系人名稱組合的字符串.
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "GetCustRelatedDesc"
        With lcmd.Parameters
            ' The customer code is 30 wide here but 10 in CustRelatedSave and CustRelatedDel.
            .Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
            ' The caller reads the combined code-and-name string from this parameter after
            ' execution, and the 1000 size also caps how much text comes back.
            .Add("@CustRelatedList", SqlDbType.NVarChar, 1000).Value = ""
            .Item("@CustRelatedList").Direction = ParameterDirection.InputOutput
            ' TinyInt holds 0 to 255, so a LangSeqNum outside that range fails when the command
            ' runs; the size argument is 0.
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
        End With
        Return lcmd
    End Function

#End Region

#Region "信用控管 2006/11/24"
    ''' <summary>
    ''' No return type is declared, so the command comes back typed as Object, and a caller needing
    ''' SqlCommand members must cast it.
    ''' </summary>
    Public Function CreditControlSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "CreditControlSave"
        With lcmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("CUST_Code")
            .Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV("CUST_PriceTermCode")
            ' The credit status is one character wide, so only the first character of a longer
            ' value is sent.
            .Add("@CreditStatus", SqlDbType.VarChar, 1).Value = aoDRV("CUST_CreditStatus")
            .Add("@ECICPrefix", SqlDbType.NVarChar, 3).Value = aoDRV("CUST_ECICPrefix")
            .Add("@ECICSuffix", SqlDbType.NVarChar, 6).Value = aoDRV("CUST_ECICSuffix")
            .Add("@CredLimOpACBal", SqlDbType.Decimal, 9).Value = aoDRV("CUST_CredLimOpACBal")
            ' Both percentage and overdue values go as SmallInt, from -32768 to 32767, and values
            ' outside that range fail at execution.
            .Add("@CUST_DepositPercentage", SqlDbType.SmallInt).Value = aoDRV("CUST_DepositPercentage")
            .Add("@CUST_MaxOverdue", SqlDbType.SmallInt).Value = aoDRV("CUST_MaxOverdue")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CUST_RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            '200906-30
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            ' @PaymentTerm takes CUST_PayTermCode and @PermentTerm takes CUST_CCEPayTermCode;
            ' these names must match the procedure's parameter names exactly as written.
            .Add("@PaymentTerm", SqlDbType.NVarChar, 10).Value = aoDRV("CUST_PayTermCode")
            .Add("@PermentTerm", SqlDbType.NVarChar, 10).Value = aoDRV("CUST_CCEPayTermCode")
        End With
        Return lcmd
    End Function

    ''' <summary>
    ''' Fetches one customer's record by code, sent in a 30-character field.
    ''' </summary>
    Public Function CustBaseInforGetOne(ByVal sCustCode As String) As SqlCommand
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "CustBaseInforGetOne"
        With lcmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 30).Value = sCustCode
        End With
        Return lcmd
    End Function
#End Region

#Region "顧客临时放行 2006/11/24"
    ''' <summary>
    ''' Returns all release lines for a customer; CustCreditReleaseGetOne below adds the line number
    ''' to pick a single line.
    ''' </summary>
    Public Function CustCreditReleaseGetAll(ByVal sCustCode As String) As SqlCommand
        '2006-11-27
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "CustCreditReleaseGetAll"
        With lcmd.Parameters
            .Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
        End With
        Return lcmd
    End Function

    Public Function CustCreditReleaseGetOne(ByVal sCustCode As String, ByVal LineNo As Integer) As SqlCommand
        '2006-11-27
        Dim lcmd As New SqlCommand
        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "CustCreditReleaseGetOne"
        With lcmd.Parameters
            .Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
            .Add("@LineNo", SqlDbType.Int).Value = LineNo
        End With
        Return lcmd
    End Function
#End Region

#Region "2006-12-21"
    Public Function SettlementCostingSave(ByVal aoDRV As DataRowView, _
                                          ByVal STMOrderNum As String, _
                                          ByVal PrintNum As String, _
                                          ByVal asSaveMode As String, _
                                          ByVal asLineNum As Int32) As SqlCommand

        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementCostingSave"
        With loCmd.Parameters
            .Add("@SC_STMOrderNum", SqlDbType.VarChar, 30).Value = STMOrderNum
            .Add("@InvNo", SqlDbType.VarChar, 30).Value = aoDRV("SC_InvNo")
            ' As in JOFileSave, the print number is limited to 15 characters.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
            .Add("@SC_SalesType", SqlDbType.NVarChar, 30).Value = aoDRV("SC_SalesType")
            .Add("@SC_Office", SqlDbType.NVarChar, 30).Value = aoDRV("SC_Office")
            .Add("@SC_PCPSalesTeam", SqlDbType.NVarChar, 30).Value = aoDRV("SC_PCPSalesTeam")
            .Add("@SC_BookType", SqlDbType.NVarChar, 30).Value = aoDRV("SC_BookType")
            .Add("@SC_InvoiceTypeCode", SqlDbType.NVarChar, 20).Value = aoDRV("SC_InvoiceTypeCode")
            .Add("@SC_TaxRateCode", SqlDbType.NVarChar, 20).Value = aoDRV("SC_TaxRateCode")
            .Add("@Paper", SqlDbType.Decimal, 9).Value = aoDRV("SC_Paper")
            .Add("@Printing", SqlDbType.Decimal, 9).Value = aoDRV("SC_Printing")
            .Add("@Freight", SqlDbType.Decimal, 9).Value = aoDRV("SC_Freight")
            .Add("@Qty", SqlDbType.Int).Value = aoDRV("SC_Qty")
            .Add("@Unit", SqlDbType.NVarChar, 30).Value = aoDRV("SC_Unit")
            .Add("@remark", SqlDbType.NVarChar, 200).Value = aoDRV("SC_Remark")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' SaveMode is Char(20) here, so the mode string is padded to 20 rather than the 10
            ' used elsewhere.
            .Add("@SaveMode", SqlDbType.Char, 20).Value = asSaveMode
            .Add("@LineNO", SqlDbType.Int).Value = asLineNum
            ' The date travels as text of at most 10 characters, so a yyyy-MM-dd string fits
            ' exactly and anything longer is cut.
            .Add("@SC_FINDate", SqlDbType.NVarChar, 10).Value = aoDRV("SC_FINDate")
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The order number parameter is 1000 wide, far more than the 30 used for order numbers
    ''' elsewhere, and the invoice number is 100.
    ''' </summary>
    Public Function SettlementInvoiceNumSave(ByVal OrderNum As String, ByVal InvNo As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementInvoiceNumSave"
        With loCmd.Parameters
            .Add("@OrderNum", SqlDbType.NVarChar, 1000).Value = OrderNum
            .Add("@InvNo", SqlDbType.NVarChar, 100).Value = InvNo
        End With
        Return loCmd
    End Function

    Public Function SettlementCostingGetOne(ByVal asOrderNum As String, ByVal asLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementCostingGetOne"
        With loCmd.Parameters
            ' Char(10) pads a shorter order number with spaces and cuts a longer one to 10
            ' characters, even though order numbers are sent as 30-character varchar elsewhere.
            .Add("@OrderNum", SqlDbType.Char, 10).Value = asOrderNum
            .Add("@LineNo", SqlDbType.Int).Value = asLineNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes only the order number, with the same Char(10) padding and cutting as
    ''' SettlementCostingGetOne.
    ''' </summary>
    Public Function SettlementCostingIsExit(ByVal asOrderNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SettlementCostingIsExit"
        With loCmd.Parameters
            .Add("@OrderNum", SqlDbType.Char, 10).Value = asOrderNum
        End With
        Return loCmd
    End Function

#End Region
#End Region

End Module
End Namespace
