' Builds ready-to-run stored procedure calls for unit conversions, book parts, suppliers, purchase
' requests, material issues, item movements, returns, cut paper, item type changes and paper
' allocation. Each function creates a new SqlCommand, sets CommandType to StoredProcedure and
' CommandText to the procedure name, and adds parameters taken from its arguments, from
' DataRowView columns, or from the shared Login values (UserID, CompanyCode, LangSeqNum,
' EmplCode). Login is read when the command is built, not when it runs. No function sets a
' connection or executes anything, so the caller must attach a connection, and any transaction,
' before executing the returned command.
Imports System.Data.SqlClient


Namespace Library
Partial Public Module SP

#Region "UOMConv"
    Public Function UOMConvDel(ByVal asUOMCode1 As String, ByVal asUOMCode2 As String) As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "UOMConvDel"

        loParams = loComm.Parameters
        ' Both codes are declared VarChar(10), matching the width used for every code parameter in
        ' this module.
        loParams.Add("@UCONUOMCode1", SqlDbType.VarChar, 10).Value = asUOMCode1
        loParams.Add("@UCONUOMCode2", SqlDbType.VarChar, 10).Value = asUOMCode2
        loParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loComm
    End Function

    ''' <summary>
    ''' Has no declared return type, so it returns Object holding the SqlCommand, and callers may
    ''' need to cast it. Every value is read from the row by column name, so the DataRowView must
    ''' come from a table that has all the UCON_ columns. A missing column throws here, while a
    ''' DBNull cell is passed through as NULL.
    ''' </summary>
    Public Function UOMConvSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "UOMConvSave"

        loParams = loComm.Parameters
        loParams.Add("@UCONUOMCode1", SqlDbType.VarChar, 10).Value = aoDRV("UCON_UOMCode1")
        loParams.Add("@UCONUOMCode2", SqlDbType.VarChar, 10).Value = aoDRV("UCON_UOMCode2")
        ' Only the size is set on this Decimal parameter, and precision and scale are left unset.
        loParams.Add("@UCONConvFactor", SqlDbType.Decimal, 9).Value = aoDRV("UCON_ConvFactor")
        loParams.Add("@UCONIsSuspend", SqlDbType.Bit).Value = aoDRV("UCON_IsSuspend")
        ' Unlike BookPartSave, the row's version stamp is sent for every save mode, including
        ' inserts.
        loParams.Add("@UCONRowVersion", SqlDbType.Timestamp).Value = aoDRV("UCON_RowVersion")
        loParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        ' asSaveMode is passed through unchecked, so its meaning is defined entirely by the
        ' procedure.
        loParams.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loComm
    End Function

    Public Function UOMConvGetOne(ByVal asUOMCode1 As String, ByVal asUOMCode2 As String) As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "UOMConvGetOne"

        loParams = loComm.Parameters
        loParams.Add("@UCONUOMCode1", SqlDbType.VarChar, 10).Value = asUOMCode1
        loParams.Add("@UCONUOMCode2", SqlDbType.VarChar, 10).Value = asUOMCode2

        Return loComm
    End Function
#End Region

