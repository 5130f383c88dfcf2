' Builds, without opening a connection or running anything, SqlClient.SqlCommand objects for
' stored procedures covering return-to-warehouse reasons, routing combos, item reservations,
' proof-in info, wastage quantities, an IQC lot search and item-by-vendor data. Each function
' creates a fresh command, marks it as a stored procedure whose name matches the function's own
' name, and adds typed parameters. Values come from the caller's arguments, from a DataRowView
' row, or from the shared Login object (UserID, CompanyCode, LangSeqNum), which is read at build
' time, so Login must be filled in first. Callers must attach a connection, and any transaction,
' before executing.
Namespace Library
Partial Public Module SP

#Region "RetToWHReason"
    Public Function RetToWHReasonDel(ByVal asCode As String) As SqlClient.SqlCommand
        RetToWHReasonDel = New SqlClient.SqlCommand
        With RetToWHReasonDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RetToWHReasonDel"

            With .Parameters
                ' The VarChar size of 10 is the declared width of the parameter, and the same
                ' width is used for @Code in the ProofInInfo functions.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

            End With
        End With
    End Function

    ''' <summary>
    ''' No return type is declared, so the command comes back typed as Object and callers treat it
    ''' as a SqlCommand. Every field comes from the row, except the acting user.
    ''' </summary>
    Public Function RetToWHReasonSave(ByVal aoDRV As DataRowView, _
                                     ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RetToWHReasonSave"

            With .Parameters
                ' The row must expose the columns Code, Desc_1, Desc_2, Desc_3, IsSuspend and
                ' RowVersion. Their values are passed as they are, so an empty description is sent
                ' as an empty string and not as NULL.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' The row's timestamp value is sent back with the edit, so the row must keep the
                ' RowVersion value it was loaded with.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The save mode string is passed through unchanged, and the stored procedure alone
                ' decides what each mode means.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches a single reason by code, and no language or user parameter is added.
    ''' </summary>
    Public Function RetToWHReasonGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        RetToWHReasonGetOne = New SqlClient.SqlCommand
        With RetToWHReasonGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RetToWHReasonGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
    End Function
#End Region

#Region "RoutingListCombo"
    ''' <summary>
    ''' The routing type is required in the signature, but it may be an empty string. The user group
    ''' is optional and defaults to an empty string.
    ''' </summary>
    Public Function RoutingListCombo(ByVal asRoutingType As String, _
                            Optional ByVal asUserGroup As String = "") As SqlClient.SqlCommand
        RoutingListCombo = New SqlClient.SqlCommand
        With RoutingListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingListCombo"

            With .Parameters
                ' An empty routing type becomes SQL NULL, so "" goes in as NULL and "PRN" goes in
                ' as "PRN". IIf evaluates both branches, which is harmless here because both are
                ' plain values.
                .Add("@Type", SqlDbType.VarChar, 10).Value = _
                        IIf(asRoutingType = "", DBNull.Value, asRoutingType)
                ' Unlike @Type, an empty group is sent as an empty string, not as NULL.
                .Add("@Group", SqlDbType.VarChar, 20).Value = asUserGroup
                ' The current language sequence number is sent so that the combo can return text
                ' in the user's language.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
    End Function

#End Region
#Region "ItemReserveSave"
    ''' <summary>
    ''' The company code comes from Login and not from the row, so a reservation is always saved
    ''' under the signed-in user's company. All other ITRS_ columns are read from the row.
    ''' </summary>
    Public Function ItemReserveSave(ByVal aoDRV As DataRowView, _
                                   ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemReserveSave"

            With .Parameters
                .Add("@ITRSNum", SqlDbType.VarChar, 15).Value = aoDRV("ITRS_ITRSNum")
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ITRS_OrderDate")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("ITRS_ItemNum")
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("ITRS_LotNum")
                .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("ITRS_Qty")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRS_UOMCode")
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRS_WarehouseCode")
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("ITRS_WHLocation")
                .Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRS_InventTypeCode")
                ' Nothing, an empty string and DBNull all become SQL NULL, because DBNull.ToString
                ' returns "". For example, "" becomes NULL, DBNull becomes NULL, and "P0001" stays
                ' "P0001".
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = _
                            IIf(IsNothing(aoDRV("ITRS_PrintNum")) OrElse _
                            (Not IsNothing(aoDRV("ITRS_PrintNum")) AndAlso aoDRV("ITRS_PrintNum").ToString = ""), _
                            DBNull.Value, aoDRV("ITRS_PrintNum"))
                .Add("@IsOrder4Cust", SqlDbType.Bit).Value = aoDRV("ITRS_IsOrder4Cust")
                ' The same empty-to-NULL rule as @PrintNum applies to the customer code.
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = _
                            IIf(IsNothing(aoDRV("ITRS_CustCode")) OrElse _
                            (Not IsNothing(aoDRV("ITRS_CustCode")) AndAlso aoDRV("ITRS_CustCode").ToString = ""), _
                            DBNull.Value, aoDRV("ITRS_CustCode"))
                ' The same empty-to-NULL rule applies to the employee code.
                .Add("@EmplCode", SqlDbType.VarChar, 10).Value = _
                            IIf(IsNothing(aoDRV("ITRS_EmplCode")) OrElse _
                            (Not IsNothing(aoDRV("ITRS_EmplCode")) AndAlso aoDRV("ITRS_EmplCode").ToString = ""), _
                            DBNull.Value, aoDRV("ITRS_EmplCode"))
                ' The same empty-to-NULL rule applies to the quotation number, which is declared
                ' 30 characters wide.
                .Add("@QuotationNum", SqlDbType.VarChar, 30).Value = _
                            IIf(IsNothing(aoDRV("ITRS_QuotationNum")) OrElse _
                            (Not IsNothing(aoDRV("ITRS_QuotationNum")) AndAlso aoDRV("ITRS_QuotationNum").ToString = ""), _
                            DBNull.Value, aoDRV("ITRS_QuotationNum"))
                ' The remark is passed without the empty-to-NULL conversion, so an empty remark
                ' stays an empty string.
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("ITRS_Remark")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRS_StatusCode")
                ' The timestamp is read from the ITRS_RowVersion column, not from the RowVersion
                ' column used by the reason and proof-in saves.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ITRS_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The save mode here is declared as Char, while the reason and proof-in saves
                ' declare it as NVarChar.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function
    Public Function ItemReservePartialRelease(ByVal aoDRV As DataRowView, _
                                            ByVal aiReleaseQty As Double, _
                                            ByVal asNewRemark As String, _
                                            ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemReservePartialRelease"

            With .Parameters
                .Add("@ITRSNum", SqlDbType.VarChar, 15).Value = aoDRV("ITRS_ITRSNum")
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ITRS_OrderDate")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("ITRS_ItemNum")
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("ITRS_LotNum")
                ' The release quantity is a Double, and it is assigned to a Decimal parameter. For
                ' example, releasing 2.5 of a 10-unit reservation sends 2.5 here, while the row's
                ' ITRS_Qty of 10 is not sent at all.
                .Add("@Qty", SqlDbType.Decimal, 9).Value = aiReleaseQty
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRS_UOMCode")
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRS_WarehouseCode")
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("ITRS_WHLocation")
                .Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRS_InventTypeCode")
                ' The empty-to-NULL rules for print number, customer, employee and quotation match
                ' ItemReserveSave, so both commands send identical values for these fields.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = _
                            IIf(IsNothing(aoDRV("ITRS_PrintNum")) OrElse _
                            (Not IsNothing(aoDRV("ITRS_PrintNum")) AndAlso aoDRV("ITRS_PrintNum").ToString = ""), _
                            DBNull.Value, aoDRV("ITRS_PrintNum"))
                .Add("@IsOrder4Cust", SqlDbType.Bit).Value = aoDRV("ITRS_IsOrder4Cust")
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = _
                            IIf(IsNothing(aoDRV("ITRS_CustCode")) OrElse _
                            (Not IsNothing(aoDRV("ITRS_CustCode")) AndAlso aoDRV("ITRS_CustCode").ToString = ""), _
                            DBNull.Value, aoDRV("ITRS_CustCode"))
                .Add("@EmplCode", SqlDbType.VarChar, 10).Value = _
                            IIf(IsNothing(aoDRV("ITRS_EmplCode")) OrElse _
                            (Not IsNothing(aoDRV("ITRS_EmplCode")) AndAlso aoDRV("ITRS_EmplCode").ToString = ""), _
                            DBNull.Value, aoDRV("ITRS_EmplCode"))
                .Add("@QuotationNum", SqlDbType.VarChar, 30).Value = _
                            IIf(IsNothing(aoDRV("ITRS_QuotationNum")) OrElse _
                            (Not IsNothing(aoDRV("ITRS_QuotationNum")) AndAlso aoDRV("ITRS_QuotationNum").ToString = ""), _
                            DBNull.Value, aoDRV("ITRS_QuotationNum"))
                ' The remark comes from the caller and replaces the row's ITRS_Remark for this
                ' call.
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = asNewRemark
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ITRS_StatusCode")
                ' The timestamp is still taken from the row, so the row must be the version loaded
                ' before the release.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ITRS_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Loads one reservation by number, with the language sequence number so the result can return
    ''' text in the user's language.
    ''' </summary>
    Public Function ItemReserveGetOne(ByVal asITRSNum As String) As SqlClient.SqlCommand
        ItemReserveGetOne = New SqlClient.SqlCommand
        With ItemReserveGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemReserveGetOne"
            With .Parameters
                .Add("@ITRSNum", SqlDbType.VarChar, 15).Value = asITRSNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            End With
        End With
    End Function
#End Region

#Region "ProofInInfo"
    ''' <summary>
    ''' Takes no parameters, so every call sends the same request.
    ''' </summary>
    Public Function ProofInInfoList() As SqlClient.SqlCommand
        ProofInInfoList = New SqlClient.SqlCommand
        With ProofInInfoList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProofInInfoList"
        End With
    End Function

    ''' <summary>
    ''' Mirrors RetToWHReasonDel: the code plus the acting user.
    ''' </summary>
    Public Function ProofInInfoDel(ByVal asCode As String) As SqlClient.SqlCommand
        ProofInInfoDel = New SqlClient.SqlCommand
        With ProofInInfoDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProofInInfoDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

            End With
        End With
    End Function

    ''' <summary>
    ''' Parameters match RetToWHReasonSave one for one, using the same column names Code, Desc_1 to
    ''' Desc_3, IsSuspend and RowVersion. Declared without a return type, so the command comes back
    ''' as Object.
    ''' </summary>
    Public Function ProofInInfoSave(ByVal aoDRV As DataRowView, _
                                     ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProofInInfoSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches a single proof-in entry by code only.
    ''' </summary>
    Public Function ProofInInfoGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ProofInInfoGetOne = New SqlClient.SqlCommand
        With ProofInInfoGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProofInInfoGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
    End Function
#End Region
#Region "ItemReserveList"
    ''' <summary>
    ''' All filters arrive as strings. Company and language come from Login, so a search always runs
    ''' within the signed-in user's company.
    ''' </summary>
    Public Function ItemReserveList(ByVal asStatusCode As String, _
                                        ByVal asITRSNum As String, _
                                        ByVal asOrderDateFrom As String, _
                                        ByVal asOrderDateTo As String, _
                                        ByVal asItemNum As String, _
                                        ByVal asLotNum As String, _
                                        ByVal asPrintNum As String, _
                                        ByVal asIsOrder4Cust As String, _
                                        ByVal asCustName As String, _
                                        ByVal asEmplCode As String, _
                                        ByVal asQuotationNum As String, _
                                        ByVal asRemark As String) As SqlClient.SqlCommand

        ItemReserveList = New SqlClient.SqlCommand
        With ItemReserveList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemReserveList"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' The status, reservation number, item and lot filters are sent as given, so an
                ' empty string stays an empty string rather than becoming NULL.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@ITRSNum", SqlDbType.VarChar, 15).Value = asITRSNum
                ' The date strings are assigned to DateTime parameters, so each must be text that
                ' converts to a date when the command runs.
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = asLotNum
                ' Or and And do not short-circuit here, but a Nothing string still compares equal
                ' to "" in Visual Basic. So both Nothing and "" become NULL, and "P0001" stays
                ' "P0001".
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = _
                            IIf(IsNothing(asPrintNum) Or _
                            (Not IsNothing(asPrintNum) And asPrintNum = ""), _
                            DBNull.Value, asPrintNum)
                ' "ALL" becomes NULL, "1" becomes 1, and any other text, including "0" or "",
                ' becomes 0.
                .Add("@IsOrder4Cust", SqlDbType.Bit).Value = _
                            IIf(asIsOrder4Cust = "ALL", DBNull.Value, _
                            IIf(asIsOrder4Cust = "1", 1, 0))
                ' The search filters on customer name, not customer code. Empty or Nothing becomes
                ' NULL under the same rule as @PrintNum.
                .Add("@CustName", SqlDbType.NVarChar, 60).Value = _
                             IIf(IsNothing(asCustName) Or _
                             (Not IsNothing(asCustName) And asCustName = ""), _
                             DBNull.Value, asCustName)
                ' The same empty-to-NULL rule applies to the employee code filter.
                .Add("@EmplCode", SqlDbType.VarChar, 10).Value = _
                             IIf(IsNothing(asEmplCode) Or _
                             (Not IsNothing(asEmplCode) And asEmplCode = ""), _
                             DBNull.Value, asEmplCode)
                ' The same empty-to-NULL rule applies to the quotation number filter.
                .Add("@QuotationNum", SqlDbType.VarChar, 30).Value = _
                             IIf(IsNothing(asQuotationNum) Or _
                             (Not IsNothing(asQuotationNum) And asQuotationNum = ""), _
                             DBNull.Value, asQuotationNum)
                ' The remark filter is passed as given, so an empty string is sent as an empty
                ' string.
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = asRemark
            End With
        End With
    End Function
#End Region
#Region "ItemReserveEXE"
    ''' <summary>
    ''' Only the reservation number and the acting user are sent, and the procedure works from those
    ''' two values alone.
    ''' </summary>
    Public Function ItemReserveUnReserve(ByVal asITRSNum As String) As SqlClient.SqlCommand
        ItemReserveUnReserve = New SqlClient.SqlCommand
        With ItemReserveUnReserve
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemReserveUnReserve"
            With .Parameters
                .Add("@ITRSNum", SqlDbType.VarChar, 15).Value = asITRSNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
    End Function

#End Region
#Region "ExtraPaperSheetType"
    ''' <summary>
    ''' The Parameters block is empty, so no parameters are sent.
    ''' </summary>
    Public Function ExtraPaperSheetTypeListCombo() As SqlClient.SqlCommand
        ExtraPaperSheetTypeListCombo = New SqlClient.SqlCommand
        With ExtraPaperSheetTypeListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperSheetTypeListCombo"

            With .Parameters
            End With
        End With
    End Function

#End Region
#Region "GetWastageQty"
    ''' <summary>
    ''' Sends a paper form code, a print quantity and an extra paper sheet type, and expects the
    ''' procedure to work out the wastage quantity.
    ''' </summary>
    Public Function GetWastageQty(ByVal asPaperFormCode As String, _
                                    ByVal aiPrintQty As Integer, _
                                    ByVal asExtraPaperSheetTypeCode As String) As SqlClient.SqlCommand
        GetWastageQty = New SqlClient.SqlCommand
        With GetWastageQty
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetWastageQty"
            With .Parameters
                .Add("@PaperFormCode", SqlDbType.VarChar, 10).Value = asPaperFormCode
                ' The Integer print quantity is assigned to a Decimal parameter, so 500 is sent as
                ' 500.
                .Add("@PrintQty", SqlDbType.Decimal, 9).Value = aiPrintQty
                .Add("@ExtraPaperSheetTypeCode", SqlDbType.VarChar, 10).Value = asExtraPaperSheetTypeCode
            End With
        End With
    End Function
#End Region
#Region "SchInventLotMaster4IQC"
    ''' <summary>
    ''' Combines the caller's material type code with the signed-in user's company code.
    ''' </summary>
    Public Function SchInventLotMaster4IQC(ByVal asMatTypeCode As String) As SqlClient.SqlCommand
        SchInventLotMaster4IQC = New SqlClient.SqlCommand
        With SchInventLotMaster4IQC
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SchInventLotMaster4IQC"
            With .Parameters
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With
    End Function
#End Region
#Region "ItemByVendor"
    Public Function ItemByVendorList(ByVal asCode As String) As SqlClient.SqlCommand

        ItemByVendorList = New SqlClient.SqlCommand
        With ItemByVendorList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemByVendorList"
            .Parameters.Add("@Code", SqlDbType.VarChar, 20).Value = asCode
        End With

    End Function

    ''' <summary>
    ''' Takes the same single 20-character code as ItemByVendorList, but calls the combo procedure
    ''' instead.
    ''' </summary>
    Public Function ItemByVendorListCombo(ByVal asCode As String) As SqlClient.SqlCommand

        ItemByVendorListCombo = New SqlClient.SqlCommand
        With ItemByVendorListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemByVendorListCombo"
            .Parameters.Add("@Code", SqlDbType.VarChar, 20).Value = asCode
        End With

    End Function

    ''' <summary>
    ''' Removes one line for a code. The line number arrives as a string and goes into a SmallInt
    ''' parameter.
    ''' </summary>
    Public Function ItemByVendorDel(ByVal asCode As String, _
                                ByVal asLineNum As String) As SqlClient.SqlCommand

        ItemByVendorDel = New SqlClient.SqlCommand
        With ItemByVendorDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemByVendorDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 20).Value = asCode
                ' The string must convert to a number between -32768 and 32767 when the command
                ' runs. For example, "3" is sent as 3.
                .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
    End Function

#End Region

End Module
End Namespace
