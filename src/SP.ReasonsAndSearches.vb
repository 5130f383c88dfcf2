' Builds SqlCommand objects for stored procedures that cover fail and adjustment reasons, supplier
' and customer lookups, per-item lists, material issue lines, purchase invoice updates, and item
' and lot searches. Each function creates a new command, sets it to stored-procedure mode, names
' the procedure and fills typed parameters. Values come from the arguments, a DataRowView, the
' UserID in scope or the Login company and language values. No function here opens a connection or
' runs the command, so the caller must attach a connection (and any transaction), execute it and
' then read any output parameter.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP
#Region " Fail Reason "

    ''' <summary>
    ''' Builds the save call for one fail reason from an edited row. The row view must have Code,
    ''' Desc_1 to Desc_3, IsSuspend and RowVersion columns, because a missing column name makes the
    ''' indexer throw before any command is returned. asSaveMode is passed on unchanged, so only the
    ''' procedure decides what each mode means.
    ''' </summary>
    Public Function FailReasonSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "FailReasonSave"

        With loCmd.Parameters
            ' SqlClient caps sized string parameters at their declared length, so a Code longer
            ' than 10 characters is sent cut short rather than rejected.
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            ' A DBNull column value is sent as SQL NULL; nothing here fills in defaults for blank
            ' descriptions.
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            ' Sends the rowversion that was loaded with the row. SQL Server changes a rowversion
            ' on every update of the row, so this value marks which version of the row the edit
            ' was based on.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            ' The actor is the UserID current when the command is built, not a value stored in the
            ' row.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches a single fail reason by its code; the columns returned depend entirely on the
    ''' procedure.
    ''' </summary>
    Public Function FailReasonGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "FailReasonGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function

