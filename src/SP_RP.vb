' Builds the commands that call the report, item-lot, allocation, purchase-order, export,
' month-end and lot-master stored procedures. Each function returns a new SqlCommand with
' CommandType.StoredProcedure and its parameters filled in. None of them sets a connection or
' transaction, so the caller must attach one and execute the command. Session values such as
' company code, language sequence number, user ID and employee code are read from Login when the
' command is built, so a stored command keeps the login state of that moment. Overloads that take
' a DataRowView read cells by column name, so the bound view must expose every column named, or
' the indexer throws before any command is returned.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP
#Region "Report ====================================================="


    ''' <summary>
    ''' Both date bounds arrive as text and are parsed with CDate under the current culture, so a
    ''' string that is not a date throws InvalidCastException here, before any database work. The
    ''' three filter codes become SQL NULL only when they are Nothing; an empty string is sent as an
    ''' empty string, unlike Export2Xls, which turns empty into NULL.
    ''' </summary>
    Public Function RPX_MonthlyCustPaperByPaperType(ByVal asTransDateFrom As String, _
                            ByVal asTransDateTo As String, _
                            ByVal asWHOwnerCode As String, _
                            ByVal asItemNum As String, _
                            ByVal asItemTypeCode As String, _
                            ByVal abHideTransfer As Boolean) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_MonthlyCustPaperByPaperType"

        With loCmd.Parameters
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)

            ' A VarChar parameter with a size cuts longer input values to that length when sent,
            ' so an owner code over ten characters reaches the procedure shortened rather than
            ' failing.
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' True sends 1 and False sends 0 to the Bit parameter.
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' The language sequence number comes from Login at build time and goes into a TinyInt,
            ' so it has to stay within 0 to 255.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Same parameters, sizes and NULL handling as RPX_MonthlyCustPaperByPaperType; only the
    ''' procedure name differs, so keep the two in step when a parameter is added or resized.
    ''' </summary>
    Public Function RPX_MonthlyCustMaterialByItemType(ByVal asTransDateFrom As String, _
                            ByVal asTransDateTo As String, _
                            ByVal asWHOwnerCode As String, _
                            ByVal asItemNum As String, _
                            ByVal asItemTypeCode As String, _
                            ByVal abHideTransfer As Boolean) As SqlClient.SqlCommand


        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_MonthlyCustMaterialByItemType"

        With loCmd.Parameters
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)

            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

#End Region


