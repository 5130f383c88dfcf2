' Builds unexecuted SqlCommand objects for stored procedures that save, delete, copy, look up and
' print large-vehicle detail lines. It also builds lookups for supplier and company codes,
' job-order production status for shipment, and shipping schedules. Each function creates a fresh
' command, sets CommandType.StoredProcedure and the procedure name, fills typed parameters from
' its arguments or a DataRowView, and returns it. None of them sets a connection or transaction,
' so the caller must attach both and execute. Login.UserID and Login.LangSeqNum are read when a
' command is built, not when it runs.
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP_Tmp03

#Region "LargeVehicleDetFormSave"
    ''' <summary>
    ''' Maps one detail row onto LargeVehicleDetSave, mostly one column per parameter of the same
    ''' name. The DataRowView must expose every column read below, including both the plural
    ''' NumOfCartons/NumOfBooks family and the singular NumOfCarton/NumOfBook family. A missing
    ''' column makes Item throw before any command is returned, while a DBNull value in the row
    ''' passes through as SQL NULL.
    ''' </summary>
    Public Function LargeVehicleDetSave(ByVal asType As String, ByVal asLVnum As String, ByVal aoDRV As DataRowView, ByVal asSaveMode As String _
                                        , ByVal Volume As Integer) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "LargeVehicleDetSave"
        With loComm.Parameters
            .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVnum

            ' @LineNum sends the row's current line number in and, being InputOutput, brings back
            ' whatever the procedure assigns. The caller reads that value from this parameter
            ' after executing the returned command.
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV.Item("LineNum")
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@PKNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("PKNum")
            ' @PrintNum takes its type from EnumUDT.EnumUDTType.ActionBy rather than a SqlDbType
            ' member, as in the other large-vehicle save builders below.
            .Add("@PrintNum", EnumUDT.EnumUDTType.ActionBy).Value = aoDRV.Item("PrintNum")
            .Add("@DetLineNum", SqlDbType.Int).Value = aoDRV.Item("DetLineNum")
            .Add("@BookTitle", SqlDbType.NVarChar, 150).Value = aoDRV.Item("BookTitle")

            .Add("@Description", SqlDbType.NVarChar, 500).Value = aoDRV.Item("Description")

            .Add("@Qty", SqlDbType.Int).Value = aoDRV.Item("Qty")

            .Add("@SubBarch", SqlDbType.Int).Value = aoDRV.Item("SubBarch")
            .Add("@TitleBarch", SqlDbType.Int).Value = aoDRV.Item("TitleBarch")
            .Add("@SeqPalletMinNum", SqlDbType.Int).Value = aoDRV.Item("SeqPalletMinNum")
            .Add("@SeqPalletMaxNum", SqlDbType.Int).Value = aoDRV.Item("SeqPalletMaxNum")
            .Add("@NumOfCartons", SqlDbType.Int).Value = aoDRV.Item("NumOfCartons")
            .Add("@UnitOfCartons", SqlDbType.Int).Value = aoDRV.Item("UnitOfCartons")
            .Add("@NumOfBooks", SqlDbType.Int).Value = aoDRV.Item("NumOfBooks")
            .Add("@UnitOfBooks", SqlDbType.Int).Value = aoDRV.Item("UnitOfBooks")

            .Add("@NumOfCarton", SqlDbType.Int).Value = aoDRV.Item("NumOfCarton")
            .Add("@UnitOfCarton", SqlDbType.Int).Value = aoDRV.Item("UnitOfCarton")
            .Add("@NumOfPallet", SqlDbType.Int).Value = aoDRV.Item("NumOfPallet")
            .Add("@NumOfPlate", SqlDbType.Int).Value = aoDRV.Item("NumOfPlate")
            .Add("@NumOfBook", SqlDbType.Int).Value = aoDRV.Item("NumOfBook")
            .Add("@UnitOfBook", SqlDbType.Int).Value = aoDRV.Item("UnitOfBook")

            .Add("@NumOfRemain", SqlDbType.Int).Value = aoDRV.Item("NumOfRemain")
            .Add("@UnitOfRemain", SqlDbType.Int).Value = aoDRV.Item("UnitOfRemain")

            ' For these Decimal parameters the 9 is set as Size; Precision and Scale are not set
            ' anywhere in this builder.
            .Add("@Length", SqlDbType.Decimal, 9).Value = aoDRV.Item("Length")
            .Add("@Width", SqlDbType.Decimal, 9).Value = aoDRV.Item("Width")
            .Add("@Height", SqlDbType.Decimal, 9).Value = aoDRV.Item("Height")
            .Add("@Remark", SqlDbType.NVarChar, 200).Value = aoDRV.Item("Remark")
            .Add("@NetWeight", SqlDbType.Decimal, 9).Value = aoDRV.Item("NetWeight")
            .Add("@GrossWeight", SqlDbType.Decimal, 9).Value = aoDRV.Item("GrossWeight")
            .Add("@PackSuppCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("PackSuppCode")

            .Add("@Processor", SqlDbType.NVarChar, 200).Value = aoDRV.Item("Processor")

            ' @ActionBy is read from Login.UserID at build time, so a command built before the
            ' logged-in user changes keeps the earlier user.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            .Add("@Volume", SqlDbType.Int).Value = Volume
        End With

        Return loComm
    End Function

    Public Function LargeVehicleDetListSave(ByVal asType As String, ByVal asLVnum As String, ByVal aoDRV As DataRowView, ByVal asSaveMode As String _
                                            ) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "LargeVehicleDetListSave"
        With loComm.Parameters
            .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVnum
            ' @LineNum always goes in as NULL here, so its value is meaningful only as output
            ' after the command has been executed.
            .Add("@LineNum", SqlDbType.Int).Value = DBNull.Value
            .Item("@LineNum").Direction = ParameterDirection.InputOutput

            .Add("@PKNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("PKNum")
            .Add("@PrintNum", EnumUDT.EnumUDTType.ActionBy).Value = aoDRV.Item("PrintNum")
            .Add("@DetLineNum", SqlDbType.Int).Value = aoDRV.Item("PLVLPrintDetLineNum")
            .Add("@PLVLDLineNum", SqlDbType.Int).Value = aoDRV.Item("PLVLDLineNum")

            .Add("@BookTitle", SqlDbType.NVarChar, 150).Value = aoDRV.Item("BookTitle")
            ' Description, Remark and Processor are always sent as empty strings rather than NULL,
            ' and the pallet range is always sent as 0 to 0.
            .Add("@Description", SqlDbType.NVarChar, 500).Value = ""

            .Add("@Qty", SqlDbType.Int).Value = aoDRV.Item("deliQty")

            .Add("@SubBarch", SqlDbType.Int).Value = aoDRV.Item("PKBarch1")
            .Add("@TitleBarch", SqlDbType.Int).Value = aoDRV.Item("PKBarch2")

            .Add("@SeqPalletMinNum", SqlDbType.Int).Value = 0
            .Add("@SeqPalletMaxNum", SqlDbType.Int).Value = 0

            .Add("@NumOfCarton", SqlDbType.Int).Value = aoDRV.Item("NumOfCarton")
            ' Unit values for cartons and books are fixed at 1; only the counts themselves
            ' (NumOfCarton, NumOfBook) are read from the row.
            .Add("@UnitOfCarton", SqlDbType.Int).Value = 1

            .Add("@SeqPalletNum", SqlDbType.Int).Value = aoDRV.Item("SeqPalletNum")
            .Add("@NumOfPallet", SqlDbType.Int).Value = aoDRV.Item("NumOfPallet")

            .Add("@NumOfPlate", SqlDbType.Int).Value = aoDRV.Item("SeqPlateNum")
            .Add("@LeaveQty", SqlDbType.Int).Value = aoDRV.Item("LeaveQty")

            .Add("@NumOfBook", SqlDbType.Int).Value = aoDRV.Item("NumOfBook")
            .Add("@UnitOfBook", SqlDbType.Int).Value = 1

            .Add("@NumOfRemain", SqlDbType.Int).Value = aoDRV.Item("NumOfRemain")

            .Add("@Length", SqlDbType.Decimal, 9).Value = aoDRV.Item("Length")
            .Add("@Width", SqlDbType.Decimal, 9).Value = aoDRV.Item("Width")
            .Add("@Height", SqlDbType.Decimal, 9).Value = aoDRV.Item("Height")
            .Add("@Remark", SqlDbType.NVarChar, 200).Value = ""
            .Add("@NetWeight", SqlDbType.Decimal, 9).Value = aoDRV.Item("NetWeight")
            .Add("@GrossWeight", SqlDbType.Decimal, 9).Value = aoDRV.Item("GrossWeight")

            .Add("@Processor", SqlDbType.NVarChar, 200).Value = ""

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loComm
    End Function

    Public Function LargeVehicleDetManSave(ByVal asLVnum As String, ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "LargeVehicleDetManSave"
        With loComm.Parameters
            .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVnum
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV.Item("LineNum")
            .Item("@LineNum").Direction = ParameterDirection.InputOutput

            .Add("@PrintNum", EnumUDT.EnumUDTType.ActionBy).Value = aoDRV.Item("PrintNum")

            .Add("@DetLineNum", SqlDbType.Int).Value = aoDRV.Item("DetLineNum")
            .Add("@BookTitle", SqlDbType.NVarChar, 150).Value = aoDRV.Item("BookTitle")
            .Add("@Qty", SqlDbType.Int).Value = aoDRV.Item("Qty")
            .Add("@NumOfBooks", SqlDbType.Int).Value = aoDRV.Item("NumOfBooks")

            .Add("@UnitOfBooks", SqlDbType.Int).Value = aoDRV.Item("UnitOfBooks")

            .Add("@NumOfRemain", SqlDbType.Int).Value = aoDRV.Item("NumOfRemain")
            .Add("@Description", SqlDbType.NVarChar, 500).Value = aoDRV.Item("Description")
            .Add("@NetWeight", SqlDbType.Decimal, 9).Value = aoDRV.Item("NetWeight")

            .Add("@GrossWeight", SqlDbType.Decimal, 9).Value = aoDRV.Item("GrossWeight")

            .Add("@Processor", SqlDbType.NVarChar, 200).Value = aoDRV.Item("Processor")
            .Add("@Remark", SqlDbType.NVarChar, 200).Value = aoDRV.Item("Remark")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' FGV_Num arrives as a string but is bound to an Int parameter, and the conversion happens
    ''' when the command executes. So "12" is sent as 12, while a non-numeric string fails at
    ''' execution rather than here.
    ''' </summary>
    Public Function GETSuppByFGV(ByVal FGV_Num As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "GETSuppByFGV"

        With loComm.Parameters
            .Add("@FGV_Num", SqlDbType.Int).Value = FGV_Num
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Loads one vehicle by its number, sending Login.LangSeqNum as a TinyInt alongside it.
    ''' </summary>
    Public Function LargeVehicleGetOne(ByVal asLVnum As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "LargeVehicleGetOne"

        With loComm.Parameters
            .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVnum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loComm
    End Function

    Public Function LargeVehicleDetDel(ByVal asLVNum As String, ByVal aiLineNum As String, ByVal PKNum As String, _
                                ByVal PLVLDLineNum As Integer, ByVal PLVLPrintDetLineNum As Integer) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "LargeVehicleDetDel"

        With loComm.Parameters
            .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVNum
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

            .Add("@PKNum", SqlDbType.VarChar, 30).Value = PKNum
            .Add("@PLVLDLineNum", SqlDbType.Int).Value = PLVLDLineNum
            .Add("@PLVLPrintDetLineNum", SqlDbType.Int).Value = PLVLPrintDetLineNum
        End With

        Return loComm
    End Function

    Public Function LargeVehiclePackPlateSave(ByVal PKNum As String, ByVal printNum As String, _
                                              ByVal PLVLPrintDetLineNum As Integer, ByVal NumOfPlate As Integer, ByVal NumOfCarton As Integer, _
                                              ByVal NumOfBook As Integer, ByVal length As Decimal, ByVal width As Decimal, ByVal height As Decimal, _
                                              ByVal NetWeight As Decimal, ByVal GrossWeight As Decimal) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "LargeVehiclePlateSave"
        With loComm.Parameters
            .Add("@PKNum", SqlDbType.VarChar, 20).Value = PKNum
            .Add("@printNum", EnumUDT.EnumUDTType.ActionBy).Value = printNum
            .Add("@PLVLPrintDetLineNum", SqlDbType.Int).Value = PLVLPrintDetLineNum
            .Add("@NumOfPlate", SqlDbType.Int).Value = NumOfPlate
            .Add("@NumOfCarton", SqlDbType.Int).Value = NumOfCarton
            .Add("@NumOfBook", SqlDbType.Int).Value = NumOfBook
            .Add("@length", SqlDbType.Decimal).Value = length
            .Add("@width", SqlDbType.Decimal).Value = width
            .Add("@height", SqlDbType.Decimal).Value = height
            .Add("@NetWeight", SqlDbType.Decimal).Value = NetWeight
            .Add("@GrossWeight", SqlDbType.Decimal).Value = GrossWeight

        End With

        Return loComm
    End Function

    Public Function LargeVehicleCopy(ByVal LVD_LVNum As String, ByVal LVD_LineNum As Integer) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "LargeVehicleCopy"
        With loComm.Parameters
            .Add("@LVD_LVNum", SqlDbType.VarChar, 30).Value = LVD_LVNum
            .Add("@LVD_LineNum", SqlDbType.Int).Value = LVD_LineNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Report source for the vehicle detail printout, keyed by vehicle number and the current
    ''' language sequence.
    ''' </summary>
    Public Function PrnLargeVehicleDetReport(ByVal LVD_LVNum As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PrnLargeVehicleDetReport"

        With loComm.Parameters
            .Add("@LVD_LVNum", SqlDbType.VarChar, 30).Value = LVD_LVNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Produces the same command as PrnLargeVehicleDetReport, with the same procedure and
    ''' parameters; only the argument name differs.
    ''' </summary>
    Public Function PRN_LargeVehicleList(ByVal asLVNum As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PrnLargeVehicleDetReport"

        With loComm.Parameters
            .Add("@LVD_LVNum", SqlDbType.VarChar, 30).Value = asLVNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Summary counterpart of the detail report: it takes the same two parameters but targets
    ''' PrnLargeVehicleDetSummReport.
    ''' </summary>
    Public Function PRN_LargeVehicleSummList(ByVal asLVNum As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "PrnLargeVehicleDetSummReport"

        With loComm.Parameters
            .Add("@LVD_LVNum", SqlDbType.VarChar, 30).Value = asLVNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loComm
    End Function

    Public Function JODetListLargeCombo(ByVal asPrintNum As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "JODetListLargeCombo"

        With loComm.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With


        Return loComm
    End Function

    Public Function GetPackNum4Large(ByVal PrintNum As String, ByVal JODetListNum As Integer) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "GetPackNum4Large"

        With loComm.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
            .Add("@DetLineNum", SqlDbType.Int).Value = JODetListNum
        End With


        Return loComm
    End Function

    ''' <summary>
    ''' Takes no arguments; the only value sent is the current language sequence.
    ''' </summary>
    Public Function GetCompanyCode() As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "GetCompanyCode"

        With loComm.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With


        Return loComm
    End Function

    Public Function GetSuppProfileCode(ByVal CompanyCode As String, ByVal TheKey As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "GetSuppProfileCode"

        With loComm.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@TheKey", SqlDbType.NVarChar, 100).Value = TheKey
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With


        Return loComm
    End Function

    ''' <summary>
    ''' Looks up a supplier name from its code for the current language, sending the language
    ''' sequence as Int.
    ''' </summary>
    Public Function GetSuppProfileNameByCode(ByVal SUPP_Code As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "GetSuppProfileNameByCode"

        With loComm.Parameters
            .Add("@SUPP_Code", SqlDbType.VarChar, 10).Value = SUPP_Code
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With


        Return loComm
    End Function

#End Region

#Region " JOPrdStatus4ShipmentForm"

    ''' <summary>
    ''' Loads production status for shipment for one print number and sub print number, sent as
    ''' VarChar 15 and 10.
    ''' </summary>
    Public Function JOPrdStatus4ShipmentGetOne(ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "JOPrdStatus4ShipmentGetOne"
        With loComm.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Writes the row's JOS_PrdStatus4Shipment value for the given print and sub print numbers.
    ''' JOS_RowVersion is sent as a Timestamp parameter, which SqlClient carries as a byte array.
    ''' </summary>
    Public Function JOPrdStatus4ShipmentSave(ByVal aoDRV As DataRowView, ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "JOPrdStatus4ShipmentSave"

        With loComm.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
            .Add("@PrdStatus", SqlDbType.NVarChar, 100).Value = aoDRV.Item("JOS_PrdStatus4Shipment")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("JOS_RowVersion")
        End With


        Return loComm
    End Function
#End Region

#Region "ShippingSchedule"
    ''' <summary>
    ''' All print numbers travel in one NVarChar(3000) string; how the list is separated is left to
    ''' the caller and the procedure, since this builder does not split it.
    ''' </summary>
    Public Function ShippingSchedulePopupList(ByVal asPrintNumList As String) As SqlCommand
        Dim loComm As New SqlCommand
        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "ShippingSchedulePopupList"
        With loComm.Parameters
            .Add("@PrintNumList", SqlDbType.NVarChar, 3000).Value = asPrintNumList
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' All three Is flags travel alongside all three values, and every value is sent whatever the
    ''' flags say, so this builder does no selection itself. asDeadline is a string bound to a
    ''' DateTime parameter and converted at execution, so an empty or unparsable string fails then
    ''' rather than here.
    ''' </summary>
    Public Function ShippingScheduleSave(ByVal abIsDeadline As Boolean, _
                                            ByVal abIsBooker As Boolean, _
                                            ByVal abIsRemark As Boolean, _
                                            ByVal asDeadline As String, _
                                            ByVal asBookerCode As String, _
                                            ByVal asRemark As String, _
                                            ByVal asPKNum As String, _
                                            ByVal asPrintNum As String, _
                                            ByVal aiLineNum As Integer) As SqlCommand
        Dim loComm As New SqlCommand

        loComm.CommandType = CommandType.StoredProcedure
        loComm.CommandText = "ShippingScheduleSave"
        With loComm.Parameters
            .Add("@IsDeadline", SqlDbType.Bit).Value = abIsDeadline
            .Add("@IsBooker", SqlDbType.Bit).Value = abIsBooker
            .Add("@IsRemark", SqlDbType.Bit).Value = abIsRemark
            .Add("@Deadline", SqlDbType.DateTime).Value = asDeadline
            .Add("@Booker", SqlDbType.VarChar, 50).Value = asBookerCode
            .Add("@Remark", SqlDbType.NVarChar, 100).Value = asRemark
            .Add("@PKNum", SqlDbType.VarChar, 50).Value = asPKNum
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' @LineNum is input only here, unlike in the detail-save builders, so nothing is
            ' returned through it.
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Add("@ActionBy", SqlDbType.VarChar, 50).Value = Login.UserID
        End With

        Return loComm
    End Function
#End Region


End Module
End Namespace
