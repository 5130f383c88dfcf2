' Builds ready-to-run SqlCommand objects for stored procedures that cover unplanned receipt and
' issue documents, inventory summary lookups, two transaction reports and a few lists. Every
' function creates a new command of type StoredProcedure, names the procedure, adds typed
' parameters and returns it. It does not attach a connection or transaction and does not execute
' anything, so the caller must do those steps and dispose the command. Values come from arguments,
' from a DataRowView whose column names must match the prefixed fields, or from the shared Login
' state. Login values (user id, company code, language number) are read when the command is built,
' not when it runs. No function calls another, so they can be used in any order.
Imports System.Data.SqlClient
Imports System.Math

Namespace Library
Partial Public Module SP

#Region "ItemMovement"

    Function UnplanGRNDetDel(ByVal asUGRNNum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanGRNDetDel"

            With .Parameters
                ' Receipt numbers are declared VarChar(15), the same width this module uses for
                ' issue numbers.
                .Add("@UGRNNum", SqlDbType.VarChar, 15).Value = asUGRNNum
                ' aiLineNum is an Integer but the parameter is SmallInt. A line number outside
                ' -32768..32767 is accepted here and only fails when the command executes.
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                ' Login.UserID is read now, so the user recorded is whoever was logged in when the
                ' command was built, even if it runs later.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Maps one receipt detail row to the save procedure. Every value is passed as the raw Object
    ''' from the DataRowView, so a DBNull cell becomes SQL NULL, and a column missing from the view
    ''' throws here, before any command is returned.
    ''' </summary>
    Public Function UnplanGRNDetSave(ByVal aoDRV As DataRowView, _
                                     ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanGRNDetSave"

            With .Parameters
                .Add("@UGRNNum", SqlDbType.VarChar, 15).Value = aoDRV("UPGD_UGRNNum")
                .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("UPGD_LineNum")
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGD_MatTypeCode")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("UPGD_ItemNum")
                ' For Decimal, the third argument of Add is Size, not Precision or Scale, so the 9
                ' does not fix how many digits or decimals are sent.
                .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("UPGD_Qty")
                .Add("@Price", SqlDbType.Decimal, 9).Value = aoDRV("UPGD_Price")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGD_UOMCode")
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("UPGD_WHLocation")
                .Add("@InventoryTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGD_InventoryTypeCode")
                .Add("@VendorItemNum", SqlDbType.VarChar, 30).Value = aoDRV("UPGD_VendorItemNum")
                .Add("@PurchaseDate", SqlDbType.DateTime).Value = aoDRV("UPGD_PurchaseDate")
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGD_PurchaseTypeCode")
                .Add("@OldOrderNum", SqlDbType.NVarChar, 15).Value = aoDRV("UPGD_OldOrderNum")
                .Add("@ExpiryDate", SqlDbType.DateTime).Value = aoDRV("UPGD_ExpiryDate")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("UPGD_Remark")
                ' The row's timestamp is sent back exactly as it was read, so the procedure
                ' receives the version the row had when it was loaded.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("UPGD_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' asSaveMode is passed through unchecked, so the caller and the procedure must
                ' agree on its spelling.
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one issue header by number. No user or language parameter is sent.
    ''' </summary>
    Function UnplanIssueMasterGetOne(ByVal asUPINum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueMasterGetOne"

            With .Parameters
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = asUPINum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Maps an issue header row to its save procedure. The header's prefixed columns feed every
    ''' parameter except company and user, which come from Login.
    ''' </summary>
    Public Function UnplanIssueMasterSave(ByVal aoDRV As DataRowView, _
                                           ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueMasterSave"

            With .Parameters
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = aoDRV("UPIM_UPINum")
                ' The company comes from the session rather than from the row, so a header is
                ' saved under the logged-in company whatever the row holds.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("UPIM_MatTypeCode")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("UPIM_OrderDate")
                .Add("@ReasonCode", SqlDbType.VarChar, 10).Value = aoDRV("UPIM_ReasonCode")
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("UPIM_WarehouseCode")
                .Add("@WarehousemanCode", SqlDbType.VarChar, 10).Value = aoDRV("UPIM_WarehousemanCode")
                ' IIf evaluates both branches, then picks one. DBNull.ToString is "", so a null or
                ' blank cell sends NULL. For example, "  " trims to "" and becomes DBNull.Value,
                ' while " D01 " is not blank and is sent untrimmed as " D01 ".
                .Add("@IssueToDept", SqlDbType.VarChar, 10).Value = _
                    IIf(Trim(aoDRV("UPIM_IssueToDept").ToString) = "", DBNull.Value, aoDRV("UPIM_IssueToDept"))
                ' Uses the same blank-to-NULL rule as the department above, so a whitespace-only
                ' print number is sent as NULL.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = _
                    IIf(Trim(aoDRV("UPIM_PrintNum").ToString) = "", DBNull.Value, aoDRV("UPIM_PrintNum"))
                ' The header remark is NVarChar(100), one tenth of the 1000 declared for detail
                ' remarks.
                .Add("@Remark", SqlDbType.NVarChar, 100).Value = aoDRV("UPIM_Remark")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the lines of one issue. Login.LangSeqNum is sent as TinyInt, so it must fit 0..255
    ''' when the command runs.
    ''' </summary>
    Function UnplanIssueDetGetAll(ByVal asUPINum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueDetGetAll"

            With .Parameters
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = asUPINum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Approval sends only the issue number and the user. No row version is included, so nothing in
    ''' this command ties the approval to a particular state of the header.
    ''' </summary>
    Function UnplanIssueApprove(ByVal asUPINum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueApprove"

            With .Parameters
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = asUPINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    Function UnplanIssueMasterVoid4Rollback(ByVal asUPINum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueMasterVoid4Rollback"

            With .Parameters
                ' The parameter is named @OrderNum although the issue number is what is passed.
                ' The name must match the procedure's own parameter, so it cannot simply be
                ' changed to @UPINum here.
                .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asUPINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    Function UnplanIssueDel(ByVal asUPINum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueDel"

            With .Parameters
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = asUPINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one issue line by number and line. aiLineNum has the same SmallInt range limit as in
    ''' the receipt line delete.
    ''' </summary>
    Function UnplanIssueDetGetOne(ByVal asUPINum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueDetGetOne"

            With .Parameters
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = asUPINum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The issue-line counterpart of UnplanGRNDetDel, with the same three parameters keyed by the
    ''' issue number.
    ''' </summary>
    Function UnplanIssueDetDel(ByVal asUPINum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueDetDel"

            With .Parameters
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = asUPINum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Issue-line save. As in the receipt line save, every value is taken raw from the row, DBNull
    ''' included, and the row must contain every UPID_ column read below.
    ''' </summary>
    Public Function UnplanIssueDetSave(ByVal aoDRV As DataRowView, _
                                       ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanIssueDetSave"

            With .Parameters
                .Add("@UPINum", SqlDbType.VarChar, 15).Value = aoDRV("UPID_UPINum")
                .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("UPID_LineNum")
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("UPID_MatTypeCode")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("UPID_ItemNum")
                ' A lot number appears only on issue lines. Receipt lines carry purchase and
                ' expiry dates instead.
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("UPID_LotNum")
                .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("UPID_Qty")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("UPID_UOMCode")
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("UPID_WarehouseCode")
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("UPID_WHLocation")
                .Add("@InventoryTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("UPID_InventoryTypeCode")
                ' AdjUnitPrice uses the same Size-only Decimal declaration as Qty, so its
                ' precision is not fixed here.
                .Add("@AdjUnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("UPID_AdjUnitPrice")
                .Add("@IssueUnitCode", SqlDbType.VarChar, 10).Value = aoDRV("UPID_IssueUnitCode")
                .Add("@OldOrderNum", SqlDbType.NVarChar, 15).Value = aoDRV("UPID_OldOrderNum")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("UPID_Remark")
                ' Passes the rowversion through unchanged, in the same way as the receipt line
                ' save.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("UPID_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Despite the "as" prefix, the two date arguments are DateTime values. The filter also takes
    ''' an item number range, a warehouse and an item type, and the company comes from Login.
    ''' </summary>
    Function Rpt_TransactionLog(ByVal asTranStartDate As DateTime, ByVal asTranEndDate As DateTime, _
                             ByVal asItemNumFrom As String, ByVal asItemNumTo As String, _
                             ByVal asWarehouse As String, ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpt_TransactionLog"

            With .Parameters
                ' The 4 given to a DateTime parameter is its Size and has no bearing on the date
                ' value sent.
                .Add("@TransStartDate", SqlDbType.DateTime, 4).Value = asTranStartDate
                .Add("@TransEndDate", SqlDbType.DateTime, 4).Value = asTranEndDate
                ' Item numbers in this range are sent as VarChar(20), the same size detail saves
                ' allow.
                .Add("@ItemNumFrom", SqlDbType.VarChar, 20).Value = asItemNumFrom
                .Add("@ItemNumTo", SqlDbType.VarChar, 20).Value = asItemNumTo
                .Add("@Warehouse", SqlDbType.VarChar, 10).Value = asWarehouse
                .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Has the same shape as Rpt_TransactionLog without the warehouse filter. The argument order
    ''' differs, though: item type comes before the item number range, so a call written for one
    ''' report cannot be reused for the other.
    ''' </summary>
    Function Rpt_InOutByMonth(ByVal asTranStartDate As DateTime, ByVal asTranEndDate As DateTime, _
                           ByVal asItemType As String, ByVal asItemNumFrom As String, _
                           ByVal asItemNumTo As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpt_InOutByMonth"

            With .Parameters
                .Add("@TransStartDate", SqlDbType.DateTime, 4).Value = asTranStartDate
                .Add("@TransEndDate", SqlDbType.DateTime, 4).Value = asTranEndDate
                .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
                .Add("@ItemNumFrom", SqlDbType.VarChar, 20).Value = asItemNumFrom
                .Add("@ItemNumTo", SqlDbType.VarChar, 20).Value = asItemNumTo
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Inventory Summary"

    ''' <summary>
    ''' Looks up one summary by item and material type, adding the session's language number.
    ''' </summary>
    Function InventSummGetOne(ByVal asItemNum As String, ByVal asMatTypeCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventSummGetOne"

            With .Parameters
                ' Sized 20 here, the same as on the detail saves.
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Unlike the report commands, the company code here is an argument rather than
    ''' Login.CompanyCode, so the caller chooses which company to list.
    ''' </summary>
    Function InventSummGetAll(ByVal asMatTypeCode As String, ByVal asCompanyCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventSummGetAll"

            With .Parameters
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists summaries for a given company together with the session language number. It has no
    ''' material type filter.
    ''' </summary>
    Function InventSummGetAll4Pap(ByVal asCompanyCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventSummGetAll4Pap"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends only the language number, so this command applies no company or item filter.
    ''' </summary>
    Function InventSummGetAll4Item() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventSummGetAll4Item"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Builds a wide search. Each range pair (height, width, weight, thickness) is sent as From and
    ''' To decimals exactly as given, with no swapping and no check that From does not exceed To.
    ''' </summary>
    Public Function InventSummGetAll4CItem(ByVal asCompanyCode As String, ByVal asItemNum As String, ByVal asItemName As String, _
                                           ByVal asCustName As String, _
                                           ByVal abIsPaper As Boolean, _
                                           ByVal asItemTypeCode As String, ByVal asFormat As String, ByVal asPapTypeCode As String, _
                                           ByVal adPapDimHeightFrom As Decimal, ByVal adPapDimHeightTo As Decimal, _
                                           ByVal adPapDimWidthFrom As Decimal, ByVal adPapDimWidthTo As Decimal, _
                                           ByVal adPapWeightFrom As Decimal, ByVal adPapWeightTo As Decimal, _
                                           ByVal adPapThicknessFrom As Decimal, ByVal adPapThicknessTo As Decimal, _
                                           ByVal asPapBrand As String, ByVal asPapOriginCode As String, _
                                           ByVal asPapGrainCode As String, ByVal asPapFormCode As String, _
                                           ByVal asPapAC1Code As String, ByVal asPapAC2Code As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventSummGetAll4CItem"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@ItemName", SqlDbType.NVarChar, 50).Value = asItemName
                .Add("@CustName", SqlDbType.NVarChar, 60).Value = asCustName
                ' abIsPaper is sent as a Bit, and the paper filters below are sent whatever its
                ' value.
                .Add("@IsPaper", SqlDbType.Bit).Value = abIsPaper
                ' A Nothing code becomes an empty string because ADO.NET does not send a parameter
                ' whose Value is Nothing, which the procedure would then report as not supplied.
                ' Only the seven code arguments get this guard.
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = _
                    IIf(IsNothing(asItemTypeCode), "", asItemTypeCode)
                ' asFormat is sent as given without the Nothing guard, like the item number, item
                ' name, customer name and brand.
                .Add("@Format", SqlDbType.NVarChar, 100).Value = asFormat
                .Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = _
                    IIf(IsNothing(asPapTypeCode), "", asPapTypeCode)
                .Add("@PapDimHeightFrom", SqlDbType.Decimal, 9).Value = adPapDimHeightFrom
                .Add("@PapDimHeightTo", SqlDbType.Decimal, 9).Value = adPapDimHeightTo
                .Add("@PapDimWidthFrom", SqlDbType.Decimal, 9).Value = adPapDimWidthFrom
                .Add("@PapDimWidthTo", SqlDbType.Decimal, 9).Value = adPapDimWidthTo
                .Add("@PapWeightFrom", SqlDbType.Decimal, 9).Value = adPapWeightFrom
                .Add("@PapWeightTo", SqlDbType.Decimal, 9).Value = adPapWeightTo
                .Add("@PapThicknessFrom", SqlDbType.Decimal, 9).Value = adPapThicknessFrom
                .Add("@PapThicknessTo", SqlDbType.Decimal, 9).Value = adPapThicknessTo
                .Add("@PapBrand", SqlDbType.NVarChar, 50).Value = asPapBrand
                .Add("@PapOriginCode", SqlDbType.VarChar, 10).Value = _
                    IIf(IsNothing(asPapOriginCode), "", asPapOriginCode)
                .Add("@PapGrainCode", SqlDbType.VarChar, 10).Value = _
                    IIf(IsNothing(asPapGrainCode), "", asPapGrainCode)
                .Add("@PapFormCode", SqlDbType.VarChar, 10).Value = _
                    IIf(IsNothing(asPapFormCode), "", asPapFormCode)
                .Add("@PapAC1Code", SqlDbType.VarChar, 10).Value = _
                    IIf(IsNothing(asPapAC1Code), "", asPapAC1Code)
                .Add("@PapAC2Code", SqlDbType.VarChar, 10).Value = _
                    IIf(IsNothing(asPapAC2Code), "", asPapAC2Code)
                ' LangSeqNum goes last. As everywhere in this module, it is read from Login when
                ' the command is built.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Common"

    ''' <summary>
    ''' A parameterless list command. The returned Parameters collection is empty, so the caller has
    ''' nothing to fill in.
    ''' </summary>
    Function SalesmanListCombo() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesmanListCombo"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same parameterless form as SalesmanListCombo.
    ''' </summary>
    Function LanguageListCombo() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LanguageListCombo"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Also parameterless; only the procedure name is set.
    ''' </summary>
    Function CtrlGridLblSeq() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CtrlGridLblSeq"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one item movement by its number plus the session language number. The movement
    ''' number uses the same VarChar(15) width as the receipt and issue numbers.
    ''' </summary>
    Function ItemMovementGetOne(ByVal asITMONum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemMovementGetOne"

            With .Parameters
                .Add("@ITMONum", SqlDbType.VarChar, 15).Value = asITMONum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

#End Region

End Module
End Namespace
