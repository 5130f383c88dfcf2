' Builds unexecuted SqlCommand objects for the stored procedures behind item ship-out and ship-in
' notices, stock-take tag printing, warehouse and location combos, item and lot searches, and a
' job-order search. Every function here sets CommandType to StoredProcedure, uses its own name as
' the procedure name and fills typed parameters, but none sets a connection or transaction, so the
' caller must attach both before executing. Company code, user ID and language sequence number are
' read from Login when each command is built, so a command built before a login change keeps the
' old values. The save functions read their fields from a DataRowView by column name and hand the
' document number back through an InputOutput parameter that the caller reads after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region " 出貨通知單 "

    Public Function ItemShipOutSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipOutSave"
            With .Parameters
                ' Every aoDRV lookup indexes the view by column name, so a row whose table lacks
                ' any ISOT_ column throws when the command is built, not when it runs; DBNull
                ' values pass straight through as SQL NULL.
                .Add("@SOTNum", SqlDbType.VarChar, 15).Value = aoDRV("ISOT_SOTNum")
                ' Direction is set after Add because Add fixes only name, type and size; making
                ' the parameter InputOutput is what lets a value written by the procedure show up
                ' on this parameter after execution.
                .Item("@SOTNum").Direction = ParameterDirection.InputOutput
                ' Company and acting user come from Login, not from the row, so editing ISOT_
                ' columns for these in the view has no effect on what is saved.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ISOT_OrderDate")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("ISOT_ItemNum")
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("ISOT_LotNum")
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("ISOT_WarehouseCode")
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("ISOT_WHLocation")
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ISOT_PurchaseTypeCode")
                .Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ISOT_InventTypeCode")
                ' The 9 in this overload sets Size, not Precision or Scale, so the four quantity
                ' parameters carry whatever precision and scale their Decimal values have.
                .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("ISOT_Qty")
                .Add("@AvailQty", SqlDbType.Decimal, 9).Value = aoDRV("ISOT_AvailQty")
                .Add("@AllocQty", SqlDbType.Decimal, 9).Value = aoDRV("ISOT_AllocQty")
                .Add("@ReserveQty", SqlDbType.Decimal, 9).Value = aoDRV("ISOT_ReserveQty")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("ISOT_UOMCode")
                ' Truck number and remark are NVarChar, unlike the code fields, so non-ASCII text
                ' in them reaches the server without conversion to a code page.
                .Add("@TruckNum", SqlDbType.NVarChar, 50).Value = aoDRV("ISOT_TruckNum")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("ISOT_Remark")
                .Add("@TargetWarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("ISOT_TargetWarehouseCode")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ISOT_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Passes the row's timestamp as it was loaded; the view must hold that value
                ' unchanged for the procedure to see what the client last read.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ISOT_RowVersion")
                ' Char(10) is fixed length, so on the server a shorter mode string arrives padded
                ' with trailing spaces up to ten characters.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function ItemShipOutDel(ByVal asSOTNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipOutDel"
            With .Parameters
                .Add("@SOTNum", SqlDbType.VarChar, 15).Value = asSOTNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the post call for one ship-out notice; like delete it takes only the number and the
    ''' acting user, so any state check happens in the procedure.
    ''' </summary>
    Public Function ItemShipOutPost(ByVal asSOTNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipOutPost"
            With .Parameters
                .Add("@SOTNum", SqlDbType.VarChar, 15).Value = asSOTNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the rollback-void call for one ship-out notice.
    ''' </summary>
    Public Function ItemShipOutVoid4Rollback(ByVal asSOTNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipOutVoid4Rollback"
            With .Parameters
                ' The procedure's parameter is named @OrderNum, so the ship-out number is bound
                ' under that name; renaming it here to @SOTNum would no longer match.
                .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asSOTNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    '-- 2008-06-25
    Public Function PaperSearch4ShipOut() As SqlCommand
        ' Takes no filter beyond the login's company and language, so the list covers whatever the
        ' procedure returns for the whole company.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Narrows the paper search to the lots of one item; asItemNum longer than 20 characters is cut
    ''' to the parameter size before it is sent.
    ''' </summary>
    Public Function PaperSearchLot4ShipOut(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchLot4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Same parameters as the lot search, but calls the single-item procedure, so the two differ
    ''' only in which procedure they name.
    ''' </summary>
    Public Function PaperSearchOne4ShipOut(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearchOne4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Item search for ship-out, scoped to company and language only; its Lot and One companions
    ''' below add the item number, following the same three-step pattern as the paper searches.
    ''' </summary>
    Public Function ItemSearch4ShipOut() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearch4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Lists lots of a single item for ship-out, scoped by the login's company and language.
    ''' </summary>
    Public Function ItemSearchLot4ShipOut(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearchLot4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Fetches one item's ship-out data by item number, with the same three parameters as the lot
    ''' search.
    ''' </summary>
    Public Function ItemSearchOne4ShipOut(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemSearchOne4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Customer-item search for ship-out; its Lot and One companions below follow the same company,
    ''' item and language parameter pattern.
    ''' </summary>
    Public Function CustItemSearch4ShipOut() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Lists lots of a single customer item, scoped by the login's company and language.
    ''' </summary>
    Public Function CustItemSearchLot4ShipOut(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchLot4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Fetches one customer item by number for ship-out, using the same parameters as the lot
    ''' search.
    ''' </summary>
    Public Function CustItemSearchOne4ShipOut(ByVal asItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearchOne4ShipOut"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    '-- End 2008-06-25

    '2008-02-19 item shipping origin status List
    Public Function ItemShipInList(ByVal asStatusCode As String, ByVal asSINNum As String, ByVal asItemNum As String, _
                                   ByVal asTruckNum As String, ByVal asMatTypeCode As String, _
                                   ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, ByVal asRemark As String) As SqlCommand
        ' Builds a filtered ship-in list; every filter is passed as given, so how an unused filter
        ' must be written is set by the procedure, while company and language come from Login.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipInList"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@SINNum", SqlDbType.VarChar, 15).Value = asSINNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@TruckNum", SqlDbType.NVarChar, 50).Value = asTruckNum
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
                ' The date bounds arrive as strings but are bound to DateTime parameters, so they
                ' are converted only when the command executes and must parse as dates at that
                ' point or execution fails.
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = asRemark
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one ship-in notice by number with language only; unlike the list, no company code is
    ''' sent, so the number alone selects the record.
    ''' </summary>
    Public Function ItemShipInGetOne(ByVal asSINNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipInGetOne"
            With .Parameters
                .Add("@SINNum", SqlDbType.VarChar, 15).Value = asSINNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    Public Function ItemShipInSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipInSave"
            With .Parameters
                .Add("@SINNum", SqlDbType.VarChar, 15).Value = aoDRV("ISIN_SINNum")
                ' InputOutput is needed so the caller can read back the ship-in number the
                ' procedure leaves in this parameter after execution.
                .Item("@SINNum").Direction = ParameterDirection.InputOutput
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ISIN_OrderDate")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("ISIN_ItemNum")
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("ISIN_LotNum")
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("ISIN_WarehouseCode")
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("ISIN_WHLocation")
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ISIN_PurchaseTypeCode")
                .Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("ISIN_InventTypeCode")
                .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("ISIN_Qty")
                .Add("@AvailQty", SqlDbType.Decimal, 9).Value = aoDRV("ISIN_AvailQty")
                .Add("@AllocQty", SqlDbType.Decimal, 9).Value = aoDRV("ISIN_AllocQty")
                .Add("@ReserveQty", SqlDbType.Decimal, 9).Value = aoDRV("ISIN_ReserveQty")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("ISIN_UOMCode")
                .Add("@TruckNum", SqlDbType.NVarChar, 50).Value = aoDRV("ISIN_TruckNum")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("ISIN_Remark")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ISIN_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Passes the ship-in row's timestamp as loaded, matching the ship-out save.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ISIN_RowVersion")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the delete call for one ship-in notice with the acting user.
    ''' </summary>
    Public Function ItemShipInDel(ByVal asSINNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipInDel"
            With .Parameters
                .Add("@SINNum", SqlDbType.VarChar, 15).Value = asSINNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the post call for one ship-in notice with the acting user.
    ''' </summary>
    Public Function ItemShipInPost(ByVal asSINNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipInPost"
            With .Parameters
                .Add("@SINNum", SqlDbType.VarChar, 15).Value = asSINNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the rollback-void call for one ship-in notice.
    ''' </summary>
    Public Function ItemShipInVoid4Rollback(ByVal asSINNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipInVoid4Rollback"
            With .Parameters
                ' As in the ship-out void, the number is bound to a parameter named @OrderNum,
                ' which must match the procedure's declaration.
                .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asSINNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "盤點（電子盤點)"
    ''' <summary>
    ''' Builds the stock-take tag print query from the stock-take number alone; no company, user or
    ''' language is sent.
    ''' </summary>
    Public Function Prn_StockTakeTag(ByVal asSTNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_StockTakeTag"
            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
            End With
        End With
        Return loCmd
    End Function
    '--2008-06-25 （電子盤點 )
    Public Function Prn_StockTakeTagPaper(ByVal asSTNum As String) As SqlCommand
        ' Paper and item variants below take the same single stock-take number and differ only in
        ' the procedure named.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_StockTakeTagPaper"
            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Item variant of the tag print query, taking only the stock-take number.
    ''' </summary>
    Public Function Prn_StockTakeTagItem(ByVal asSTNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_StockTakeTagItem"
            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
            End With
        End With
        Return loCmd
    End Function
    '--End 2008-06-25
    Public Function WarehouseListComboByWHOwner() As SqlCommand
        ' The login's company code is sent as the warehouse owner, so only warehouses owned by
        ' that company are asked for.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WarehouseListComboByWHOwner"
            With .Parameters
                .Add("@WHOwner", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With
        Return loCmd
    End Function

    '--2008-06-25
    Public Function WarehouseListCombo4ShipOut() As SqlCommand
        ' Same owner mapping as the combo above, but for the ship-out warehouse list.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WarehouseListCombo4ShipOut"
            With .Parameters
                .Add("@WHOwner", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With
        Return loCmd
    End Function
    '--End 2008-06-25

    Public Function WarehouseLocationListCombo() As SqlCommand
        ' Sends only the language sequence number, so the location list is not narrowed by company
        ' here.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WarehouseLocationListCombo"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the delete of a whole stock-take by number, recording the acting user.
    ''' </summary>
    Public Function StockTakeMasterDel(ByVal asSTNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeMasterDel"
            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one appended tag, identified by the stock-take number together with the tag number
    ''' and its add number; all three must match the same entry.
    ''' </summary>
    Public Function StockTakeAppendDel(ByVal asSTNum As String, ByVal aiTagNum As Integer, ByVal aiTagAddNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeAppendDel"
            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
                .Add("@TagNum", SqlDbType.Int).Value = aiTagNum
                .Add("@TagAddNum", SqlDbType.Int).Value = aiTagAddNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

#End Region

    ''' <summary>
    ''' Looks up detail for one item and lot pair for ship-out; no company code is sent, so item and
    ''' lot numbers alone scope the search.
    ''' </summary>
    Public Function SchInventLotDet4ShipOut(ByVal asItemNum As String, _
                                   ByVal asLotNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SchInventLotDet4ShipOut"
            With .Parameters
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = asLotNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    '  Acct ---------------------------------------------------------------------------------------------
    Public Function ItemShipOutDetGetAll(ByVal asSOTNum As String) As SqlCommand
        ' Loads all detail lines of one ship-out notice by number, in the login's language.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipOutDetGetAll"
            With .Parameters
                .Add("@SOTNum", SqlDbType.VarChar, 15).Value = asSOTNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Saves one ship-out detail line from scalar arguments rather than a row; the notice number
    ''' plus aiLineNum locate the line, and the lot and PM references with their line numbers tie it
    ''' to source records.
    ''' </summary>
    Public Function ItemShipOutDetSave(ByVal asSOTNum As String, _
                                        ByVal aiLineNum As Integer, _
                                        ByVal asLotNum As String, _
                                        ByVal aiLotLineNum As Integer, _
                                        ByVal adQty As Decimal, _
                                        ByVal asPrintNum As String, _
                                        ByVal asPMNum As String, _
                                        ByVal aiPMLineNum As Integer, _
                                        ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipOutDetSave"
            With .Parameters
                .Add("@SOTNum", SqlDbType.VarChar, 15).Value = asSOTNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LotNum", SqlDbType.VarChar, 15).Value = asLotNum
                .Add("@LotLineNum", SqlDbType.Int).Value = aiLotLineNum
                ' As in the header saves, 9 sets Size only, so adQty keeps its own precision and
                ' scale.
                .Add("@Qty", SqlDbType.Decimal, 9).Value = adQty
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                .Add("@PMLineNum", SqlDbType.Int).Value = aiPMLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Save mode is passed through as Char(10), padded to ten characters on the server,
                ' and interpreted only by the procedure.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Loads all detail lines of one ship-in notice by number, in the login's language.
    ''' </summary>
    Public Function ItemShipInDetGetAll(ByVal asSINNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemShipInDetGetAll"
            With .Parameters
                .Add("@SINNum", SqlDbType.VarChar, 15).Value = asSINNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds a job-order search where each Boolean selects one status to include; how several true
    ''' flags combine is decided by the procedure.
    ''' </summary>
    Public Function JOMasterSearch(ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsClose As Boolean, _
                                   ByVal abIsAmend As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterSearch"
            With .Parameters
                ' Boolean arguments bind directly to Bit parameters, so True is sent as 1 and
                ' False as 0.
                .Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
                .Add("@IsPost", SqlDbType.Bit).Value = abIsPost
                .Add("@IsClose", SqlDbType.Bit).Value = abIsClose
                .Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
                .Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
                .Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
                ' Company and language are appended after the flags from Login, scoping the search
                ' to the current company.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

End Module
End Namespace
