' Builds SqlCommand objects for the stored procedures behind the PM detail and purchase order
' screens; no function here runs anything. Each function creates a new command with no connection,
' marks it as a stored procedure, fills typed parameters from its arguments, from a DataRowView,
' or from the shared Login values (UserID, CompanyCode, LangSeqNum), and returns it. The caller
' must attach a connection or transaction, execute the command, and read any InputOutput parameter
' back from the command afterwards. Option Strict Off is what allows the late-bound row values and
' the Object results of IIf to be assigned to parameter values.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region " PM1M11 "
    ''' <summary>
    ''' Copies every PMD_ column of one detail row into a same-named parameter. Each value is
    ''' assigned as an Object, so a DBNull in the row goes to the procedure as SQL NULL. A column
    ''' name missing from the row's view makes the DataRowView indexer throw while the command is
    ''' still being built. The caller chooses the save mode, which is passed through unchanged.
    ''' </summary>
    Public Function PMDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMDetSave"
        With loCmd.Parameters
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = aoDRV("PMD_PMNum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PMD_LineNum")
            ' The direction has to be set after Add because Add creates the parameter as Input.
            ' The procedure's value for @LineNum can then be read from
            ' loCmd.Parameters("@LineNum").Value after execution and copied back into the row.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_RoutingTypeCode")
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_MatTypeCode")
            .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_BookPartCode")
            .Add("@IsFixItem", SqlDbType.Bit).Value = aoDRV("PMD_IsFixItem")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("PMD_ItemNum")
            ' In this overload, the third argument of Add sets the parameter's Size; it does not
            ' set its precision or scale. The same holds for every Decimal parameter in this
            ' module.
            .Add("@ItemQty", SqlDbType.Decimal, 9).Value = aoDRV("PMD_ItemQty")
            .Add("@ItemUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_ItemUOMCode")
            .Add("@ItemNumActual", SqlDbType.VarChar, 20).Value = aoDRV("PMD_ItemNumActual")
            .Add("@ItemQtyActual", SqlDbType.Decimal, 9).Value = aoDRV("PMD_ItemQtyActual")
            .Add("@ItemUOMCodeActual", SqlDbType.VarChar, 10).Value = aoDRV("PMD_ItemUOMCodeActual")
            .Add("@ItemSpec", SqlDbType.NVarChar, 100).Value = aoDRV("PMD_ItemSpec")
            .Add("@RefType", SqlDbType.TinyInt).Value = aoDRV("PMD_RefType")
            .Add("@RefPMNum", SqlDbType.VarChar, 15).Value = aoDRV("PMD_RefPMNum")
            .Add("@RefPMDLineNum", SqlDbType.Int).Value = aoDRV("PMD_RefPMDLineNum")
            .Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_PapTypeCode")
            .Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("PMD_DimHeight")
            .Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("PMD_DimWidth")
            .Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_DimUOMCode")
            .Add("@Weight", SqlDbType.Decimal, 9).Value = aoDRV("PMD_Weight")
            .Add("@WeightUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_WeightUOMCode")
            .Add("@Thickness", SqlDbType.Decimal, 9).Value = aoDRV("PMD_Thickness")
            .Add("@ThicknessUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_ThicknessUOMCode")
            .Add("@PapBrand", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_PapBrand")
            .Add("@PapOriginCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_PapOriginCode")
            .Add("@PapGrainCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_PapGrainCode")
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_ItemTypeCode")
            .Add("@ItemName", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_ItemName")
            .Add("@ModelNum", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_ModelNum")
            .Add("@ItemBrand", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_ItemBrand")
            .Add("@DateOfUsage", SqlDbType.DateTime).Value = aoDRV("PMD_DateOfUsage")
            .Add("@IsPrepared", SqlDbType.Bit).Value = aoDRV("PMD_IsPrepared")
            .Add("@CanIssue", SqlDbType.Bit).Value = aoDRV("PMD_CanIssue")
            .Add("@IsAdditional", SqlDbType.Bit).Value = aoDRV("PMD_IsAdditional")
            .Add("@IsIndent", SqlDbType.Bit).Value = aoDRV("PMD_IsIndent")
            .Add("@RefUnitPrice", SqlDbType.NVarChar, 50).Value = aoDRV("PMD_RefUnitPrice")
            .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("PMD_Remark")
            ' The row's timestamp is sent exactly as it was loaded, so the procedure receives the
            ' version the row had when it was read.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PMD_RowVersion")
            ' The acting user always comes from the login session, never from the row. Every save
            ' and delete command in this module does the same.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The Char(10) type makes the server pad a shorter mode with trailing spaces, for
            ' example "ADD" arrives as "ADD" plus seven spaces. POMasterSave and PODetSave send
            ' their mode as VarChar instead.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' These parameters come after SaveMode, but the order does not matter. For stored
            ' procedure commands, SqlClient binds parameters by name.
            .Add("@UseValidate", SqlDbType.DateTime).Value = aoDRV("PMD_UseValidate")
            .Add("@BookThk", SqlDbType.Decimal, 9).Value = aoDRV("PMD_BookThk")
            .Add("@BookThkUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PMD_BookThkUOMCode")
            .Add("@BindUpQty", SqlDbType.Decimal, 9).Value = aoDRV("PMD_BindUpQty")
            .Add("@SpareQty", SqlDbType.Decimal, 9).Value = aoDRV("PMD_SpareQty")
        End With
        Return loCmd
    End Function
    Public Function PMDetSave4RoutingType(ByVal asPMNum As String, ByVal aiLineNum As Integer, ByVal asRoutingType As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMDetSave4RoutingType"
        With loCmd.Parameters
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = asRoutingType
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function
#End Region

#Region " PO23 "
    ''' <summary>
    ''' Builds the search command for the purchase order list. The company code is always taken from
    ''' the login session, so a caller cannot search another company. The remaining filters are
    ''' passed as given, and the procedure decides how blank filters are treated.
    ''' </summary>
    Public Function POMasterList(
            ByVal asStatusCode As String,
            ByVal asMatTypeCode As String,
            ByVal asPONum As String,
            ByVal asOrderDateFrom As String,
            ByVal asOrderDateTo As String,
            ByVal asSuppName As String,
            ByVal asEmplName As String,
            ByVal asRemark As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "POMasterList"
        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            ' A size of 0 has no effect on a fixed-length TinyInt. The value is the session's
            ' language sequence number, as in the other list commands here.
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
            ' The order dates arrive as strings but are bound to DateTime parameters. SqlClient
            ' converts them when the command executes, using the current culture, so text that
            ' does not parse as a date fails at execution, not here.
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
            .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
            .Add("@EmplName", SqlDbType.NVarChar, 50).Value = asEmplName
            .Add("@Remark", SqlDbType.NVarChar, 500).Value = asRemark
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Takes no parameters, so the result depends only on the procedure. EmployeeListCombo and
    ''' PayTermListCombo below follow the same pattern.
    ''' </summary>
    Public Function PurchaseTypeListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PurchaseTypeListCombo"
        Return loCmd
    End Function
    ''' <summary>
    ''' Sends only the session language number, so the supplier combo list follows the logged-in
    ''' language.
    ''' </summary>
    Public Function SuppProfileListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SuppProfileListCombo"
        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
        End With
        Return loCmd
    End Function
    Public Function EmployeeListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "EmployeeListCombo"
        Return loCmd
    End Function
    Public Function PayTermListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PayTermListCombo"
        Return loCmd
    End Function
    ''' <summary>
    ''' Each Boolean flag becomes 1 or 0 through IIf. For example, MatTypeListCombo() sends 1,1,1,
    ''' while MatTypeListCombo(False, True, False) sends 0,1,0. Because every flag defaults to True,
    ''' omitting all three sends all three bits as set.
    ''' </summary>
    Public Function MatTypeListCombo(Optional ByVal abHasPaper As Boolean = True, Optional ByVal abHasMaterial As Boolean = True, Optional ByVal abHasCustItem As Boolean = True) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatTypeListCombo"
        With loCmd.Parameters
            .Add("@Paper", SqlDbType.Bit).Value = IIf(abHasPaper, 1, 0)
            .Add("@Material", SqlDbType.Bit).Value = IIf(abHasMaterial, 1, 0)
            .Add("@CustItem", SqlDbType.Bit).Value = IIf(abHasCustItem, 1, 0)
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Fetches one purchase order header by its number. The number is a VarChar(15), so longer text
    ''' is cut to that size when sent.
    ''' </summary>
    Public Function POMasterGetOne(ByVal asPONum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "POMasterGetOne"
        With loCmd.Parameters
            .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Copies one POM_ header row into the save procedure. The company code comes from Login, not
    ''' from the row, so a row loaded under another company is saved under the current one. The
    ''' caller supplies the save mode and executes the command.
    ''' </summary>
    Public Function POMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "POMasterSave"
        With loCmd.Parameters
            .Add("@PONum", SqlDbType.VarChar, 15).Value = aoDRV("POM_PONum")
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = aoDRV("POM_PurchaseOwnerCode")
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("POM_MatTypeCode")
            .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("POM_OrderDate")
            .Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV("POM_SuppCode")
            .Add("@ApprovedPerson", SqlDbType.VarChar, 10).Value = aoDRV("POM_ApprovedPerson")
            .Add("@ContactPerson", SqlDbType.NVarChar, 100).Value = aoDRV("POM_ContactPerson")
            .Add("@ReferedPerson", SqlDbType.VarChar, 10).Value = aoDRV("POM_ReferedPerson")
            ' A VAT code whose text is empty is sent as DBNull instead of as an empty string.
            ' DBNull.ToString() also yields an empty string, so a null column stays null. For
            ' example, "" becomes NULL, while a filled code is passed through as it is. IIf
            ' evaluates both branches, and both are harmless here. The pay term code on the next
            ' line follows the same rule.
            .Add("@VATPercentCode", SqlDbType.VarChar, 10).Value = IIf(aoDRV("POM_VATPercentCode").ToString() = "", System.DBNull.Value, aoDRV("POM_VATPercentCode"))
            .Add("@PayTermCode", SqlDbType.VarChar, 10).Value = IIf(aoDRV("POM_PayTermCode").ToString() = "", System.DBNull.Value, aoDRV("POM_PayTermCode"))
            .Add("@CurrCode", SqlDbType.VarChar, 10).Value = aoDRV("POM_CurrCode")
            .Add("@TelFax", SqlDbType.NVarChar, 100).Value = aoDRV("POM_TelFax")
            .Add("@TelFax_2", SqlDbType.NVarChar, 100).Value = aoDRV("POM_TelFax_2")
            .Add("@ContractNum", SqlDbType.NVarChar, 100).Value = aoDRV("POM_ContractNum")
            .Add("@AllowAdvDelivery", SqlDbType.Bit).Value = aoDRV("POM_AllowAdvDelivery")
            .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("POM_PurchaseTypeCode")
            .Add("@PackingInfo", SqlDbType.NVarChar, 500).Value = aoDRV("POM_PackingInfo")
            .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("POM_Remark")
            .Add("@InternalRemark", SqlDbType.NVarChar, 1000).Value = aoDRV("POM_InternalRemark")
            .Add("@AddrCode", SqlDbType.VarChar, 10).Value = aoDRV("POM_AddrCode")
            .Add("@VendorName", SqlDbType.NVarChar, 100).Value = aoDRV("POM_VendorName")
            .Add("@VendorAltName", SqlDbType.NVarChar, 100).Value = aoDRV("POM_VendorAltName")
            .Add("@VendorAddress", SqlDbType.NVarChar, 1000).Value = aoDRV("POM_VendorAddress")
            .Add("@DeliveryName", SqlDbType.NVarChar, 100).Value = aoDRV("POM_DeliveryName")
            .Add("@DeliveryAltName", SqlDbType.NVarChar, 100).Value = aoDRV("POM_DeliveryAltName")
            .Add("@DeliveryAddress", SqlDbType.NVarChar, 1000).Value = aoDRV("POM_DeliveryAddress")
            ' Size 1 has no effect on a Bit parameter. The row's Boolean or DBNull value is passed
            ' through as it is.
            .Add("@NeedTransit", SqlDbType.Bit, 1).Value = aoDRV("POM_NeedTransit")
            .Add("@FuturePurchase", SqlDbType.Bit, 1).Value = aoDRV("POM_FuturePurchase")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            ' The header's timestamp goes last but is bound by name like every other parameter. It
            ' carries the version the caller loaded.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("POM_RowVersion")
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Returns every detail line of one purchase order. The language number is sent with it, as in
    ''' the list commands.
    ''' </summary>
    Public Function PODetGetAll(ByVal asPONum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PODetGetAll"
        With loCmd.Parameters
            .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Looks up PM detail lines by print number. Unlike the other TinyInt language parameters, this
    ''' one is added without a size, which changes nothing for a fixed-length type.
    ''' </summary>
    Public Function SchPMDet4JO(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SchPMDet4JO"
        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Saves one purchase order line from POD_ columns. Quantity, unit price and unit of measure
    ''' are each sent in three parallel forms: the plain one, the 4Vendor one, and the 4GRN one. All
    ''' of them come from the row as they are, and nothing is recalculated here.
    ''' </summary>
    Public Function PODetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PODetSave"
        With loCmd.Parameters
            .Add("@PONum", SqlDbType.VarChar, 15).Value = aoDRV("POD_PONum")
            ' Here @LineNum is a SmallInt input only. A caller cannot read a line number back from
            ' this command as it can from PMDetSave, and a value outside -32768 to 32767 fails
            ' when executed.
            .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("POD_LineNum")
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("POD_MatTypeCode")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("POD_ItemNum")
            .Add("@Spec4Vendor", SqlDbType.NVarChar, 500).Value = aoDRV("POD_Spec4Vendor")
            .Add("@NeedIQC", SqlDbType.Bit).Value = aoDRV("POD_NeedIQC")
            .Add("@NeedLot", SqlDbType.Bit).Value = aoDRV("POD_NeedLot")
            .Add("@DeliDate", SqlDbType.DateTime).Value = aoDRV("POD_DeliDate")
            .Add("@ETADate", SqlDbType.DateTime).Value = aoDRV("POD_ETADate")
            .Add("@OrderQty4Vendor", SqlDbType.Decimal, 9).Value = aoDRV("POD_OrderQty4Vendor")
            .Add("@OrderQty4GRN", SqlDbType.Decimal, 9).Value = aoDRV("POD_OrderQty4GRN")
            .Add("@OrderQty", SqlDbType.Decimal, 9).Value = aoDRV("POD_OrderQty")
            .Add("@UnitPrice4Vendor", SqlDbType.Decimal, 9).Value = aoDRV("POD_UnitPrice4Vendor")
            .Add("@UnitPrice4GRN", SqlDbType.Decimal, 9).Value = aoDRV("POD_UnitPrice4GRN")
            .Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("POD_UnitPrice")
            .Add("@UOMCode4Vendor", SqlDbType.VarChar, 10).Value = aoDRV("POD_UOMCode4Vendor")
            .Add("@UOMCode4GRN", SqlDbType.VarChar, 10).Value = aoDRV("POD_UOMCode4GRN")
            .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("POD_UOMCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("POD_RowVersion")
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' The line number is accepted as an Integer but bound to SmallInt, so it must fit in the
    ''' SmallInt range when the command runs. The same applies to PODetDel.
    ''' </summary>
    Public Function PODetGetOne(ByVal asPONum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PODetGetOne"
        With loCmd.Parameters
            .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
        End With
        Return loCmd
    End Function
    Public Function PaperByVendorGetPrice(ByVal asPOD_Num As String, _
                                            ByVal aiPAVP_ItemNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PaperByVendorGetPrice"
        With loCmd.Parameters
            .Add("@POD_Num", SqlDbType.VarChar, 15).Value = asPOD_Num
            .Add("@PAVP_ItemNum", SqlDbType.VarChar, 15).Value = aiPAVP_ItemNum
            ' The parameter is seeded with 0 and set to InputOutput. After execution, the caller
            ' reads loCmd.Parameters("@ReturnValue").Value. If the procedure never assigns it, the
            ' value read back is the 0 sent in. Size 18 has no effect on a Float parameter.
            .Add("@ReturnValue", SqlDbType.Float, 18).Value = 0
            .Item("@ReturnValue").Direction = ParameterDirection.InputOutput
        End With
        Return loCmd
    End Function


    ''' <summary>
    ''' Deletes one purchase order line by order number and line number, recording the login user as
    ''' the actor. No row version is sent, so the delete cannot depend on the version the caller
    ''' loaded.
    ''' </summary>
    Public Function PODetDel(ByVal asPONum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PODetDel"
        With loCmd.Parameters
            .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function
#End Region

End Module
End Namespace
