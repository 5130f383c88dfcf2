' Builds, from one bound DataRowView, the stored-procedure commands that save an overseas delivery
' header and one of its detail lines. Each function copies named columns of the row into typed
' parameters. Where needed, it adds the current CompanyCode or UserID and the caller's save mode.
' It then returns the command without running it. No connection or transaction is set, so the
' caller must attach one and execute the command. Header and detail saves are separate calls, and
' the caller decides their order.
Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Maps the header row onto the OverSeaDeliverySave procedure. Every column read here must
    ''' exist in the row's table, or the lookup fails before any command is returned. A DBNull in a
    ''' column is passed through as SQL NULL. CompanyCode and UserID are not taken from the row, so
    ''' they hold whatever values are current when this function runs, not when the command
    ''' executes.
    ''' </summary>
    Public Function OverSeaDeliverySave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As System.Data.SqlClient.SqlCommand

        Dim loCmd As System.Data.SqlClient.SqlCommand
        Dim loPrams As System.Data.SqlClient.SqlParameterCollection

        loCmd = New System.Data.SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliverySave"
            loPrams = .Parameters

            loPrams.Add("@OSD_Num", SqlDbType.NVarChar, 100).Value = aoDRV("OSD_Num")
            ' InputOutput lets the caller read @OSD_Num back from loCmd.Parameters after
            ' execution, so a number the procedure sets can be copied back into the row. The
            ' declared size of 100 also bounds the value returned.
            loPrams("@OSD_Num").Direction = ParameterDirection.InputOutput

            loPrams.Add("@OSD_ShipInstNum", SqlDbType.VarChar, 10).Value = aoDRV("OSD_ShipInstNum")
            loPrams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            ' DateTime parameters take the row's value as is; a DBNull date reaches the procedure
            ' as NULL rather than a default date.
            loPrams.Add("@OSD_OrderDate", SqlDbType.DateTime).Value = aoDRV("OSD_OrderDate")
            loPrams.Add("@OSD_Term", SqlDbType.VarChar, 10).Value = aoDRV("OSD_Term")
            loPrams.Add("@OSD_CustCode", SqlDbType.VarChar, 10).Value = aoDRV("OSD_CustCode")
            loPrams.Add("@OSD_taxation", SqlDbType.Bit).Value = aoDRV("OSD_taxation")
            loPrams.Add("@OSD_printCust", SqlDbType.Bit).Value = aoDRV("OSD_printCust")
            loPrams.Add("@OSD_typeformcust", SqlDbType.Bit).Value = aoDRV("OSD_typeformcust")
            loPrams.Add("@OSD_NotPrintCountryOfOrigin", SqlDbType.Bit).Value = aoDRV("OSD_NotPrintCountryOfOrigin")
            loPrams.Add("@OSD_Remark", SqlDbType.NVarChar, 200).Value = aoDRV("OSD_Remark")
            loPrams.Add("@OSD_Sailling", SqlDbType.NVarChar, 200).Value = aoDRV("OSD_Sailling")
            loPrams.Add("@OSD_Destination", SqlDbType.NVarChar, 500).Value = aoDRV("OSD_Destination")
            loPrams.Add("@OSD_PortLoadingCode", SqlDbType.VarChar, 10).Value = aoDRV("OSD_PortLoadingCode")
            loPrams.Add("@OSD_PortDischargeCode", SqlDbType.VarChar, 10).Value = aoDRV("OSD_PortDischargeCode")
            loPrams.Add("@OSD_ShipViaCode", SqlDbType.VarChar, 10).Value = aoDRV("OSD_ShipViaCode")
            loPrams.Add("@OSD_ShipName", SqlDbType.NVarChar, 100).Value = aoDRV("OSD_ShipName")
            loPrams.Add("@OSD_CountryOfOrigin", SqlDbType.NVarChar, 100).Value = aoDRV("OSD_CountryOfOrigin")
            loPrams.Add("@OSD_ETD", SqlDbType.DateTime).Value = aoDRV("OSD_ETD")
            loPrams.Add("@OSD_ETA", SqlDbType.DateTime).Value = aoDRV("OSD_ETA")
            loPrams.Add("@OSD_ETAToWareHour", SqlDbType.DateTime).Value = aoDRV("OSD_ETAToWareHour")
            loPrams.Add("@OSD_Description", SqlDbType.NVarChar, 500).Value = aoDRV("OSD_Description")
            loPrams.Add("@OSD_PackingDeclartion", SqlDbType.NVarChar, 500).Value = aoDRV("OSD_PackingDeclartion")
            loPrams.Add("@OSD_SubstitutedAmount", SqlDbType.Decimal).Value = aoDRV("OSD_SubstitutedAmount")
            loPrams.Add("@OSD_SubstitutedCBM", SqlDbType.Decimal).Value = aoDRV("OSD_SubstitutedCBM")
            loPrams.Add("@OSD_SubstitutedGW", SqlDbType.Decimal).Value = aoDRV("OSD_SubstitutedGW")
            loPrams.Add("@OSD_SubstitutedNW", SqlDbType.Decimal).Value = aoDRV("OSD_SubstitutedNW")
            loPrams.Add("@OSD_SubstitutedPallet", SqlDbType.Decimal).Value = aoDRV("OSD_SubstitutedPallet")
            loPrams.Add("@OSD_SubstitutedCartons", SqlDbType.Decimal).Value = aoDRV("OSD_SubstitutedCartons")
            loPrams.Add("@OSD_PriceTermCode", SqlDbType.NVarChar, 200).Value = aoDRV("OSD_PriceTermCode")
            loPrams.Add("@OSD_InVoiceRemark", SqlDbType.NVarChar, 500).Value = aoDRV("OSD_InVoiceRemark")
            loPrams.Add("@OSD_InvoiceCaption", SqlDbType.NVarChar, 50).Value = aoDRV("OSD_InvoiceCaption")
            loPrams.Add("@OSD_PrintLogo", SqlDbType.Bit).Value = aoDRV("OSD_PrintLogo")
            loPrams.Add("@OSD_TransportationAgent", SqlDbType.NVarChar, 200).Value = aoDRV("OSD_TransportationAgent")
            loPrams.Add("@OSD_EstimateAmount", SqlDbType.NVarChar, 200).Value = aoDRV("OSD_EstimateAmount")
            loPrams.Add("@OSD_HBLNum", SqlDbType.NVarChar, 30).Value = aoDRV("OSD_HBLNum")
            loPrams.Add("@OSD_MBLNum", SqlDbType.NVarChar, 30).Value = aoDRV("OSD_MBLNum")
            loPrams.Add("@OSD_Deadfreight", SqlDbType.NVarChar, 30).Value = aoDRV("OSD_Deadfreight")
            loPrams.Add("@OSD_StatusCode", SqlDbType.NVarChar, 100).Value = aoDRV("OSD_StatusCode")
            loPrams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' The row version is sent as read from OSD_RowVersion. For a row that has never been
            ' saved, this column is usually DBNull, so NULL is sent.
            loPrams.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OSD_RowVersion")

            ' asSaveMode is passed through unchanged; the procedure alone decides what each mode
            ' means.
            loPrams.Add("@SaveMode", SqlDbType.NVarChar, 100).Value = asSaveMode

        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Same pattern for one detail line: each column of the detail row becomes one parameter, with
    ''' OSDD_PackingListNo and OSDD_LineNo taken from the row. Unlike the header command, no
    ''' parameter is InputOutput, so nothing is read back, and CompanyCode is not sent.
    ''' </summary>
    Public Function OverSeaDeliveryDetSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As System.Data.SqlClient.SqlCommand

        Dim loCmd As System.Data.SqlClient.SqlCommand
        Dim loPrams As System.Data.SqlClient.SqlParameterCollection

        loCmd = New System.Data.SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryDetSave"
            loPrams = .Parameters

            loPrams.Add("@OSDD_PackingListNo", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_PackingListNo")

            loPrams.Add("@OSDD_LineNo", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_LineNo")
            loPrams.Add("@OSDD_ShippingMarks", SqlDbType.NVarChar, 1000).Value = aoDRV("OSDD_ShippingMarks")
            loPrams.Add("@OSDD_Description", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_Description")
            ' Int parameters take the row's values as is; a value that cannot convert to Int fails
            ' only when the command executes, not here.
            loPrams.Add("@OSDD_PalletCount", SqlDbType.Int).Value = aoDRV("OSDD_PalletCount")
            loPrams.Add("@OSDD_PackingQuantity", SqlDbType.Int).Value = aoDRV("OSDD_PackingQuantity")
            loPrams.Add("@OSDD_PackingUnit", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_PackingUnit")
            loPrams.Add("@OSDD_PackingunitQuantity", SqlDbType.Int).Value = aoDRV("OSDD_PackingunitQuantity")
            loPrams.Add("@OSDD_BasicUnit", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_BasicUnit")
            loPrams.Add("@OSDD_Quantity", SqlDbType.Int).Value = aoDRV("OSDD_Quantity")
            loPrams.Add("@OSDD_GoodsDescription", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_GoodsDescription")
            loPrams.Add("@OSDD_Length", SqlDbType.Decimal).Value = aoDRV("OSDD_Length")
            loPrams.Add("@OSDD_Width", SqlDbType.Decimal).Value = aoDRV("OSDD_Width")
            loPrams.Add("@OSDD_Height", SqlDbType.Decimal).Value = aoDRV("OSDD_Height")
            loPrams.Add("@OSDD_NetWeight", SqlDbType.Decimal).Value = aoDRV("OSDD_NetWeight")
            loPrams.Add("@OSDD_GrossWeight", SqlDbType.Decimal).Value = aoDRV("OSDD_GrossWeight")
            loPrams.Add("@OSDD_PrintNum", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_PrintNum")
            loPrams.Add("@OSDD_PKNum", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_PKNum")
            loPrams.Add("@OSDD_ContaierNo", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_ContaierNo")
            loPrams.Add("@OSDD_SealNumber", SqlDbType.NVarChar, 100).Value = aoDRV("OSDD_SealNumber")

            loPrams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' This parameter carries the OSDD_ prefix, unlike @RowVersion in the header command,
            ' so the name must match the detail procedure's own declaration.
            loPrams.Add("@OSDD_RowVersion", SqlDbType.Timestamp).Value = aoDRV("OSDD_RowVersion")
            loPrams.Add("@SaveMode", SqlDbType.NVarChar, 100).Value = asSaveMode
            ' Added after @SaveMode. Parameters of a stored-procedure command bind by name, so
            ' their order in the collection does not matter.
            loPrams.Add("@OSDD_PrintLineNum", SqlDbType.Int).Value = aoDRV("OSDD_PrintLineNum")

        End With

        Return loCmd

    End Function

End Module
End Namespace