#Region "Item Lot ========================================"

    ''' <summary>
    ''' Company and language come from Login, while the item and warehouse codes are sent as given.
    ''' A Nothing argument leaves the parameter Value null, which ADO.NET does not send as SQL NULL,
    ''' unlike the IIf conversions used by the report builders.
    ''' </summary>
    Public Function ItemSearchLot4MID3(ByVal asItemNum As String, _
                          ByVal asWarehouseCode As String) As SqlClient.SqlCommand

        'Exec ItemSearchLot4MID3 @CompanyCode = N'IN',@ItemNum = N'00042',@LangSeqNum = 1,@WarehouseCode = N'IN'
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ItemSearchLot4MID3"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
        End With

        Return loCmd

    End Function

#End Region


#Region "Master Selection ================================================"

    ''' <summary>
    ''' All text filters and the status code pass through unchanged, so an empty string reaches the
    ''' procedure as an empty string and not as NULL.
    ''' </summary>
    Public Function PMList4Item(ByVal asStatusCode As String, _
                        ByVal asPrintNum As String, ByVal asPrintName As String, _
                        ByVal asPMNum As String, ByVal asOrderDateFrom As String, _
                        ByVal asOrderDateTo As String, _
                        ByVal asPMCreatorName As String, ByVal asPurchaserName As String, _
                        ByVal abIsPending As Boolean) As SqlClient.SqlCommand

        'PMList4Item @CompanyCode = N'PV',@PrintNum = N'',@PrintName = N'',
        '@StatusCode = N'5',@LangSeqNum = 1

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMList4Item"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            ' The date bounds stay Strings on DateTime parameters, so conversion happens only when
            ' the command executes; a bad date string fails at execution time, not when this
            ' function returns.
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
            .Add("@PMCreatorName", SqlDbType.NVarChar, 50).Value = asPMCreatorName

            .Add("@PurchaserName", SqlDbType.NVarChar, 50).Value = asPurchaserName
            .Add("@IsPending", SqlDbType.Bit, 2).Value = abIsPending
        End With

        Return loCmd
    End Function
#End Region


#Region "Need Open Purchased Request==========================================="

    ''' <summary>
    ''' No return type is declared, so the command comes back as Object and callers must cast it.
    ''' Add(name, value) is used, so each SQL type is inferred from the runtime value of the
    ''' MA_MANum cell and Login.UserID rather than fixed here.
    ''' </summary>
    Public Function MatAllo2Lot(ByVal aoDRV As DataRowView)
        'Exec MatAllo2Lot @MANum = N'1'
        'exec MatAllo2Lot @MANum=@MANum, @ActionBy =@ActionBy

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAllo2Lot"

        With loCmd.Parameters
            .Add("@MANum", aoDRV("MA_MANum"))
            .Add("@ActionBy", Login.UserID)
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Same shape as MatAllo2Lot, but it names the MatAllo2PO procedure; the MA number comes from
    ''' the bound row and the acting user from Login.
    ''' </summary>
    Public Function MatAllo2PO(ByVal aoDRV As DataRowView)
        'Exec MatAllo2PO @MANum = N'1'
        'exec MatAllo2PO @MANum=@MANum, @ActionBy =@ActionBy

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAllo2PO"

        With loCmd.Parameters
            .Add("@MANum", aoDRV("MA_MANum"))
            .Add("@ActionBy", Login.UserID)
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Mixes cells from the bound row (MA_, PMM_, JOM_ and PMD_ columns, so the view must carry all
    ''' of them) with the purchase type, item, unit and quantity chosen by the caller. The result is
    ''' returned as Object, as in MatAllo2Lot.
    ''' </summary>
    Public Function MatAllo2PR(ByVal aoDRV As DataRowView, ByVal asPurchaseTypeCode As String, ByVal asItemNum As String, _
                                    ByVal asUOMCode As String, ByVal asPRQty As String)

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAllo2PR"

        With loCmd.Parameters
            .Add("@MANum", aoDRV("MA_MANum"))
            ' PR number and order date are always sent as DBNull, so this builder never supplies
            ' values for them.
            .Add("@PRNum", DBNull.Value)
            .Add("@OrderDate", DBNull.Value)
            .Add("@PurchaseType", asPurchaseTypeCode)

            .Add("@PMNum", aoDRV("MA_PMNum"))
            .Add("@PMLineNum", aoDRV("MA_PMLineNum"))
            .Add("@PrintNum", aoDRV("PMM_PrintNum"))


            .Add("@SONum", aoDRV("JOM_SONum"))
            .Add("@ItemNum", asItemNum)
            .Add("@UOMCode", asUOMCode)
            ' The quantity is a String, so the inferred parameter type is text and any numeric
            ' conversion happens on the server side; a non-numeric string fails only when the
            ' command runs.
            .Add("@PRQty", asPRQty)

            .Add("@DateOfUsage", aoDRV("PMD_DateOfUsage"))
            ' Two identities are sent, both from Login: the employee code and the user ID as the
            ' acting user.
            .Add("@EmplCode", Login.EmplCode)
            .Add("@ActionBy", Login.UserID)

        End With

        Return loCmd

    End Function



    ''' <summary>
    ''' Row-bound overload. The other MatAllo2Abort overload builds the same command from an MA
    ''' number and a row version held outside a DataRowView.
    ''' </summary>
    Public Function MatAllo2Abort(ByVal aoDRV As DataRowView)

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAllo2Abort"

        With loCmd.Parameters
            .Add("@MANum", aoDRV("MA_MANum"))
            .Add("@ActionBy", Login.UserID)
            ' Timestamp is given explicitly because the cell holds a rowversion byte array.
            ' Sending the copy read with the row lets the procedure compare it with the stored
            ' version.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MA_RowVersion")
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' asRowVersion is Object because a rowversion arrives as a Byte array; pass the value exactly
    ''' as read from MA_RowVersion.
    ''' </summary>
    Public Function MatAllo2Abort(ByVal asMANum As String, ByVal asRowVersion As Object)

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAllo2Abort"

        With loCmd.Parameters
            .Add("@MANum", asMANum)
            .Add("@ActionBy", Login.UserID)
            .Add("@RowVersion", SqlDbType.Timestamp).Value = asRowVersion
        End With

        Return loCmd

    End Function


#End Region

#Region "Approve do MA into xxx ============================================================="
    ''' <summary>
    ''' Unlike the MatAllo2 builders, every parameter here has an explicit type and size. A DBNull
    ''' cell is therefore sent as a NULL of that type, and longer codes are cut to the declared
    ''' length.
    ''' </summary>
    Public Function MatAlloApprove(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloApprove"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@PurchaserCode", SqlDbType.VarChar, 10).Value = aoDRV("MA_PurchaserCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MA_RowVersion")
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Approves several MA numbers in one call. They travel together in one VarChar(8000) string,
    ''' whose layout the caller and the procedure must agree on. One purchaser and one row version
    ''' apply to the whole list, and a list longer than 8000 characters is cut when sent, which
    ''' drops its trailing entries.
    ''' </summary>
    Public Function MatAlloApprove4Batch(ByVal asMANum As String, ByVal asPurchaser As String, ByVal asRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloApprove4Batch"


        With loCmd.Parameters
            .Add("@MANumList", SqlDbType.VarChar, 8000).Value = asMANum
            .Add("@PurchaserCode", SqlDbType.VarChar, 10).Value = asPurchaser
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = asRowVersion
        End With

        Return loCmd
    End Function

#End Region

#Region "InputMaterial Info"
    ''' <summary>
    ''' Reads by MA number alone, with the language sequence taken from Login.
    ''' </summary>
    Public Function MatAlloInput(ByVal asMANum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloInput"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = asMANum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd

    End Function

#End Region

#Region "Update Material===================================================================="
    ''' <summary>
    ''' Sends the editable MA_ cells of the bound row back with its row version. Each named column
    ''' must exist in the view, and DBNull cells are passed as NULL.
    ''' </summary>
    Public Function MatAlloSave(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloSave"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@PurchaserCode", SqlDbType.VarChar, 10).Value = aoDRV("MA_PurchaserCode")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("MA_ItemNum")
            .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("MA_UOMCode")

            .Add("@PRQty", SqlDbType.Decimal, 9).Value = aoDRV("MA_PRQty")
            .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("MA_PurchaseTypeCode")
            ' Both flags are taken as stored in the row, so a DBNull flag is sent as NULL rather
            ' than as False.
            .Add("@IsConfirmAbort", SqlDbType.Bit, 2).Value = aoDRV("MA_IsConfirmAbort")
            .Add("@IsPending", SqlDbType.Bit, 2).Value = aoDRV("MA_IsPending")

            .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("MA_Remark")
            .Add("@Remark4Void", SqlDbType.NVarChar, 500).Value = aoDRV("MA_Remark4Void")

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MA_RowVersion")
        End With

        Return loCmd
    End Function

    Public Function MatAlloSave4Batch(ByVal asMANum As String, ByVal asPurchaser As String, _
                                    ByVal asPurchaseType As String, ByVal asRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloSave4Batch"


        With loCmd.Parameters
            .Add("@MANumList", SqlDbType.VarChar, 8000).Value = asMANum
            .Add("@PurchaserCode", SqlDbType.VarChar, 10).Value = asPurchaser
            .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = asPurchaseType
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = asRowVersion
        End With

        Return loCmd
    End Function
#End Region

#Region "Lot Work ==================================================================="


    ''' <summary>
    ''' Clears the lot work rows of one MA, guarded by the row version read with the row;
    ''' MatAlloPOWorkDelAll is the purchase-order twin with identical parameters.
    ''' </summary>
    Public Function MatAlloLotWorkDelAll(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloLotWorkDelAll"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MA_RowVersion")
        End With

        Return loCmd
    End Function

    Public Function MatAlloPOWorkDelAll(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloPOWorkDelAll"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MA_RowVersion")
        End With

        Return loCmd
    End Function



    Public Function MatAlloLotWorkList(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloLotWorkList"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@ItemNumActual", SqlDbType.VarChar, 20).Value = aoDRV("MA_ItemNum")
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function


    Public Function MatAlloPOWorkList(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloPOWorkList"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@ItemNumActual", SqlDbType.VarChar, 20).Value = aoDRV("MA_ItemNum")
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Adds one lot line to the MA's lot work and returns Object, since no return type is declared.
    ''' Unlike the delete and save builders, it sends no row version and no acting user.
    ''' </summary>
    Public Function MatAlloLotWorkAdd(ByVal aoDRV As DataRowView, ByVal asLotNum As String, ByVal asAlloQty As Decimal)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloLotWorkAdd"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("MA_ItemNum")
            .Add("@LotNum", SqlDbType.VarChar, 22).Value = asLotNum
            .Add("@AlloQty", SqlDbType.Decimal, 9).Value = asAlloQty
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Adds one purchase-order line allocation. The Integer line number goes into a SmallInt
    ''' parameter, so a value outside -32768 to 32767 fails when the command runs.
    ''' </summary>
    Public Function MatAlloPOWorkAdd(ByVal aoDRV As DataRowView, ByVal asPONum As String, _
                                    ByVal asPODLineNum As Integer, ByVal asAlloQty As Decimal)

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloPOWorkAdd"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
            .Add("@LineNum", SqlDbType.SmallInt).Value = asPODLineNum
            .Add("@AlloQty", SqlDbType.Decimal, 9).Value = asAlloQty
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends only the MA number and row version. Callers use this method name as spelled, while the
    ''' procedure it runs is named MatAlloCheckRowVersion.
    ''' </summary>
    Public Function MatAlloCheckRowVersoin(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MatAlloCheckRowVersion"

        With loCmd.Parameters
            .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV("MA_MANum")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MA_RowVersion")
        End With

        Return loCmd
    End Function


#End Region

#Region "PO ============================================================================================"


    ''' <summary>
    ''' Lists purchase-order detail lines with no filter beyond the session company and language;
    ''' PODetListByMat builds the same parameters for its own procedure.
    ''' </summary>
    Public Function PODetListByPap() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PODetListByPap"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function


    Public Function PODetListByMat() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PODetListByMat"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

#End Region

#Region "Order Status List ======================================================================"
    ''' <summary>
    ''' Only the transaction type code is sent; no company or language from Login is attached to
    ''' this command.
    ''' </summary>
    Public Function OrderStatusListCombo(ByVal asTransTypeCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OrderStatusListCombo"

        With loCmd.Parameters
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = asTransTypeCode
        End With

        Return loCmd
    End Function
#End Region

#Region "Export Data to Excel =================================================================="

    ''' <summary>
    ''' Runs whichever procedure name the caller passes, so that procedure must accept exactly these
    ''' five parameters. Unlike most builders here, company code and language come from the
    ''' arguments, not from Login.
    ''' </summary>
    Public Function Export2Xls(ByVal asSP As String, ByVal asStartDate As Date, _
                              ByVal asEndDate As Date, ByVal asCompanyCode As String, _
                              ByVal asMatType As String, ByVal asLangSeqNum As Integer) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = asSP

        With loCmd.Parameters
            .Add("@StartDate", SqlDbType.DateTime).Value = asStartDate
            .Add("@EndDate", SqlDbType.DateTime).Value = asEndDate

            ' In Visual Basic a Nothing string compares equal to "", so both Nothing and an empty
            ' string are sent as SQL NULL. A string of spaces does not equal "" and is sent as it
            ' is.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asCompanyCode = "", DBNull.Value, asCompanyCode)
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMatType = "", DBNull.Value, asMatType)

            ' The Integer goes into a TinyInt, so it must be between 0 and 255, or execution
            ' fails.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = asLangSeqNum
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Sends only the order number, as VarChar(15), to the Prn_ItemShipIn procedure.
    ''' </summary>
    Public Function Prn_ItemShipIn(ByVal asOrderNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Prn_ItemShipIn"

        With loCmd.Parameters
            .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asOrderNum
        End With

        Return loCmd
    End Function
#End Region

#Region "Month End Process=================================================================="
    ''' <summary>
    ''' Builds the opening call of a company's month-end run, and MonthEndProcessEnd builds the
    ''' closing one. Nothing here links the two, so the caller decides their order and whether both
    ''' run.
    ''' </summary>
    Public Function MonthEndProcessBegin(ByVal asCompanyCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MonthEndProcessBegin"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
        End With

        Return loCmd
    End Function

    Public Function MonthEndProcessEnd(ByVal asCompanyCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MonthEndProcessEnd"

        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
        End With

        Return loCmd
    End Function
#End Region

    ''' <summary>
    ''' Locate one lot.
    ''' </summary>
    ''' <param name="asLotNum"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InventLotMasterGetOne(ByVal asLotNum As String) As SqlClient.SqlCommand
        ' Looks up by lot number, with the language sequence taken from Login.
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "InventLotMasterGetOne"

        With loCmd.Parameters
            .Add("@LotNum", SqlDbType.VarChar, 15).Value = asLotNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends only the lot number and remark from the IVLM_ cells. No row version or acting user
    ''' goes with this update.
    ''' </summary>
    Public Function InventLotMasterUpdRemark(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "InventLotMasterUpdRemark"

        With loCmd.Parameters
            .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("IVLM_LotNum")
            .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("IVLM_Remark")
        End With

        Return loCmd
    End Function

End Module
End Namespace
