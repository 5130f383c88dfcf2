' Builds SqlCommand objects for stored procedures that handle freight records, carton and box
' purchases, packing settlement, production approval and a few lookups. Each method names one
' procedure, adds typed parameters and returns the command without a connection or execution, so
' the caller must attach a connection (and any transaction) and run it. Several methods fill
' @ActionBy from the shared Login state while building, so the command records whoever is logged
' in when it is built, not when it runs. FreightSave and CHN_JudeAdd4OverSeaDelivery use
' InputOutput parameters, which the caller reads back from Parameters after execution.
Imports System.Data
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp02

    ''' <summary>
    ''' The status is always sent as "DRAFT", whatever the caller holds. The quantity arrives as
    ''' Long but is sent as Int, so it must lie within the 32-bit range or the command fails when it
    ''' runs. For a stored procedure SqlClient binds parameters by name, so the add order does not
    ''' need to follow the signature.
    ''' </summary>
    Public Function SettlementMoneyProjectCopyFromSettlementDet(ByVal STPO_STMOrderNum As String, ByVal STPO_UOM As String, ByVal STPO_Project As String, ByVal UnitPrice As Decimal, ByVal STPO_Qty As Long, ByVal STPO_CurrencyCode As String) As SqlCommand
        Dim loEmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loEmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMoneyProjectCopyFromSettlementDet"

            ' Holding the collection in loPrm keeps the Add calls short; it refers to the same
            ' collection as .Parameters, so every Add lands on the returned command.
            loPrm = .Parameters
            loPrm.Add("@STPO_STMOrderNum", SqlDbType.VarChar, 30).Value = STPO_STMOrderNum
            loPrm.Add("@STPO_Project", SqlDbType.NVarChar, 50).Value = STPO_Project
            loPrm.Add("@UnitPrice", SqlDbType.Decimal).Value = UnitPrice
            loPrm.Add("@STPO_UOM", SqlDbType.NVarChar, 50).Value = STPO_UOM
            loPrm.Add("@STPO_Qty", SqlDbType.Int).Value = STPO_Qty
            loPrm.Add("@STPO_CurrencyCode", SqlDbType.NVarChar, 20).Value = STPO_CurrencyCode
            loPrm.Add("@STPO_StatusCode", SqlDbType.NVarChar, 10).Value = "DRAFT"

        End With

        Return loEmd
    End Function

    ''' <summary>
    ''' The approver is taken from Login.UserID with a 10-character limit, unlike the settlement
    ''' methods below, which send Login.EmplCode.
    ''' </summary>
    Public Function ProductionProgressApprove(ByVal asPRDPNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProductionProgressApprove"
            loPrm = .Parameters
            loPrm.Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one freight record by its code, the same key that FreightSave can write back.
    ''' </summary>
    Public Function FreightGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightGetOne"
            loPrm = .Parameters
            loPrm.Add("@Fre_Code", SqlDbType.VarChar, 10).Value = asCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The status filter goes out as VarChar here but as NVarChar in FreightGetAll, so each
    ''' procedure gets the type it declares.
    ''' </summary>
    Public Function FreightList(ByVal asStatusCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightList"
            loPrm = .Parameters
            loPrm.Add("@Fre_StatusCode", SqlDbType.VarChar, 20).Value = asStatusCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' All four search filters are passed through as given, with no empty-to-NULL conversion, so
    ''' the procedure decides how blank values filter.
    ''' </summary>
    Public Function FreightGetAll(ByVal asPrintNum As String, ByVal asDestination As String, ByVal asTrasportComp As String, ByVal asFre_StatusCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightGetAll"
            loPrm = .Parameters
            loPrm.Add("@Fre_PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loPrm.Add("@Fre_Destination", SqlDbType.NVarChar, 200).Value = asDestination
            loPrm.Add("@Fre_TransportComp", SqlDbType.NVarChar, 100).Value = asTrasportComp
            loPrm.Add("@Fre_StatusCode", SqlDbType.NVarChar, 20).Value = asFre_StatusCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Every value except the save mode and the user comes from the bound row by column name, so
    ''' the row's view must expose each listed column or Item throws before any command is returned.
    ''' </summary>
    Public Function FreightSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightSave"
            loPrm = .Parameters
            loPrm.Add("@Fre_Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Fre_Code")
            ' The direction can only be set after Add has created the parameter. As InputOutput,
            ' the procedure can write a code back, which the caller reads from @Fre_Code after
            ' execution.
            loPrm("@Fre_Code").Direction = ParameterDirection.InputOutput
            loPrm.Add("@Fre_PrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("Fre_PrintNum")
            loPrm.Add("@Fre_PrintName", SqlDbType.NVarChar, 100).Value = aoDRV.Item("Fre_PrintName")
            loPrm.Add("@Fre_Date", SqlDbType.DateTime).Value = aoDRV.Item("Fre_Date")
            loPrm.Add("@Fre_Destination", SqlDbType.NVarChar, 200).Value = aoDRV.Item("Fre_Destination")
            loPrm.Add("@Fre_TransportComp", SqlDbType.NVarChar, 100).Value = aoDRV.Item("Fre_TransportComp")
            loPrm.Add("@Fre_Freight", SqlDbType.Decimal).Value = aoDRV.Item("Fre_Freight")
            loPrm.Add("@Fre_ForUse", SqlDbType.NVarChar, 500).Value = aoDRV.Item("Fre_ForUse")
            loPrm.Add("@Fre_Cost", SqlDbType.Decimal).Value = aoDRV.Item("Fre_Cost")
            ' The save mode is passed unchanged, so the procedure alone decides what each mode
            ' value does.
            loPrm.Add("@Mode", SqlDbType.NVarChar, 50).Value = asSaveMode
            loPrm.Add("@Fre_InvoiceCode", SqlDbType.NVarChar, 20).Value = aoDRV.Item("Fre_InvoiceCode")
            ' Unlike the posting and approval calls, saving records the employee code, sized at 20
            ' characters here.
            loPrm.Add("@ActionBy", SqlDbType.NVarChar, 20).Value = Login.EmplCode
            loPrm.Add("@Fre_Currency", SqlDbType.VarChar, 10).Value = aoDRV.Item("Fre_Currency")
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Posting sends only the freight code plus the logged-in user ID, so the record must already
    ''' be saved under that code.
    ''' </summary>
    Public Function FreightPost(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightPost"
            loPrm = .Parameters
            loPrm.Add("@Fre_Code", SqlDbType.VarChar, 10).Value = asCode
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no parameters; the procedure alone decides which currencies it returns.
    ''' </summary>
    Public Function CurrencyListComboOfPrice() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CurrencyListComboOfPrice"
        End With
        Return loCmd
    End Function

    Public Function GetEmailAddressFromSIOther(ByVal PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetEmailAddressFromSIOther"
            loPrm = .Parameters
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' All three search values go out unchanged, so an empty string reaches the procedure as an
    ''' empty string rather than NULL.
    ''' </summary>
    Public Function DeleveryAddrCombo4Search(ByVal printNum As String, ByVal code As String, ByVal address As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeleveryAddrCombo4Search"
            loPrm = .Parameters
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = printNum
            loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = code
            loPrm.Add("@Address", SqlDbType.NVarChar, 200).Value = address

        End With
        Return loCmd
    End Function

    Public Function BoxAndCardPurchaseSETTLEMENT(ByVal LV_Num As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BoxAndCardPurchaseSETTLEMENT"
            loPrm = .Parameters
            loPrm.Add("@PurNo", SqlDbType.NVarChar, 20).Value = LV_Num
            loPrm.Add("@ActionBy", SqlDbType.NVarChar, 10).Value = Login.EmplCode
        End With
        Return loCmd
    End Function

    Public Function PackingOSOSETTLEMENT(ByVal LV_Num As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingOSOSETTLEMENT"
            loPrm = .Parameters
            loPrm.Add("@POSOMNum", SqlDbType.VarChar, 30).Value = LV_Num
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
        End With
        Return loCmd
    End Function

    Public Function BoxAndCardPurchaseReturnToRECEIVED(ByVal Pur_Num As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BoxAndCardPurchaseReturnToRECEIVED"
            loPrm = .Parameters
            loPrm.Add("@PurNo", SqlDbType.NVarChar, 20).Value = Pur_Num
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one line of a carton or box purchase, identified by the purchase number together
    ''' with its line number.
    ''' </summary>
    Public Function CartonAndBox4Delete(ByVal PurNo As String, ByVal LineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonAndBox4Delete"
            loPrm = .Parameters
            ' An empty purchase number becomes SQL NULL rather than an empty string. In VB,
            ' Nothing = "" is True, so a Nothing argument also ends up as DBNull.Value. IIf
            ' evaluates both branches and returns Object, which Value accepts.
            loPrm.Add("@PurNo", SqlDbType.VarChar, 30).Value = IIf(PurNo = "", DBNull.Value, PurNo)
            loPrm.Add("@LineNum", SqlDbType.Int).Value = LineNum
        End With
        Return loCmd
    End Function

    Public Function PackingOSORollBack(ByVal POSOMNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingOSORollBack"
            loPrm = .Parameters
            loPrm.Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function

    Public Function CartonAndBoxSave(ByVal Pur_Num As String, ByVal PKNum As String, ByVal SupperCode As String, ByVal PurType As String, ByVal PrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonAndBoxSave"
            loPrm = .Parameters
            loPrm.Add("@PurNo", SqlDbType.NVarChar, 20).Value = Pur_Num
            loPrm.Add("@PKNum", SqlDbType.VarChar, 30).Value = PKNum
            loPrm.Add("@SuperCode", SqlDbType.VarChar, 10).Value = SupperCode
            loPrm.Add("@PurType", SqlDbType.NVarChar, 50).Value = PurType
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
        End With
        Return loCmd
    End Function

    Public Function CHN_JudeAdd4OverSeaDelivery(ByVal flag As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CHN_JudeAdd4OverSeaDelivery"
            loPrm = .Parameters
            loPrm.Add("@Flag", SqlDbType.Int).Value = flag
            ' The direction must be set after Add; without InputOutput, a value the procedure
            ' writes to @Flag would never reach the caller.
            loPrm("@Flag").Direction = ParameterDirection.InputOutput
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes only the delivery number and no user, so the procedure must find everything else it
    ''' needs from that number.
    ''' </summary>
    Public Function CHN_Calculate4OverSeaDelivery(ByVal OSD_Num As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CHN_Calculate4OverSeaDelivery"
            loPrm = .Parameters
            loPrm.Add("@OSD_Num", SqlDbType.VarChar, 30).Value = OSD_Num
        End With
        Return loCmd
    End Function

End Module
End Namespace
