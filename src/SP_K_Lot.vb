' Builds the inventory-lot lookup commands for paper, general material and customer items. The
' three builders take the same arguments and fill the same parameters the same way, differing only
' in the procedure they name, so any change to the argument handling must be made in all three to
' keep them aligned. Absent optional filters become DBNull, and the company code comes from the
' caller rather than from Login.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region "Inventory Lot Master"
    ''' <summary>
    ''' Lot list for paper. Item number and location treat both Nothing and "" as absent, while
    ''' purchase type, warehouse and inventory type treat only Nothing as absent. For example,
    ''' asItemNum "" sends DBNull, but asWarehouseCode "" sends an empty string.
    ''' </summary>
    Function InventLotMasterGetAll4Pap(ByVal asCompanyCode As String, _
                                       ByVal asItemNum As String, _
                                       ByVal asPurchaseTypeCode As String, _
                                       ByVal asWarehouseCode As String, _
                                       ByVal asWHLocation As String, _
                                       ByVal asInventTypeCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventLotMasterGetAll4Pap"

            With .Parameters
                ' Passed as given with no null handling, unlike every filter below.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                ' No size is given, as none is needed for the fixed-size tiny integer.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                ' An empty item number is sent as DBNull, the same as Nothing.
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum) OrElse asItemNum = "", DBNull.Value, asItemNum)
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPurchaseTypeCode), DBNull.Value, asPurchaseTypeCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                ' Location follows the item-number rule: "" and Nothing both become DBNull.
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = IIf(IsNothing(asWHLocation) OrElse asWHLocation = "", DBNull.Value, asWHLocation)
                .Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asInventTypeCode), DBNull.Value, asInventTypeCode)
            End With
        End With
        Return (loCmd)
    End Function
    ''' <summary>
    ''' Same arguments and null rules as the paper builder, naming the procedure for general
    ''' materials.
    ''' </summary>
    Function InventLotMasterGetAll4Mat(ByVal asCompanyCode As String, _
                                       ByVal asItemNum As String, _
                                       ByVal asPurchaseTypeCode As String, _
                                       ByVal asWarehouseCode As String, _
                                       ByVal asWHLocation As String, _
                                       ByVal asInventTypeCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventLotMasterGetAll4Mat"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum) OrElse asItemNum = "", DBNull.Value, asItemNum)
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPurchaseTypeCode), DBNull.Value, asPurchaseTypeCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = IIf(IsNothing(asWHLocation) OrElse asWHLocation = "", DBNull.Value, asWHLocation)
                .Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asInventTypeCode), DBNull.Value, asInventTypeCode)
            End With
        End With
        Return (loCmd)
    End Function
    Function InventLotMasterGetAll4CItem(ByVal asCompanyCode As String, _
                                       ByVal asItemNum As String, _
                                       ByVal asPurchaseTypeCode As String, _
                                       ByVal asWarehouseCode As String, _
                                       ByVal asWHLocation As String, _
                                       ByVal asInventTypeCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventLotMasterGetAll4CItem"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum) OrElse asItemNum = "", DBNull.Value, asItemNum)
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asPurchaseTypeCode), DBNull.Value, asPurchaseTypeCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                .Add("@WHLocation", SqlDbType.VarChar, 15).Value = IIf(IsNothing(asWHLocation) OrElse asWHLocation = "", DBNull.Value, asWHLocation)
                .Add("@InventTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asInventTypeCode), DBNull.Value, asInventTypeCode)
            End With
        End With
        Return (loCmd)
    End Function
#End Region

End Module
End Namespace
