' Builds ready-to-run SqlCommand objects for stored procedures that search inventory lots,
' maintain three paper code tables, read and save stock-take append rows, and list item ship-outs.
' Each function creates a new command, names a procedure that matches the function name, fills its
' parameters and returns it with no connection set. The caller owns the command: it must attach a
' connection (and any transaction), execute it and dispose it. The module-level LangSeqNum, UserID
' and CompanyCode values are read when a command is built and copied into its parameters, so they
' must already hold the right values at that point.
Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Search command for lot detail rows. Company code and language are always sent. Every other
    ''' filter becomes NULL when it is not given, so the procedure can treat it as "no filter".
    ''' </summary>
    Public Function InventLotDetGetAll(ByVal asCompanyCode As String, ByVal asMatTypeCode As String, ByVal asItemNum As String, ByVal asCustCode As String, ByVal asCustName As String, ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asWarehouseCode As String, ByVal asWHLocation As String, ByVal asBookPartType As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventLotDetGetAll"

            loPVCol = .Parameters

            ' The company code is passed through unchanged, so an empty string reaches the
            ' procedure as '' rather than NULL.
            loPVCol.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            loPVCol.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            ' Nothing or "" becomes DBNull. For example, asMatTypeCode = "" gives @MatTypeCode
            ' NULL, while "P01" is sent as 'P01'. IIf evaluates both branches and returns Object,
            ' which is harmless here because neither branch has side effects.
            loPVCol.Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asMatTypeCode) OrElse asMatTypeCode = "", DBNull.Value, asMatTypeCode)
            loPVCol.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum) OrElse asItemNum = "", DBNull.Value, asItemNum)
            loPVCol.Add("@CustCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asCustCode) OrElse asCustCode = "", DBNull.Value, asCustCode)
            loPVCol.Add("@CustName", SqlDbType.NVarChar, 60).Value = IIf(IsNothing(asCustName) OrElse asCustName = "", DBNull.Value, asCustName)
            loPVCol.Add("@PrintNum", SqlDbType.VarChar, 15).Value = IIf(IsNothing(asPrintNum) OrElse asPrintNum = "", DBNull.Value, asPrintNum)
            loPVCol.Add("@PrintName", SqlDbType.NVarChar, 100).Value = IIf(IsNothing(asPrintName) OrElse asPrintName = "", DBNull.Value, asPrintName)
            ' Only Nothing maps to NULL for the warehouse code. For example, asWarehouseCode =
            ' Nothing sends NULL, but "" is sent as an empty string, unlike the other optional
            ' filters.
            loPVCol.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            loPVCol.Add("@WHLocation", SqlDbType.VarChar, 15).Value = IIf(IsNothing(asWHLocation) OrElse asWHLocation = "", DBNull.Value, asWHLocation)
            loPVCol.Add("@BookPartType", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asBookPartType) OrElse asBookPartType = "", DBNull.Value, asBookPartType)
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Same filter scheme as InventLotDetGetAll, without the customer and book-part filters, and
    ''' calling a different procedure. The warehouse code again maps only Nothing to NULL.
    ''' </summary>
    Public Function InventLotMasterGetAll4JO(ByVal asCompanyCode As String, ByVal asMatTypeCode As String, ByVal asItemNum As String, ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asWarehouseCode As String, ByVal asWHLocation As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventLotMasterGetAll4JO"

            loPVCol = .Parameters

            loPVCol.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            loPVCol.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPVCol.Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asMatTypeCode) OrElse asMatTypeCode = "", DBNull.Value, asMatTypeCode)
            loPVCol.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum) OrElse asItemNum = "", DBNull.Value, asItemNum)
            loPVCol.Add("@PrintNum", SqlDbType.VarChar, 15).Value = IIf(IsNothing(asPrintNum) OrElse asPrintNum = "", DBNull.Value, asPrintNum)
            loPVCol.Add("@PrintName", SqlDbType.NVarChar, 100).Value = IIf(IsNothing(asPrintName) OrElse asPrintName = "", DBNull.Value, asPrintName)
            loPVCol.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            loPVCol.Add("@WHLocation", SqlDbType.VarChar, 15).Value = IIf(IsNothing(asWHLocation) OrElse asWHLocation = "", DBNull.Value, asWHLocation)

        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Lists all type-1 paper codes. The only input is the language number, which the procedure
    ''' receives as a TinyInt.
    ''' </summary>
    Public Function PaperAC1List() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC1List"

            loPVCol = .Parameters

            loPVCol.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum

        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Deletes one type-1 paper code by its key. Whether the row exists is not checked here; any
    ''' such check happens when the command runs.
    ''' </summary>
    Public Function PaperAC1Del(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC1Del"

            loPVCol = .Parameters

            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Builds a save for one type-1 paper code row taken from a DataRowView. The view must contain
    ''' the columns Code, Desc_1, Desc_2, Desc_3, IsSuspend and RowVersion, or the indexer throws
    ''' before any command is returned.
    ''' </summary>
    Public Function PaperAC1Save(ByVal aoDRV As DataRowView, _
    ByVal asSaveMode As String) _
    As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC1Save"

            loPVCol = .Parameters

            ' Column values are copied as they are, so a DBNull in the row is sent as NULL without
            ' any empty-string mapping.
            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            loPVCol.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            loPVCol.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            loPVCol.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            loPVCol.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            ' The row's Timestamp value, as it was read with the row, goes back with the save.
            loPVCol.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            ' The acting user always comes from the module-level UserID, not from the row.
            loPVCol.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' The save mode string is passed through untouched; which values it may take is
            ' decided by the procedure.
            loPVCol.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Fetches one type-1 paper code by key. No language number is sent, unlike PaperAC1List.
    ''' </summary>
    Public Function PaperAC1GetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC1GetOne"

            loPVCol = .Parameters

            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Returns the type-1 code list for a combo box. The command has no parameters at all, not even
    ''' the language number.
    ''' </summary>
    Public Function PaperAC1ListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC1ListCombo"
        End With

        Return loCmd

    End Function

    ' PaperAC2
    Public Function PaperAC2List() As SqlClient.SqlCommand

        ' Lists type-2 paper codes, with the language number as its only input, in the same way as
        ' PaperAC1List.
        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC2List"

            loPVCol = .Parameters

            loPVCol.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Deletes a type-2 paper code by key.
    ''' </summary>
    Public Function PaperAC2Del(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC2Del"

            loPVCol = .Parameters

            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Saves a type-2 paper code. Unlike the type-1 and type-3 saves, every column name in the
    ''' DataRowView carries the PAC2_ prefix, so a row shaped for PaperAC1Save cannot be used here.
    ''' </summary>
    Public Function PaperAC2Save(ByVal aoDRV As DataRowView, _
    ByVal asSaveMode As String) _
    As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC2Save"

            loPVCol = .Parameters

            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("PAC2_Code")
            ' The type code links the type-2 entry to a paper type and is sent as it stands in the
            ' row.
            loPVCol.Add("@TypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PAC2_PapTypeCode")
            loPVCol.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("PAC2_Desc_1")
            loPVCol.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("PAC2_Desc_2")
            loPVCol.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("PAC2_Desc_3")
            loPVCol.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("PAC2_IsSuspend")
            loPVCol.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PAC2_RowVersion")
            loPVCol.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            loPVCol.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Fetches one type-2 paper code by key.
    ''' </summary>
    Public Function PaperAC2GetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC2GetOne"

            loPVCol = .Parameters

            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Combo list of type-2 codes, optionally restricted to one type code.
    ''' </summary>
    Public Function PaperAC2ListCombo(ByVal asTypeCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC2ListCombo"

            loPVCol = .Parameters
            ' In Visual Basic, Nothing = "" compares as True for strings, so both Nothing and ""
            ' send NULL. For example, "" gives NULL and "A1" gives 'A1'.
            loPVCol.Add("@TypeCode", SqlDbType.VarChar, 10).Value = IIf(asTypeCode = "", DBNull.Value, asTypeCode)

        End With

        Return loCmd

    End Function

    ' PaperAC3
    Public Function PaperAC3List() As SqlClient.SqlCommand

        ' Lists type-3 paper codes. This command sends no parameters, not even the language number
        ' that the type-1 and type-2 lists pass.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC3List"

        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Deletes a type-3 paper code by key.
    ''' </summary>
    Public Function PaperAC3Del(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC3Del"

            loPVCol = .Parameters

            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Saves a type-3 paper code. It reads the same unprefixed column names as PaperAC1Save, so one
    ''' DataRowView layout fits both.
    ''' </summary>
    Public Function PaperAC3Save(ByVal aoDRV As DataRowView, _
    ByVal asSaveMode As String) _
    As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC3Save"

            loPVCol = .Parameters

            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            loPVCol.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            loPVCol.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            loPVCol.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            loPVCol.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            loPVCol.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            loPVCol.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            loPVCol.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Fetches one type-3 paper code by key.
    ''' </summary>
    Public Function PaperAC3GetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC3GetOne"

            loPVCol = .Parameters

            loPVCol.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Parameterless combo list of type-3 codes.
    ''' </summary>
    Public Function PaperAC3ListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC3ListCombo"
        End With

        Return loCmd

    End Function


    'StockTake Append
    Public Function StockTakeAppendGetAll(ByVal asSTNum As String) As SqlClient.SqlCommand
        ' Returns every append row of one stock-take number, with descriptions chosen by the
        ' language number.
        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeAppendGetAll"

            loPVCol = .Parameters

            loPVCol.Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
            loPVCol.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum

        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' A single append row is identified by three values together: stock-take number, tag number
    ''' and tag add number. All three must match the stored row.
    ''' </summary>
    Public Function StockTakeAppendGetOne(ByVal asSTNum As String, ByVal aiTagNum As Integer, ByVal aiTagAddNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeAppendGetOne"

            loPVCol = .Parameters

            loPVCol.Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
            loPVCol.Add("@TagNum", SqlDbType.Int).Value = aiTagNum
            loPVCol.Add("@TagAddNum", SqlDbType.Int).Value = aiTagAddNum
            loPVCol.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum

        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Saves one stock-take append row from a DataRowView whose columns all carry the STA_ prefix.
    ''' The tag numbers are sent both ways, so after execution the caller reads them back from the
    ''' command's parameters.
    ''' </summary>
    Public Function StockTakeAppendSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeAppendSave"

            loPVCol = .Parameters

            loPVCol.Add("@STNum", SqlDbType.VarChar, 15).Value = aoDRV("STA_STNum")

            ' InputOutput lets the procedure overwrite @TagNum. After ExecuteNonQuery,
            ' loCmd.Parameters("@TagNum").Value holds what the procedure returned, for example a
            ' number it assigned to a new row.
            loPVCol.Add("@TagNum", SqlDbType.Int).Value = aoDRV("STA_TagNum")
            loPVCol("@TagNum").Direction = ParameterDirection.InputOutput

            ' @TagAddNum works the same way as @TagNum: its value after execution comes from the
            ' procedure, not from the DataRowView.
            loPVCol.Add("@TagAddNum", SqlDbType.Int).Value = aoDRV("STA_TagAddNum")
            loPVCol("@TagAddNum").Direction = ParameterDirection.InputOutput

            loPVCol.Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("STA_ItemNum")
            loPVCol.Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("STA_LotNum")
            ' For a Decimal parameter the 9 is a size, which SqlClient ignores for fixed-length
            ' types. Precision and Scale are left unset, so they are taken from the value being
            ' sent.
            loPVCol.Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("STA_Qty")
            loPVCol.Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("STA_UOMCode")
            loPVCol.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("STA_WarehouseCode")
            ' Declared length is 15, as in the search commands. SqlClient cuts a longer
            ' input string to the declared size, so a location longer than 15 chars would be
            ' sent shortened.
            loPVCol.Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("STA_WHLocation")
            loPVCol.Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("STA_InventTypeCode")
            loPVCol.Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("STA_PurchaseTypeCode")
            ' The unit price is sent in the same way as the quantity: a Decimal whose precision
            ' and scale come from the row value.
            loPVCol.Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("STA_UnitPrice")
            loPVCol.Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("STA_Remark")
            ' The row's Timestamp value, as it was read, goes back with the save, as in the paper
            ' code saves.
            loPVCol.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("STA_RowVersion")
            loPVCol.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            loPVCol.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Ship-out search. Unlike the inventory searches above, no argument is mapped to NULL. Each is
    ''' assigned as given, so "" is sent as an empty string.
    ''' </summary>
    Public Function ItemShipOutList(ByVal asStatusCode As String, _
    ByVal asSOTNum As String, _
    ByVal asItemNum As String, _
    ByVal asTruckNum As String, _
    ByVal asMatTypeCode As String, _
    ByVal asOrderDateFrom As String, _
    ByVal asOrderDateTo As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipOutList"

            loPVCol = .Parameters
            ' The company code comes from the module-level CompanyCode, not from an argument, so
            ' the search is limited to the current company.
            loPVCol.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            loPVCol.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            loPVCol.Add("@SOTNum", SqlDbType.VarChar, 15).Value = asSOTNum
            loPVCol.Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            loPVCol.Add("@TruckNum", SqlDbType.NVarChar, 50).Value = asTruckNum
            loPVCol.Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            ' The date bounds arrive as strings but are assigned to DateTime parameters. SqlClient
            ' converts them only when the command runs, so a string that is not a valid date fails
            ' at execution, not here.
            loPVCol.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
            loPVCol.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
            loPVCol.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum

        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Fetches one ship-out record by its number, with descriptions chosen by the language number.
    ''' </summary>
    Public Function ItemShipOutGetOne(ByVal asSOTNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        Dim loPVCol As SqlClient.SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipOutGetOne"

            loPVCol = .Parameters
            loPVCol.Add("@SOTNum", SqlDbType.VarChar, 15).Value = asSOTNum
            loPVCol.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum

        End With

        Return loCmd

    End Function

End Module

End Namespace
