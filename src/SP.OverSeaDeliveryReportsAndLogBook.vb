' Builds ready-to-run SqlCommand objects for stored procedures that serve overseas delivery,
' invoices, the log book, packing lists, shipping schedules and sales orders. No function opens a
' connection or executes anything, so the caller must attach a connection (and any transaction),
' run the command, and read back output parameters afterwards. Values come from plain arguments,
' from a DataRowView's named columns, or from the shared Login session (user, company and language
' number), so a valid login must exist before most of these are called. Output values appear only
' in GetPackingListEmployee and LogBookCountOfCBM.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Copies one substituted-goods row into the procedure's parameters column by column; a DBNull
    ''' in the row is sent as SQL NULL, and a column name missing from the row's table throws before
    ''' any command is returned. asSaveMode is passed through untouched, so whether the procedure
    ''' inserts or updates is decided by the procedure, not here.
    ''' </summary>
    Function OverSeaDeliverySubstitutedSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Const PROC_NAME As String = "OverSeaDeliverySubstitutedSave"

        Dim loPar As SqlParameterCollection
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = PROC_NAME
        loPar = loCmd.Parameters

        ' Sizes on the NVarChar parameters cap what is sent, so a longer text is cut to that
        ' length rather than rejected.
        loPar.Add("@OSDS_PackingLlistNum", SqlDbType.NVarChar, 100).Value = aoDRV.Item("OSDS_PackingLlistNum")
        loPar.Add("@OSDS_LineNo", SqlDbType.Int).Value = aoDRV.Item("OSDS_LineNo")
        loPar.Add("@OSDS_ContaierNo", SqlDbType.NVarChar, 200).Value = aoDRV.Item("OSDS_ContaierNo")
        loPar.Add("@OSDS_SealNumber", SqlDbType.NVarChar, 200).Value = aoDRV.Item("OSDS_SealNumber")
        loPar.Add("@OSDS_SubstitutedPallet", SqlDbType.Int).Value = aoDRV.Item("OSDS_SubstitutedPallet")
        loPar.Add("@OSDS_SubstitutedCartons", SqlDbType.Int).Value = aoDRV.Item("OSDS_SubstitutedCartons")
        loPar.Add("@OSDS_SubstitutedQuantity", SqlDbType.Int).Value = aoDRV.Item("OSDS_SubstitutedQuantity")
        loPar.Add("@OSDS_SubstitutedCBM", SqlDbType.Decimal).Value = aoDRV.Item("OSDS_SubstitutedCBM")
        loPar.Add("@OSDS_SubstitutedNW", SqlDbType.Decimal).Value = aoDRV.Item("OSDS_SubstitutedNW")
        loPar.Add("@OSDS_SubstitutedGW", SqlDbType.Decimal).Value = aoDRV.Item("OSDS_SubstitutedGW")
        loPar.Add("@OSDS_Remark", SqlDbType.NVarChar, 1000).Value = aoDRV.Item("OSDS_Remark")

        ' The acting user is taken from the Login session, not from the row, so a caller cannot
        ' record another user through the row's data.
        loPar.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        loPar.Add("@SaveMode", SqlDbType.NVarChar, 100).Value = asSaveMode

        Return loCmd
    End Function

    ''' <summary>
    ''' Declared without a return type, so the command comes back as Object and callers must treat
    ''' it as a SqlCommand themselves; the three report functions that follow take the same delivery
    ''' number and language and differ only in procedure name.
    ''' </summary>
    Function OverSeaDelivery4ReportMaster(ByVal OSD_Num As String)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDelivery4ReportMaster"
        loPar = loCmd.Parameters

        loPar.Add("@OSD_Num", SqlDbType.VarChar, 100).Value = OSD_Num
        ' TinyInt only holds 0 to 255, so a language number outside that range fails when the
        ' command runs, not here.
        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        Return loCmd

    End Function

    Function OverSeaDelivery4ReportSubstituted(ByVal OSD_Num As String)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDelivery4ReportSubstituted"
        loPar = loCmd.Parameters

        loPar.Add("@OSD_Num", SqlDbType.VarChar, 100).Value = OSD_Num
        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loCmd

    End Function

    Function OverSeaDelivery4ReportDet(ByVal OSD_Num As String)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDelivery4ReportDet"
        loPar = loCmd.Parameters

        loPar.Add("@OSD_Num", SqlDbType.VarChar, 100).Value = OSD_Num
        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loCmd

    End Function

    Function OverSeaDeliveryInVoice4ReportMaster(ByVal ShipInstNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryInVoice4ReportMaster"
        loPar = loCmd.Parameters

        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        loPar.Add("@PackingNum", SqlDbType.NVarChar, 100).Value = ShipInstNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Same inputs as the invoice master command, so both report parts can be filled from one
    ''' number.
    ''' </summary>
    Function OverSeaDeliveryInVoice4ReportDetail(ByVal ShipInstNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryInVoice4ReportDetail"
        loPar = loCmd.Parameters

        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        loPar.Add("@PackingNum", SqlDbType.NVarChar, 100).Value = ShipInstNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Both dates go in as DateTime with their time part; a caller that wants whole days must set
    ''' the times before calling.
    ''' </summary>
    Function LogBookAdd(ByVal BeginDate As Date, ByVal EndDate As Date) As SqlCommand

        Dim loPar As SqlParameterCollection

        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LogBookAdd"

        loPar = loCmd.Parameters

        loPar.Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
        loPar.Add("@EndDate", SqlDbType.DateTime).Value = EndDate
        Return loCmd
    End Function

    ''' <summary>
    ''' All filters go straight through; none are trimmed or defaulted here, so any narrowing by
    ''' empty text is done by the procedure.
    ''' </summary>
    Function LogBookList(ByVal BeginDate As Date, ByVal EndDate As Date, ByVal PrintNum As String, ByVal Cust As String, _
    ByVal BL As String, ByVal WayBy As String, ByVal Country As String) As SqlCommand

        Dim loPar As SqlParameterCollection

        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LogBookList"

        loPar = loCmd.Parameters

        loPar.Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
        loPar.Add("@EndDate", SqlDbType.DateTime).Value = EndDate
        ' A Nothing string leaves the parameter's Value null rather than DBNull, so ADO.NET treats
        ' the parameter as not supplied; pass DBNull.Value to send a real NULL.
        loPar.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
        loPar.Add("@Cust", SqlDbType.NVarChar, 100).Value = Cust
        loPar.Add("@BL", SqlDbType.NVarChar, 100).Value = BL
        loPar.Add("@WayBy", SqlDbType.NVarChar, 100).Value = WayBy
        loPar.Add("@Country", SqlDbType.NVarChar, 50).Value = Country

        Return loCmd
    End Function

    Function PackingListInsurance4Report(ByVal BeginDate As Date, ByVal EndDate As Date) As SqlCommand

        Dim loPar As SqlParameterCollection

        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingListInsurance4Report"

        loPar = loCmd.Parameters

        ' The BeginDate and EndDate arguments are sent as @BeginETD and @EndETD, so the range here
        ' is applied to whatever the procedure compares those two against.
        loPar.Add("@BeginETD", SqlDbType.DateTime).Value = BeginDate
        loPar.Add("@EndETD", SqlDbType.DateTime).Value = EndDate
        Return loCmd

    End Function

    ''' <summary>
    ''' Carries no parameters; the command is only the procedure name and type.
    ''' </summary>
    Function GetHistoryRecord4PackingDeclartion() As SqlCommand

        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetHistoryRecord4PackingDeclartion"

        Return loCmd

    End Function

    ''' <summary>
    ''' Like the command above, only the procedure name is set, with nothing sent in.
    ''' </summary>
    Function LogBookUpdate() As SqlCommand

        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LogBookUpdate"

        Return loCmd

    End Function

    ''' <summary>
    ''' Also parameterless; any state it acts on lives on the server side.
    ''' </summary>
    Function LogBookUpdateTempDrop() As SqlCommand

        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LogBookUpdateTempDrop"

        Return loCmd

    End Function

    ''' <summary>
    ''' Both keys are sent as text, so a caller passing a number gets it converted to its string
    ''' form first.
    ''' </summary>
    Function ShippingMarksGetAll(ByVal PKNum As String, ByVal PrintNum As String) As SqlCommand

        Dim loPar As SqlParameterCollection

        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ShippingMarksGetAll"

        loPar = loCmd.Parameters
        loPar.Add("@PKNum", SqlDbType.NVarChar, 200).Value = PKNum
        loPar.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Copies a whole delivery by number, recording Login.UserID as the actor.
    ''' </summary>
    Function OverSeaDeliveryCopy(ByVal OSDNum As String) As SqlCommand
        Dim loPar As SqlParameterCollection
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryCopy"

        loPar = loCmd.Parameters
        loPar.Add("@OSD_Num", SqlDbType.NVarChar, 200).Value = OSDNum
        loPar.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        Return loCmd

    End Function

    ''' <summary>
    ''' Copies one detail line picked by number plus line number; the actor here is Login.LoginID,
    ''' whereas OverSeaDeliveryCopy sends Login.UserID.
    ''' </summary>
    Function OverSeaDeliveryDetCopy(ByVal OSDNum As String, ByVal LineNo As Integer) As SqlCommand
        Dim loPar As SqlParameterCollection
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryDetCopy"

        loPar = loCmd.Parameters
        loPar.Add("@OSDD_Num", SqlDbType.NVarChar, 200).Value = OSDNum
        loPar.Add("@OSDD_LineNo", SqlDbType.Int).Value = LineNo
        loPar.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID
        Return loCmd
    End Function

    Function InvoiceCaptionCombo() As SqlCommand
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "InvoiceCaptionCombo"

        Return loCmd
    End Function

    ''' <summary>
    ''' Mirrors the detail copy for invoice lines, with the same key pair and the same Login.LoginID
    ''' actor.
    ''' </summary>
    Function OverSeaDeliveryInvoiceCopy(ByVal OSDNum As String, ByVal LineNo As Integer) As SqlCommand
        Dim loPar As SqlParameterCollection
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryInvoiceCopy"

        loPar = loCmd.Parameters
        loPar.Add("@OSDI_Num", SqlDbType.NVarChar, 200).Value = OSDNum
        loPar.Add("@OSDI_LineNo", SqlDbType.Int).Value = LineNo
        loPar.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID

        Return loCmd
    End Function

    ''' <summary>
    ''' Only the number is sent; whether a delivery exists is read from whatever the procedure
    ''' returns when the caller executes it.
    ''' </summary>
    Function CheckOverSeaDeliveryExistsSI(ByVal SINum As String) As SqlCommand
        Dim loPar As SqlParameterCollection
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CheckOverSeaDeliveryExistsSI"

        loPar = loCmd.Parameters
        loPar.Add("@SINum", SqlDbType.NVarChar, 200).Value = SINum
        Return loCmd
    End Function

    ''' <summary>
    ''' UserID comes from the caller here rather than from Login, so one user can act on another
    ''' employee's assignment; SaveMode is passed through as text for the procedure to interpret.
    ''' </summary>
    Function PackingListEmployeeAction(ByVal PackingListNum As String, ByVal UserID As String, ByVal SaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingListEmployeeAction"
        loPar = loCmd.Parameters

        loPar.Add("@PackingListNum", SqlDbType.NVarChar, 200).Value = PackingListNum
        loPar.Add("@UserID", SqlDbType.NVarChar, 200).Value = UserID
        loPar.Add("@SaveMode", SqlDbType.NVarChar, 200).Value = SaveMode

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists employees of one packing list along with the session language.
    ''' </summary>
    Function PackingListEmployeeList(ByVal PackingListNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingListEmployeeList"

        loPar = loCmd.Parameters
        loPar.Add("@PackingListNum", SqlDbType.NVarChar, 200).Value = PackingListNum
        loPar.Add("@LangSeqNum ", SqlDbType.NVarChar, 200).Value = Login.LangSeqNum
        Return loCmd

    End Function

    Function GetPackingListEmployee(ByVal PackingListNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "GetPackingListEmployee"

        loPar = loCmd.Parameters
        loPar.Add("@PackingListNum", SqlDbType.NVarChar, 200).Value = PackingListNum
        ' The empty start value is what gets sent in; the 200 size also caps the text the
        ' procedure can hand back, so a longer list arrives cut to 200 characters.
        loPar.Add("@PackingListEmployeeList", SqlDbType.NVarChar, 200).Value = ""
        loPar.Item("@PackingListEmployeeList").Direction = ParameterDirection.InputOutput

        loPar.Add("@LangSeqNum ", SqlDbType.TinyInt).Value = Login.LangSeqNum
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the packing number with Login.UserID as text; the check's outcome comes from the
    ''' procedure's result when run.
    ''' </summary>
    Function CheckPackingListUpdate(ByVal PackingListNum As String) As SqlCommand
        Dim loPar As SqlParameterCollection

        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CheckPackingListUpdate"


        loPar = loCmd.Parameters
        loPar.Add("@PackingListNum", SqlDbType.NVarChar, 100).Value = PackingListNum
        loPar.Add("@ActionBy ", SqlDbType.NVarChar, 100).Value = Login.UserID

        Return loCmd
    End Function

    Function InPhase4PCPOverSeaDeliveryBillings(ByVal PackingListNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "InPhase4PCPOverSeaDeliveryBillings"
        loPar = loCmd.Parameters

        loPar.Add("@PackinglistNum", SqlDbType.NVarChar, 100).Value = PackingListNum

        Return loCmd
    End Function

    ''' <summary>
    ''' All ten values come straight from arguments, so the caller must supply every one; the three
    ''' Decimal values go without set precision or scale, which ADO.NET then infers from each value.
    ''' </summary>
    Function LogBookEditSerial(ByVal PackingListNum As String, ByVal BL As String, _
    ByVal CBM As Decimal, ByVal kgs As Decimal, ByVal Amount As Decimal, ByVal forwarders As String, _
    ByVal Latecomefee As String, ByVal Deadfeicht As String, ByVal Remark As String, ByVal Name As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LogBookEditSerial"
        loPar = loCmd.Parameters

        loPar.Add("@PackingListNum", SqlDbType.NVarChar, 100).Value = PackingListNum
        loPar.Add("@BL", SqlDbType.NVarChar, 100).Value = BL
        loPar.Add("@CBM", SqlDbType.Decimal).Value = CBM
        loPar.Add("@kgs", SqlDbType.Decimal).Value = kgs
        loPar.Add("@Amount", SqlDbType.Decimal).Value = Amount
        loPar.Add("@forwarders", SqlDbType.NVarChar, 100).Value = forwarders
        loPar.Add("@Latecomefee", SqlDbType.NVarChar, 100).Value = Latecomefee
        loPar.Add("@Deadfeicht", SqlDbType.NVarChar, 100).Value = Deadfeicht
        ' Remark is capped at 100 characters here, so longer remarks are cut before they reach the
        ' procedure.
        loPar.Add("@Remark", SqlDbType.NVarChar, 100).Value = Remark
        loPar.Add("@Name", SqlDbType.NVarChar, 100).Value = Name

        Return loCmd


    End Function

    ''' <summary>
    ''' Returns totals through output parameters rather than rows; read each one's Value after the
    ''' command has executed.
    ''' </summary>
    Function LogBookCountOfCBM(ByVal beginTime As Date, ByVal endTime As Date, ByVal forwarders As String, ByVal Country As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LogBookCountOfCBM"

        loPar = loCmd.Parameters
        ' AllCBM and Container3 are InputOutput, so their start value of 0 is also sent in, while
        ' Container1, Container2 and Container4 are Output only and send nothing.
        loPar.Add("@AllCBM", SqlDbType.Decimal).Value = 0
        loPar.Item("@AllCBM").Direction = ParameterDirection.InputOutput
        loPar.Add("@Container1", SqlDbType.Int).Value = 0
        loPar.Item("@Container1").Direction = ParameterDirection.Output
        loPar.Add("@Container2", SqlDbType.Int).Value = 0
        loPar.Item("@Container2").Direction = ParameterDirection.Output
        ' Int, like the other container counts, so counts above 255 are carried whole.
        loPar.Add("@Container3", SqlDbType.Int).Value = 0
        loPar.Item("@Container3").Direction = ParameterDirection.InputOutput
        loPar.Add("@Container4", SqlDbType.Int).Value = 0
        loPar.Item("@Container4").Direction = ParameterDirection.Output
        ' The forwarders argument is sent as @WayBy, the same filter name LogBookList uses.
        loPar.Add("@WayBy", SqlDbType.NVarChar, 100).Value = forwarders
        loPar.Add("@Country", SqlDbType.NVarChar, 50).Value = Country
        loPar.Add("@BeginDate", SqlDbType.DateTime).Value = beginTime
        loPar.Add("@EndDate", SqlDbType.DateTime).Value = endTime
        Return loCmd


    End Function

    ''' <summary>
    ''' BookLineNum is a string placed in an Int parameter, so it is converted only when the command
    ''' runs; text such as "3" works, while empty or non-numeric text fails at execution.
    ''' </summary>
    Function ShippingSchedulePOST(ByVal PKNum As String, ByVal BookPrintNum As String, ByVal BookLineNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ShippingSchedulePOST"
        loPar = loCmd.Parameters

        loPar.Add("@PKNum", SqlDbType.NVarChar, 100).Value = PKNum
        loPar.Add("@BookPrintNum", SqlDbType.NVarChar, 100).Value = BookPrintNum
        loPar.Add("@BookLineNum", SqlDbType.Int).Value = BookLineNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Returns Object, as no return type is declared; the four date bounds are strings placed in
    ''' DateTime parameters, so each must parse as a date when the command runs, and an empty string
    ''' fails there rather than here.
    ''' </summary>
    Function ShippingScheduleList4POST(ByVal asPrintNum As String, ByVal asFinishDateFrom As String, ByVal asFinishDateTo As String, _
    ByVal asDeadlineFrom As String, ByVal asDeadlineTo As String, ByVal IsNeedDeadLine As Boolean)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ShippingScheduleList4POST"
        loPar = loCmd.Parameters

        ' VarChar of 15 caps the print number, so a longer one is cut to its first 15 characters.
        loPar.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        loPar.Add("@FinishDateFrom", SqlDbType.DateTime).Value = asFinishDateFrom
        loPar.Add("@FinishDateTo", SqlDbType.DateTime).Value = asFinishDateTo
        loPar.Add("@DeadlineFrom", SqlDbType.DateTime).Value = asDeadlineFrom
        loPar.Add("@DeadlineTo", SqlDbType.DateTime).Value = asDeadlineTo
        ' The flag travels as Bit, so True is sent as 1 and False as 0.
        loPar.Add("@IsNeedDeadLine", SqlDbType.Bit).Value = IsNeedDeadLine
        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Company and language come from the Login session, and every other filter comes from the
    ''' caller, so the same call returns different results for users of different companies.
    ''' </summary>
    Function SalesOrderFileList(ByVal asStatusCode As String, ByVal asPrintNum As String, ByVal asPrintName As String, _
    ByVal asSalesman As String, ByVal asCS As String, ByVal asNotCreateRount As Boolean, ByVal asBindTypeText As String, _
    ByVal asPriceTermText As String, ByVal asSONum As String, ByVal asCustCode As String, ByVal asLoginEmplCode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SalesOrderFileList"
        loPar = loCmd.Parameters

        loPar.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        loPar.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
        loPar.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        loPar.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
        loPar.Add("@Salesman", SqlDbType.NVarChar, 50).Value = asSalesman
        loPar.Add("@CS", SqlDbType.NVarChar, 50).Value = asCS
        ' Although its prefix reads like a string, this argument is Boolean and goes as Bit.
        loPar.Add("@NotCreateRount", SqlDbType.Bit).Value = asNotCreateRount
        loPar.Add("@BindTypeText", SqlDbType.NVarChar, 50).Value = asBindTypeText
        loPar.Add("@PriceTermText", SqlDbType.NVarChar, 50).Value = asPriceTermText
        loPar.Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        loPar.Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
        loPar.Add("@LoginEmpl_Code", SqlDbType.NVarChar, 100).Value = asLoginEmplCode

        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up a delivery by print number in the session language; returns Object like the other
    ''' functions declared without a type.
    ''' </summary>
    Function OverSeaDeliveryGetByPrintNum(ByVal asPrintNum As String)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryGetByPrintNum"
        loPar = loCmd.Parameters

        loPar.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = asPrintNum
        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches by print number alone, with no language or user sent.
    ''' </summary>
    Function JOOtherGetOne(ByVal asPrintNum As String)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOOtherGetOne"
        loPar = loCmd.Parameters

        loPar.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = asPrintNum

        Return loCmd
    End Function

    Function JOOtherSave(ByVal aoDRV As DataRowView)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOOtherSave"
        loPar = loCmd.Parameters

        loPar.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = aoDRV.Item("JOO_PrintNum")
        loPar.Add("@BookContent", SqlDbType.NVarChar, 500).Value = aoDRV.Item("JOO_BookContent")
        ' CInt must get a number or numeric text and fails on DBNull; it rounds halves to even, so
        ' 2.5 becomes 2 and 3.5 becomes 4.
        loPar.Add("@TypeDesc", SqlDbType.Int, 4).Value = CInt(aoDRV.Item("JOO_TypeDesc"))
        loPar.Add("@IsReprint", SqlDbType.Bit, 1).Value = aoDRV.Item("JOO_IsReprint")
        loPar.Add("@CustomsDeclaration", SqlDbType.NVarChar, 500).Value = aoDRV.Item("JOO_CustomsDeclaration")
        loPar.Add("@Login", SqlDbType.NVarChar, 10).Value = Login.UserID

        Return loCmd
    End Function

    ''' <summary>
    ''' Print number is capped at 15 characters, the same width ShippingScheduleList4POST uses.
    ''' </summary>
    Function ShippingScheduleGetByPrintNum(ByVal asPrintNum As String)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ShippingScheduleGetByPrintNum"
        loPar = loCmd.Parameters

        loPar.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum

        Return loCmd
    End Function

    Function PackMasterGet4KPI(ByVal FromDate As Date, ByVal ToDate As Date)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackMasterGet4KPI"
        loPar = loCmd.Parameters

        loPar.Add("@ApproveDataFrom", SqlDbType.DateTime).Value = FromDate
        loPar.Add("@ApproveDataTo", SqlDbType.DateTime).Value = ToDate

        Return loCmd
    End Function

    ''' <summary>
    ''' The ID is sent as text; the procedure receives it as NVarChar even if the stored ID is
    ''' numeric.
    ''' </summary>
    Function PackingListFileDelete(ByVal PLF_ID As String)

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PackingListFileDelete"
        loPar = loCmd.Parameters

        loPar.Add("@PLF_ID", SqlDbType.NVarChar, 100).Value = PLF_ID

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists sales order data for an invoice by print number, in the session language.
    ''' </summary>
    Function SOMasterList4Invoice(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "SOMasterList4Invoice"
        loPar = loCmd.Parameters

        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        loPar.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = asPrintNum

        Return loCmd
    End Function

    Function LargeVehicleList4Invoice(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LargeVehicleList4Invoice"
        loPar = loCmd.Parameters

        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        loPar.Add("@PringNum", SqlDbType.NVarChar, 100).Value = asPrintNum

        Return loCmd
    End Function

    Function LargeVehicleGet4OverSeaDeliveryDet(ByVal PackingListNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LargeVehicleGet4OverSeaDeliveryDet"
        loPar = loCmd.Parameters

        loPar.Add("@PackingNum", SqlDbType.NVarChar, 100).Value = PackingListNum

        Return loCmd
    End Function

    Function LargeVehicleDetGet4OverSeaDeliveryDetAdd(ByVal PackingListNum As String, ByVal LVD_LVNum As String, ByVal PrintNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPar As SqlParameterCollection

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LargeVehicleDetGet4OverSeaDeliveryDetAdd"
        loPar = loCmd.Parameters

        loPar.Add("@OSDNUM", SqlDbType.NVarChar, 100).Value = PackingListNum
        loPar.Add("@LVD_LVNum", SqlDbType.NVarChar, 100).Value = LVD_LVNum
        loPar.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        loPar.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum

        Return loCmd
    End Function

End Module
End Namespace
