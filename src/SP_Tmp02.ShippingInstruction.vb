' Builds ready-to-run SqlCommand objects for the stored procedures behind pack masters, their
' per-print pack lines and shipping instructions. Each function creates a new command, marks it as
' a stored procedure, adds typed parameters, and returns it without a connection, transaction or
' execution, so the caller must attach those and run it. Parameter values come from the arguments,
' from a DataRowView or DataRow, or from the shared Login values (CompanyCode, UserID,
' LangSeqNum), which are read when the command is built, not when it runs. Only PackMasterSave and
' PackMasterOtherSave mark parameters InputOutput, so only those commands give values back through
' their parameters.
Namespace Library
Partial Public Module SP_Tmp02
#Region "Pack Master , Pack List"

    ''' <summary>
    ''' Copies each PKJOM_ column of the row view into the matching procedure parameter, so every
    ''' named column must exist in the view's table or the indexer throws before any command is
    ''' returned. Null cells arrive as DBNull.Value and are sent as SQL NULL; asSaveMode is passed
    ''' through unchanged for the procedure to interpret.
    ''' </summary>
    Public Function PackMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) _
                                                                        As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterSave"
            With .Parameters
                ' InputOutput lets the caller read whatever pack number the procedure writes back
                ' from the parameter after execution, instead of relying on the value sent in.
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = aoDRV("PKJOM_PKNum")
                .Item("@PKNum").Direction = ParameterDirection.InputOutput

                ' The company comes from the logged-in session rather than the row, so saving a
                ' row always files it under the current login's company.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV("PKJOM_SalesmanCode")

                .Add("@CustCode", SqlDbType.NChar, 10).Value = aoDRV("PKJOM_CustCode")
                .Add("@PkBarch1", SqlDbType.Int).Value = aoDRV("PKJOM_PKBarch1")
                .Add("@PKBarch2", SqlDbType.Int).Value = aoDRV("PKJOM_PKBarch2")
                .Add("@pallnum", SqlDbType.Int).Value = aoDRV("PKJOM_palnum")

                .Add("@PKremark", SqlDbType.NVarChar, 100).Value = aoDRV("PKJOM_PKremark")
                .Add("@TermPrice", SqlDbType.NVarChar, 150).Value = aoDRV("PKJOM_TermPrice")
                .Add("@CarBook", SqlDbType.Bit).Value = aoDRV("PKJOM_CarBook")
                .Add("@CarPit", SqlDbType.Bit).Value = aoDRV("PKJOM_CarPit")
                .Add("@IsFocusPalSideMark", SqlDbType.Bit).Value = aoDRV("PKJOm_IsFocusPalSideMark")

                .Add("@CarthisBook", SqlDbType.Bit).Value = aoDRV("PKJOM_CarthisBook")
                .Add("@CarPrdBook", SqlDbType.Bit).Value = aoDRV("PKJOM_CarPrdBook")
                .Add("@TermpriceRemark", SqlDbType.NVarChar, 100).Value = aoDRV("PKJOM_TermpriceMark")
                .Add("@SpecPackInstruct", SqlDbType.NVarChar, 500).Value = aoDRV("PKJOM_SpecPackInstruct")
                .Add("@PackJob", SqlDbType.NVarChar, 150).Value = aoDRV("PKJOM_PackJob")

                .Add("@PackRemark", SqlDbType.NVarChar, 1000).Value = aoDRV("PKJOM_PackRemark")
                .Add("@CarLayer", SqlDbType.Int).Value = aoDRV("PKJOM_CarLayer")
                .Add("@CarBottom", SqlDbType.Int).Value = aoDRV("PKJOM_CarBottom")
                .Add("@CarQty", SqlDbType.Int).Value = aoDRV("PKJOM_CarQty")
                ' Delivery and car booking dates are sent as DateTime; a null cell goes as DBNull
                ' rather than a default date.
                .Add("@DateOfBookCar", SqlDbType.DateTime).Value = aoDRV("PKJOM_DateOfBookCar")

                .Add("@DateOfBackCar", SqlDbType.DateTime).Value = aoDRV("PKJOM_DateOfBackCar")
                .Add("@DateOfDelivery", SqlDbType.DateTime).Value = aoDRV("PKJOM_DeliDate")
                ' These Decimal parameters set no precision or scale, so the value is sent as the
                ' row holds it.
                .Add("@CarInLenght", SqlDbType.Decimal).Value = aoDRV("PKJOM_CarInLenght")
                .Add("@CarInWidth", SqlDbType.Decimal).Value = aoDRV("PKJOM_CarInWidth")
                .Add("@CarInHight", SqlDbType.Decimal).Value = aoDRV("PKJOM_CarInHight")

                .Add("@OtherPalGW", SqlDbType.Decimal).Value = aoDRV("PKJOM_OtherPalGW")
                .Add("@CarInUnitCode", SqlDbType.VarChar, 22).Value = aoDRV("PKJOM_CarInUnitCode")
                .Add("@PalFormatLayer", SqlDbType.Int).Value = aoDRV("PKJOM_PalFormatLayer")
                .Add("@PalFormatBottom", SqlDbType.Int).Value = aoDRV("PKJOM_PalFormatBottom")
                .Add("@PalTypeOfBoard", SqlDbType.NVarChar, 50).Value = aoDRV("PKJOM_PalTypeOfBoard")

                .Add("@PalSideMark", SqlDbType.NVarChar, 500).Value = aoDRV("PKJOM_PalSideMark")
                ' Binary with no size takes its length from the byte array at execution, so images
                ' of any length are sent whole.
                .Add("@Pallimage", SqlDbType.Binary).Value = aoDRV("PKJOM_PalImage")
                .Add("@PalRemark", SqlDbType.NVarChar, 500).Value = aoDRV("PKJOM_PalRemark")
                .Add("@PalCustmark", SqlDbType.NVarChar, 500).Value = aoDRV("PKJOM_PalCustmark")
                .Add("@PalIsWaitForOK", SqlDbType.Bit).Value = aoDRV("PKJOM_PalIsWaitForOK")

                .Add("@OtherPalSizeLength", SqlDbType.Decimal).Value = aoDRV("PKJOM_OtherPalSizeLength")
                .Add("@OtherPalSizeWidth", SqlDbType.Decimal).Value = aoDRV("PKJOM_OtherPalSizeWidth")
                .Add("@OtherPalSizeLimit", SqlDbType.Decimal).Value = aoDRV("PKJOM_OtherPalSizeLimit")
                ' Unlike its neighbours this parameter name keeps the PKJOM_ prefix, and it must
                ' match the procedure's own parameter name exactly because stored procedure
                ' parameters are bound by name.
                .Add("@PKJOM_OtherPalRealHeigh", SqlDbType.Decimal).Value = aoDRV("PKJOM_OtherPalRealHeigh")
                .Add("@OtherPalSizeUnitCode", SqlDbType.VarChar, 10).Value = aoDRV("PKJOM_OtherPalSizeUnitCode")

                .Add("@OtherPalRemark", SqlDbType.NVarChar, 500).Value = aoDRV("PKJOM_OtherPalRemark")
                .Add("@OtherMakeCartonCode", SqlDbType.VarChar, 22).Value = aoDRV("PKJOM_OtherMakeCartonCode")
                .Add("@OtherMakePalletCode", SqlDbType.VarChar, 22).Value = aoDRV("PKJOM_OtherMakePalletCode")
                .Add("@OtherPackingCode", SqlDbType.VarChar, 22).Value = aoDRV("PKJOM_OtherPackingCode")
                .Add("@Extra", SqlDbType.NVarChar, 10).Value = aoDRV("PKJOM_Extra")
                .Add("@Extraldata", SqlDbType.Int).Value = aoDRV("PKJOM_Extraldata")
                .Add("@ExtralRemark", SqlDbType.NVarChar, 100).Value = aoDRV("PKJOM_ExtralRemark")

                .Add("@BoxPerPallet", SqlDbType.Int).Value = aoDRV("PKJOM_BoxPerPallet")
                .Add("@BookPerBox", SqlDbType.Int).Value = aoDRV("PKJOM_BookPerBox")
                .Add("@PackImage", SqlDbType.Binary).Value = aoDRV("PKJOM_PackImage")

                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                ' The acting user is taken from the session, not from the row, so the saver is
                ' recorded, not the row's creator.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@Keyword", SqlDbType.NVarChar, 100).Value = aoDRV("PKJOM_Keyword")

                ' The row's timestamp is sent for the procedure's concurrency check; InputOutput
                ' lets the caller read back the value the procedure returns after execution.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PKJOM_RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput

                ' This column has no PKJOM_ prefix, so the view's table must carry a column named
                ' exactly CO.
                .Add("@CO", SqlDbType.NVarChar, 20).Value = aoDRV("CO")
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the save command for one pack line from a DataRow; the line number comes in as a
    ''' separate Integer argument rather than from the row. Most columns are read without a prefix,
    ''' and both a save mode and an update mode are handed to the procedure unchanged.
    ''' </summary>
    Public Function PackMasterOtherSave(ByVal asLine As Integer, ByVal aoDRV As DataRow, ByVal asSaveMode As String, ByVal asUpdateMode As String) _
                                                                        As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterOtherSave"
            With .Parameters
                .Add("@lineno", SqlDbType.Int).Value = asLine
                ' InputOutput lets the caller read back the line number the procedure returns
                ' after execution, which may differ from the asLine value sent.
                .Item("@lineno").Direction = ParameterDirection.InputOutput
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = aoDRV("PKnum")
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("PrintNum")
                .Add("@DetLineNum", SqlDbType.Int).Value = aoDRV("DetLineNum")

                .Add("@CarBookName", SqlDbType.NVarChar, 50).Value = aoDRV("CarBookName")
                ' Parameter and column names differ here: @LangType is filled from LangNum and
                ' @BindType from BindTypeCode.
                .Add("@LangType", SqlDbType.NVarChar, 20).Value = aoDRV("LangNum")
                .Add("@BindType", SqlDbType.NVarChar, 20).Value = aoDRV("BindTypeCode")
                .Add("@Qty", SqlDbType.Int).Value = aoDRV("Qty")
                .Add("@deliQty", SqlDbType.Int).Value = aoDRV("deliQty")

                .Add("@EXtraQty", SqlDbType.NVarChar, 20).Value = aoDRV("EXtraQty")
                .Add("@CarFrontMark", SqlDbType.NVarChar, 500).Value = aoDRV("CarFrontMark")
                .Add("@CarIsBarcode", SqlDbType.Bit).Value = aoDRV("CarIsBarcode")
                ' This one column keeps the PKJOM_ prefix, so the DataRow's table must contain it
                ' alongside the unprefixed columns.
                .Add("@IsBankForBarcode", SqlDbType.Bit).Value = aoDRV("PKJOM_IsBankForBarcode")
                .Add("@CarSideMark", SqlDbType.NVarChar, 1000).Value = aoDRV("CarSideMark")

                .Add("@CarIsSidecode", SqlDbType.Bit).Value = aoDRV("CarIsSidecode")
                ' The three images map by column: side image from picCarside, pallet image from
                ' picpallBarCode, front image from picCarBarCode, each sized from its byte array.
                .Add("@SideImage", SqlDbType.Binary).Value = aoDRV("picCarside")
                .Add("@PalMark", SqlDbType.NVarChar, 1000).Value = aoDRV("PallSideMark")
                .Add("@PalIsBarcode", SqlDbType.Bit).Value = aoDRV("pallsBarcode")
                .Add("@PalImage", SqlDbType.Binary).Value = aoDRV("picpallBarCode")

                .Add("@FrontImage", SqlDbType.Binary).Value = aoDRV("picCarBarCode")
                ' Carton inner sizes are sent as Float here, whereas PackMasterSave sends its
                ' same-named sizes as Decimal.
                .Add("@CarInLenght", SqlDbType.Float).Value = aoDRV("CarInLenght")
                .Add("@CarInWidth", SqlDbType.Float).Value = aoDRV("CarInWidth")
                .Add("@CarInHight", SqlDbType.Float).Value = aoDRV("CarInHight")
                .Add("@NW", SqlDbType.Decimal).Value = aoDRV("NW")

                .Add("@GW", SqlDbType.Decimal).Value = aoDRV("GW")
                .Add("@CarQty", SqlDbType.Int).Value = aoDRV("CarQty")
                .Add("@CarInUnitCode", SqlDbType.VarChar, 22).Value = aoDRV("CarInUnitCode")
                .Add("@PkBarch1", SqlDbType.Int).Value = aoDRV("PKBarch1")
                .Add("@PKBarch2", SqlDbType.Int).Value = aoDRV("PKBarch2")

                .Add("@CarLayer", SqlDbType.Int).Value = aoDRV("CarLayer")
                .Add("@CarBottom", SqlDbType.Int).Value = aoDRV("CarBottom")
                .Add("@CarRemark", SqlDbType.NVarChar, 1000).Value = aoDRV("CarRemark")

                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                .Add("@UpdateMode", SqlDbType.NVarChar, 10).Value = asUpdateMode

            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Saves only a pack number, a print number, a sub print number and a quantity, with no session
    ''' values, save mode or row version involved.
    ''' </summary>
    Public Function PackOtherSaveSimple( _
                    ByVal PKJOM_PKNum As String, _
                    ByVal PKJOM_PrintNum As String, _
                    ByVal PKJOM_SubPrintNum As String, _
                    ByVal PKJOM_Qty As Integer) _
                                As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackOtherSaveSimple"
            With .Parameters
                .Add("@PKJOM_PKNum", SqlDbType.VarChar, 30).Value = PKJOM_PKNum
                .Add("@PKJOM_PrintNum", SqlDbType.VarChar, 15).Value = PKJOM_PrintNum
                ' Char(1) carries a single character; a longer string is cut to the parameter size
                ' when sent.
                .Add("@PKJOM_SubPrintNum", SqlDbType.Char, 1).Value = PKJOM_SubPrintNum
                .Add("@PKJOM_Qty", SqlDbType.Int).Value = PKJOM_Qty
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Shipping Instruction"

    ''' <summary>
    ''' Prints one shipping instruction by its number in the language of the current login.
    ''' </summary>
    Public Function Prn_ShippingInstruction(ByVal asSINum As String) As SqlClient.SqlCommand
        ' รับ parameter เปน Lang seqnum
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_ShippingInstruction"
            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 30).Value = asSINum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Input-only timestamp: the caller must pass the row version it last read, and no new value
    ''' comes back through this command.
    ''' </summary>
    Public Function SIDel(ByVal asSINum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIDel"
            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 30).Value = asSINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Filters the shipping instruction list; parameters are added in a different order from the
    ''' signature, which is harmless because stored procedure parameters are matched by name.
    ''' </summary>
    Public Function SIList( _
                                ByVal asStatusCode As String, _
                                ByVal asSINum As String, _
                                ByVal asCustnum As String, _
                                ByVal asAddress As String, _
                                ByVal asPrice As String, _
                                ByVal asCreateBy As String, _
                                ByVal asDeli As Date, _
                                ByVal asDeliTo As Date, _
                                ByVal asPrintNum As String, _
                                ByVal asBanch As String, _
                                ByVal KeyWord As String) _
                                    As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIList"

            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 30).Value = asSINum
                .Add("@CustNum", SqlDbType.VarChar, 50).Value = asCustnum
                ' Both delivery dates are non-nullable Date arguments, so a date range is always
                ' sent and the procedure always receives both bounds.
                .Add("@deliDate", SqlDbType.DateTime).Value = asDeli
                .Add("@deliDateTo", SqlDbType.DateTime).Value = asDeliTo
                .Add("@price", SqlDbType.VarChar, 30).Value = asPrice

                .Add("@createBy", SqlDbType.VarChar, 30).Value = asCreateBy
                ' NVarChar with no size takes its length from the address string at execution, so
                ' long address filters are not cut.
                .Add("@address", SqlDbType.NVarChar).Value = asAddress
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' Print number is limited to 10 characters here, while the pack line commands
                ' allow 15.
                .Add("@PrintNum", SqlDbType.VarChar, 10).Value = asPrintNum
                .Add("@SI_Banch", SqlDbType.NVarChar, 10).Value = asBanch
                ' The size argument is ignored for fixed-length TinyInt; the language comes from
                ' the session.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
                .Add("@Keyword", SqlDbType.NVarChar, 100).Value = KeyWord
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists shipping instructions filtered only by status and number, scoped to the login's
    ''' company and language.
    ''' </summary>
    Public Function SIListAll(ByVal asStatusCode As String, ByVal asSINum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIListAll"
            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 30).Value = asSINum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as SIDel, differing only in the procedure called; the caller supplies the row
    ''' version it last read.
    ''' </summary>
    Public Function SIVoid(ByVal asSINum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIVoid"
            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 30).Value = asSINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as SIDel and SIVoid, calling SIPost with the acting user and the last-read row
    ''' version.
    ''' </summary>
    Public Function SIPost(ByVal asSINum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIPost"
            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 30).Value = asSINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as SIPost, calling SIReOpen with the acting user and the last-read row version.
    ''' </summary>
    Public Function SIReOpen(ByVal asSINum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIReOpen"
            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 30).Value = asSINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no parameters, so the result does not depend on company or language.
    ''' </summary>
    Public Function ShipDocListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShipDocListCombo"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the shipping documents of one instruction and document type in the session language.
    ''' </summary>
    Public Function SIShipDocList(ByVal asSINum As String, ByVal asDocType As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIShipDocList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
                .Add("@DocType", SqlDbType.VarChar, 10).Value = asDocType
                ' The instruction number is limited to 10 characters here, while the other
                ' instruction commands allow 30, so a longer number is cut when sent.
                .Add("@SINum", SqlDbType.VarChar, 10).Value = asSINum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Only the instruction number is sent; no company or language is passed.
    ''' </summary>
    Public Function SIGetOne(ByVal asCode As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIGetOne"
            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 30).Value = asCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Saves one notify address line per call, the line number choosing which line of the
    ''' instruction the procedure acts on in the given save mode.
    ''' </summary>
    Public Function SINotifyAddrSave(ByVal asSINum As String, ByVal aiLineNum As Integer, ByVal asNotifyAddr As String, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SINotifyAddrSave"
            With .Parameters
                ' The instruction number is limited to 10 characters here, unlike the 30 used by
                ' SIDel and SIPost.
                .Add("@SINum", SqlDbType.VarChar, 10).Value = asSINum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@NotifyAddr", SqlDbType.NVarChar, 500).Value = asNotifyAddr
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Declared as Object though it returns a SqlCommand, so callers must cast the result before
    ''' use; unlike the main report command it sends no language.
    ''' </summary>
    Public Function ShippingInstruction4SubReport1(ByVal SINum As String) As Object

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShippingInstruction4SubReport1"
            With .Parameters
                .Add("@SINum", SqlDbType.NVarChar, 100).Value = SINum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Declared as Object like the sub-report command, so callers must cast; this one adds the
    ''' session language to the instruction number.
    ''' </summary>
    Public Function ShippingInstruction4Report(ByVal SINum As String) As Object

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShippingInstruction4Report"
            With .Parameters
                .Add("@SINum", SqlDbType.NVarChar, 100).Value = SINum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

#End Region
    ''' <summary>
    ''' Asks the procedure to delete one shipping document, identified by instruction number,
    ''' document code and document type together.
    ''' </summary>
    Public Function SIShipDocDel(ByVal asSINum As String, ByVal asDocCode As String, ByVal asDocType As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIShipDocDel"
            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 30).Value = asSINum
                .Add("@DocCode", SqlDbType.VarChar, 10).Value = asDocCode
                .Add("@DocType", SqlDbType.VarChar, 10).Value = asDocType
            End With
        End With

        Return loCmd
    End Function
End Module
End Namespace
