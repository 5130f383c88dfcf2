' Builds ready-to-run stored-procedure commands for saving and deleting item movements and for a
' set of inventory, goods-receipt and purchase-order reports. Each function creates a fresh
' SqlCommand that calls the procedure of its own name (ignoring letter case), fills typed
' parameters from its arguments or from a DataRowView, and returns the command. No connection or
' transaction is set, so the caller must attach them and execute the command. Most builders read
' the company code, the acting user or the language number from Library.Login when they are
' called, so Library.Login must be filled before they run. A few builders turn missing filter
' values into DBNull so that the procedure receives an explicit SQL NULL.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic

Namespace Library
Partial Public Module SP

#Region " Item Module "

#Region " Item Movement "

    ''' <summary>
    ''' Maps one movement row onto the ItemMovementSave parameters. Each ITMO_ column is read from
    ''' aoDRV by name, so a missing column throws before any command is returned, and a DBNull in
    ''' the row is sent on as SQL NULL. The company code and the acting user come from Library.Login
    ''' rather than from the row. asSaveMode is passed through untouched, and the procedure decides
    ''' which values it accepts.
    ''' </summary>
    Public Function ItemMovementSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ItemMovementSave"
        With loCmd.Parameters
            ' An explicit size caps what is sent: a longer string is cut to the declared length
            ' rather than rejected. For example, a 17-character movement number would reach the
            ' procedure as its first 15 characters.
            .Add("@ITMONum", SqlDbType.VarChar, 15).Value = aoDRV.Item("ITMO_ITMONum")
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
            .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV.Item("ITMO_OrderDate")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV.Item("ITMO_ItemNum")
            .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("ITMO_LotNum")
            .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV.Item("ITMO_Qty")
            .Add("@WarehouseCodeOld", SqlDbType.VarChar, 10).Value = aoDRV.Item("ITMO_WarehouseCodeOld")
            .Add("@WHLocationOld", SqlDbType.VarChar, 15).Value = aoDRV.Item("ITMO_WHLocationOld")
            .Add("@WarehouseCodeNew", SqlDbType.VarChar, 10).Value = aoDRV.Item("ITMO_WarehouseCodeNew")
            .Add("@WHLocationNew", SqlDbType.VarChar, 15).Value = aoDRV.Item("ITMO_WHLocationNew")
            ' NVarChar keeps Unicode text in truck numbers and remarks intact, while the VarChar
            ' codes around it can lose characters outside the server's code page.
            .Add("@TruckNum", SqlDbType.NVarChar, 50).Value = aoDRV.Item("ITMO_TruckNum")
            .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV.Item("ITMO_Remark")
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("ITMO_StatusCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
            ' The version value read with the row is sent back unchanged as an 8-byte Timestamp,
            ' so aoDRV must carry the value loaded together with the fields being saved.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("ITMO_RowVersion")
            ' Char is fixed-length, so a shorter mode string arrives space-padded to 10
            ' characters. SQL equality comparisons ignore that padding.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The delete command carries only the movement number and the acting user from Library.Login.
    ''' No company code or row version is sent, so the procedure has nothing else to narrow or check
    ''' the delete with.
    ''' </summary>
    Public Function ItemMovementDel(ByVal asITMONum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ItemMovementDel"
        With loCmd.Parameters
            .Add("@ITMONum", SqlDbType.VarChar, 15).Value = asITMONum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.UserID
        End With
        Return loCmd
    End Function

#End Region

#End Region

#Region " Report "

    ''' <summary>
    ''' Builds the lot listing for a range of item numbers within one item type. The start and end
    ''' values are sent exactly as given: nothing checks that the start sorts before the end, and an
    ''' empty string goes as an empty string, not as NULL.
    ''' </summary>
    Public Function Rpt_AllLotbyItem(ByVal asItemType As String, ByVal asFromItemNum As String, ByVal asToItemNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_AllLotbyItem"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            ' Item numbers are sized at 20 characters here, matching what ItemMovementSave accepts.
            .Add("@Start_ItemNum", SqlDbType.VarChar, 20).Value = asFromItemNum
            .Add("@End_ItemNum", SqlDbType.VarChar, 20).Value = asToItemNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Unlike most builders here, this one takes the company code as an argument instead of reading
    ''' Library.Login. The lead time and comparison values are passed through without checks.
    ''' </summary>
    Public Function Rpt_Reorder(ByVal asMatTypeCode As String, ByVal asLeadTime As Integer, ByVal aiComparison As Integer, ByVal asCompanycode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_Reorder"
        With loCmd.Parameters
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@LeadTime", SqlDbType.Int, 3).Value = asLeadTime
            ' TinyInt holds 0 to 255. An aiComparison outside that range is accepted here and
            ' fails only when the command executes.
            .Add("@Comparison", SqlDbType.TinyInt).Value = aiComparison
            ' VB's = treats Nothing as equal to "", so both Nothing and "" send NULL, while a code
            ' such as "C01" is sent as "C01". IIf evaluates both branches and returns Object,
            ' which Value accepts.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asCompanycode = "", DBNull.Value, asCompanycode)
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The receive date is sent with whatever time part it carries. An uninitialised Date (its
    ''' default value) lies below the DateTime type's minimum and is rejected when the command runs.
    ''' </summary>
    Public Function Rpt_GRNDailyReceive(ByVal asItemType As String, ByVal asReceiveDate As Date) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_GRNDailyReceive"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@ReceiveDate", SqlDbType.DateTime).Value = asReceiveDate
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends a delivery-date window plus item-type and purchase-type filters. Nothing here checks
    ''' that the start date is not after the end date, and both dates share the DateTime range limit
    ''' noted for the daily receive builder.
    ''' </summary>
    Public Function Rpt_GRNReceiveSchd(ByVal asItemType As String, ByVal asItemPurchaseType As String, ByVal asStart_DeliDate As Date, ByVal asEnd_Delidate As Date) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_GRNReceiveSchd"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@ItemPurchaseType", SqlDbType.VarChar, 10).Value = asItemPurchaseType
            .Add("@Start_DeliDate", SqlDbType.DateTime).Value = asStart_DeliDate
            .Add("@End_DeliDate", SqlDbType.DateTime).Value = asEnd_Delidate
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the same parameter list as Rpt_InventorybyLoc1. The two differ only in the procedure
    ''' they call, so a parameter change made to one does not carry over to the other.
    ''' </summary>
    Public Function Rpt_InventorybyLoc(ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_InventorybyLoc"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Twin of Rpt_InventorybyLoc: same item type and logged-in company, different procedure name.
    ''' </summary>
    Public Function Rpt_InventorybyLoc1(ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_InventorybyLoc1"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' The company comes from asCompany, not from Library.Login, and is sent as-is even when empty.
    ''' The Short month is widened to Int. The language number from Library.Login goes as Int here,
    ''' whereas the store-up builders send it as TinyInt.
    ''' </summary>
    Public Function RPX_InventorybyPaperType(ByVal asYear As Integer, ByVal asMonth As Short, ByVal asCompany As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_InventorybyPaperType"
        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompany
            .Add("@Year", SqlDbType.Int).Value = asYear
            .Add("@Month", SqlDbType.Int).Value = asMonth
            .Add("@LangSeqNum", SqlDbType.Int).Value = Library.Login.LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends two optional filters and eight day bounds that are spread across four columns. The
    ''' bounds are passed unchecked, so nothing stops a From value above its matching To. Only
    ''' Nothing becomes DBNull for the company and purchase type; an empty string is sent as an
    ''' empty string, unlike Rpt_Reorder, which maps both Nothing and "" to NULL.
    ''' </summary>
    Public Function Rpt_InventoryStoreUp(ByVal pCompanyCode As String, ByVal pPurchaseType As String, ByVal pCol1_DayRange As Integer, ByVal pCol2_DayRangeFrom As Integer, ByVal pCol2_DayRangeTo As Integer, ByVal pCol3_DayRangeFrom As Integer, ByVal pCol3_DayRangeTo As Integer, ByVal pCol4_DayRange As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_InventoryStoreup"
        With loCmd.Parameters
            ' The Nothing-to-DBNull step matters. A parameter whose Value is Nothing is left out
            ' of the procedure call, so the procedure would fall back to its default or fail,
            ' while DBNull sends an explicit NULL.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(pCompanyCode), DBNull.Value, pCompanyCode)

            .Add("@PurchaseType", SqlDbType.VarChar, 10).Value = IIf(IsNothing(pPurchaseType), DBNull.Value, pPurchaseType)
            .Add("@Col1_DayRange", SqlDbType.Int).Value = pCol1_DayRange
            .Add("@Col2_DayRangeFrom", SqlDbType.Int).Value = pCol2_DayRangeFrom
            .Add("@Col2_DayRangeTo", SqlDbType.Int).Value = pCol2_DayRangeTo
            .Add("@Col3_DayRangeFrom", SqlDbType.Int).Value = pCol3_DayRangeFrom
            .Add("@Col3_DayRangeTo", SqlDbType.Int).Value = pCol3_DayRangeTo
            .Add("@Col4_DayRange", SqlDbType.Int).Value = pCol4_DayRange
            ' LangSeqNum is read through Login without the Library prefix and is sent as TinyInt,
            ' so a value above 255 fails when the command executes.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum



        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Uses the same four-column day bounds and company handling as Rpt_InventoryStoreUp, but
    ''' replaces the purchase-type filter with a from/to date window.
    ''' </summary>
    Public Function Rpt_InventoryStoreUpDetail(ByVal pCompanyCode As String, ByVal pFromDate As String, ByVal pToDate As String, ByVal pCol1_DayRange As Integer, ByVal pCol2_DayRangeFrom As Integer, ByVal pCol2_DayRangeTo As Integer, ByVal pCol3_DayRangeFrom As Integer, ByVal pCol3_DayRangeTo As Integer, ByVal pCol4_DayRange As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_InventoryStoreupDetail"
        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(pCompanyCode), DBNull.Value, pCompanyCode)
            ' The dates arrive as strings and are stored without conversion. They become DateTime
            ' values only when the command runs, so an unparseable string fails at execution
            ' rather than here, and Nothing leaves the parameter out of the call.
            .Add("@FromDate", SqlDbType.DateTime).Value = pFromDate
            .Add("@ToDate", SqlDbType.DateTime).Value = pToDate
            .Add("@Col1_DayRange", SqlDbType.Int).Value = pCol1_DayRange
            .Add("@Col2_DayRangeFrom", SqlDbType.Int).Value = pCol2_DayRangeFrom
            .Add("@Col2_DayRangeTo", SqlDbType.Int).Value = pCol2_DayRangeTo
            .Add("@Col3_DayRangeFrom", SqlDbType.Int).Value = pCol3_DayRangeFrom
            .Add("@Col3_DayRangeTo", SqlDbType.Int).Value = pCol3_DayRangeTo
            .Add("@Col4_DayRange", SqlDbType.Int).Value = pCol4_DayRange
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Combines one paper type code with the logged-in company and an all-or-not flag.
    ''' </summary>
    Public Function Rpt_InventorybyPurType(ByVal asPaperTypeCode As String, ByVal abIsAll As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_InventorybyPurType"
        With loCmd.Parameters
            .Add("@PaperTypeCode", SqlDbType.VarChar, 10).Value = asPaperTypeCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
            ' Sends the Boolean as 1 or 0 for the Bit parameter: True sends 1 and False sends 0.
            .Add("@IsAll", SqlDbType.Bit).Value = IIf(abIsAll, 1, 0)
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes the same year, month and explicit company as RPX_InventorybyPaperType but sends no
    ''' language number. The Short month is widened to Int, and the company is not replaced by
    ''' Library.Login.
    ''' </summary>
    Public Function Rpt_InventorybyRoll(ByVal asYear As Integer, ByVal asMonth As Short, ByVal asCompany As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_InventorybyRoll"
        With loCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompany
            .Add("@Year", SqlDbType.Int).Value = asYear
            .Add("@Month", SqlDbType.Int).Value = asMonth
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Filters only by item type and the logged-in company. An empty item type is sent as an empty
    ''' string, not as NULL.
    ''' </summary>
    Public Function Rpt_ItemSummarybyType(ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_ItemSummarybyType"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes the same item type and logged-in company inputs as Rpt_ItemSummarybyType but calls the
    ''' reserved-lot procedure.
    ''' </summary>
    Public Function Rpt_LotResvbyItem(ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_LotResvbyItem"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends a date window, a from/to supplier code range and purchase-type and item-type filters,
    ''' with the company added from Library.Login. None of the ranges is checked for order, and
    ''' every string goes as given.
    ''' </summary>
    Public Function Rpt_OSPObyDate(ByVal asStartDate As Date, ByVal asEndDate As Date, ByVal asSupplierFrom As String, _
    ByVal asSupplierTo As String, ByVal asPurchaseType As String, ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_OSPObyDate"
        With loCmd.Parameters
            .Add("@StartDate", SqlDbType.DateTime).Value = asStartDate
            .Add("@EndDate", SqlDbType.DateTime).Value = asEndDate
            .Add("@SupplierFrom", SqlDbType.VarChar, 10).Value = asSupplierFrom
            .Add("@SupplierTo", SqlDbType.VarChar, 10).Value = asSupplierTo
            .Add("@PurchaseType", SqlDbType.VarChar, 10).Value = asPurchaseType
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    Public Function Rpt_OSPObyJO(ByVal asStartJONum As String, ByVal asEndJONum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_OSPObyJO"
        With loCmd.Parameters
            .Add("@StartJONum", SqlDbType.VarChar, 10).Value = asStartJONum
            .Add("@EndJoNum", SqlDbType.VarChar, 10).Value = asEndJONum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    Public Function Rpt_OSPObyVendor(ByVal asPOStartDate As Date, ByVal asPOEndDate As Date, ByVal asSupplierFrom As String, _
    ByVal asSupplierTo As String, ByVal asPurchaseType As String, ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_OSPObyVendor"
        With loCmd.Parameters
            .Add("@POStartDate", SqlDbType.DateTime).Value = asPOStartDate
            .Add("@POEndDate", SqlDbType.DateTime).Value = asPOEndDate
            .Add("@SupplierFrom", SqlDbType.VarChar, 10).Value = asSupplierFrom
            .Add("@SupplierTo", SqlDbType.VarChar, 10).Value = asSupplierTo
            .Add("@PurchaseType", SqlDbType.VarChar, 10).Value = asPurchaseType
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the same JO range parameters as Rpt_OSPObyJO to a different procedure. JO numbers
    ''' longer than 10 characters are cut to 10.
    ''' </summary>
    Public Function Rpt_PObyJO(ByVal asStartJONum As String, ByVal asEndJONum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_PObyJO"
        With loCmd.Parameters
            .Add("@StartJONum", SqlDbType.VarChar, 10).Value = asStartJONum
            .Add("@EndJoNum", SqlDbType.VarChar, 10).Value = asEndJONum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Drops the supplier range used by the vendor reports and keeps the PO date window, purchase
    ''' type, item type and logged-in company.
    ''' </summary>
    Public Function Rpt_PObyMaterial(ByVal asPOStartDate As Date, ByVal asPOEndDate As Date, ByVal asPurchaseType As String, _
    ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_PObyMaterial"
        With loCmd.Parameters
            .Add("@POStartDate", SqlDbType.DateTime).Value = asPOStartDate
            .Add("@POEndDate", SqlDbType.DateTime).Value = asPOEndDate
            .Add("@PurchaseType", SqlDbType.VarChar, 10).Value = asPurchaseType
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the same seven parameters, under the same names, as Rpt_OSPObyVendor but calls the
    ''' PO-by-vendor procedure.
    ''' </summary>
    Public Function Rpt_PObyVendor(ByVal asPOStartDate As Date, ByVal asPOEndDate As Date, ByVal asSupplierFrom As String, _
    ByVal asSupplierTo As String, ByVal asPurchaseType As String, ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_PObyVendor"
        With loCmd.Parameters
            .Add("@POStartDate", SqlDbType.DateTime).Value = asPOStartDate
            .Add("@POEndDate", SqlDbType.DateTime).Value = asPOEndDate
            .Add("@SupplierFrom", SqlDbType.VarChar, 10).Value = asSupplierFrom
            .Add("@SupplierTo", SqlDbType.VarChar, 10).Value = asSupplierTo
            .Add("@PurchaseType", SqlDbType.VarChar, 10).Value = asPurchaseType
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Matches the vendor reports without a purchase-type filter: a PO date window, a supplier
    ''' range, an item type and the logged-in company.
    ''' </summary>
    Public Function Rpt_POPunctual(ByVal asPOStartDate As Date, ByVal asPOEndDate As Date, ByVal asSupplierFrom As String, _
    ByVal asSupplierTo As String, ByVal asItemType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_POPunctual"
        With loCmd.Parameters
            .Add("@POStartDate", SqlDbType.DateTime).Value = asPOStartDate
            .Add("@POEndDate", SqlDbType.DateTime).Value = asPOEndDate
            .Add("@SupplierFrom", SqlDbType.VarChar, 10).Value = asSupplierFrom
            .Add("@SupplierTo", SqlDbType.VarChar, 10).Value = asSupplierTo
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends an item-number range sized at 20 characters, like the item numbers saved by
    ''' ItemMovementSave, plus an inactivity cut-off date. The cut-off Date must lie within the
    ''' DateTime range to execute.
    ''' </summary>
    Public Function Rpt_SlowMoving(ByVal asItemType As String, ByVal asItemNumFrom As String, ByVal asItemNumTo As String, ByVal adInactiveSince As Date) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_SlowMoving"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@ItemNumFrom", SqlDbType.VarChar, 20).Value = asItemNumFrom
            .Add("@ItemNumTo", SqlDbType.VarChar, 20).Value = asItemNumTo
            .Add("@InactiveSince", SqlDbType.DateTime).Value = adInactiveSince
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the same five parameters as Rpt_SlowMoving to the export procedure, so a change to one
    ''' parameter list should be mirrored in the other.
    ''' </summary>
    Public Function Rpt_SlowMovingExport(ByVal asItemType As String, ByVal asItemNumFrom As String, ByVal asItemNumTo As String, ByVal adInactiveSince As Date) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_SlowMovingExport"
        With loCmd.Parameters
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@ItemNumFrom", SqlDbType.VarChar, 20).Value = asItemNumFrom
            .Add("@ItemNumTo", SqlDbType.VarChar, 20).Value = asItemNumTo
            .Add("@InactiveSince", SqlDbType.DateTime).Value = adInactiveSince
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends a single transfer date with item type, source and destination warehouse codes and a
    ''' Unicode truck number. The truck number is sized at 50 characters, like the one saved with a
    ''' movement.
    ''' </summary>
    Public Function Rpt_TransferOrder(ByVal adTransferDate As Date, ByVal asItemType As String, ByVal asFromWH As String, _
    ByVal asToWH As String, ByVal asTruckNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_TransferOrder"
        With loCmd.Parameters
            .Add("@TransferDate", SqlDbType.DateTime).Value = adTransferDate
            .Add("@ItemType", SqlDbType.VarChar, 10).Value = asItemType
            .Add("@FromWH", SqlDbType.VarChar, 10).Value = asFromWH
            .Add("@ToWH", SqlDbType.VarChar, 10).Value = asToWH
            .Add("@TruckNum", SqlDbType.NVarChar, 50).Value = asTruckNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function

    Public Function Rpt_JOPMandIssueDisc(ByVal asStartJONum As String, ByVal asEndJONum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_JOPMandIssueDisc"
        With loCmd.Parameters
            .Add("@StartPrintNum", SqlDbType.VarChar, 10).Value = asStartJONum
            .Add("@EndPrintNum", SqlDbType.VarChar, 10).Value = asEndJONum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Library.Login.CompanyCode
        End With
        Return loCmd
    End Function


    ''' <summary>
    ''' No company code is sent here. The material type code goes as given, so an empty string stays
    ''' an empty string, unlike Rpt_Analysis4PurchaseCapitalUsage.
    ''' </summary>
    Public Function RPX_Analysis4PurchaseByItemType(ByVal asMatTypeCode As String, ByVal asYear As Integer, ByVal asMonth As Short, _
                                           ByVal IsWholeYear As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_Analysis4PurchaseByItemType"
        With loCmd.Parameters
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            ' When IsWholeYear is True, @ReportMonth is NULL whatever asMonth holds. Otherwise the
            ' month goes as TinyInt, so False with a month of 3 sends 3.
            .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, asMonth)
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes the same year, month and whole-year inputs as the item-type analysis, but also allows
    ''' the material type filter to be absent.
    ''' </summary>
    Public Function RPX_Analysis4PurchaseCapitalUsage(ByVal asMatTypeCode As String, ByVal asYear As Integer, ByVal asMonth As Short, _
                                  ByVal IsWholeYear As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_Analysis4PurchaseCapitalUsage"
        With loCmd.Parameters
            ' Either "" or Nothing sends NULL for the material type, because VB's = treats Nothing
            ' as equal to "". Any other code is sent unchanged.
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMatTypeCode = "", DBNull.Value, asMatTypeCode)
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            ' Applies the same whole-year rule as the item-type analysis: True sends NULL, and
            ' False sends asMonth as TinyInt.
            .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, asMonth)
        End With
        Return loCmd
    End Function


#End Region

End Module
End Namespace
