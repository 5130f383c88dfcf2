' Builds SqlClient.SqlCommand objects for stored procedures: purchase-analysis reports, item
' change types, purchase-order and PM lists, warehouses, charge types and routing types. Each
' function creates a new command of type StoredProcedure, sets the procedure name, fills typed
' parameters from its arguments, from a DataRowView or from the Login values, and returns it with
' no connection, so the caller must attach a connection (and any transaction) and execute it. No
' state is kept between calls, and every call yields an independent command. Optional filters
' follow one convention: an empty string becomes DBNull so the procedure receives NULL, and
' because VB compares Nothing equal to "", a Nothing argument is sent as NULL too. Save and delete
' builders also send the current user as @ActionBy.
Namespace Library
Partial Public Module SP

    Public Function RPX_Analysis4PurchaseQtyByRoll(ByVal asYear As Integer, ByVal asMonth As Short, ByVal IsWholeYear As Boolean) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseQtyByRoll"

        With loCommand.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            ' IIf evaluates both branches and returns Object, so asMonth is read and boxed even
            ' for a whole-year request. Any month sent must fit the TinyInt range of 0 to 255.
            .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, asMonth)
        End With

        Return loCommand
    End Function

    ' add two input parameter asCompanyCode, asPapTypeCode. 
    Public Function RPX_Analysis4PurchaseDetailsByPaperType(ByVal asYear As Integer _
                                                    , ByVal asCompanyCode As String _
                                                    , ByVal asPapTypeCode As String) As SqlClient.SqlCommand
        ' The company code is sent exactly as given, so an empty company code arrives as an empty
        ' string rather than NULL. Only the paper type is treated as an optional filter here, with
        ' a blank value sent as NULL.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseDetailsByPaperType"

        With loCommand.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            .Add("@WarehouseOwnerCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = IIf(asPapTypeCode = "", DBNull.Value, asPapTypeCode)
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Builds the monthly purchase details command. The material type is always sent as given,
    ''' while company, paper type and item number are optional filters that become NULL when blank.
    ''' The item number is declared with 10 characters here.
    ''' </summary>
    Public Function RPX_Analysis4PurchaseMonthlyDetails(ByVal asYear As Integer, _
                                                        ByVal asMatTypeCode As String, _
                                                        ByVal asCompanyCode As String, _
                                                        ByVal asPapTypeCode As String, _
                                                        ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseMonthlyDetails"

        With loCommand.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            ' The company code goes to @PurchaseOwnerCode in this builder, whereas other report
            ' builders in this module send their company argument as @WarehouseOwnerCode. The
            ' argument name alone does not show which owner column the procedure receives.
            .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = IIf(asCompanyCode = "", DBNull.Value, asCompanyCode)
            .Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = IIf(asPapTypeCode = "", DBNull.Value, asPapTypeCode)
            .Add("@ItmItemNum", SqlDbType.VarChar, 10).Value = IIf(asItemNum = "", DBNull.Value, asItemNum)
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Builds the supplier ranking command. Material type comes first in this signature, unlike the
    ''' other report builders where the year leads, so positional callers must follow this order. An
    ''' empty material type becomes NULL, and the month follows the same whole-year rule as
    ''' RPX_Analysis4PurchaseQtyByRoll.
    ''' </summary>
    Public Function RPX_Analysis4PurchaseSuppRank(ByVal asMatTypeCode As String, ByVal asYear As Integer, ByVal asMonth As Short, ByVal IsWholeYear As Boolean) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseSuppRank"

        With loCommand.Parameters
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMatTypeCode = "", DBNull.Value, asMatTypeCode)
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, asMonth)
        End With

        Return loCommand
    End Function

    ' the 'Analysis4Purchase >> Supplier Performance Statistics' report
    '   stored procedures
    ' ========================================================================================

    Public Function RPX_Analysis4PurchaseSuppMonthlyAmount(ByVal asYear As Integer, ByVal asCompanyCode As String, ByVal asMatTypeCode As String) As SqlClient.SqlCommand
        ' Builds the supplier monthly amount command. A blank company code becomes NULL, but the
        ' material type is always sent as given, so an empty material type arrives as an empty
        ' string.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseSuppMonthlyAmount"

        With loCommand.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            .Add("@WarehouseOwnerCode", SqlDbType.VarChar, 10).Value = IIf(asCompanyCode = "", DBNull.Value, asCompanyCode)
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
        End With

        Return loCommand
    End Function

    Public Function RPX_Analysis4PurchaseSuppOnTimeDelivery(ByVal asYear As Integer _
                                                    , ByVal asSuppTypeCode As String _
                                                    , ByVal asCompanyCode As String _
                                                    , ByVal asMatTypeCode As String) As SqlClient.SqlCommand
        ' Builds the on-time delivery command. Only the supplier type is optional and becomes NULL
        ' when blank. Company and material type are sent unchanged, even when empty.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseSuppOnTimeDelivery"

        With loCommand.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            .Add("@SuppTypeCode", SqlDbType.VarChar, 10).Value = IIf(asSuppTypeCode = "", DBNull.Value, asSuppTypeCode)
            .Add("@WarehouseOwnerCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
        End With

        Return loCommand
    End Function

    ' the 'Analysis4Purchase >> Paper Supplier Performance' report
    '   stored procedures
    ' ========================================================================================
    Public Function RPX_Analysis4PurchasePaperAvaPriceYear(ByVal asSelectDate As String, ByVal asMatTypeCode As String, _
                                                            ByVal asCompany As String, ByVal asPapItemTypeCode As String) As SqlClient.SqlCommand
        ' Builds the yearly average-price command. The date arrives as a string and is stored
        ' as-is in a DateTime parameter. SqlClient converts it only when the command executes, so
        ' it must parse as a date under the current culture. None of the four arguments is mapped
        ' to NULL.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "Rpx_Analysis4PurchasePaperAvaPriceYear"

        With loCommand.Parameters
            .Add("@SelectDate", SqlDbType.DateTime).Value = asSelectDate
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompany
            .Add("@PapItemTypeCode", SqlDbType.VarChar, 10).Value = asPapItemTypeCode
        End With

        Return loCommand
    End Function

    Public Function RPX_Analysis4PurchasePaperAvaPriceQuarter(ByVal asSelectDate As String, ByVal asMatTypeCode As String, _
                                                            ByVal asCompany As String, ByVal asPapItemTypeCode As String) As SqlClient.SqlCommand
        ' Takes the same four parameters, with the same types and sizes, as the yearly builder
        ' above. Only the procedure name differs, so the same date-string precondition applies.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "Rpx_Analysis4PurchasePaperAvaPriceQuarter"

        With loCommand.Parameters
            .Add("@SelectDate", SqlDbType.DateTime).Value = asSelectDate
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompany
            .Add("@PapItemTypeCode", SqlDbType.VarChar, 10).Value = asPapItemTypeCode
        End With

        Return loCommand
    End Function

    Public Function RPX_Analysis4PurchasePaperAvaPriceHalfYear(ByVal asSelectDate As String, ByVal asMatTypeCode As String, _
                                                           ByVal asCompany As String, ByVal asPapItemTypeCode As String) As SqlClient.SqlCommand
        ' Takes the same parameter list as the yearly and quarterly builders. Only the procedure
        ' name differs, so a caller can switch period by choosing which of the three functions to
        ' call.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "Rpx_Analysis4PurchasePaperAvaPriceHalfYear"

        With loCommand.Parameters
            .Add("@SelectDate", SqlDbType.DateTime).Value = asSelectDate
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompany
            .Add("@PapItemTypeCode", SqlDbType.VarChar, 10).Value = asPapItemTypeCode
        End With

        Return loCommand
    End Function

    ' the 'Analysis4Purchase >> Inventory Aging' report
    '   stored procedures
    ' ========================================================================================

    Public Function RPX_Analysis4PurchaseInventoryAging() As SqlClient.SqlCommand
        ' Sends no parameters at all, so the procedure gets no company, language or date filter
        ' from this builder.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseInventoryAging"

        Return loCommand
    End Function

    Public Function RPX_Analysis4PurchaseInventoryAgingDetails(ByVal abHasPrintNum As Boolean _
                                                            , ByVal asAgingRange As String _
                                                            , ByVal asCompanyCode As String) As SqlClient.SqlCommand
        ' Builds the aging details command. For example, abHasPrintNum True with an empty company
        ' code sends @HavePrintNum 1 and @WarehouseOwnerCode NULL. The aging range string is sent
        ' unchanged as @IVARCode.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseInventoryAgingDetails"

        With loCommand.Parameters
            ' The Boolean is turned into 1 or 0 explicitly so the Bit parameter receives a number
            ' rather than a VB Boolean.
            .Add("@HavePrintNum", SqlDbType.Bit).Value = IIf(abHasPrintNum, 1, 0)
            .Add("@IVARCode", SqlDbType.VarChar, 10).Value = asAgingRange
            .Add("@WarehouseOwnerCode", SqlDbType.VarChar, 10).Value = IIf(asCompanyCode = "", DBNull.Value, asCompanyCode)
        End With

        Return loCommand
    End Function

    ' the 'Analysis4Purchase >> Supplier Price Comparison' report
    '   stored procedures
    ' ========================================================================================
    Public Function RPX_Analysis4PurchaseSuppPrice(ByVal asSupplier As String, ByVal asMatTypeCode As String, ByVal asItemNum As String, ByVal asPOStartDate As String, ByVal asPOEndDate As String) As SqlClient.SqlCommand
        ' Builds the supplier price comparison command. Supplier, material type and item number
        ' are optional and become NULL when blank. The two purchase-order dates are not mapped to
        ' NULL and are converted from strings at execution, so both must be supplied as parseable
        ' date strings.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_Analysis4PurchaseSuppPrice"

        With loCommand.Parameters
            .Add("@SuppCode", SqlDbType.VarChar, 10).Value = IIf(asSupplier = "", DBNull.Value, asSupplier)
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMatTypeCode = "", DBNull.Value, asMatTypeCode)
            .Add("@ItemNum", SqlDbType.VarChar, 10).Value = IIf(asItemNum = "", DBNull.Value, asItemNum)
            .Add("@POStartDate", SqlDbType.DateTime).Value = asPOStartDate
            .Add("@POEndDate", SqlDbType.DateTime).Value = asPOEndDate
        End With

        Return loCommand
    End Function

    'Select definition
    Public Function RPX_JOSummary(ByVal asPrintNum As String, ByVal abShowAmount As Boolean) As SqlClient.SqlCommand
        ' Builds the job-order summary command. Login.LangSeqNum is read when the command is
        ' built, not when it runs, so a command built before a language change still carries the
        ' old value.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RPX_JOSummary"

        With loCommand.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' The Boolean is mapped explicitly to 1 or 0 to suit the Bit parameter.
            .Add("@ShowAmount", SqlDbType.Bit).Value = IIf(abShowAmount, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    'Item Change Type Int for new module
    'Select definition
    Public Function ItemChangeTypeGetOne(ByVal asITCTNum As String) As SqlClient.SqlCommand
        ' Fetches one item change type record by its number, in the language taken from Login at
        ' build time.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemChangeTypeGetOne"

        With loCommand.Parameters
            .Add("@ITCTNum", SqlDbType.VarChar, 15).Value = asITCTNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    'Add and edit definition
    Public Function ItemChangeTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' Builds the add or edit command from a bound row. Each ITCT_ column is read by name
        ' through the DataRowView indexer, which throws if the column does not exist, and a DBNull
        ' in the row is passed on as NULL. The company code comes from Login, not from the row, so
        ' a save always carries the logged-in company.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemChangeTypeSave"

        With loCommand.Parameters
            .Add("@ITCTNum", SqlDbType.VarChar, 15).Value = aoDRV("ITCT_ITCTNum")
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ITCT_OrderDate")
            ' @ItemNum allows 20 characters here, while the report builders above declare item
            ' numbers with 10.
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("ITCT_ItemNum")
            .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("ITCT_LotNum")
            .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("ITCT_Qty")
            .Add("@InventTypeCodeOld", SqlDbType.VarChar, 10).Value = aoDRV("ITCT_InventTypeCodeOld")
            .Add("@InventTypeCodeNew", SqlDbType.VarChar, 10).Value = aoDRV("ITCT_InventTypeCodeNew")
            .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("ITCT_Remark")
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ITCT_StatusCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserId()
            ' The row version read with the record is sent back unchanged; this builder never
            ' generates or alters it.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ITCT_RowVersion")
            ' The save mode text is passed through without checks, so the caller decides which
            ' value is sent.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With

        Return loCommand
    End Function

    'Delete definition
    Public Function ItemChangeTypeDel(ByVal asITCTNum As String) As SqlClient.SqlCommand
        ' Deleting needs only the number and the acting user. No row version is sent, unlike the
        ' save builder.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ItemChangeTypeDel"

        With loCommand.Parameters
            .Add("@ITCTNum", SqlDbType.VarChar, 15).Value = asITCTNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserId()
        End With

        Return loCommand
    End Function

    ' PO Master
    ' ========================================================================================
    Public Function POMasterListCombo(Optional ByVal asStatusCode As String = "") As SqlClient.SqlCommand
        ' Builds the purchase-order combo command. The status filter is optional and defaults to
        ' "", which becomes NULL. The company code always comes from Login.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "POMasterListCombo"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@StatusCode", SqlDbType.Char, 10).Value = IIf(asStatusCode = "", DBNull.Value, asStatusCode)
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Lists purchase orders for goods receipt for the logged-in company. The purchase owner code
    ''' is sent as given, even when empty.
    ''' </summary>
    Public Function POMasterList4GRN(ByVal asPurchaseOwnerCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "POMasterList4GRN"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
        End With

        Return loCommand
    End Function
    ''' <summary>
    ''' Takes the same parameters as POMasterList4GRN and differs only in the procedure name.
    ''' </summary>
    Public Function POMasterList4RtnToVen(ByVal asPurchaseOwnerCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "POMasterList4RtnToVen"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
        End With

        Return loCommand

    End Function

    ' Failure Reason Setup
    ' ========================================================================================
    Public Function FailReasonListCombo(Optional ByVal asStatusCode As String = "") As SqlClient.SqlCommand
        ' Builds the failure-reason combo command, which sends no parameters to the procedure.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "FailReasonListCombo"

        With loCommand.Parameters

        End With

        Return loCommand
    End Function

    ' PM Master
    ' ========================================================================================
    Public Function PMMasterListCombo(Optional ByVal asStatusCode As String = "") As SqlClient.SqlCommand
        ' Builds the PM combo command. A blank status becomes NULL. Unlike POMasterListCombo, no
        ' company code is sent and the status is declared VarChar rather than Char.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "PMMasterListCombo"

        With loCommand.Parameters
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = IIf(asStatusCode = "", DBNull.Value, asStatusCode)
        End With

        Return loCommand
    End Function

    'Warehouse for Delete
    Public Function WarehouseDel(ByVal asWAHOCode As String) As SqlClient.SqlCommand
        ' Deleting a warehouse sends only its code and the acting user.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "WarehouseDel"

        With loCommand.Parameters
            .Add("@WAHOCode", SqlDbType.VarChar, 10).Value = asWAHOCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserId()
        End With

        Return loCommand
    End Function
    'Warehouse for Add and Edit
    Public Function WarehouseSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' Builds the warehouse add or edit command from WAHO_ columns of the bound row. The
        ' warehouse owner is taken from the row, not from Login, unlike the company code in
        ' ItemChangeTypeSave. Any missing column name makes the indexer throw before the command
        ' is returned.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "WarehouseSave"

        With loCommand.Parameters
            .Add("@WAHOCode", SqlDbType.VarChar, 10).Value = aoDRV("WAHO_Code")
            .Add("@WarehouseOwnerCode", SqlDbType.VarChar, 10).Value = aoDRV("WAHO_WarehouseOwnerCode")
            .Add("@LocationCode", SqlDbType.VarChar, 10).Value = aoDRV("WAHO_LocationCode")
            .Add("@Desc_1", SqlDbType.NVarChar, 50).Value = aoDRV("WAHO_Desc_1")
            .Add("@Desc_2", SqlDbType.NVarChar, 50).Value = aoDRV("WAHO_Desc_2")
            .Add("@Desc_3", SqlDbType.NVarChar, 50).Value = aoDRV("WAHO_Desc_3")
            .Add("@Address_1", SqlDbType.NVarChar, 200).Value = aoDRV("WAHO_Address_1")
            .Add("@Address_2", SqlDbType.NVarChar, 200).Value = aoDRV("WAHO_Address_2")
            .Add("@Address_3", SqlDbType.NVarChar, 200).Value = aoDRV("WAHO_Address_3")
            ' Both flags are passed straight from the row into Bit parameters, so the row must
            ' hold Boolean or DBNull values.
            .Add("@IsNettable", SqlDbType.Bit).Value = aoDRV("WAHO_IsNettable")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("WAHO_IsSuspend")
            ' The stored row version is returned unchanged under @WAHORowVersion, a different
            ' parameter name from the @RowVersion used by the other save builders.
            .Add("@WAHORowVersion", SqlDbType.Timestamp).Value = aoDRV("WAHO_RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserId()
            ' The save mode is passed unchanged; here it is declared NVarChar, while
            ' ItemChangeTypeSave declares it Char.
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Fetches one warehouse by code. No language or company parameter is sent.
    ''' </summary>
    Public Function WarehouseGetOne(ByVal asWAHOCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "WarehouseGetOne"

        With loCommand.Parameters
            .Add("@WAHOCode", SqlDbType.VarChar, 10).Value = asWAHOCode
        End With

        Return loCommand
    End Function

    ' Stock Transfer
    ' ========================================================================================
    Public Function SchMAIssueDetLot4ITRDet() As SqlClient.SqlCommand
        ' Takes no arguments; both company and language are read from Login when the command is
        ' built.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "SchMAIssueDetLot4ITRDet"

        With loCommand.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCommand
    End Function

    ' Charge Type
    ' ========================================================================================
    Public Function ChargeTypeList() As SqlClient.SqlCommand
        ' Lists charge types with no filter parameters.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ChargeTypeList"

        Return loCommand
    End Function

    ''' <summary>
    ''' Deleting a charge type sends only its code and the acting user.
    ''' </summary>
    Public Function ChargeTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ChargeTypeDel"

        With loCommand.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserId()
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Builds the charge type add or edit command. Row columns are read without a prefix (Code,
    ''' Desc_1, RowVersion), and the description parameters drop the underscore, so any renaming of
    ''' view columns must be matched here.
    ''' </summary>
    Public Function ChargeTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ChargeTypeSave"

        With loCommand.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserId()
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Fetches one charge type by code.
    ''' </summary>
    Public Function ChargeTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ChargeTypeGetOne"

        With loCommand.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCommand
    End Function

    ''' <summary>
    ''' Builds the charge type combo command, which sends no parameters.
    ''' </summary>
    Public Function ChargeTypeListCombo() As SqlClient.SqlCommand
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "ChargeTypeListCombo"

        Return loCommand
    End Function

    ' RoutingType List
    ' ========================================================================================
    Public Function RoutingTypeList() As SqlClient.SqlCommand
        ' Lists routing types with no parameters.
        Dim loCommand As New SqlClient.SqlCommand
        loCommand.CommandType = CommandType.StoredProcedure
        loCommand.CommandText = "RoutingTypeList"

        Return loCommand
    End Function

End Module
End Namespace
