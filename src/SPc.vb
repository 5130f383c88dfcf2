' Builds SqlCommand objects for stored procedures covering CustItemMaster, PaperByVendor, PayTerm,
' Employee, Charge, ExchRate and UOMConv. Each function only creates a command, sets its procedure
' name and typed parameters, and returns it. Nothing here opens a connection, starts a transaction
' or executes anything, so the caller must attach a connection and run the command. The save
' builders copy cells from a DataRowView by fixed column names, then append audit values read from
' the shared Login state. That state must be filled before any save or delete builder is called.
' The ExchRate builders also take the base currency from Login rather than from their arguments.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>Save CustItemMaster</summary>
    Public Function CustItemMasterSave(ByVal aoDRV As DataRowView, _
        ByVal asSaveMode As String)

        ' Only CommandType, CommandText and the parameters are set, and Connection stays empty.
        ' The caller decides which connection and transaction the save runs under.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemMasterSave"
            With .Parameters
                ' Each value is read from aoDRV by column name, so a column missing from the view
                ' throws at this line, while a DBNull cell reaches the procedure as SQL NULL. With
                ' a Size given, SqlClient sends at most that many characters: a 25-character
                ' CITM_ItemNum would arrive as its first 20.
                .Add("@Code", SqlDbType.VarChar, 20).Value = aoDRV("CITM_ItemNum")
                .Add("@Name1", SqlDbType.NVarChar, 50).Value = aoDRV("CITM_Name_1")
                .Add("@Name2", SqlDbType.NVarChar, 50).Value = aoDRV("CITM_Name_2")
                .Add("@Name3", SqlDbType.NVarChar, 50).Value = aoDRV("CITM_Name_3")
                .Add("@OtherName", SqlDbType.NVarChar, 50).Value = aoDRV("CITM_OtherName")
                ' Lower-case .add and .value bind to the same members as .Add and .Value, because
                ' Visual Basic names are case-insensitive.
                .add("@CustItemTypeCode", SqlDbType.VarChar, 10).value = aoDRV("CITM_CustItemTypeCode")
                ' Bit parameters take the cell as it is. True and False are sent as 1 and 0, and
                ' DBNull is sent as NULL.
                .Add("@IsPaper", SqlDbType.Bit).Value = aoDRV("CITM_IsPaper")
                .Add("@StockUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_StockUOMCode")

                .Add("@Format", SqlDbType.NVarChar, 100).Value = aoDRV("CITM_Format")
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_ItemTypeCode")
                .Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapTypeCode")
                ' In this Add overload the third argument is Size, not Precision or Scale. Those
                ' two are left at their defaults here for every Decimal parameter in the file.
                .Add("@PapDimHeight", SqlDbType.Decimal, 9).Value = aoDRV("CITM_PapDimHeight")
                .Add("@PapDimWidth", SqlDbType.Decimal, 9).Value = aoDRV("CITM_PapDimWidth")
                .Add("@PapDimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapDimUOMCode")
                .Add("@PapWeight", SqlDbType.Decimal, 9).Value = aoDRV("CITM_PapWeight")
                .Add("@PapWeightUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapWeightUOMCode")
                .Add("@PapThickness", SqlDbType.Decimal, 9).Value = aoDRV("CITM_PapThickness")
                .Add("@PapThicknessUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapThicknessUOMCode")

                ' This is the only code column mapped to NULL when it is blank. An empty string
                ' and a DBNull cell (whose ToString is empty) both become DBNull, so the procedure
                ' never receives an empty brand code. IIf evaluates both branches, which is
                ' harmless here because each branch only reads the same cell. The other Pap code
                ' columns below pass empty strings through unchanged.
                .Add("@PapBrandCode", SqlDbType.VarChar, 10).Value = IIf(aoDRV("CITM_PapBrandCode").ToString = "", DBNull.Value, aoDRV("CITM_PapBrandCode"))
                .Add("@PapOriginCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapOriginCode")
                .Add("@PapGrainCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapGrainCode")
                .Add("@PapFormCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapFormCode")
                .Add("@PapAC1Code", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapAC1Code")
                .Add("@PapAC2Code", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapAC2Code")
                .Add("@PapAC3Code", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PapAC3Code")

                ' CITM_CustCode is capped at 10 characters, half the width of the item number sent
                ' in @Code.
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("CITM_CustCode")
                .Add("@PrintNum", SqlDbType.VarChar, 10).Value = aoDRV("CITM_PrintNum")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("CITM_Remark")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("CITM_IsSuspend")
                ' The RowVersion bytes loaded with the row are sent back unchanged beside the
                ' edited values.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CITM_RowVersion")

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last 2 records.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' asSaveMode is forwarded as given, with no check here. Which values are accepted
                ' is decided by the procedure.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve CustItemMaster information</summary>
    Public Function CustItemMasterGetOne(ByVal asItemNum As String) As SqlCommand
        ' Fetches one CustItemMaster row by item number, using the same VarChar 20 width as @Code
        ' in CustItemMasterSave.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemMasterGetOne"
            With .Parameters
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve PaperByVendor List</summary>
    Public Function PaperByVendorList(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperByVendorList"
            ' PaperByVendorList and PaperByVendorListCombo take the same single @Code and differ
            ' only in the procedure they name.
            .Parameters.Add("@Code", SqlDbType.VarChar, 20).Value = asCode
        End With
        Return loCmd
    End Function
    ''' <summary>Retrieve PaperByVendor List for combo</summary>
    Public Function PaperByVendorListCombo(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperByVendorListCombo"
            .Parameters.Add("@Code", SqlDbType.VarChar, 20).Value = asCode
        End With
        Return loCmd
    End Function

    ''' <summary>Delete PaperByVendor</summary>
    Public Function PaperByVendorDel(ByVal asCode As String, ByVal asLineNum As String) As SqlCommand
        ' Deletes a single PaperByVendor line, identified by the item code together with its line
        ' number.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperByVendorDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 20).Value = asCode
                ' asLineNum is a string placed in a SmallInt parameter, and it is converted only
                ' when the command runs. "3" becomes 3, while an empty or non-numeric string fails
                ' at execution rather than here. Unlike PaperByVendorGetOne, this builder does not
                ' map an empty string to NULL.
                .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last record.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>Save PaperByVendorSave</summary>
    Public Function PaperByVendorSave(ByVal aoDRV As DataRowView, _
        ByVal asSaveMode As String)

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperByVendorSave"
            With .Parameters
                ' The item code for a PaperByVendor line comes from PAPV_ItemNum and uses the same
                ' VarChar 20 width as CITM_ItemNum.
                .Add("@Code", SqlDbType.VarChar, 20).Value = aoDRV("PAPV_ItemNum")
                ' PAPV_LineNum_Ori and PAPV_LineNum are sent as two separate SmallInt values. The
                ' procedure therefore sees both, even when the row's line number was changed after
                ' loading.
                .Add("@LineNumOri", SqlDbType.SmallInt).Value = aoDRV("PAPV_LineNum_Ori")
                .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("PAPV_LineNum")
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV("PAPV_SuppCode")
                .Add("@VendItemNum", SqlDbType.NVarChar, 50).Value = aoDRV("PAPV_VendItemNum")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("PAPV_UOMCode")
                .Add("@CurrCode", SqlDbType.VarChar, 10).Value = aoDRV("PAPV_CurrCode")
                ' Unit price follows the same Decimal pattern as the paper dimensions, with only
                ' Size set.
                .Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("PAPV_UnitPrice")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("PAPV_Remark")
                ' As in the other savers, the loaded RowVersion travels with the row's new values.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PAPV_RowVersion")

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last 2 records.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve PaperByVendorGetOne information</summary>
    Public Function PaperByVendorGetOne(ByVal asCode As String, ByVal asLineNum As String) As SqlCommand
        ' Returns one PaperByVendor line, or, when no line number is given, a lookup with a NULL
        ' line number.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperByVendorGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 20).Value = asCode
                ' An empty asLineNum, or Nothing (which equals "" in Visual Basic string
                ' comparison), becomes DBNull, so the procedure gets a NULL line number. "4" is
                ' sent as text and converted to 4 when the command executes.
                .Add("@LineNum", SqlDbType.SmallInt).Value = IIf(asLineNum = "", DBNull.Value, asLineNum)
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve PayTerm List</summary>
    Public Function PayTermList() As SqlCommand
        ' Takes no parameters, so any filtering of the PayTerm list is left to the procedure.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PayTermList"
        End With
        Return loCmd
    End Function

    ''' <summary>Delete PayTerm</summary>
    Public Function PayTermDel(ByVal asPTCode As String) As SqlCommand
        ' Deletes a PayTerm by code. The acting user is appended from Login.UserID, the same as in
        ' every other delete builder here.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PayTermDel"
            With .Parameters
                .Add("@PTCode", SqlDbType.VarChar, 10).Value = asPTCode

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last record.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Save PayTerm</summary>
    Public Function PayTermSave(ByVal aoDRV As DataRowView, _
        ByVal asSaveMode As String)

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PayTermSave"
            With .Parameters
                ' PayTerm parameter names carry a PT prefix, unlike the Code, Name and RowVersion
                ' names of the other savers. They must match the names PayTermSave declares,
                ' because SQL Server rejects a parameter the procedure does not define.
                .Add("@PTCode", SqlDbType.VarChar, 10).Value = aoDRV("PT_Code")
                .Add("@PTDesc1", SqlDbType.NVarChar, 50).Value = aoDRV("PT_Desc_1")
                .Add("@PTDesc2", SqlDbType.NVarChar, 50).Value = aoDRV("PT_Desc_2")
                .Add("@PTDesc3", SqlDbType.NVarChar, 50).Value = aoDRV("PT_Desc_3")
                .Add("@PTDueCalMethodCode", SqlDbType.VarChar, 10).Value = aoDRV("PT_DueCalMethodCode")
                ' Day counts travel as SmallInt, so a value outside -32768 to 32767, or text that
                ' is not numeric, fails when the command executes.
                .Add("@PTDueDay", SqlDbType.SmallInt).Value = aoDRV("PT_DueDay")
                .Add("@PTDisDay", SqlDbType.SmallInt).Value = aoDRV("PT_DisDay")
                ' The discount percent is passed as the row holds it. No scaling to or from a
                ' fraction happens here.
                .Add("@PTDisPercent", SqlDbType.Decimal, 9).Value = aoDRV("PT_DisPercent")
                .Add("@PTGracePeriod", SqlDbType.SmallInt).Value = aoDRV("PT_GracePeriod")
                .Add("@PTIsChkCreditLimit", SqlDbType.Bit).Value = aoDRV("PT_IsChkCreditLimit")
                .Add("@PTIsSuspend", SqlDbType.Bit).Value = aoDRV("PT_IsSuspend")
                ' Even the version parameter keeps the PT prefix (@PTRowVersion), so it cannot be
                ' renamed to match the other savers without changing the procedure.
                .Add("@PTRowVersion", SqlDbType.Timestamp).Value = aoDRV("PT_RowVersion")

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last 2 records.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve PayTerm information</summary>
    Public Function PayTermGetOne(ByVal asPTCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PayTermGetOne"
            With .Parameters
                .Add("@PTCode", SqlDbType.VarChar, 10).Value = asPTCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve Employee List</summary>
    Public Function EmployeeList() As SqlCommand
        ' Like PayTermList, this takes no parameters and builds the full EmployeeList call.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmployeeList"
        End With
        Return loCmd
    End Function

    ''' <summary>Delete Employee</summary>
    Public Function EmployeeDel(ByVal asCode As String) As SqlCommand
        ' Deletes one Employee by its 10-character code and records the acting user from Login.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmployeeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last record.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Save Employee</summary>
    Public Function EmployeeSave(ByVal aoDRV As DataRowView, _
        ByVal asSaveMode As String)

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmployeeSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("EMPL_Code")
                ' EMPL_CompanyCode is sent on each save, so the procedure receives the company the
                ' employee row currently holds.
                .add("@CompanyCode", SqlDbType.VarChar, 10).Value = aoDRV("EMPL_CompanyCode")
                .Add("@Name1", SqlDbType.NVarChar, 50).Value = aoDRV("EMPL_Name_1")
                .Add("@Name2", SqlDbType.NVarChar, 50).Value = aoDRV("EMPL_Name_2")
                .Add("@Name3", SqlDbType.NVarChar, 50).Value = aoDRV("EMPL_Name_3")
                ' EMPL_Mail is capped at 50 characters on the parameter, so a longer address is
                ' cut to 50 before it reaches the procedure.
                .Add("@Mail", SqlDbType.NVarChar, 50).Value = aoDRV("EMPL_Mail")
                .Add("@Type", SqlDbType.VarChar, 10).Value = aoDRV("EMPL_Type")
                .add("@DeptCode", SqlDbType.VarChar, 10).value = aoDRV("EMPL_DeptCode")
                .add("@UnitCode", SqlDbType.VarChar, 10).value = aoDRV("EMPL_UnitCode")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("EMPL_IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("EMPL_RowVersion")

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last 2 records.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve Employee information</summary>
    Public Function EmployeeGetOne(ByVal asCode As String) As SqlCommand
        ' Fetches one Employee by code, with the same VarChar 10 width as in EmployeeSave and
        ' EmployeeDel.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmployeeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve Charge List</summary>
    Public Function ChargeList() As SqlCommand
        ' Builds the ChargeList call with no parameters.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ChargeList"
        End With
        Return loCmd
    End Function

    ''' <summary>Delete Charge</summary>
    Public Function ChargeDel(ByVal asCode As String) As SqlCommand
        ' Deletes one Charge by code, with the audit user appended last.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ChargeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last record.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Save Charge</summary>
    Public Function ChargeSave(ByVal aoDRV As DataRowView, _
        ByVal asSaveMode As String)

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ChargeSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("CHG_Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("CHG_Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("CHG_Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("CHG_Desc_3")

                ' CHG_ChargeTypeCode and CHG_AccCode are plain pass-through codes. Unlike the
                ' brand code in CustItemMasterSave, an empty string here is sent as an empty
                ' string, not NULL.
                .Add("@ChargeTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("CHG_ChargeTypeCode")
                .Add("@AccCode", SqlDbType.VarChar, 10).Value = aoDRV("CHG_AccCode")

                ' Three Bit flags follow. Each is forwarded directly from the row, so a DBNull
                ' flag arrives as NULL rather than as 0.
                .Add("@IsByQTY", SqlDbType.Bit).Value = aoDRV("CHG_IsByQTY")
                .Add("@IsDeduction", SqlDbType.Bit).Value = aoDRV("CHG_IsDeduction")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("CHG_IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CHG_RowVersion")

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last 2 records.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve Charge information</summary>
    Public Function ChargeGetOne(ByVal asCode As String) As SqlCommand
        ' Fetches one Charge by code, using the same VarChar 10 width as its save and delete
        ' builders.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ChargeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve ChargeDesc information</summary>
    Public Function ChargeTypeDescGetOne(ByVal asCHGTDCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ChargeTypeDescGetOne"
            With .Parameters
                ' The parameter is named @CHGTCode while the argument is asCHGTDCode. It is also
                ' NVarChar 20, wider than and Unicode unlike the VarChar 10 codes used elsewhere
                ' in this file.
                .Add("@CHGTCode", SqlDbType.NVarChar, 20).Value = asCHGTDCode
            End With
        End With
        Return loCmd
    End Function


    ''' <summary>Retrieve Exchange Rate List</summary>
    Public Function ExchRateList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExchRateList"
            With .Parameters
                ' The list is filtered by Login.BaseCurrency, so it shows only rates against the
                ' logged-in base currency. Changing the base currency in Login changes what this
                ' same call returns.
                .Add("@EXCHBaseCurrCode", SqlDbType.VarChar, 10).Value = Login.BaseCurrency
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Delete Exchange Rate</summary>
    Public Function ExchRateDel(ByVal asCurrCode As String, ByVal asEffectDate As String) As SqlCommand
        ' A rate is identified by currency, base currency and effect date, and the base currency
        ' again comes from Login rather than from an argument.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExchRateDel"
            With .Parameters
                .Add("@EXCHCurrCode", SqlDbType.VarChar, 10).Value = asCurrCode
                .Add("@EXCHBaseCurrCode", SqlDbType.VarChar, 10).Value = Login.BaseCurrency
                ' CDate parses asEffectDate using the current culture's date rules. Text that does
                ' not parse throws InvalidCastException here, while the command is being built,
                ' before anything is sent.
                .Add("@EXCHEffectDate", SqlDbType.DateTime).Value = CDate(asEffectDate)

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last record.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Save Exchange Rate</summary>
    Public Function ExchRateSave(ByVal aoDRV As DataRowView, _
        ByVal asSaveMode As String)

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExchRateSave"
            With .Parameters
                .Add("@EXCHCurrCode", SqlDbType.VarChar, 10).Value = aoDRV("EXCH_CurrCode")
                ' The base currency is taken from Login, not from the row, so saving the same row
                ' under a different login base currency writes against that other base currency.
                .Add("@EXCHBaseCurrCode", SqlDbType.VarChar, 10).Value = Login.BaseCurrency
                ' When the EXCH_EffectDate cell already holds a DateTime, it passes through CDate
                ' unchanged. A string cell is parsed with the current culture, and a DBNull cell
                ' throws InvalidCastException before the command is returned.
                .Add("@EXCHEffectDate", SqlDbType.DateTime).Value = CDate(aoDRV("EXCH_EffectDate"))
                ' The rate uses Size 9 only, so no precision or scale is fixed on the parameter.
                .Add("@EXCHRate", SqlDbType.Decimal, 9).Value = aoDRV("EXCH_Rate")
                .Add("@EXCHIsSuspend", SqlDbType.Bit).Value = aoDRV("EXCH_IsSuspend")
                .Add("@EXCHRowVersion", SqlDbType.Timestamp).Value = aoDRV("EXCH_RowVersion")

                '-------------------------------------------------------------
                ' Audit fields. This must be at the last 2 records.
                '-------------------------------------------------------------
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve ExchRate information</summary>
    Public Function ExchRateGetOne(ByVal asCurrCode As String, ByVal asEffectDate As String) As SqlCommand
        ' An empty or Nothing asEffectDate defaults to today. Today.ToLongDateString produces
        ' culture-formatted text, which CDate below parses back to today's date at midnight. The
        ' round trip works because formatting and parsing both use the same current culture within
        ' this call.
        If asEffectDate = "" Then asEffectDate = Today.ToLongDateString
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExchRateGetOne"
            With .Parameters
                .Add("@EXCHCurrCode", SqlDbType.VarChar, 10).Value = asCurrCode
                ' Every ExchRate lookup is scoped to Login.BaseCurrency, the same way as
                ' ExchRateList, ExchRateDel and ExchRateSave.
                .Add("@EXCHBaseCurrCode", SqlDbType.VarChar, 10).Value = Login.BaseCurrency
                .Add("@EXCHEffectDate", SqlDbType.DateTime).Value = CDate(asEffectDate)
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>Retrieve List</summary>
    Public Function UOMConvList() As SqlCommand
        ' Builds the UOMConvList call with no parameters, following the same pattern as the other
        ' list builders.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UOMConvList"
        End With
        Return loCmd
    End Function

End Module
End Namespace
