Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Builds the save command for one customer row. Every CUST_ column read below must exist in
    ''' the row's table, or Item throws. The command is returned typed as Object, so callers cast it
    ''' to SqlCommand. It has no connection, so the caller assigns one before executing.
    ''' </summary>
    Public Function CustProfileSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As Object
        ' Each call builds a new command with its own parameter collection, so nothing carries
        ' over between saves. The returned command belongs to the caller, who must dispose of it.
        Dim loCmd As New SqlCommand()

        With loCmd
            ' With CommandType.StoredProcedure, CommandText is only the procedure name and the
            ' parameters are matched to the procedure by name. The order of the Add calls below
            ' therefore does not decide which argument a value fills.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileSave"

            With .Parameters
                ' Variable-length parameters send at most their declared Size, so longer values
                ' are cut. For example, a 12-character code reaches the procedure as its first 10
                ' characters. DBNull values in the row go through as SQL NULL.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_Code")
                ' The company code gets the same 10-character VarChar treatment as the customer
                ' code. A value longer than 10 characters reaches the procedure cut to its first
                ' 10.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_CompanyCode")
                ' The three name fields use NVarChar, so they carry Unicode text. The code fields
                ' around them use VarChar and are sent as non-Unicode strings.
                .Add("@Name1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("CUST_Name_1")
                .Add("@Name2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("CUST_Name_2")
                .Add("@Name3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("CUST_Name_3")
                .Add("@GrpCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_GrpCode")
                .Add("@CurrCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_CurrCode")
                .Add("@PayTermCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_PayTermCode")
                .Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_PriceTermCode")
                .Add("@OutputLangCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_OutputLangCode")
                ' Phone, fax and company email are free text capped at 50 characters. Nothing here
                ' checks their format before they are sent.
                .Add("@PhoneNum", SqlDbType.VarChar, 50).Value = aoDRV.Item("CUST_PhoneNum")
                .Add("@FaxNum", SqlDbType.VarChar, 50).Value = aoDRV.Item("CUST_FaxNum")
                .Add("@CompanyEmail", SqlDbType.VarChar, 50).Value = aoDRV.Item("CUST_CompanyEmail")
                .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_SalesmanCode")
                ' Stored procedure parameters bind by name, so this name must match the
                ' procedure's declaration character for character. Changing the spelling here
                ' alone breaks the call.
                .Add("@CUST_PotnetialSalesGoupCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_PotnetialSalesGoupCode")
                ' The contact name allows 60 characters, ten more than the customer name fields. A
                ' 65-character name arrives as its first 60.
                .Add("@ConPersonName", SqlDbType.NVarChar, 60).Value = aoDRV.Item("CUST_ConPersonName")
                .Add("@ConPersonEmail", SqlDbType.VarChar, 50).Value = aoDRV.Item("CUST_ConPersonEmail")
                ' Size does not apply to Decimal parameters, and Precision and Scale are not set,
                ' so both are taken from each value.
                .Add("@CredLimECICBal", SqlDbType.Decimal, 9).Value = aoDRV.Item("CUST_CredLimECICBal")
                .Add("@CredLimOpACBal", SqlDbType.Decimal, 9).Value = aoDRV.Item("CUST_CredLimOpACBal")
                ' CreditStatus is sent as a single character. A row value such as "AB" reaches the
                ' procedure as "A".
                .Add("@CreditStatus", SqlDbType.VarChar, 1).Value = aoDRV.Item("CUST_CreditStatus")
                .Add("@OutstandBal", SqlDbType.Decimal, 9).Value = aoDRV.Item("CUST_OutstandBal")
                ' The ECIC prefix and suffix are capped at 3 and 6 characters. A 4-character
                ' prefix like "ABCD" arrives as "ABC".
                .Add("@ECICPrefix", SqlDbType.NVarChar, 3).Value = aoDRV.Item("CUST_ECICPrefix")
                .Add("@ECICSuffix", SqlDbType.NVarChar, 6).Value = aoDRV.Item("CUST_ECICSuffix")
                ' Bit parameters send True as 1 and False as 0. A DBNull in the row goes through
                ' as NULL, so the procedure must accept NULL there.
                .Add("@IsVAT", SqlDbType.Bit).Value = aoDRV.Item("CUST_IsVAT")
                .Add("@VATPercentCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_VATPercentCode")
                ' The default address ID is sent as text, not a number. It is cut to 10 characters
                ' like the other codes.
                .Add("@DefaultAddrID", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_DefaultAddrID")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("CUST_IsSuspend")
                ' The row's rowversion is sent back exactly as it was read into the row.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("CUST_RowVersion")
                ' @ActionBy takes the module-level UserID as it is when the command is built, not
                ' any value stored in the row.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' The save mode comes from the caller, not from the row, and is passed unchecked.
                ' The procedure alone decides what each mode value means.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                ' The group flag follows the same Bit rules as @IsVAT and @IsSuspend.
                .Add("@IsGroup", SqlDbType.Bit).Value = aoDRV.Item("CUST_IsGroup")
                .Add("@CUST_BusinessType", SqlDbType.NVarChar, 20).Value = aoDRV.Item("CUST_BusinessType")
                ' The potential customer code allows 100 Unicode characters, much wider than the
                ' 10-character customer code.
                .Add("@CUST_PotentialCustCode", SqlDbType.NVarChar, 100).Value = aoDRV.Item("CUST_PotentialCustCode")
                ' SmallInt holds -32768 to 32767. A larger value in the row fails when the command
                ' executes, and the Size of 2 has no effect.
                .Add("@CUST_MaxOverdue", SqlDbType.SmallInt, 2).Value = aoDRV.Item("CUST_MaxOverdue")
                ' The deposit percentage uses SmallInt, so the row holds a whole number. A row
                ' value of 15 arrives as 15, and any fraction stored in the column is not kept by
                ' this type.
                .Add("@CUST_DepositPercentage", SqlDbType.SmallInt, 2).Value = aoDRV.Item("CUST_DepositPercentage")
                ' Here the parameter name and the source column differ (@PerTermCode reads
                ' CUST_CCEPayTermCode), so rename both sides deliberately.
                .Add("@PerTermCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("CUST_CCEPayTermCode")
                .Add("@IsMonthyStatement", SqlDbType.Bit).Value = aoDRV.Item("CUST_IsMonthyStatement")
                .Add("@CUST_IsNationVIP", SqlDbType.Bit).Value = aoDRV.Item("CUST_IsNationVIP")
            End With
        End With
        ' The command leaves with no connection or transaction attached, so the caller sets both
        ' before executing.
        Return loCmd

    End Function

    Public Function CustProfileGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand()

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        ' The lookup command, like the save command, is returned without a connection.
        Return loCmd
    End Function

    ''' <summary>
    ''' The paper list has no filters of its own. Its only input is the module-level LangSeqNum,
    ''' read when the command is built.
    ''' </summary>
    Public Function PaperMasterList() As SqlCommand
        Dim loCmd As New SqlCommand()

        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' The list is driven only by the language value, so every call with the same
            ' LangSeqNum sends identical arguments.
            .CommandText = "PaperMasterList"

            With .Parameters
                ' TinyInt accepts only 0 to 255, so LangSeqNum must stay in that range.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the paper item delete, sending the item code together with the acting user taken from
    ''' UserID at build time.
    ''' </summary>
    Public Function PaperMasterDel _
                    (ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand()

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperMasterDel"

            With .Parameters
                ' Paper item codes are sent as up to 20 characters, double the 10 used for
                ' customer codes.
                .Add("@Code", SqlDbType.VarChar, 20).Value = asCode
                ' The user value is read when this function runs, so changing UserID later does
                ' not affect an already built command.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function PaperMasterSave(ByVal aoDRV As DataRowView, _
                                    ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand()

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperMasterSave"

            With .Parameters
                ' The item number is sent as @Code in 20-character form, matching PaperMasterDel
                ' and PaperMasterGetOne.
                .Add("@Code", SqlDbType.VarChar, 20).Value = aoDRV.Item("PAPM_ItemNum")
                .Add("@Name1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("PAPM_Name_1")
                .Add("@Name2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("PAPM_Name_2")
                .Add("@Name3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("PAPM_Name_3")
                .Add("@OtherName", SqlDbType.NVarChar, 50).Value = aoDRV.Item("PAPM_OtherName")
                ' The remark allows 500 Unicode characters, the widest text parameter in this
                ' save. A longer remark arrives as its first 500 characters.
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV.Item("PAPM_Remark")
                .Add("@Type", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapTypeCode")
                .Add("@SizeUOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_DimUOMCode")
                .Add("@WeightUOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_WeightUOMCode")
                .Add("@ThicknessUOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_ThicknessUOMCode")
                .Add("@StockUOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_StockUOMCode")
                .Add("@Brand", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapBrandCode")
                .Add("@Origin", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapOriginCode")
                .Add("@Grain", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapGrainCode")
                .Add("@Form", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapFormCode")
                ' The four dimensions, like the three quantities further down, are Decimal with
                ' precision and scale taken from each value. A height of 12.5 therefore goes
                ' through as 12.5.
                .Add("@Height", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_DimHeight")
                .Add("@Width", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_DimWidth")
                .Add("@Weight", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_Weight")
                .Add("@Thickness", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_Thickness")
                .Add("@PapAC1Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapAC1Code")
                .Add("@PapAC2Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapAC2Code")
                .Add("@PapAC3Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapAC3Code")
                .Add("@MinStockQTY", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_MinStockQty")
                .Add("@ReOrderQTY", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_ReorderQty")
                .Add("@MaxIssueQty", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_MaxIssueQty")
                ' The lead time is SmallInt with no Size given, so row values must stay within
                ' -32768 to 32767.
                .Add("@LeadTime", SqlDbType.SmallInt).Value = aoDRV.Item("PAPM_LeadTime")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("PAPM_IsSuspend")
                ' The paper row version, like the customer one, is returned exactly as it was read
                ' into the row.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("PAPM_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' The save mode is passed through unchanged for the procedure to interpret.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the single paper item lookup by item number.
    ''' </summary>
    Public Function PaperMasterGetOne(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand()

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperMasterGetOne"

            With .Parameters
                ' This procedure takes the item code as @ItemNum, while the save and delete
                ' procedures take it as @Code.
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            End With
        End With
        Return loCmd
    End Function

    Public Function PaperMasterCheckAttribute _
                (ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand()

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperMasterCheckAttribute"

            With .Parameters
                ' The row must provide every PAPM_ column read by PaperMasterSave, since Item
                ' throws on a missing column here as well.
                .Add("@Code", SqlDbType.VarChar, 20).Value = aoDRV.Item("PAPM_ItemNum")
                .Add("@Name1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("PAPM_Name_1")
                .Add("@Name2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("PAPM_Name_2")
                .Add("@Name3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("PAPM_Name_3")
                .Add("@OtherName", SqlDbType.NVarChar, 50).Value = aoDRV.Item("PAPM_OtherName")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV.Item("PAPM_Remark")
                .Add("@Type", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapTypeCode")
                .Add("@SizeUOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_DimUOMCode")
                .Add("@WeightUOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_WeightUOMCode")
                .Add("@ThicknessUOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_ThicknessUOMCode")
                .Add("@StockUOM", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_StockUOMCode")
                .Add("@Brand", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapBrandCode")
                .Add("@Origin", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapOriginCode")
                .Add("@Grain", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapGrainCode")
                .Add("@Form", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapFormCode")
                .Add("@Height", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_DimHeight")
                .Add("@Width", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_DimWidth")
                .Add("@Weight", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_Weight")
                .Add("@Thickness", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_Thickness")
                .Add("@PapAC1Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapAC1Code")
                .Add("@PapAC2Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapAC2Code")
                .Add("@PapAC3Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("PAPM_PapAC3Code")
                .Add("@MinStockQTY", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_MinStockQty")
                .Add("@ReOrderQTY", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_ReorderQty")
                .Add("@MaxIssueQty", SqlDbType.Decimal, 9).Value = aoDRV.Item("PAPM_MaxIssueQty")
                .Add("@LeadTime", SqlDbType.SmallInt).Value = aoDRV.Item("PAPM_LeadTime")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("PAPM_IsSuspend")
                ' The row version and acting user are sent here too, as in the save.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("PAPM_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID


            End With
        End With
        ' The caller executes this check command separately from the save. Nothing here ties the
        ' two calls together.
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the customer item search. Each From/To pair bounds one paper measure and is passed as
    ''' given; nothing here checks that From is below To or that either is non-zero.
    ''' </summary>
    Public Function CustItemMasterList _
               (ByVal asItemNum As String, ByVal asItemName As String, ByVal asCustName As String, _
                ByVal abIsPaper As Boolean, _
                ByVal asItemTypeCode As String, ByVal asFormat As String, ByVal asPapTypeCode As String, _
                ByVal adPapDimHeightFrom As Decimal, ByVal adPapDimHeightTo As Decimal, _
                ByVal adPapDimWidthFrom As Decimal, ByVal adPapDimWidthTo As Decimal, _
                ByVal adPapWeightFrom As Decimal, ByVal adPapWeightTo As Decimal, _
                ByVal adPapThicknessFrom As Decimal, ByVal adPapThicknessTo As Decimal, _
                ByVal asPapBrand As String, ByVal asPapOriginCode As String, _
                ByVal asPapGrainCode As String, ByVal asPapFormCode As String, _
                ByVal asPapAC1Code As String, ByVal asPapAC2Code As String) As SqlCommand
        ' The Decimal bounds cannot carry NULL, and passing Nothing for them gives 0. An unset
        ' range end therefore reaches the procedure as 0 rather than as a missing value.
        Dim loCmd As New SqlCommand()

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemMasterList"

            With .Parameters
                ' The item number filter is capped at 20 characters, matching the paper item code
                ' width used elsewhere.
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@ItemName", SqlDbType.NVarChar, 50).Value = asItemName
                ' The customer name filter allows 60 Unicode characters, wider than the 50 of the
                ' customer name fields.
                .Add("@CustName", SqlDbType.NVarChar, 60).Value = asCustName
                ' A Boolean argument is never Nothing, so @IsPaper is always sent, as 0 or 1.
                .Add("@IsPaper", SqlDbType.Bit).Value = abIsPaper
                ' Setting Value to Nothing would leave the parameter unsent, so each code filter
                ' sends an empty string instead. @ItemNum, @ItemName, @Format and @PapBrand have
                ' no such guard and are sent only when the caller passes a non-Nothing string.
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), "", asItemTypeCode)
                ' The format filter allows 100 Unicode characters and is passed as given.
                .Add("@Format", SqlDbType.NVarChar, 100).Value = asFormat
                .Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPapTypeCode), "", asPapTypeCode)
                ' Each From/To pair is sent in the order received. Swapped bounds such as From 20
                ' and To 10 reach the procedure unchanged.
                .Add("@PapDimHeightFrom", SqlDbType.Decimal, 9).Value = adPapDimHeightFrom
                .Add("@PapDimHeightTo", SqlDbType.Decimal, 9).Value = adPapDimHeightTo
                .Add("@PapDimWidthFrom", SqlDbType.Decimal, 9).Value = adPapDimWidthFrom
                .Add("@PapDimWidthTo", SqlDbType.Decimal, 9).Value = adPapDimWidthTo
                .Add("@PapWeightFrom", SqlDbType.Decimal, 9).Value = adPapWeightFrom
                .Add("@PapWeightTo", SqlDbType.Decimal, 9).Value = adPapWeightTo
                .Add("@PapThicknessFrom", SqlDbType.Decimal, 9).Value = adPapThicknessFrom
                .Add("@PapThicknessTo", SqlDbType.Decimal, 9).Value = adPapThicknessTo
                ' The brand filter is NVarChar 50, unlike the 10-character VarChar @Brand in the
                ' paper save.
                .Add("@PapBrand", SqlDbType.NVarChar, 50).Value = asPapBrand
                .Add("@PapOriginCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPapOriginCode), "", asPapOriginCode)
                .Add("@PapGrainCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPapGrainCode), "", asPapGrainCode)
                ' The grain, form and AC code filters each turn Nothing into "" before sending, in
                ' the same way as the type and origin codes.
                .Add("@PapFormCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPapFormCode), "", asPapFormCode)
                .Add("@PapAC1Code", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPapAC1Code), "", asPapAC1Code)
                .Add("@PapAC2Code", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPapAC2Code), "", asPapAC2Code)
                ' The language value is the same module-level LangSeqNum used by PaperMasterList,
                ' read when this command is built.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum

            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the customer item delete, keyed by a 20-character code with the acting user from
    ''' UserID.
    ''' </summary>
    Public Function CustItemMasterDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand()

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemMasterDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 20).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        ' As with the other builders, the caller supplies the connection and runs the command.
        Return loCmd
    End Function

End Module
End Namespace
