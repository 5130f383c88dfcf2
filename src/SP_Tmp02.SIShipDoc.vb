' Builds ready-to-run SqlCommand objects for stored procedures that cover shipping instructions,
' packing masters and their extra-detail lines, send documents, notify addresses, invoice
' settlement views and cheque records. Each function creates a new command, sets
' CommandType.StoredProcedure, names the procedure and adds typed parameters. Parameter values
' come from the function's arguments, from a DataRow or DataRowView, or from the shared Login
' values. No command gets a Connection here, so the caller attaches one, and any transaction,
' before executing it. Several commands carry InputOutput parameters that the procedure can
' overwrite, so callers read those back from Parameters after execution.
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP_Tmp02

    ''' <summary>
    ''' Sends the instruction number, document code and document type to SIShipDocSave as
    ''' VarChar(10) each. SqlParameter.Size truncates longer input, so an 11-character instruction
    ''' number reaches the procedure as its first 10 characters.
    ''' </summary>
    Function SIShipDocSave(ByVal asSINum As String, ByVal asDocCode As String, ByVal asDocType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIShipDocSave"

            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 10).Value = asSINum
                .Add("@DocCode", SqlDbType.VarChar, 10).Value = asDocCode
                .Add("@DocType", SqlDbType.VarChar, 10).Value = asDocType

            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Search command whose six Boolean arguments go out as bit flags, with True sent as 1 and
    ''' False as 0; the procedure decides how the flags combine. Company code and language sequence
    ''' are read from Login when the command is built, not when it runs, so a command built before a
    ''' login change keeps the old values.
    ''' </summary>
    Function PKNumSearch4PackJOMaster(ByVal asPrintNum As String, ByVal asPKNum As String, ByVal asCustCode As String, ByVal asCustName As String, ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsClose As Boolean, ByVal abIsAmend As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PKNumSearch4PackJOMaster"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PKNum", SqlDbType.VarChar, 15).Value = asPKNum
                .Add("@CustCode", SqlDbType.VarChar, 22).Value = asCustCode
                ' The customer name is NVarChar, so non-ASCII names keep their characters, while
                ' the codes beside it are VarChar.
                .Add("@CustName", SqlDbType.NVarChar, 60).Value = asCustName
                .Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
                .Add("@IsPost", SqlDbType.Bit).Value = abIsPost
                .Add("@IsClose", SqlDbType.Bit).Value = abIsClose
                .Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
                .Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
                .Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes only the status flags. The packing number is left for the caller to fill in, so one
    ''' built command can be run repeatedly for different numbers.
    ''' </summary>
    Public Function PackMasterSearchOne(ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsClose As Boolean, _
                                        ByVal abIsAmend As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterSearchOne"

            With .Parameters
                ' Added with no value. The caller must assign Parameters("@PKNum").Value before
                ' each execution.
                .Add("@PKNum", SqlDbType.VarChar, 15)
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
                .Add("@IsPost", SqlDbType.Bit).Value = abIsPost
                .Add("@IsClose", SqlDbType.Bit).Value = abIsClose
                .Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
                .Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
                .Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the packing number as VarChar(30), which is wider than the 15 used by the search
    ''' commands above, so any number those accept fits here as well.
    ''' </summary>
    Public Function ShippingMasterDet4SubPrintList(ByVal asPKNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShippingMasterDet4SubPrintList"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Passes the instruction number and the line number together to SIShipSendDocDel; the
    ''' procedure decides which rows that pair removes.
    ''' </summary>
    Public Function SIShipSendDocDel(ByVal ShipInstNum As String, ByVal LineNo As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIShipSendDocDel"
            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 100).Value = ShipInstNum
                .Add("@LineNo", SqlDbType.Int).Value = LineNo
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends four values to SIPrintNumDelete. The instruction number may be up to 100 characters,
    ''' while PKNum and PrintNum are limited to 30, and longer values are cut to those sizes on
    ''' send.
    ''' </summary>
    Public Function SIPrintNumDelete(ByVal ShipInstNum As String, ByVal PKNum As String, ByVal PrintNum As String, ByVal LineNo As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIPrintNumDelete"
            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 100).Value = ShipInstNum
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = PKNum
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
                .Add("@LineNo", SqlDbType.Int).Value = LineNo
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the save for a whole shipping instruction from one DataRowView. Every column read
    ''' below must exist in the row's table, or the indexer throws before the command is returned.
    ''' asSaveMode is passed through unchanged for the procedure to interpret.
    ''' </summary>
    Function SISave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SISave"
            With .Parameters
                ' InputOutput, so the procedure can hand back the instruction number it stored.
                ' The caller reads it from Parameters after execution.
                .Add("@ShipInstNum", SqlDbType.VarChar, 30).Value = aoDRV("ShipInstNum")
                .Item("@ShipInstNum").Direction = ParameterDirection.InputOutput
                .Add("@CustomerName", SqlDbType.NVarChar, 100).Value = aoDRV("Customer")
                .Add("@CustCode", SqlDbType.VarChar, 22).Value = aoDRV("Customercode")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("OrderDate")
                .Add("@PriceTeamCode", SqlDbType.VarChar, 10).Value = aoDRV("PriceTeamCode")
                .Add("@ETD", SqlDbType.DateTime).Value = aoDRV("ETD")
                .Add("@ETA", SqlDbType.DateTime).Value = aoDRV("ETA")
                .Add("@ClearAgent", SqlDbType.NVarChar, 500).Value = aoDRV("ClearAgent")
                .Add("@DocMark", SqlDbType.NVarChar, 500).Value = aoDRV("DocMark")
                .Add("@ForwarderName", SqlDbType.NVarChar, 800).Value = aoDRV("ForwarderName")
                .Add("@Vessel", SqlDbType.NVarChar, 100).Value = aoDRV("Vessel")
                ' From here the parameter and column names differ: @ConsigneeAddr reads PriceMark,
                ' @Document reads OtherDocu, @invoiceAddr reads invoice and @InvoicePriceMark
                ' reads InvoicePrice. Renaming a column in the table means changing the matching
                ' line here.
                .Add("@ConsigneeAddr", SqlDbType.NVarChar, 500).Value = aoDRV("PriceMark")
                .Add("@FinalAddr", SqlDbType.NVarChar, 500).Value = aoDRV("FinalAddr")
                .Add("@Remark", SqlDbType.NVarChar, 2000).Value = aoDRV("Remark")
                .Add("@Document", SqlDbType.NVarChar, 2000).Value = aoDRV("OtherDocu")
                .Add("@invoiceAddr", SqlDbType.NVarChar, 500).Value = aoDRV("invoice")
                .Add("@InvoicePriceMark", SqlDbType.NVarChar, 100).Value = aoDRV("InvoicePrice")
                ' The row's timestamp is sent in and, because the parameter is InputOutput, can
                ' come back changed. Writing the returned value into the row lets the next save
                ' send the version the database now holds.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                ' The acting user comes from Login, not from the row.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Parameterless command for SentTypeListCombo.
    ''' </summary>
    Function SentTypeListCombo() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SentTypeListCombo"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists notify addresses for one instruction number, sent as VarChar(10).
    ''' </summary>
    Function SINotifyAddrListAll(ByVal asSINum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SINotifyAddrListAll"
            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 10).Value = asSINum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The line number arrives as a String but the parameter is typed Int, so the text is converted
    ''' when the command executes. Text that is not a whole number fails at that point rather than
    ''' here.
    ''' </summary>
    Function NotifyAddrDelete(ByVal asSINum As String, ByVal aiLineNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "NotifyAddrDelete"
            With .Parameters
                .Add("@SINum", SqlDbType.NVarChar, 10).Value = asSINum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function

    Public Function PackExtraDetDelete(ByVal asSINum As String, ByVal aiLineNum As String, ByVal aiPKJOM_Line As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackExtraDetDelete"
            With .Parameters
                .Add("@PKNum", SqlDbType.NVarChar, 10).Value = asSINum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@PKJOM_Line", SqlDbType.Int).Value = aiPKJOM_Line
            End With
        End With
        Return loCmd
    End Function

    Function GetSIShipDocListDesc(ByVal asPKNum As String, ByVal asDocType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetSIShipDocListDesc"
            With .Parameters
                .Add("@SINum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@DocType", SqlDbType.NVarChar, 15).Value = asDocType
                ' Seeded with an empty string so the parameter has a value to send. Size 1000 also
                ' bounds the returned text, so a longer list arrives cut to 1000 characters.
                .Add("@DocDescList", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@DocDescList").Direction = ParameterDirection.InputOutput
                ' The size argument has no effect on TinyInt, because that type has a fixed
                ' length.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The send mode and target go as NVarChar, while the email address is VarChar(50), which holds
    ''' only non-Unicode text. The save mode is passed through as given.
    ''' </summary>
    Function SISendDocumentSave(ByVal asSINum As String, ByVal asSendType As String, ByVal asSendTo As String, ByVal asSendMark As String, ByVal asSaveMode As String, ByVal asEmailAddress As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SISendDocumentSave"
            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 10).Value = asSINum
                .Add("@sendType", SqlDbType.NVarChar, 15).Value = asSendType
                .Add("@SendTo", SqlDbType.NVarChar, 20).Value = asSendTo
                .Add("@SendMark", SqlDbType.NVarChar, 500).Value = asSendMark
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                .Add("@SI_EmailAddress", SqlDbType.VarChar, 50).Value = asEmailAddress
            End With
        End With
        Return loCmd
    End Function

    Function PackMasterAmend(ByVal asSINum As String, ByVal asCause As String, ByVal asStatus As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterAmendCause"
            With .Parameters
                .Add("@PKnum", SqlDbType.VarChar, 10).Value = asSINum
                .Add("@statu", SqlDbType.NVarChar, 15).Value = asStatus
                .Add("@cause", SqlDbType.NVarChar, 200).Value = asCause
                .Add("@ActionBy", SqlDbType.NVarChar, 500).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the send documents for one instruction number, sent as VarChar(10).
    ''' </summary>
    Function SISendDocuListAll(ByVal asSINum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SISendDocuListAll"
            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 10).Value = asSINum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Lists invoice prices for one instruction number, sent as VarChar(10).
    ''' </summary>
    Function SIInvoicePriceListAll(ByVal asSINum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIInvoicePriceListAll"
            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 10).Value = asSINum
            End With
        End With
        Return loCmd
    End Function

    Function SIOtherSave(ByVal asPKNum As String, ByVal asSINum As String, ByVal asPrintNum As String, ByVal aslinenum As String, ByVal asEngName As String, ByVal aslangType As String, ByVal asbanch As String, ByVal asKeyWord As String, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIOtherSave"
            With .Parameters
                .Add("@ShipInstNum", SqlDbType.VarChar, 10).Value = asSINum
                .Add("@PKNum", SqlDbType.VarChar, 10).Value = asPKNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintEngName", SqlDbType.NVarChar, 100).Value = asEngName
                .Add("@linenum", SqlDbType.NVarChar, 100).Value = aslinenum
                .Add("@banch", SqlDbType.NVarChar, 100).Value = asbanch
                .Add("@langtype", SqlDbType.NVarChar, 100).Value = aslangType
                .Add("@KeyWord", SqlDbType.NVarChar, 30).Value = asKeyWord
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Saves from loose values. Fields the caller does not supply (image, barcode flag, extra-box
    ''' flag, box dimensions, purchase number and extra line number) are sent as DBNull or 0.
    ''' </summary>
    Public Function PackExtraDetSave(ByVal asPKNum As String, _
                                     ByVal asprintLine As String, ByVal asprintNum As String, ByVal asprintBookName As String, _
                                     ByVal asprintLaneNum As String, ByVal aspackExtraType As String, ByVal asPackExtra As String, ByVal asPackExtraRemark As String, _
                                     ByVal asSaveMode As String, ByVal PKJOM_Line As Integer, ByVal Unit As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackExtraDetSave"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 10).Value = asPKNum
                .Add("@printLine", SqlDbType.NVarChar, 15).Value = asprintLine
                .Add("@printNum", SqlDbType.NVarChar, 20).Value = asprintNum
                .Add("@printBookName", SqlDbType.NVarChar, 500).Value = asprintBookName
                .Add("@printLaneNum", SqlDbType.NVarChar, 50).Value = asprintLaneNum
                .Add("@packExtraType", SqlDbType.NVarChar, 10).Value = aspackExtraType
                .Add("@PackExtraNum", SqlDbType.NVarChar, 10).Value = asPackExtra
                .Add("@PackExtraRemark", SqlDbType.NVarChar, 500).Value = asPackExtraRemark
                ' DBNull.Value sends SQL NULL rather than an empty binary value.
                .Add("@packImage", SqlDbType.Binary).Value = DBNull.Value
                ' The Integer 0 sent to a bit parameter arrives as false.
                .Add("@packIsBarCode", SqlDbType.Bit).Value = 0
                .Add("@IsExtraBox", SqlDbType.Bit).Value = 0
                .Add("@BoxLong", SqlDbType.Decimal).Value = 0
                .Add("@BoxWidth", SqlDbType.Decimal).Value = 0
                .Add("@BoxHigh", SqlDbType.Decimal).Value = 0
                .Add("@PurchaseNum", SqlDbType.Int).Value = 0
                .Add("@packExtraLineno", SqlDbType.Int).Value = 0
                .Add("@PKJOM_Line", SqlDbType.Int).Value = PKJOM_Line
                ' Unit is a String but goes out as Int, so it must hold whole-number text such as
                ' "3" when the command executes.
                .Add("@Unit", SqlDbType.Int).Value = Unit
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function PackExtraDetUpd(ByVal asmoR As DataRow, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackExtraDetSave"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 10).Value = asmoR("PKNum")
                .Add("@printLine", SqlDbType.NVarChar, 15).Value = asmoR("printLine")
                .Add("@printNum", SqlDbType.NVarChar, 20).Value = asmoR("printNum")
                .Add("@printBookName", SqlDbType.NVarChar, 500).Value = asmoR("printBookName")
                .Add("@printLaneNum", SqlDbType.NVarChar, 10).Value = asmoR("PrintLangeNum")
                .Add("@packExtraType", SqlDbType.NVarChar, 10).Value = asmoR("packExtraType")
                .Add("@PackExtraNum", SqlDbType.Int).Value = asmoR("PackExtraNum")
                .Add("@PackExtraRemark", SqlDbType.NVarChar, 500).Value = asmoR("PackExtraRemark")
                .Add("@packImage", SqlDbType.Binary).Value = asmoR("packImage")
                .Add("@packIsBarCode", SqlDbType.Bit).Value = asmoR("packIsBarCode")
                .Add("@IsExtraBox", SqlDbType.Bit).Value = asmoR("IsExtraBox")
                .Add("@BoxLong", SqlDbType.Decimal).Value = asmoR("BoxLong")
                .Add("@BoxWidth", SqlDbType.Decimal).Value = asmoR("BoxWidth")
                .Add("@BoxHigh", SqlDbType.Decimal).Value = asmoR("BoxHigh")
                .Add("@PurchaseNum", SqlDbType.Int).Value = asmoR("PurchaseNum")
                .Add("@packExtraLineno", SqlDbType.Int).Value = asmoR("packExtraLineno")
                .Add("@PKJOM_Line", SqlDbType.Int).Value = asmoR("PKJOM_Line")
                ' Unlike the other fields, @Unit is always sent here as an empty string.
                .Add("@Unit", SqlDbType.NVarChar, 100).Value = ""
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function PackExtraDetlist(ByVal asPKNum As String, ByVal asprintLine As String, ByVal asprintNum As String, ByVal asline As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackExtraDetlist"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 10).Value = asPKNum
                .Add("@printLine", SqlDbType.NVarChar, 15).Value = asprintLine
                .Add("@printNum", SqlDbType.NVarChar, 20).Value = asprintNum
                .Add("@PKJOM_Line", SqlDbType.Int).Value = asline
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The function name and the procedure name differ: this builds a call to PackMasterReCalculate
    ''' for one packing number.
    ''' </summary>
    Public Function PackMasterCalculate(ByVal asPKNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterReCalculate"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            End With
        End With
        Return loCmd
    End Function

    Public Function SIMasterCopy(ByVal sSOMOrderNum) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIMasterCopy"
            With .Parameters
                .Add("@SI_OrderNum", SqlDbType.VarChar, 22).Value = sSOMOrderNum
                .Item("@SI_OrderNum").Direction = ParameterDirection.InputOutput
                .Add("@LoginEmpl_Code", SqlDbType.VarChar, 22).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function PKMasterCopy(ByVal sSOMOrderNum) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PKMasterCopy"
            With .Parameters
                .Add("@PK_OrderNum", SqlDbType.VarChar, 22).Value = sSOMOrderNum
                .Item("@PK_OrderNum").Direction = ParameterDirection.InputOutput
                .Add("@LoginEmpl_Code", SqlDbType.VarChar, 22).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Parameterless command for FileTypeListCombo.
    ''' </summary>
    Function FileTypeListCombo() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FileTypeListCombo"
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Parameterless command; the procedure it calls is ChequeInfoList.
    ''' </summary>
    Public Function GetChequeInfoList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ChequeInfoList"

        End With
        Return loCmd
    End Function

#Region " View "
    ''' <summary>
    ''' Settlement detail for one order. The language sequence goes as Int here, while most commands
    ''' above send it as TinyInt.
    ''' </summary>
    Public Function SalesInvoiceDetailForSettlement_Poup_View1(ByVal OrderNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesInvoiceDetailForSettlement_Poup_View1"
            With .Parameters
                .Add("@OrderNum", SqlDbType.NVarChar, 30).Value = OrderNum
                .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Date-range view. startTime and endTime go as DateTime, the creator filter is the logged-in
    ''' employee code from Login, and asFINDate is sent as text that is cut to 10 characters if
    ''' longer.
    ''' </summary>
    Public Function SalesInvoiceDetailForSettlement_Poup_View(ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal asFINDate As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesInvoiceDetailForSettlement_Poup_View"
            With .Parameters
                .Add("@Started", SqlDbType.DateTime).Value = startTime
                .Add("@End", SqlDbType.DateTime).Value = endTime
                .Add("@CreatedBy", SqlDbType.NVarChar, 20).Value = Login.EmplCode
                .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
                .Add("@SC_FINDate", SqlDbType.NVarChar, 10).Value = asFINDate
            End With
        End With
        Return loCmd
    End Function

#End Region
    Public Function GetChequeInfo(ByVal ChequeNum As String, ByVal CustCode As String, ByVal CustName As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ChequeInfoGetAll"
            With .Parameters
                .Add("@ChuqueNum", SqlDbType.VarChar, 30).Value = ChequeNum
                .Add("@CustCode", SqlDbType.NVarChar, 20).Value = CustCode
                .Add("@CustName", SqlDbType.NVarChar, 50).Value = CustName
            End With
        End With
        Return loCmd
    End Function

    Public Function DeleteChequeInfo(ByVal ChequeNum As String, ByVal ButtonFunction As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ChequeDeleteByChequeNum"
            With .Parameters
                .Add("@chequeNum", SqlDbType.VarChar, 30).Value = ChequeNum
                .Add("@ButtionFunction", SqlDbType.NVarChar, 10).Value = ButtonFunction
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up one cheque by its number, sent as VarChar(30).
    ''' </summary>
    Public Function GetChequeInfoByChequeNum(ByVal chequeNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetChequeInfoByChequeNum"
            With .Parameters
                .Add("@chequeNum", SqlDbType.VarChar, 30).Value = chequeNum
            End With
        End With
        Return loCmd
    End Function

End Module
End Namespace