#Region "Book Part"
    ''' <summary>
    ''' Takes no parameters, so the list is not narrowed by company or language here.
    ''' </summary>
    Public Function BookPartList() As SqlClient.SqlCommand
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "BookPartList"

        Return loComm
    End Function

    ''' <summary>
    ''' Deletes by book part code alone and stamps the acting user.
    ''' </summary>
    Public Function BookPartDel(ByVal asBKPCode As String) As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "BookPartDel"

        loParams = loComm.Parameters
        loParams.Add("@BKPCode", SqlDbType.VarChar, 10).Value = asBKPCode
        loParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loComm
    End Function

    ''' <summary>
    ''' Has no declared return type, so it returns Object holding the SqlCommand. It maps the BKP_
    ''' columns of the row to named parameters, and the row must expose every one of them, including
    ''' BKP_IsPrint and, for updates, BKP_RowVersion.
    ''' </summary>
    Public Function BookPartSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "BookPartSave"

        loParams = loComm.Parameters
        loParams.Add("@BKPCode", SqlDbType.VarChar, 10).Value = aoDRV("BKP_Code")
        ' The three description columns are NVarChar(50), so they can hold non-ASCII text, unlike
        ' the VarChar code columns.
        loParams.Add("@Desc_1", SqlDbType.NVarChar, 50).Value = aoDRV("BKP_Desc_1")
        loParams.Add("@Desc_2", SqlDbType.NVarChar, 50).Value = aoDRV("BKP_Desc_2")
        loParams.Add("@Desc_3", SqlDbType.NVarChar, 50).Value = aoDRV("BKP_Desc_3")
        loParams.Add("@DefPageQty", SqlDbType.Int).Value = aoDRV("BKP_DefPageQty")
        loParams.Add("@DefPrintPageQty", SqlDbType.Int).Value = aoDRV("BKP_DefPrintPageQty")
        loParams.Add("@IsAllowSameBook", SqlDbType.Bit).Value = aoDRV("BKP_IsAllowSameBook")
        ' SmallInt limits the sort sequence to -32768 through 32767.
        loParams.Add("@SortSeqNum", SqlDbType.SmallInt).Value = aoDRV("BKP_SortSeqNum")
        loParams.Add("@IsCB", SqlDbType.Bit).Value = aoDRV("BKP_IsCB")
        loParams.Add("@IsPB", SqlDbType.Bit).Value = aoDRV("BKP_IsPB")
        loParams.Add("@IsWB", SqlDbType.Bit).Value = aoDRV("BKP_IsWB")
        loParams.Add("@IsNB", SqlDbType.Bit).Value = aoDRV("BKP_IsNB")
        loParams.Add("@IsSB", SqlDbType.Bit).Value = aoDRV("BKP_IsSB")
        loParams.Add("@IsDefineParts", SqlDbType.Bit).Value = aoDRV("BKP_IsDefineParts")
        loParams.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("BKP_IsSuspend")

        ' The version stamp is added only when the mode equals "UPD". For any other mode, such as
        ' an insert, the parameter is left out entirely, and the row does not need a meaningful
        ' BKP_RowVersion.
        If asSaveMode = "UPD" Then
            loParams.Add("@BKPRowVersion", SqlDbType.Timestamp).Value = aoDRV("BKP_RowVersion")
        End If

        loParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        loParams.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        ' Stored procedure parameters bind by name, so adding @IsPrint after @SaveMode does not
        ' affect how it is matched.
        loParams.Add("@IsPrint", SqlDbType.Bit).Value = aoDRV("BKP_IsPrint")

        Return loComm
    End Function

    Public Function BookPartGetOne(ByVal asBKPCode As String) As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "BookPartGetOne"

        loParams = loComm.Parameters
        loParams.Add("@BKPCode", SqlDbType.VarChar, 10).Value = asBKPCode

        Return loComm
    End Function
#End Region

#Region " BindInfor "
    ''' <summary>
    ''' The argument and the parameter name use the underscored form BNDT_Code, unlike the other
    ''' code parameters in this module.
    ''' </summary>
    Public Function BindInforGetOne(ByVal BNDT_Code As String) As SqlCommand
        Dim loComm As New SqlClient.SqlCommand
        Dim loParams As SqlParameterCollection

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "BindInforGetOne"

        loParams = loComm.Parameters
        loParams.Add("@BNDT_Code", SqlDbType.VarChar, 10).Value = BNDT_Code
        Return loComm
    End Function
#End Region

#Region "Invent Summ (4.1a)"
    Public Function InventSummListCombo(ByVal asMatTypeCode As String) As SqlClient.SqlCommand
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "InventSummListCombo"
        loComm.Parameters.Add("@Type", SqlDbType.VarChar, 10).Value = asMatTypeCode

        Return loComm
    End Function
#End Region

#Region "Convert PR to PO Consolidate (4.2b)"
    ''' <summary>
    ''' PR numbers are VarChar(15), wider than the 10-character codes elsewhere.
    ''' </summary>
    Public Function PRGetOne(ByVal asPRNum As String) As SqlClient.SqlCommand
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PRGetOne"

        Dim loParams As SqlClient.SqlParameterCollection = loComm.Parameters
        loParams.Add("@PRNum", SqlDbType.VarChar, 15).Value = asPRNum

        Return loComm
    End Function

    ''' <summary>
    ''' Updates only the order date and purchase type of an existing PR, taken from the row's PR_
    ''' columns. No version stamp or save mode is sent.
    ''' </summary>
    Public Function PRUpd(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loParams As SqlClient.SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PRUpd"

        loParams = loComm.Parameters
        loParams.Add("@PRNum", SqlDbType.VarChar, 15).Value = aoDRV("PR_PRNum")
        loParams.Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("PR_OrderDate")
        loParams.Add("@PurchaseType", SqlDbType.VarChar, 10).Value = aoDRV("PR_PurchaseType")
        loParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loComm
    End Function

    ''' <summary>
    ''' Uses the name/value overload of Add, so SqlClient infers the types from the .NET values: a
    ''' String becomes NVarChar and an Integer becomes Int. The list string and its count are both
    ''' supplied by the caller, and nothing here derives one from the other or checks that they
    ''' agree.
    ''' </summary>
    Public Function PRConsolGetPurchaseType(ByVal asPRNumList As String, ByVal aiNumOfPR As Integer) As SqlClient.SqlCommand
        Dim loParams As SqlClient.SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PRConsolGetPurchaseType"

        loParams = loComm.Parameters
        loParams.Add("@PRNumList", asPRNumList)
        loParams.Add("@NumOfPR", aiNumOfPR)

        Return loComm
    End Function

    ''' <summary>
    ''' Takes the same PR list and count as PRConsolGetPurchaseType and also sends the session
    ''' language so item descriptions can be localised. LangSeqNum's type is inferred from the Login
    ''' value rather than declared.
    ''' </summary>
    Public Function PRConsolGetItem(ByVal asPRNumList As String, ByVal aiNumOfPR As Integer) As SqlClient.SqlCommand
        Dim loParams As SqlClient.SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PRConsolGetItem"

        loParams = loComm.Parameters
        loParams.Add("@PRNumList", asPRNumList)
        loParams.Add("@NumOfPR", aiNumOfPR)
        loParams.Add("@LangSeqNum", Login.LangSeqNum)

        Return loComm
    End Function
#End Region

#Region "Supplier (5.1)"
    ''' <summary>
    ''' Filters only by language. TinyInt accepts 0 through 255, so a LangSeqNum outside that range
    ''' fails when the command runs.
    ''' </summary>
    Public Function SuppList() As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "SuppList"

        loParams = loComm.Parameters
        loParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loComm
    End Function

    ''' <summary>
    ''' Deletes the supplier by code and records the acting user.
    ''' </summary>
    Public Function SuppDel(ByVal asCode As String) As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "SuppDel"

        loParams = loComm.Parameters
        loParams.Add("@SuppCode", SqlDbType.VarChar, 10).Value = asCode
        loParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        Return loComm
    End Function

    ''' <summary>
    ''' Has no declared return type, so it returns Object holding the SqlCommand. Company code is
    ''' read from the row's SUPP_CompanyCode, not from Login, so the caller decides which company
    ''' the supplier belongs to.
    ''' </summary>
    Public Function SuppSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "SuppSave"

        loParams = loComm.Parameters
        loParams.Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_Code")
        loParams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_CompanyCode")
        ' Names are NVarChar(60), while phone, fax, email and contact fields below are
        ' VarChar(50).
        loParams.Add("@Name_1", SqlDbType.NVarChar, 60).Value = aoDRV("SUPP_Name_1")
        loParams.Add("@Name_2", SqlDbType.NVarChar, 60).Value = aoDRV("SUPP_Name_2")
        loParams.Add("@Name_3", SqlDbType.NVarChar, 60).Value = aoDRV("SUPP_Name_3")
        loParams.Add("@TypeCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_TypeCode")
        loParams.Add("@GrpCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_GrpCode")
        loParams.Add("@CurrCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_CurrCode")
        loParams.Add("@VATCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_VATCode")
        loParams.Add("@PayTermCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_PayTermCode")
        loParams.Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_PriceTermCode")
        loParams.Add("@OutputLangCode", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_OutputLangCode")
        loParams.Add("@PhoneNum", SqlDbType.VarChar, 50).Value = aoDRV("SUPP_PhoneNum")
        loParams.Add("@FaxNum", SqlDbType.VarChar, 50).Value = aoDRV("SUPP_FaxNum")
        loParams.Add("@CompanyEmail", SqlDbType.VarChar, 50).Value = aoDRV("SUPP_CompanyEmail")
        loParams.Add("@ConPersonName", SqlDbType.VarChar, 50).Value = aoDRV("SUPP_ConPersonName")
        loParams.Add("@ContPersonEmail", SqlDbType.VarChar, 50).Value = aoDRV("SUPP_ContPersonEmail")
        loParams.Add("@DefaultAddrID", SqlDbType.VarChar, 10).Value = aoDRV("SUPP_DefaultAddrID")
        loParams.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("SUPP_IsSuspend")
        loParams.Add("@IsOSO", SqlDbType.Bit).Value = aoDRV("SUPP_IsOSO")
        ' The version stamp is sent for every save mode, as in UOMConvSave.
        loParams.Add("@SUPPRowVersion", SqlDbType.Timestamp).Value = aoDRV("SUPP_RowVersion")
        loParams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        loParams.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        Return loComm
    End Function

    ''' <summary>
    ''' Looks up a single supplier by code with no language or company filter.
    ''' </summary>
    Public Function SuppGetOne(ByVal asCode As String) As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "SuppGetOne"

        loParams = loComm.Parameters
        loParams.Add("@SuppCode", SqlDbType.VarChar, 10).Value = asCode

        Return loComm
    End Function
#End Region

#Region "Re-Order Item (7.1b & 7.5a)"
    ''' <summary>
    ''' Has no declared return type, so it returns Object holding the SqlCommand. It creates a
    ''' purchase request line for a re-order. PR number and order date are sent as NULL, and the
    ''' usage date is Today, which is the local date at midnight when the command is built, not when
    ''' it runs.
    ''' </summary>
    Public Function PRAdd4ReOrder(ByVal asPurchaseTypeCode As String, ByVal asMatTypeCode As String, ByVal asItemNum As String, ByVal asPRQty As String)
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PRAdd4ReOrder"

        ' Parameters added by name and value take their SQL type from the value, so the quantity,
        ' which arrives as a String, is sent as text for the procedure to convert.
        loComm.Parameters.Add("@PRNum", DBNull.Value)
        loComm.Parameters.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        loComm.Parameters.Add("@OrderDate", DBNull.Value)
        loComm.Parameters.Add("@PurchaseType", asPurchaseTypeCode)
        loComm.Parameters.Add("@MatTypeCode", asMatTypeCode)
        loComm.Parameters.Add("@ItemNum", asItemNum)
        loComm.Parameters.Add("@PRQty", asPRQty)
        loComm.Parameters.Add("@DateOfUsage", Today)
        ' Employee and user come from Login, and the company is declared explicitly as
        ' VarChar(10).
        loComm.Parameters.Add("@EmplCode", Login.EmplCode)
        loComm.Parameters.Add("@ActionBy", Login.UserID)

        Return loComm
    End Function
#End Region


#Region " Material Issue "

    ''' <summary>
    ''' Dates arrive as strings but go into DateTime parameters, so they are converted only when the
    ''' command executes, and an unparsable string fails at that point, not here. The two Integer
    ''' flags use -1 to mean no filter.
    ''' </summary>
    Public Function MAIssueList(ByVal asStatusCode As String, ByVal asMINum As String, _
                    ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, _
                    ByVal asPrintNum As String, ByVal asDepartmentCode As String, ByVal aiHasPM As Integer, _
                    ByVal aiIsSupplement As Integer, ByVal asMatTypeCode As String, ByVal PaperType As String) As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "MAIssueList"

        loParams = loComm.Parameters
        loParams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        loParams.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
        loParams.Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
        loParams.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
        loParams.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
        loParams.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        loParams.Add("@DepartmentCode", SqlDbType.VarChar, 10).Value = asDepartmentCode
        ' IIf turns -1 into DBNull and passes other values on. For example, aiHasPM = -1 sends
        ' NULL, 0 sends false and 1 sends true. Both branches of IIf are evaluated, which is
        ' harmless here.
        loParams.Add("@HasPM", SqlDbType.Bit).Value = IIf(aiHasPM = -1, DBNull.Value, aiHasPM)
        loParams.Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
        ' PaperType is the only free-text filter, at NVarChar(100), and MAIssueMasterDetList has
        ' no such parameter.
        loParams.Add("@PaperType", SqlDbType.NVarChar, 100).Value = PaperType
        loParams.Add("@IsSupplement", SqlDbType.Bit).Value = IIf(aiIsSupplement = -1, DBNull.Value, aiIsSupplement)
        loParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loComm
    End Function

    ''' <summary>
    ''' Takes the same filters as MAIssueList except paper type, including the -1 convention for the
    ''' two flag arguments. It feeds a master/detail view rather than a flat list.
    ''' </summary>
    Public Function MAIssueMasterDetList(ByVal asStatusCode As String, ByVal asMINum As String, _
                ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, _
                ByVal asPrintNum As String, ByVal asDepartmentCode As String, ByVal aiHasPM As Integer, _
                ByVal aiIsSupplement As Integer, ByVal asMatTypeCode As String) As SqlCommand
        Dim loParams As SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "MAIssueMasterDetList"

        loParams = loComm.Parameters
        loParams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        loParams.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
        loParams.Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
        ' As in MAIssueList, the date strings are converted to DateTime at execution.
        loParams.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
        loParams.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
        loParams.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        loParams.Add("@DepartmentCode", SqlDbType.VarChar, 10).Value = asDepartmentCode
        loParams.Add("@HasPM", SqlDbType.Bit).Value = IIf(aiHasPM = -1, DBNull.Value, aiHasPM)
        loParams.Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
        loParams.Add("@IsSupplement", SqlDbType.Bit).Value = IIf(aiIsSupplement = -1, DBNull.Value, aiIsSupplement)
        loParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loComm
    End Function
#End Region


#Region " Item Movement (Transfer) "
    ''' <summary>
    ''' Narrows by the logged-in company and the given status, and localises text through
    ''' LangSeqNum.
    ''' </summary>
    Public Function ItemMovementList(ByVal asStatusCode As String) As SqlClient.SqlCommand
        Dim loParams As SqlClient.SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "ItemMovementList"

        loParams = loComm.Parameters
        loParams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        loParams.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
        loParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loComm
    End Function
#End Region

#Region " Item Return "
    ''' <summary>
    ''' Company, status and language come first, followed by the optional search fields. Named
    ''' binding means this order has no effect on the call.
    ''' </summary>
    Public Function ItemReturnList(ByVal asStatusCode As String, ByVal asOrderNum As String, _
                                           ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, _
                                           ByVal asDeptCode As String, ByVal asWarehouseCode As String, _
                                           ByVal asReturnReasonCode As String) As SqlClient.SqlCommand
        Dim loParams As SqlClient.SqlParameterCollection
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "ItemReturnList"

        loParams = loComm.Parameters
        loParams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        loParams.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
        loParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        ' The caller's order number is sent as @ITRSNum and declared VarChar(10), narrower than
        ' the 15-character document numbers used by the PR and material issue calls.
        loParams.Add("@ITRSNum", SqlDbType.VarChar, 10).Value = asOrderNum
        loParams.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
        loParams.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
        loParams.Add("@DeptCode", SqlDbType.VarChar, 10).Value = asDeptCode
        loParams.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
        loParams.Add("@ReturnReasonCode", SqlDbType.VarChar, 10).Value = asReturnReasonCode
        Return loComm
    End Function
#End Region

#Region "Cut Paper Request"
    ''' <summary>
    ''' Filters by status only. Unlike the other list functions in this module, it sends no company
    ''' code or language.
    ''' </summary>
    Public Function CutPaperList(ByVal asStatusCode As String) As SqlCommand

        Dim loComm As New SqlClient.SqlCommand
        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "CutPaperList"

        Dim loParams As SqlParameterCollection = loComm.Parameters
        ' Add returns the SqlParameter it was given, which lets the value be set in the same
        ' statement.
        loParams.Add(New SqlClient.SqlParameter("@StatusCode", SqlDbType.VarChar, 10)).Value = asStatusCode

        Return loComm
    End Function
#End Region


#Region "Item Change Type (9.2)"

    ''' <summary>
    ''' Item numbers are VarChar(20), wider than the other codes. Company and language come from
    ''' Login, while the item, type and date range come from the caller, with dates converted to
    ''' DateTime at execution.
    ''' </summary>
    Public Function ItemChangeTypeList(ByVal asItemNum As String, ByVal asMatTypeCode As String, _
         ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String) As SqlCommand

        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "ItemChangeTypeList"

        Dim loParams As SqlParameterCollection = loComm.Parameters
        loParams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        loParams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        loParams.Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
        loParams.Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
        loParams.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
        loParams.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo

        Return loComm
    End Function

#End Region

#Region "Paper Allocate Replace"
    Public Function PapAlloAdd4Replace(ByVal aoDRV As DataRowView, ByVal asPRNum As String)
        Dim loComm As New SqlClient.SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PapAlloAdd4Replace"


        loComm.Parameters.Add("@PANum", aoDRV("PA_PANum"))
        loComm.Parameters.Add("@ItemNum", aoDRV("PA_ItemNum"))
        loComm.Parameters.Add("@Qty", aoDRV("PA_Qty"))
        loComm.Parameters.Add("@UOMCode", "REAM")
        ' The PR number comes from the argument, not from the row, so the caller links the
        ' replacement to the request.
        loComm.Parameters.Add("@PRNum", asPRNum)
        loComm.Parameters.Add("@PRQty", aoDRV("PA_Qty"))
        loComm.Parameters.Add("@ActionBy", Login.UserID)

        Return loComm
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns Object holding the SqlCommand. Both arguments are
    ''' sent with inferred types and no language, unlike PapAlloPOList.
    ''' </summary>
    Public Function PapAlloLotList(ByVal asPANum As String, ByVal asItemNumActual As String)
        Dim loComm As New SqlClient.SqlCommand
        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PapAlloLotList"
        loComm.Parameters.Add("@PANum", asPANum)
        loComm.Parameters.Add("@ItemNumActual", asItemNumActual)

        Return loComm
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns Object holding the SqlCommand. It takes the same
    ''' allocation number and actual item as PapAlloLotList and also sends the session language,
    ''' declared as TinyInt.
    ''' </summary>
    Public Function PapAlloPOList(ByVal asPANum As String, ByVal asItemNumActual As String)
        Dim loComm As New SqlClient.SqlCommand
        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PapAlloPOList"
        loComm.Parameters.Add("@PANum", asPANum)
        loComm.Parameters.Add("@ItemNumActual", asItemNumActual)
        loComm.Parameters.Add("@LangSeqNum", SqlDbType.TinyInt, 1).Value = Login.LangSeqNum

        Return loComm
    End Function
#End Region

End Module

End Namespace
