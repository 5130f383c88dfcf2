' Builds, without running, the SqlCommand objects for stored procedures covering material issues,
' item suspension, goods received notes, purchase order lookups, return-to-vendor records and a
' daily transaction export. Every function creates a new command, sets it to StoredProcedure,
' names the procedure and adds typed parameters, then returns it with no connection attached, so
' the caller must supply the connection or transaction and execute it. Save functions copy
' prefixed columns from a DataRowView, while list and search functions take plain arguments. Many
' of them also read the shared values CompanyCode, UserID and LangSeqNum, which nothing here ever
' sets.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Maps the MIM_-prefixed columns of one issue row onto the save procedure's parameters. The
    ''' company code and the acting user are not read from the row; they come from CompanyCode and
    ''' UserID. asSaveMode is passed through as text, so its allowed values are whatever the
    ''' procedure accepts.
    ''' </summary>
    Public Function MAIssueMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MAIssueMasterSave"
            With .Parameters
                .Add("@MINum", SqlDbType.VarChar, 15).Value = aoDRV!MIM_MINum
                ' The direction is set after the value, so the row's current MIM_MINum is sent in.
                ' Once the command has run, whatever the procedure writes back is found in
                ' Parameters("@MINum").Value. This is the only save command in this module that
                ' returns a document number this way.
                .Item("@MINum").Direction = ParameterDirection.InputOutput
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV!MIM_MatTypeCode

                .Add("@HavePrintNum", SqlDbType.Bit).Value = aoDRV!MIM_HavePrintNum
                .Add("@IsSupplement", SqlDbType.Bit).Value = aoDRV!MIM_IsSupplement
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV!MIM_OrderDate
                .Add("@IssueDate", SqlDbType.DateTime).Value = aoDRV!MIM_IssueDate

                .Add("@PrintNum", EnumUDT.EnumUDTType.ActionBy).Value = aoDRV!MIM_PrintNum
                .Add("@IssueToDept", SqlDbType.VarChar, 10).Value = aoDRV!MIM_IssueToDept
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV!MIM_WarehouseCode
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV!MIM_Remark
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV!MIM_StatusCode
                ' The row's rowversion is sent back unchanged next to @SaveMode. A Timestamp
                ' parameter takes the eight-byte value held in the MIM_RowVersion column.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV!MIM_RowVersion
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Every argument, including an empty string, is passed through as given; nothing is turned
    ''' into DBNull. The company is always taken from CompanyCode rather than from an argument.
    ''' </summary>
    Public Function SchInventLotDet4MIDet(ByVal asPrintNum As String, ByVal asWarehouseCode As String, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SchInventLotDet4MIDet"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            End With
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Looks up one item for the suspend screen. LangSeqNum is sent so that the procedure receives
    ''' the current language sequence as a TinyInt, which only takes values from 0 to 255.
    ''' </summary>
    Public Function ItemSuspendGetOne(ByVal asItemNum As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSuspendGetOne"
            With .Parameters
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' The row needs both ITM_ItemNum and an unprefixed IsSuspend column. Unlike the master saves,
    ''' this command sends no SaveMode and no RowVersion, only the item, the flag and UserID.
    ''' </summary>
    Public Function ItemSuspendSave(ByVal aoDRV As DataRowView) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSuspendSave"
            With .Parameters
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV!ITM_ItemNum
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV!IsSuspend
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Has no parameters; the caller only attaches a connection and executes the procedure by name.
    ''' </summary>
    Public Function CheckBoxChoiceListCombo() As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CheckBoxChoiceListCombo"
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Each filter string is passed as given. The two date strings go into DateTime parameters, so
    ''' SqlClient converts them only when the command runs, and an empty or unparsable string fails
    ''' at that point rather than here. An empty string is not turned into NULL here, unlike in
    ''' PODetList4GRN.
    ''' </summary>
    Public Function GRNMasterList(ByVal asStatusCode As String, ByVal asGRNNum As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, _
                                    ByVal asPurchaseOwnerCode As String, ByVal asSuppName As String, ByVal asDNNum As String, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNMasterList"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@GRNNum", SqlDbType.VarChar, 10).Value = asGRNNum
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
                .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
                .Add("@DNNum", SqlDbType.NVarChar, 30).Value = asDNNum
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            End With

        End With
        Return loCMD

    End Function

    Public Function GRNMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNMasterSave"
            With .Parameters
                .Add("@GRNNum", SqlDbType.VarChar, 15).Value = aoDRV!GRM_GRNNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = aoDRV!GRM_PurchaseOwnerCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV!GRM_MatTypeCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV!GRM_OrderDate
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV!GRM_SuppCode
                .Add("@ReferedPerson", SqlDbType.VarChar, 10).Value = aoDRV!GRM_ReferedPerson
                .Add("@AutoLot", SqlDbType.Bit).Value = aoDRV!GRM_AutoLot
                .Add("@VendorDNNum", SqlDbType.NVarChar, 30).Value = aoDRV!GRM_VendorDNNum
                .Add("@PONum", SqlDbType.VarChar, 15).Value = aoDRV!GRM_PONum
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV!GRM_WarehouseCode
                .Add("@Remark", SqlDbType.NVarChar, 100).Value = aoDRV!GRM_Remark
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV!GRM_RowVersion
            End With

        End With
        Return loCMD

    End Function

    Public Function PODetList4GRN(ByVal asSuppCode As String, ByVal asPONum As String, ByVal asGRNNum As String, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PODetList4GRN"
            With .Parameters
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = asSuppCode
                ' In VB, comparing Nothing with "" is True, so both an empty and a missing PO
                ' number are sent as DBNull. For example, "" or Nothing becomes NULL, while
                ' "PO001" is sent as "PO001". IIf evaluates both branches and returns Object,
                ' which is why it can hold either type.
                .Add("@PONum", SqlDbType.VarChar, 15).Value = IIf(asPONum = "", DBNull.Value, asPONum)
                .Add("@GRNNum", SqlDbType.VarChar, 15).Value = asGRNNum
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                ' The size of 0 has no effect, because TinyInt is a fixed-size type.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Four of the filters become DBNull when they are empty or Nothing, so the procedure can tell
    ''' that no value was given. The two order dates are still passed as strings, so they must be
    ''' convertible to DateTime when the command runs.
    ''' </summary>
    Public Function PODetList4PrintNum(ByVal asPONum As String, ByVal asOrderStatus As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, _
                                        ByVal asInitPrintNum As String, ByVal asCurPrintNum As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PODetList4PrintNum"
            With .Parameters
                .Add("@PONum", SqlDbType.VarChar, 15).Value = IIf(asPONum = "", DBNull.Value, asPONum)
                .Add("@OrderStatus", SqlDbType.VarChar, 10).Value = IIf(asOrderStatus = "", DBNull.Value, asOrderStatus)
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@InitPrintNum", SqlDbType.VarChar, 15).Value = IIf(asInitPrintNum = "", DBNull.Value, asInitPrintNum)
                .Add("@CurPrintNum", SqlDbType.VarChar, 15).Value = IIf(asCurPrintNum = "", DBNull.Value, asCurPrintNum)
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With

        End With
        Return loCMD

    End Function

    Public Function POMasterSearch4GRN(ByVal asPurchaseOwnerCode As String, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "POMasterSearch4GRN"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            End With

        End With
        Return loCMD

    End Function

    Public Function POMasterSearchOne4GRN(ByVal asPurchaseOwnerCode As String, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "POMasterSearchOne4GRN"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@PONum", SqlDbType.VarChar, 15)
            End With

        End With

        Return loCMD

    End Function

    Public Function RtnToVenMasterList(ByVal asStatusCode As String, ByVal asRTVNum As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, _
                                    ByVal asPurOrderNum As String, ByVal asPurchaseOwnerCode As String, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RtnToVenMasterList"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RTVNum", SqlDbType.VarChar, 10).Value = asRTVNum
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@PurOrderNum", SqlDbType.VarChar, 22).Value = asPurOrderNum
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            End With

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Copies the RVM_-prefixed columns of one return-to-vendor row, including the cross-company
    ''' flag and the return action code. CompanyCode and UserID are added from the shared values,
    ''' and the row's rowversion is sent back as in the other saves.
    ''' </summary>
    Public Function RtnToVenMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RtnToVenMasterSave"
            With .Parameters
                .Add("@RTVNum", SqlDbType.VarChar, 15).Value = aoDRV!RVM_RTVNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = aoDRV!RVM_PurchaseOwnerCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV!RVM_MatTypeCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV!RVM_OrderDate
                .Add("@IsCrossCompany", SqlDbType.Bit).Value = aoDRV!RVM_IsCrossCompany
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV!RVM_SuppCode
                .Add("@ReferedPerson", SqlDbType.VarChar, 10).Value = aoDRV!RVM_ReferedPerson
                .Add("@PONum", SqlDbType.VarChar, 15).Value = aoDRV!RVM_PONum
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV!RVM_WarehouseCode
                .Add("@ReturnActionCode", SqlDbType.VarChar, 10).Value = aoDRV!RVM_ReturnActionCode
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV!RVM_Remark
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV!RVM_RowVersion
            End With

        End With
        Return loCMD

    End Function


    Public Function POMasterSearch4RTV(ByVal asPurchaseOwnerCode As String, ByVal abIsCrossCompany As Boolean, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "POMasterSearch4RTV"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
                .Add("@IsCrossCompany", SqlDbType.Bit).Value = abIsCrossCompany
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            End With

        End With
        Return loCMD

    End Function

    Public Function POMasterSearchOne4RTV(ByVal asPurchaseOwnerCode As String, ByVal abIsCrossCompany As Boolean, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "POMasterSearchOne4RTV"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@IsCrossCompany", SqlDbType.Bit).Value = abIsCrossCompany
                .Add("@PONum", SqlDbType.VarChar, 15)
            End With

        End With

        Return loCMD

    End Function

    ''' <summary>
    ''' Only the PO number is turned into DBNull when it is empty or Nothing; the supplier,
    ''' warehouse and material type codes are always sent as given. The cross-company flag is passed
    ''' as a Boolean into a Bit parameter.
    ''' </summary>
    Public Function GRNDetList4RtnToVend(ByVal asSuppCode As String, ByVal asPONum As String, ByVal asWarehouseCode As String, _
                                         ByVal abIsCrossCompany As Boolean, ByVal asMatTypeCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNDetList4RtnToVend"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = asSuppCode
                .Add("@PONum", SqlDbType.VarChar, 15).Value = IIf(asPONum = "", DBNull.Value, asPONum)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@IsCrossCompany", SqlDbType.Bit).Value = abIsCrossCompany
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With

        End With
        Return loCMD

    End Function


    ''' <summary>
    ''' Unlike the other list functions, the text filters here are checked with IsNothing rather
    ''' than compared with "". Only Nothing becomes NULL, so asItemNum = "" sends an empty string
    ''' while Nothing sends NULL. The two date strings are converted to DateTime only when the
    ''' command runs.
    ''' </summary>
    Public Function RPX_DailyPaperByTrans4Export(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, _
        ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, _
        ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, _
        ByVal abHideTransfer As Boolean, ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlCommand

        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_DailyPaperByTrans4Export"
            With .Parameters
                .Add("@TransDateFrom", SqlDbType.DateTime).Value = asTransDateFrom
                .Add("@TransDateTo", SqlDbType.DateTime).Value = asTransDateTo
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)

                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
                .Add("@ShowIn", SqlDbType.Bit).Value = abShowIn
                .Add("@ShowOut", SqlDbType.Bit).Value = abShowOut
                .Add("@HideTransfer", SqlDbType.Bit).Value = abHideTransfer
                ' The two weight flags are turned into 1 or 0 with IIf, while @ShowIn, @ShowOut
                ' and @HideTransfer get their Booleans directly. For example, True becomes 1, and
                ' both forms reach the procedure as the same bit value.
                .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
                .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCMD

    End Function


End Module
End Namespace
