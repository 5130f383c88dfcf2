' A set of builder functions that each create a new SqlCommand for one stored procedure. They
' cover sales-order print numbers, the ship-document and carton-routing code tables, forecast and
' book-part copies, message and sales-group lookups, purchase lists and overseas delivery records.
' Parameters come from the arguments, from a DataRowView, or from Login values read when the
' function is called. No function sets a connection or transaction or runs the command, so the
' caller must attach both and execute it. No state is kept between calls apart from what Login
' holds.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient

Namespace Library
Public Module SP

#Region "Quotation"

    ''' <summary>
    ''' Copies one order row into a command for SOMasterAdd4PCP. The row must contain every JOM_
    ''' column read below, or the DataRowView indexer throws before the command is returned.
    ''' </summary>
    Function SOMasterAdd4PCP(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand

        ' A new command is created on each call, so no parameter set is shared between callers.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterAdd4PCP"

            ' Row values go in unchanged, so a DBNull field is sent as SQL NULL. VarChar sizes cap
            ' what is sent; for example, a 20-character print number would be cut to its first 15
            ' characters.
            .Parameters.Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOM_PrintNum")
            ' The company code comes from the current login rather than from the row, so one row
            ' saved under two logins carries two different company codes.
            .Parameters.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Parameters.Add("@IssueNum", SqlDbType.Int).Value = aoDRV("JOM_IssueNum")
            .Parameters.Add("@LatestVersionNum", SqlDbType.SmallInt).Value = aoDRV("JOM_LatestVersionNum")
            .Parameters.Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_BookPartCode")
            .Parameters.Add("@PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
            .Parameters.Add("@AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_AltPrintName")
            .Parameters.Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CustCode")
            .Parameters.Add("@CreditLineCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CreditLineCode")
            .Parameters.Add("@IsOutsourcing", SqlDbType.Bit).Value = aoDRV("JOM_IsOutsourcing")
            .Parameters.Add("@HasRelatedJO", SqlDbType.Bit).Value = aoDRV("JOM_HasRelatedJO")
            ' An empty related print number becomes NULL. DBNull.ToString also gives "", so a
            ' missing value becomes NULL too. IIf evaluates both branches, which is harmless here
            ' because both are plain reads. Example: "" or DBNull gives NULL, and "P0001" is
            ' passed as is.
            .Parameters.Add("@RelatedPrintNum", SqlDbType.VarChar, 15).Value = IIf(aoDRV("JOM_RelatedPrintNum").ToString = "", DBNull.Value, aoDRV("JOM_RelatedPrintNum"))
            .Parameters.Add("@SuppCodeOutFin", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SuppCodeOutFin")
            .Parameters.Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_DimUOMCode")
            .Parameters.Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("JOM_DimHeight")
            .Parameters.Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("JOM_DimWidth")
            .Parameters.Add("@TotalQty", SqlDbType.Decimal, 9).Value = aoDRV("JOM_TotalQty")
            .Parameters.Add("@OzalidQty", SqlDbType.SmallInt).Value = aoDRV("JOM_OzalidQty")
            .Parameters.Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PriceTermCode")
            .Parameters.Add("@ProofInInfoCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_ProofInInfoCode")
            .Parameters.Add("@SONum", SqlDbType.VarChar, 15).Value = aoDRV("JOM_SONum")
            .Parameters.Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SalesmanCode")
            .Parameters.Add("@CSCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CSCode")
            ' Each date below goes through as read, so an unset date column reaches the procedure
            ' as NULL rather than a default date.
            .Parameters.Add("@DeliDate", SqlDbType.DateTime).Value = aoDRV("JOM_DeliDate")
            .Parameters.Add("@ExpectedOzalidDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedOzalidDate")
            .Parameters.Add("@ExpectedPapReceiveDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedPapReceiveDate")
            .Parameters.Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("JOM_Remark")
            .Parameters.Add("@GetPrintOrderDate", SqlDbType.DateTime).Value = aoDRV("JOM_GetPrintOrderDate")
            .Parameters.Add("@OzalidReadyDate", SqlDbType.DateTime).Value = aoDRV("JOM_OzalidReadyDate")
            .Parameters.Add("@PaperReadyDate", SqlDbType.DateTime).Value = aoDRV("JOM_PaperReadyDate")
            .Parameters.Add("@StartPrintDate", SqlDbType.DateTime).Value = aoDRV("JOM_StartPrintDate")
            .Parameters.Add("@ExpectedPrintFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedPrintFinDate")
            .Parameters.Add("@PrintingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_PrintingFinDate")
            .Parameters.Add("@FoldingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_FoldingFinDate")
            .Parameters.Add("@SewingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_SewingFinDate")
            .Parameters.Add("@BindingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_BindingFinDate")
            .Parameters.Add("@OrderFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_OrderFinDate")
            .Parameters.Add("@ColorInspectDate", SqlDbType.DateTime).Value = aoDRV("JOM_ColorInspectDate")

            .Parameters.Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_StatusCode")
            ' The acting user is the row's salesman code, not Login.UserID as in the ship-document
            ' and carton-routing builders further down.
            .Parameters.Add("@ActionBy", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SalesmanCode")
            ' The row's timestamp (rowversion) value is sent back unchanged with the rest of the
            ' row.
            .Parameters.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOM_RowVersion")
            .Parameters.Add("@LastUpdOn", SqlDbType.DateTime).Value = aoDRV("JOM_LastUpdOn")

        End With

        ' The command is returned unexecuted and without a connection.
        Return loCmd
    End Function

    Public Function SOMasterGenPrintNum(ByVal asCompanyCode As String, _
                                        ByVal asCustCode As String, _
                                        ByVal SalesCode As String, _
                                        ByVal abIsOthers As Boolean) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterGenPrintNum"

            .Parameters.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Parameters.Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
            .Parameters.Add("@IsOthers", SqlDbType.Bit).Value = abIsOthers
            .Parameters.Add("@EmployeeCode", SqlDbType.VarChar, 10).Value = SalesCode
        End With

        Return loCmd
    End Function

#End Region

#Region "ShipDoc"

    ''' <summary>
    ''' Looks up one ship document by code. A code longer than 10 characters is cut to 10 before it
    ''' is sent.
    ''' </summary>
    Public Function ShipDocGetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShipDocGetOne"

            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function

#End Region

#Region "Carton Routing"   'Carton Routing
    ''' <summary>
    ''' Same shape as ShipDocGetOne, but it targets the carton-routing procedure.
    ''' </summary>
    Public Function CartonRoutingGetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonRoutingGetOne"

            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' No return type is declared, so under Option Strict Off this returns Object. Callers get the
    ''' SqlCommand typed as Object and must cast it or use late binding.
    ''' </summary>
    Public Function CartonRoutingSave(ByVal aoDRV As DataRowView, _
                                            ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonRoutingSave"

            ' The row must have Code, Desc_1, Desc_2, Desc_3, IsSuspend and RowVersion columns.
            ' The Desc_n columns map to @Descn without the underscore.
            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Parameters.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Parameters.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Parameters.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Parameters.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Parameters.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            ' The actor is the logged-in user ID, read at build time, not a column of the row.
            .Parameters.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The save mode is passed through unchecked. Its meaning is decided by the procedure.
            .Parameters.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd

    End Function

#End Region

    ''' <summary>
    ''' Same parameter layout as CartonRoutingSave. It also has no declared return type, so it
    ''' returns Object.
    ''' </summary>
    Public Function ShipDocSave(ByVal aoDRV As DataRowView, _
                            ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShipDocSave"

            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Parameters.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Parameters.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Parameters.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Parameters.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Parameters.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Parameters.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Parameters.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Deletes by code only. No row version is sent, so the delete does not depend on the row being
    ''' unchanged since it was read.
    ''' </summary>
    Public Function ShipDocDel(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShipDocDel"

            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Parameters.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

#Region "Carton Routing"    'Carton Routing
    ''' <summary>
    ''' Mirrors ShipDocDel for carton routings, with the actor again taken from Login.UserID.
    ''' </summary>
    Public Function CartonRoutingDel(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonRoutingDel"

            .Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Parameters.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
#End Region

    ''' <summary>
    ''' Takes no parameters, so any filtering of the listed ship documents is left to the procedure.
    ''' </summary>
    Public Function ShipDocList() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShipDocList"
        End With

        Return loCmd
    End Function

#Region "Carton Routing"    'Carton Routing
    Public Function CartonRoutingList() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonRoutingList"
        End With

        Return loCmd
    End Function
#End Region

    ''' <summary>
    ''' The print number is sized 30 here, while SOMasterAdd4PCP sizes it 15, so longer values reach
    ''' this procedure intact.
    ''' </summary>
    Public Function SO_CopyAndComputeForecastInforToPCP(ByVal PrintNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SP_CopyAndComputeForecastInforToPCP"
            .Parameters.Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
        End With

        Return loCmd

    End Function

    ''对于经PCP转换后的销售预测通过销售订单书本部分表同步信息
    Public Function SO_SynchronizePCPSalesForeCast(ByVal Para_SOD_PrintNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "USP_SynchronizePCPSalesForeCast"
            ' Takes the single print number as VarChar 30.
            .Parameters.Add("@Para_SOD_PrintNum", SqlDbType.VarChar, 30).Value = Para_SOD_PrintNum
        End With

        Return loCmd

    End Function

    Public Function CopySODetBookPartToJOIS(ByVal asSONum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CopySODetBookPartToJOIS"
            ' The SO number argument is sent under the name @SOOrderNum.
            .Parameters.Add("@SOOrderNum", SqlDbType.VarChar, 30).Value = asSONum
        End With

        Return loCmd

    End Function


    Public Function GetOneMessage(ByVal asMessageCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MessageGetOne"

            .Parameters.Add("@MessageCode", SqlDbType.VarChar).Value = asMessageCode
            .Parameters.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the Rpt_SampleTesting report command. The language is taken from the login, as in
    ''' GetOneMessage.
    ''' </summary>
    Public Function Rpt_AndyTesting(ByVal asCustCode As String, ByVal abIsAll As Boolean) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpt_SampleTesting"

            .Parameters.Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
            .Parameters.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            ' The Boolean becomes Integer 1 or 0 for the Bit parameter: True gives 1, False gives
            ' 0.
            .Parameters.Add("@IsAll", SqlDbType.Bit).Value = IIf(abIsAll, 1, 0)
        End With

        Return loCmd
    End Function

    Public Function GetCustSalesGroupDesc(ByVal sCustCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetCustSalesGroupDesc"

            .Parameters.Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
            ' The group list starts as "" and is InputOutput. After executing, the caller reads
            ' the result from this parameter's Value, which holds at most 1000 characters.
            .Parameters.Add("@CustSalesGroupList", SqlDbType.NVarChar, 1000).Value = ""
            .Parameters("@CustSalesGroupList").Direction = ParameterDirection.InputOutput
            ' A size of 0 on a TinyInt has no effect, since the type has fixed length.
            .Parameters.Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function GetEmplSalesGroupDesc(ByVal sEmplCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetEmplSalesGroupDesc"

            .Parameters.Add("@Empl_Code", SqlDbType.VarChar, 30).Value = sEmplCode
            ' Works like GetCustSalesGroupDesc, keyed by employee code. The result is read back
            ' from @EmplSalesGroupList after execution.
            .Parameters.Add("@EmplSalesGroupList", SqlDbType.NVarChar, 1000).Value = ""
            .Parameters("@EmplSalesGroupList").Direction = ParameterDirection.InputOutput
            .Parameters.Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Links a customer and an employee with codes sized 10, while the group lookups above accept
    ''' 30. No actor is recorded.
    ''' </summary>
    Public Function CustEmployeeSave(ByVal sCustCode As String, ByVal sEmplCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustEmployeeSave"

            .Parameters.Add("@Cust_Code", SqlDbType.VarChar, 10).Value = sCustCode
            .Parameters.Add("@Empl_Code", SqlDbType.VarChar, 10).Value = sEmplCode
        End With

        Return loCmd
    End Function

    Function BoxAndCardPurchaseList(ByVal StatusCode As String, ByVal PurNo As Integer, ByVal PrintNo As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BoxAndCardPurchaseList"

            .Parameters.Add("@StatusCode", SqlDbType.NVarChar, 10).Value = StatusCode
            ' The SQL type for the purchase number comes from EnumUDT.EnumUDTType.PurNo rather
            ' than a literal SqlDbType, so changing that member changes this parameter's type.
            .Parameters.Add("@PurNo", EnumUDT.EnumUDTType.PurNo).Value = PurNo
            .Parameters.Add("@PrintNo", SqlDbType.NVarChar, 20).Value = PrintNo
        End With

        Return loCmd
    End Function

    ''海运交货单
    Public Function OverSeaDeliveryList(ByVal StatusCode As String, ByVal SOD_NUM As String, ByVal SINUM As String, _
                                        ByVal PrintNum As String, ByVal CreatedBy As String, ByVal CreateOnFrom As Date, _
                                        ByVal CreateOnTo As Date, ByVal ETDForm As Date, ByVal ETDTo As Date, _
                                        ByVal ISMoreETD As Integer, ByVal SearchByETD As Integer, _
                                        ByVal ShipName As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryList"

            ' The language number is sent as text here, while the other builders send it as
            ' TinyInt.
            .Parameters.Add("@LangSeqNum", SqlDbType.VarChar, 10).Value = Login.LangSeqNum
            ' The argument named SOD_NUM is sent as the delivery number @OSD_Num.
            .Parameters.Add("@OSD_Num", SqlDbType.NVarChar, 100).Value = SOD_NUM
            .Parameters.Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
            ' With Size 10, SqlClient truncates a longer SI number to 10 characters before
            ' sending it. The print number is sized 15, as it is stored.
            .Parameters.Add("@SINum", SqlDbType.VarChar, 10).Value = SINUM
            .Parameters.Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
            .Parameters.Add("@CreatedBy", SqlDbType.NVarChar, 100).Value = CreatedBy
            ' Date is a value type, so both creation bounds always carry a date and never reach
            ' the procedure as NULL. The caller must supply a range even when it does not want to
            ' filter.
            .Parameters.Add("@CreatedOnFrom", SqlDbType.DateTime).Value = CreateOnFrom
            .Parameters.Add("@CreatedOnTo", SqlDbType.DateTime).Value = CreateOnTo

            ' The ETD bounds are likewise always sent, alongside the two Integer switches that
            ' follow.
            .Parameters.Add("@ETDFrom", SqlDbType.DateTime).Value = ETDForm
            .Parameters.Add("@ETDTo", SqlDbType.DateTime).Value = ETDTo
            .Parameters.Add("@ismoreETD", SqlDbType.Int).Value = ISMoreETD
            .Parameters.Add("@SearchByETD", SqlDbType.Int).Value = SearchByETD

            .Parameters.Add("@ShipName", SqlDbType.NVarChar, 100).Value = ShipName
        End With

        Return loCmd
    End Function

    ''海运交货单明细
    Public Function OverSeaDeliveryDetGetAll(ByVal SOD_NUM As String) As SqlClient.SqlCommand

        ' Lists the detail lines of one delivery, with the language taken from the login as a
        ' TinyInt.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryDetGetAll"

            .Parameters.Add("@OSD_Num", SqlDbType.NVarChar, 100).Value = SOD_NUM
            .Parameters.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Function OverSeaDeliveryDetAdd(ByVal OSDD_PackingListNo As String, ByVal PalletStart As Integer,
                                    ByVal PalletEnd As Integer, ByVal PalletNum As Integer, ByVal NumOfCarton As Integer,
                                    ByVal RemainNum As Integer, ByVal OSDD_PackingQuantity As Integer,
                                    ByVal OSDD_PackingUnit As Integer, ByVal OSDD_PackingunitQuantity As Integer,
                                    ByVal OSDD_BasicUnit As Integer, ByVal OSDD_GoodsDescription As String,
                                    ByVal OSDD_Length As Decimal, ByVal OSDD_Width As Decimal, ByVal OSDD_Height As Decimal,
                                    ByVal OSDD_NetWeight As Decimal, ByVal OSDD_GrossWeight As Decimal, ByVal OSDD_PrintNum As String,
                                    ByVal OSDD_PrintDetNum As Integer, ByVal OSDD_PKNum As String, ByVal OSDD_ContaierNo As String,
                                    ByVal OSDD_SealNumber As String, ByVal OSDD_SubBarch As Integer, ByVal OSDD_TitleBarch As Integer) As SqlClient.SqlCommand


        ' Adds one packing detail line from 23 arguments, plus an actor taken from Login.LoginID
        ' rather than Login.UserID.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryDetAdd"

            .Parameters.Add("@OSDD_PackingListNo", SqlDbType.NVarChar, 100).Value = OSDD_PackingListNo
            .Parameters.Add("@PalletStart", SqlDbType.Int).Value = PalletStart
            .Parameters.Add("@PalletEnd", SqlDbType.Int).Value = PalletEnd
            .Parameters.Add("@PalletNum", SqlDbType.Int).Value = PalletNum
            .Parameters.Add("@NumOfCarton", SqlDbType.Int).Value = NumOfCarton
            .Parameters.Add("@RemainNum", SqlDbType.Int).Value = RemainNum
            .Parameters.Add("@OSDD_PackingQuantity", SqlDbType.Int).Value = OSDD_PackingQuantity
            .Parameters.Add("@OSDD_PackingUnit", SqlDbType.Int).Value = OSDD_PackingUnit
            .Parameters.Add("@OSDD_PackingunitQuantity", SqlDbType.Int).Value = OSDD_PackingunitQuantity
            .Parameters.Add("@OSDD_BasicUnit", SqlDbType.Int).Value = OSDD_BasicUnit
            .Parameters.Add("@OSDD_GoodsDescription", SqlDbType.NVarChar, 100).Value = OSDD_GoodsDescription
            ' No precision or scale is given for the Decimal parameters, so SqlClient takes them
            ' from each value sent.
            .Parameters.Add("@OSDD_Length", SqlDbType.Decimal).Value = OSDD_Length
            .Parameters.Add("@OSDD_Width", SqlDbType.Decimal).Value = OSDD_Width
            .Parameters.Add("@OSDD_Height", SqlDbType.Decimal).Value = OSDD_Height
            .Parameters.Add("@OSDD_NetWeight", SqlDbType.Decimal).Value = OSDD_NetWeight
            .Parameters.Add("@OSDD_GrossWeight", SqlDbType.Decimal).Value = OSDD_GrossWeight
            .Parameters.Add("@OSDD_PrintNum", SqlDbType.NVarChar, 100).Value = OSDD_PrintNum
            .Parameters.Add("@OSDD_PrintDetNum", SqlDbType.Int).Value = OSDD_PrintDetNum
            .Parameters.Add("@OSDD_PKNum", SqlDbType.NVarChar, 100).Value = OSDD_PKNum
            .Parameters.Add("@OSDD_ContaierNo", SqlDbType.NVarChar, 100).Value = OSDD_ContaierNo
            .Parameters.Add("@OSDD_SealNumber", SqlDbType.NVarChar, 100).Value = OSDD_SealNumber
            .Parameters.Add("@OSDD_SubBarch", SqlDbType.Int).Value = OSDD_SubBarch
            .Parameters.Add("@OSDD_TitleBarch", SqlDbType.Int).Value = OSDD_TitleBarch
            .Parameters.Add("@ActionBy", SqlDbType.NVarChar, 100).Value = Login.LoginID
        End With

        Return loCmd
    End Function

    ''创建海运交货单时，将所有生成的大柜根据海柜编号先插入到海运交货大柜明细表中(OverSeaDeliveryLargeDet)
    Public Function LargeVehicleDetGet4OverSeaDeliveryDet(ByVal OSDNUM As String) As SqlClient.SqlCommand
        ' Takes only the delivery number, sized 100 like the other delivery-number parameters.
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetGet4OverSeaDeliveryDet"

            .Parameters.Add("@OSDNUM", SqlDbType.NVarChar, 100).Value = OSDNUM
        End With
        Return loCmd
    End Function
End Module
End Namespace