#End Region
#Region " Adj Reason "
    ''' <summary>
    ''' Takes no parameters, so no company, language or user is sent, unlike most builders further
    ''' down.
    ''' </summary>
    Public Function AdjReasonListCombo() As SqlCommand
        Dim loCMD As New SqlCommand

        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "AdjReasonListCombo"

        Return loCMD
    End Function

    ''' <summary>
    ''' Also parameterless; it differs from AdjReasonListCombo only in the procedure it names.
    ''' </summary>
    Public Function AdjReasonList() As SqlCommand
        Dim loCMD As New SqlCommand

        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "AdjReasonList"

        Return loCMD
    End Function

    ''' <summary>
    ''' Deletes by code and sends the user id as the actor. Unlike the save, it sends no RowVersion.
    ''' </summary>
    Public Function AdjReasonDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "AdjReasonDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Matches FailReasonSave parameter for parameter and differs only in the procedure name. A row
    ''' view with the same column names therefore works with either builder.
    ''' </summary>
    Public Function AdjReasonSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "AdjReasonSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches a single adjustment reason by its code.
    ''' </summary>
    Public Function AdjReasonGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "AdjReasonGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region
#Region "SuppProfileSearch"

    ''' <summary>
    ''' Supplier search. The owning company is supplied by the caller rather than taken from
    ''' Login.CompanyCode, while the language number still comes from Login.
    ''' </summary>
    Public Function SuppProfileSearch(ByVal asCode As String, ByVal asName As String, _
                                        ByVal asCurrCode As String, ByVal asPayTermCode As String, _
                                        ByVal asPurchaseOwnerCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SuppProfileSearch"

        With loCmd.Parameters
            ' An empty owner becomes SQL NULL and any other value is sent as given. In Visual
            ' Basic a Nothing string compares equal to "", so Nothing also becomes NULL. For
            ' example, "" or Nothing gives NULL, while "A1" gives 'A1'.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asPurchaseOwnerCode = "", DBNull.Value, asPurchaseOwnerCode)
            ' The remaining filters are sent as given, empty strings included. Any rule that a
            ' blank filter means "all" must live in the procedure.
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@Name", SqlDbType.NVarChar, 60).Value = asName
            .Add("@CurrCode", SqlDbType.VarChar, 10).Value = asCurrCode
            .Add("@PayTermCode", SqlDbType.VarChar, 10).Value = asPayTermCode
            ' LangSeqNum is a TinyInt parameter, so the Login value must fit 0 to 255 or the
            ' conversion fails when the command runs.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up one supplier. It uses the same empty-or-Nothing-to-NULL rule for the owner as the
    ''' search, so a code found by the search can be fetched again with the same owner argument.
    ''' </summary>
    Public Function SuppProfileSearchOne(ByVal asCode As String, ByVal asPurchaseOwnerCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SuppProfileSearchOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asPurchaseOwnerCode = "", DBNull.Value, asPurchaseOwnerCode)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up one record by code and language only; no company value is sent.
    ''' </summary>
    Public Function SISearchOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SISearchOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
    Public Function GetPrintNameByPrintNum(ByVal PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetPrintNameByPrintNum"

        With loCmd.Parameters
            .Add("@Print_Num", SqlDbType.NVarChar, 100).Value = PrintNum
        End With

        Return loCmd
    End Function

#End Region

#Region "Warehouse Owner"
    ''' <summary>
    ''' Customer search with the same filters as SuppProfileSearch, but the company argument comes
    ''' first and no language number is sent.
    ''' </summary>
    Public Function CustProfileSearch(ByVal asWHOwnerCode As String, ByVal asCode As String, _
                                         ByVal asName As String, ByVal asCurrCode As String, _
                                         ByVal asPayTermCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustProfileSearch"

        With loCmd.Parameters
            ' An empty or Nothing warehouse owner becomes SQL NULL, and any other code is passed
            ' through.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asWHOwnerCode = "", DBNull.Value, asWHOwnerCode)
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@Name", SqlDbType.NVarChar, 60).Value = asName
            .Add("@CurrCode", SqlDbType.VarChar, 10).Value = asCurrCode
            .Add("@PayTermCode", SqlDbType.VarChar, 10).Value = asPayTermCode
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up one customer by code, with the same owner-to-NULL rule as the customer search.
    ''' </summary>
    Public Function CustProfileSearchOne(ByVal asCode As String, ByVal asWHOwnerCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustProfileSearchOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asWHOwnerCode = "", DBNull.Value, asWHOwnerCode)
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Sends only the language number, so the company list is not limited to the Login company by
    ''' anything in this code.
    ''' </summary>
    Public Function CompanyListCombo() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CompanyListCombo"

        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
#End Region

#Region "PMList4OneItem"
    ''' <summary>
    ''' Lists rows for one item number in the Login language. The company comes from
    ''' Login.CompanyCode, so a caller cannot ask about another company through this builder.
    ''' </summary>
    Public Function PMList4OneItem(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMList4OneItem"

        With loCmd.Parameters
            ' Item numbers are sent as VarChar(20), wider than the 10-character codes used
            ' elsewhere, so longer numbers are cut at 20 characters.
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
#End Region

#Region "Purchase Order List4OneItem"
    ''' <summary>
    ''' Same parameters and sources as PMList4OneItem; only the procedure name differs.
    ''' </summary>
    Public Function POList4OneItem(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "POList4OneItem"

        With loCmd.Parameters
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
#End Region

#Region "Demand Supply 4 One Item"
    ''' <summary>
    ''' Scoped to the Login company like the two lists above, but it sends no language number.
    ''' </summary>
    Public Function DemandSupply4OneItemGetOne(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "DemandSupply4OneItemGetOne"

        With loCmd.Parameters
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        End With

        Return loCmd
    End Function
#End Region

#Region "Material Issue Det"
    ''' <summary>
    ''' Returns every detail line for one issue number. Issue numbers are VarChar(15), so anything
    ''' longer is cut short.
    ''' </summary>
    Public Function MAIssueDetGetAll(ByVal asMINum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MAIssueDetGetAll"

        With loCmd.Parameters
            .Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Fetches one detail line, identified by the issue number together with the line number.
    ''' </summary>
    Public Function MAIssueDetGetOne(ByVal asMINum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MAIssueDetGetOne"

        With loCmd.Parameters
            .Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Builds the save for one issue detail line from a row view whose columns carry the MID_
    ''' prefix. As in the reason saves, the mode string, the rowversion and the current UserID are
    ''' sent along.
    ''' </summary>
    Public Function MAIssueDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MAIssueDetSave"

        With loCmd.Parameters
            .Add("@MINum", SqlDbType.VarChar, 15).Value = aoDRV("MID_MINum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("MID_LineNum")
            ' The line number is changed to InputOutput after it is added, so the procedure can
            ' write a value back. The caller reads Parameters("@LineNum").Value after execution to
            ' get it. If the command is run through a data reader, the value is filled in only
            ' after the reader is closed.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("MID_ItemNum")
            .Add("@RequestIssueQty", SqlDbType.Decimal, 9).Value = aoDRV("MID_RequestIssueQty")
            .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("MID_Qty")
            .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("MID_UOMCode")
            .Add("@REMARK", SqlDbType.NVarChar, 1000).Value = aoDRV("MID_REMARK")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MID_RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Reads columns with the MIL_ prefix, not the MID_ columns that MAIssueDetSave uses, so it
    ''' needs a row view of a different shape. It sends no user, save mode or rowversion.
    ''' </summary>
    Public Function MAIssueCheckOrder(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MAIssueCheckOrder"

        With loCmd.Parameters
            .Add("@MINum", SqlDbType.VarChar, 15).Value = aoDRV("MIL_MINum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("MIL_LineNum")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("MIL_ItemNum")
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = aoDRV("MIL_PMNum")
            .Add("@PMLineNum", SqlDbType.Int).Value = aoDRV("MIL_PMLineNum")
            .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("MIL_LotNum")
            ' The row's MIL_IssueQty is sent under the name @RequestIssueQty, so renaming either
            ' side breaks the link.
            .Add("@RequestIssueQty", SqlDbType.Decimal, 9).Value = aoDRV("MIL_IssueQty")
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Deletes one detail line by issue number and line number. The current UserID is sent as the
    ''' actor and no rowversion is sent.
    ''' </summary>
    Public Function MAIssueDetDel(ByVal asMINum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MAIssueDetDel"
        With loCmd.Parameters
            .Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With

        Return loCmd
    End Function
#End Region

#Region "PurchaseInvoice"
    ''' <summary>
    ''' Filters purchase invoice information by owner, material type, transaction type, order number
    ''' and date range. The three filters use different rules for missing values, shown below.
    ''' </summary>
    Public Function PurchaseInvoiceInfoGetAll(ByVal asPurchaseOwner As String, _
                                        ByVal asMatTypeCode As String, ByVal asInventTransTypeCode As String, _
                                        ByVal asOrderNum As String, ByVal asFromDate As String, _
                                        ByVal asToDate As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PurchaseInvoiceInfoGetAll"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asPurchaseOwner
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            ' Only Nothing becomes NULL here. An empty string is sent as '', which differs from
            ' the date rule below. For example, Nothing gives NULL, while "" gives ''.
            .Add("@InventTransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asInventTransTypeCode) = True, DBNull.Value, asInventTransTypeCode)
            .Add("@OrderNum", SqlDbType.NVarChar, 30).Value = asOrderNum
            ' An empty FromDate becomes NULL. Any other string goes into a DateTime parameter and
            ' is converted when the command runs, so a string that cannot be parsed fails at
            ' execution, not here.
            .Add("@FromDate", SqlDbType.DateTime).Value = IIf(asFromDate = "", DBNull.Value, asFromDate)
            ' ToDate has no empty-to-NULL mapping, so the caller must pass a date string.
            .Add("@ToDate", SqlDbType.DateTime).Value = asToDate

            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Saves invoice fields from a row view whose columns carry the IVT_ prefix, covering amounts,
    ''' quantity, exchange rate and the cost flag. It sends no actor or save mode, and the
    ''' rowversion ties the update to the version that was loaded.
    ''' </summary>
    Public Function PurchaseInvoiceInfoSave(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PurchaseInvoiceInfoSave"

        With loCmd.Parameters
            .Add("@TransNum", SqlDbType.VarChar, 15).Value = aoDRV("IVT_TransNum")
            .Add("@PurchaseInvoiceNum", SqlDbType.NVarChar, 30).Value = aoDRV("IVT_PurchaseInvoiceNum")
            .Add("@IsCalCost", SqlDbType.Bit).Value = aoDRV("IVT_IsCalCost")
            .Add("@ForeignTotalAmt", SqlDbType.Decimal, 9).Value = aoDRV("IVT_ForeignTotalAmt")
            .Add("@ForeignUnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("IVT_ForeignUnitPrice")
            .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("IVT_Qty")
            .Add("@ExchRate", SqlDbType.Decimal, 9).Value = aoDRV("IVT_ExchRate")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("IVT_RowVersion")
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Uses the same filters and missing-value rules as PurchaseInvoiceInfoGetAll, plus an invoice
    ''' number that is passed through as given.
    ''' </summary>
    Public Function PurchaseInvoiceUpdateGetAll(ByVal asPurchaseOwner As String, _
                                        ByVal asMatTypeCode As String, ByVal asInventTransTypeCode As String, _
                                        ByVal asOrderNum As String, ByVal asFromDate As String, _
                                        ByVal asToDate As String, ByVal asInvoiceNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PurchaseInvoiceUpdateGetAll"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asPurchaseOwner
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@InventTransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asInventTransTypeCode) = True, DBNull.Value, asInventTransTypeCode)
            .Add("@OrderNum", SqlDbType.NVarChar, 30).Value = asOrderNum
            .Add("@FromDate", SqlDbType.DateTime).Value = IIf(asFromDate = "", DBNull.Value, asFromDate)
            .Add("@ToDate", SqlDbType.DateTime).Value = asToDate
            .Add("@InvoiceNum", SqlDbType.NVarChar, 30).Value = asInvoiceNum

            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' A narrower save than PurchaseInvoiceInfoSave: only the transaction number, the invoice
    ''' number and the rowversion are sent.
    ''' </summary>
    Public Function PurchaseInvoiceUpdateSave(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PurchaseInvoiceUpdateSave"

        With loCmd.Parameters
            .Add("@TransNum", SqlDbType.VarChar, 15).Value = aoDRV("IVT_TransNum")
            .Add("@PurchaseInvoiceNum", SqlDbType.NVarChar, 30).Value = aoDRV("IVT_PurchaseInvoiceNum")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("IVT_RowVersion")
        End With

        Return loCmd
    End Function

#End Region

#Region " Item Search "

    ''' <summary>
    ''' Searches items in one warehouse, within the Login company and in the Login language.
    ''' </summary>
    Public Function ItemSearch4MID3(ByVal asWarehouseCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ItemSearch4MID3"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Single-item form of ItemSearch4MID3. It adds the item number and keeps the same company,
    ''' warehouse and language values.
    ''' </summary>
    Public Function ItemSearchOne4MID3(ByVal asItemNum As String, ByVal asWarehouseCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ItemSearchOne4MID3"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

#End Region

#Region " Lot Search "

    ''' <summary>
    ''' PaperSearchLot4Reserve, CustItemSearchLot4Reserve and PaperSearchLot4Movement send the same
    ''' three values and differ only in the procedure they name. A change to one parameter list
    ''' usually has to be made in all three.
    ''' </summary>
    Public Function PaperSearchLot4Reserve(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PaperSearchLot4Reserve"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Same inputs as PaperSearchLot4Reserve: the Login company, the given item number and the
    ''' Login language.
    ''' </summary>
    Public Function CustItemSearchLot4Reserve(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CustItemSearchLot4Reserve"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same inputs as the two reserve lot searches; only the named procedure differs.
    ''' </summary>
    Public Function PaperSearchLot4Movement(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PaperSearchLot4Movement"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

#End Region
End Module
End Namespace
