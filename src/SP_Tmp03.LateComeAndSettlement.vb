' Builds ready-to-run SqlCommand objects for stored procedures covering late-come requests and
' their detail lines, settlement records for large-vehicle, enclosure-note and Hong Kong delivery
' documents, packing voids, sales targets and shortfall flags. Each function returns a fresh
' command whose CommandText is the procedure of the same name and whose parameters come from its
' arguments, from a DataRowView row, or from the Login values for the acting user. No connection
' or transaction is attached to any command, so the caller must set one and pick the Execute
' method. Nothing is executed or kept between calls, so the functions can be called in any order.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Web.HttpContext


Namespace Library
Partial Public Module SP_Tmp03


    ''' <summary>
    ''' Year and month go as Int parameters, so text from a form must be converted by the caller
    ''' before this is called.
    ''' </summary>
    Function CostPrepressOSOList(ByVal Year As Integer, ByVal Month As Integer) As SqlCommand
        ' Assigning to the function's own name sets its return value, and the With block then
        ' configures that same new object; every function below follows this pattern.
        CostPrepressOSOList = New SqlCommand
        With CostPrepressOSOList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CostPrepressOSOList"
            With .Parameters
                .Add("@Year", SqlDbType.Int).Value = Year
                .Add("@Month", SqlDbType.Int).Value = Month
            End With
        End With
    End Function

    ''' <summary>
    ''' The two amount arguments are Object so a caller can pass DBNull.Value, which reaches the
    ''' procedure as SQL NULL, or any value convertible to Decimal.
    ''' </summary>
    Function Deliver4HKMasterAmount(ByVal DHKMNum As String, ByVal DHKYJAmount As Object, ByVal DHKSJAmount As Object, ByVal DHKCurrencyCode As String) As SqlCommand
        Deliver4HKMasterAmount = New SqlCommand
        With Deliver4HKMasterAmount
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterAmount"
            With .Parameters
                .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
                .Add("@DHKYJAmount", SqlDbType.Decimal).Value = DHKYJAmount
                .Add("@DHKSJAmount", SqlDbType.Decimal).Value = DHKSJAmount
                .Add("@DHKCurrencyCode", SqlDbType.VarChar, 10).Value = DHKCurrencyCode
            End With
        End With
    End Function

    ''' <summary>
    ''' Looks up a single record by the same 30-character DHKMNum key that Deliver4HKMasterAmount
    ''' writes.
    ''' </summary>
    Function Deliver4HKMasterAmountGetOne(ByVal DHKMNum As String) As SqlCommand
        Deliver4HKMasterAmountGetOne = New SqlCommand
        With Deliver4HKMasterAmountGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterAmountGetOne"
            .Parameters.Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
        End With
    End Function

    ''' <summary>
    ''' All five filters are plain inputs; the two dates arrive as strings even though the
    ''' parameters are DateTime.
    ''' </summary>
    Function LateComeGetAll4List(ByVal LC_RefNo As String, ByVal LC_PrintNum As String, ByVal BeginDate As String, ByVal EndDate As String, ByVal StatusCode As String) As SqlCommand
        LateComeGetAll4List = New SqlCommand
        With LateComeGetAll4List
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LateComeGetAll4List"
            With .Parameters
                .Add("@LC_RefNo", SqlDbType.VarChar, 30).Value = LC_RefNo
                .Add("@LC_PrintNum", SqlDbType.VarChar, 15).Value = LC_PrintNum
                ' The string dates are converted to DateTime by the parameter when the command
                ' executes, so text that cannot be read as a date fails at execution time, not
                ' while building the command.
                .Add("@BeginSubmitDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@EndSubmitDate", SqlDbType.DateTime).Value = EndDate
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
            End With
        End With
    End Function

    ''' <summary>
    ''' Uses the same 30-character LC_RefNo key as LateComeSave and LateComeChangeStatus.
    ''' </summary>
    Function LateComeGetOne(ByVal LC_RefNo As String) As SqlCommand
        LateComeGetOne = New SqlCommand
        With LateComeGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LateComeGetOne"
            .Parameters.Add("@LC_RefNo", SqlDbType.VarChar, 30).Value = LC_RefNo
        End With
    End Function

    ''' <summary>
    ''' Every value except the status and the acting user comes from named columns of the row view;
    ''' a row whose table lacks one of these columns makes the indexer throw before the command is
    ''' returned.
    ''' </summary>
    Function LateComeSave(ByVal aoDRV As DataRowView, ByVal StatusCode As String) As SqlCommand
        LateComeSave = New SqlCommand
        With LateComeSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LateComeSave"
            With .Parameters
                .Add("@LC_RefNo", SqlDbType.VarChar, 30).Value = aoDRV("LC_RefNo")
                ' Making the reference number InputOutput lets any value the procedure writes into
                ' it be read from this parameter after execution, in addition to sending the row's
                ' current value.
                .Item("@LC_RefNo").Direction = ParameterDirection.InputOutput
                .Add("@LC_AskDept", SqlDbType.VarChar, 10).Value = aoDRV("LC_AskDept")
                .Add("@LC_AskCode", SqlDbType.VarChar, 10).Value = aoDRV("LC_AskCode")
                .Add("@LC_AskCost", SqlDbType.Decimal).Value = aoDRV("LC_AskCost")
                .Add("@LC_AskCurrency", SqlDbType.VarChar, 10).Value = aoDRV("LC_AskCurrency")
                .Add("@LC_Disposer", SqlDbType.VarChar, 10).Value = aoDRV("LC_Disposer")
                ' The remark is NVarChar so non-Latin text keeps its characters, unlike the
                ' VarChar code fields around it.
                .Add("@LC_Remark", SqlDbType.NVarChar, 500).Value = aoDRV("LC_Remark")
                ' The status is taken from the argument, not from the row, so the caller decides
                ' which status is saved.
                .Add("@LC_StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
                ' The acting user is always the current Login.LoginID, whatever the row holds.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID
            End With
        End With
    End Function

    ''' <summary>
    ''' Detail lines are keyed by LCD_RefNo, the same 30-character reference the header commands use
    ''' as LC_RefNo.
    ''' </summary>
    Function LateComeDetGetAll4List(ByVal LCD_RefNo As String) As SqlCommand
        LateComeDetGetAll4List = New SqlCommand
        With LateComeDetGetAll4List
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LateComeDetGetAll4List"
            .Parameters.Add("@LCD_RefNo", SqlDbType.VarChar, 30).Value = LCD_RefNo
        End With
    End Function

    ''' <summary>
    ''' Returns a lookup command filtered by a type code of up to 10 characters.
    ''' </summary>
    Function UOMListCombo(ByVal type As String) As SqlCommand
        UOMListCombo = New SqlCommand
        With UOMListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UOMListCombo"
            .Parameters.Add("@Type", SqlDbType.VarChar, 10).Value = type
        End With
    End Function

    ''' <summary>
    ''' Number, quantity and both dates are Object so DBNull.Value can be sent for blank cells; the
    ''' time of day travels separately as text of at most 5 characters beside each DateTime date.
    ''' </summary>
    Function LateComeDetSave(ByVal LCD_RefNo As String, ByVal LCD_No As Object, ByVal LCD_PrintNum As String, ByVal LCD_PrintName As String, ByVal LCD_Version As String, _
                             ByVal LCD_Qty As Object, ByVal LCD_UOM As String, ByVal LCD_TheDate As Object, ByVal LCD_Time As String, ByVal LCD_SubmitDate As Object, _
                             ByVal LCD_SubmitTime As String) As SqlCommand
        LateComeDetSave = New SqlCommand
        With LateComeDetSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LateComeDetSave"
            With .Parameters
                .Add("@LCD_RefNo", SqlDbType.VarChar, 30).Value = LCD_RefNo
                ' LCD_No together with LCD_RefNo is the pair LateComeDetDelete uses to pick one
                ' line.
                .Add("@LCD_No", SqlDbType.Int).Value = LCD_No
                .Add("@LCD_PrintNum", SqlDbType.VarChar, 15).Value = LCD_PrintNum
                .Add("@LCD_Version", SqlDbType.NVarChar, 50).Value = LCD_Version
                .Add("@LCD_Qty", SqlDbType.Int).Value = LCD_Qty
                .Add("@LCD_UOM", SqlDbType.VarChar, 10).Value = LCD_UOM
                .Add("@LCD_TheDate", SqlDbType.DateTime).Value = LCD_TheDate
                .Add("@LCD_Time", SqlDbType.VarChar, 5).Value = LCD_Time
                .Add("@LCD_SubmitDate", SqlDbType.DateTime).Value = LCD_SubmitDate
                .Add("@LCD_SubmitTime", SqlDbType.VarChar, 5).Value = LCD_SubmitTime
            End With
        End With
    End Function

    ''' <summary>
    ''' The Flag integer is passed through unchanged for the procedure to interpret, and the change
    ''' is stamped with Login.LoginID.
    ''' </summary>
    Function LateComeChangeStatus(ByVal LC_RefNo As String, ByVal Flag As Integer) As SqlCommand
        LateComeChangeStatus = New SqlCommand
        With LateComeChangeStatus
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LateComeChangeStatus"
            With .Parameters
                .Add("@LC_RefNo", SqlDbType.VarChar, 30).Value = LC_RefNo
                .Add("@Flag", SqlDbType.Int).Value = Flag
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID
            End With
        End With
    End Function

    ''' <summary>
    ''' Report data command for one late-come reference; it carries no user information.
    ''' </summary>
    Function Prn_LateComeReport(ByVal LC_RefNo As String) As SqlCommand
        Prn_LateComeReport = New SqlCommand
        With Prn_LateComeReport
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_LateComeReport"
            .Parameters.Add("@LC_RefNo", SqlDbType.VarChar, 30).Value = LC_RefNo
        End With
    End Function

    ''' <summary>
    ''' The return type is Object, though the value is always a new parameterless SqlCommand; a
    ''' caller needing SqlCommand members must cast it.
    ''' </summary>
    Function HourBind() As Object
        HourBind = New SqlCommand
        With HourBind
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HourBind"
        End With
    End Function

    Function LateComeDetDelete(ByVal LC_RefNo As String, ByVal LCD_No As Integer) As SqlCommand
        LateComeDetDelete = New SqlCommand
        With LateComeDetDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LateComeDetDelete"
            With .Parameters
                .Add("@LCD_RefNo", SqlDbType.VarChar, 30).Value = LC_RefNo
                .Add("@LCD_No", SqlDbType.Int).Value = LCD_No
            End With
        End With
    End Function


    ''' <summary>
    ''' Unlike most commands here, which use Login.LoginID, this one identifies the user with
    ''' Login.UserID.
    ''' </summary>
    Function GetPrintNumAndCust4Invoice(ByVal moSIH_InvNo As String) As SqlCommand
        GetPrintNumAndCust4Invoice = New SqlCommand
        With GetPrintNumAndCust4Invoice
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetPrintNumAndCust4Invoice"
            .Parameters.Add("@SIH_InvNo", SqlDbType.VarChar, 30).Value = moSIH_InvNo
            .Parameters.Add("@UserID", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
    End Function

    ''' <summary>
    ''' Only the packing number is sent; no user is recorded by this command.
    ''' </summary>
    Function PackVoidBySI(ByVal PKNum As String) As SqlCommand
        PackVoidBySI = New SqlCommand
        With PackVoidBySI
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackVoidBySI"
            .Parameters.Add("@PKNum", SqlDbType.VarChar, 30).Value = PKNum
        End With
    End Function

    Function PackMasterVoid(ByVal PKNum As String) As SqlCommand
        PackMasterVoid = New SqlCommand
        With PackMasterVoid
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterVoid"
            With .Parameters
                .Add("@PKJOM_PKNum", SqlDbType.VarChar, 30).Value = PKNum
                .Add("@VoidBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
    End Function

    ''' <summary>
    ''' Parameterless lookup command, built the same way as the other Bind functions.
    ''' </summary>
    Function DanSHuangBind() As SqlCommand
        DanSHuangBind = New SqlCommand
        With DanSHuangBind
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DanSHuangBind"
        End With
    End Function

    ''' <summary>
    ''' A settlement record is identified by the triple SignNo, FunctionNo and Identity, the same
    ''' triple SettleMentSave and SettleMentDelete send.
    ''' </summary>
    Public Function SettleMentGetOne(ByVal SM_SignNo As String, ByVal SM_FunctionNo As String, ByVal SM_Identity As Integer) As SqlCommand
        SettleMentGetOne = New SqlCommand
        With SettleMentGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettleMentGetOne"
            With .Parameters
                .Add("@SM_SignNo", SqlDbType.VarChar, 30).Value = SM_SignNo
                .Add("@SM_FunctionNo", SqlDbType.VarChar, 30).Value = SM_FunctionNo
                .Add("@SM_Identity", SqlDbType.Int).Value = SM_Identity
            End With
        End With
    End Function

    ''' <summary>
    ''' Without SM_Identity this returns a command covering every settlement under the given SignNo
    ''' and FunctionNo.
    ''' </summary>
    Public Function SettleMentGetAll(ByVal SM_SignNo As String, ByVal SM_FunctionNo As String) As SqlCommand
        SettleMentGetAll = New SqlCommand
        With SettleMentGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettleMentGetAll"
            With .Parameters
                .Add("@SM_SignNo", SqlDbType.VarChar, 30).Value = SM_SignNo
                ' Here SM_FunctionNo accepts up to 3000 characters, while GetOne, Save and Delete
                ' size the same parameter at 30.
                .Add("@SM_FunctionNo", SqlDbType.VarChar, 3000).Value = SM_FunctionNo
            End With
        End With
    End Function

    ''' <summary>
    ''' All settlement fields come from the row view's columns with the same names, and the acting
    ''' user is added from Login.LoginID.
    ''' </summary>
    Function SettleMentSave(ByVal aoDRV As DataRowView) As SqlCommand
        SettleMentSave = New SqlCommand
        With SettleMentSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettleMentSave"
            With .Parameters
                .Add("@SM_SignNo", SqlDbType.VarChar, 30).Value = aoDRV("SM_SignNo")
                .Add("@SM_FunctionNo", SqlDbType.VarChar, 30).Value = aoDRV("SM_FunctionNo")
                ' SM_Identity is read from the row, so the row must already carry the identity
                ' value the caller wants to save under.
                .Add("@SM_Identity", SqlDbType.Int).Value = aoDRV("SM_Identity")
                .Add("@SM_Voucher", SqlDbType.VarChar, 50).Value = aoDRV("SM_Voucher")
                .Add("@SM_Year", SqlDbType.Int).Value = aoDRV("SM_Year")
                .Add("@SM_Month", SqlDbType.Int).Value = aoDRV("SM_Month")
                .Add("@SM_Company", SqlDbType.VarChar, 10).Value = aoDRV("SM_Company")
                .Add("@SM_SupperInvoice", SqlDbType.VarChar, 50).Value = aoDRV("SM_SupperInvoice")
                .Add("@Actionby", SqlDbType.VarChar, 10).Value = Login.LoginID
            End With
        End With
    End Function

    Function LargeVehicleSettleMent(ByVal LV_Num As String) As SqlCommand
        LargeVehicleSettleMent = New SqlCommand
        With LargeVehicleSettleMent
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleSettleMent"
            With .Parameters
                .Add("@LV_Num", SqlDbType.VarChar, 30).Value = LV_Num
                .Add("@ActiveBy", SqlDbType.VarChar, 0).Value = Login.LoginID
            End With
        End With
    End Function

    ''' <summary>
    ''' Enclosure-note references are sized at 12 characters in all three enclosure-note commands,
    ''' against 30 for most other keys here.
    ''' </summary>
    Function EnclosureNoteSettleMent(ByVal ENH_RefNo As String) As SqlCommand
        EnclosureNoteSettleMent = New SqlCommand
        With EnclosureNoteSettleMent
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteSettleMent"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID
            End With
        End With
    End Function

    ''' <summary>
    ''' Same inputs as EnclosureNoteSettleMent; only the procedure name differs.
    ''' </summary>
    Function EnclosureNoteClose(ByVal ENH_RefNo As String) As SqlCommand
        EnclosureNoteClose = New SqlCommand
        With EnclosureNoteClose
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteClose"
            With .Parameters
                .Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID
            End With
        End With
    End Function

    ''' <summary>
    ''' Sends only the reference; no acting user is passed.
    ''' </summary>
    Function EnclosureNoteUNAllow(ByVal ENH_RefNo As String) As SqlCommand
        EnclosureNoteUNAllow = New SqlCommand
        With EnclosureNoteUNAllow
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EnclosureNoteUNAllow"
            .Parameters.Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_RefNo
        End With
    End Function

    ''' <summary>
    ''' Sends only the large-vehicle number; no acting user is passed.
    ''' </summary>
    Function LargeVehicleUNAllow(ByVal LV_Num As String) As SqlCommand
        LargeVehicleUNAllow = New SqlCommand
        With LargeVehicleUNAllow
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleUNAllow"
            .Parameters.Add("@LV_Num", SqlDbType.VarChar, 30).Value = LV_Num
        End With
    End Function

    ''' <summary>
    ''' Sends only the DHKMNum key; no acting user is passed.
    ''' </summary>
    Function Deliver4HKMasterUnAllow(ByVal DHKMNum As String) As SqlCommand
        Deliver4HKMasterUnAllow = New SqlCommand
        With Deliver4HKMasterUnAllow
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterUnAllow"
            .Parameters.Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
        End With
    End Function

    Function Deliver4HKMasterSettleMent(ByVal DHKMNum As String) As SqlCommand
        Deliver4HKMasterSettleMent = New SqlCommand
        With Deliver4HKMasterSettleMent
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterSettleMent"
            With .Parameters
                .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
                .Add("@ActiveBy", SqlDbType.VarChar, 10).Value = Login.LoginID
            End With
        End With
    End Function

    ''' <summary>
    ''' Deletes by the same three-part key that SettleMentGetOne reads.
    ''' </summary>
    Function SettleMentDelete(ByVal SM_SignNo As String, ByVal SM_FunctionNo As String, _
                              ByVal SM_Identity As Integer) As SqlCommand
        SettleMentDelete = New SqlCommand
        With SettleMentDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettleMentDelete"
            With .Parameters
                .Add("@SM_SignNo", SqlDbType.VarChar, 30).Value = SM_SignNo
                .Add("@SM_FunctionNo", SqlDbType.VarChar, 30).Value = SM_FunctionNo
                .Add("@SM_Identity", SqlDbType.Int).Value = SM_Identity
            End With
        End With
    End Function

    ''' <summary>
    ''' Both fare arguments are Decimal, so unlike the Object-typed amounts above they cannot carry
    ''' DBNull; the invoice date is a string left to the DateTime parameter's conversion at
    ''' execution.
    ''' </summary>
    Function LargeVehicleFare(ByVal LV_Num As String, ByVal LV_Fare As Decimal, ByVal asReFare As Decimal, ByVal asInoviceNum As String, ByVal asReMark As String, ByVal asInoviceDate As String) As SqlCommand
        LargeVehicleFare = New SqlCommand
        With LargeVehicleFare
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleFare"

            .Parameters.Add("@LV_Num", SqlDbType.VarChar, 30).Value = LV_Num
            .Parameters.Add("@LV_YJFare", SqlDbType.Decimal).Value = LV_Fare
            .Parameters.Add("@LV_ReYJFare", SqlDbType.Decimal).Value = asReFare

            ' Remark and invoice number are NVarChar, capped at 50 and 20 characters.
            .Parameters.Add("@LV_ReRemark", SqlDbType.NVarChar, 50).Value = asReMark
            .Parameters.Add("@LV_InvoiceNum", SqlDbType.NVarChar, 20).Value = asInoviceNum
            .Parameters.Add("@LV_InvoiceDate", SqlDbType.DateTime).Value = asInoviceDate
        End With
    End Function

    ''' <summary>
    ''' Runs the account check for one Hong Kong delivery record by its DHKMNum.
    ''' </summary>
    Function LocalDeliveryHKCheckAccount(ByVal DHKMNum As String) As SqlCommand
        LocalDeliveryHKCheckAccount = New SqlCommand
        With LocalDeliveryHKCheckAccount
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LocalDeliveryHKCheckAccount"
            .Parameters.Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
        End With
    End Function

    ''' <summary>
    ''' Parameterless lookup command.
    ''' </summary>
    Function ProduceStatusBind() As SqlCommand
        ProduceStatusBind = New SqlCommand
        With ProduceStatusBind
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProduceStatusBind"
        End With
    End Function


    Function LateComePostEMail(ByVal LC_RefNo As String) As SqlCommand
        LateComePostEMail = New SqlCommand
        With LateComePostEMail
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LateComePostEMail"
            .Parameters.Add("@LC_RefNo", SqlDbType.VarChar, 30).Value = LC_RefNo
            .Parameters.Add("@LoginID", SqlDbType.VarChar, 10).Value = Login.LoginID
        End With
    End Function


    ''' <summary>
    ''' Row columns iYear, Dept, Quarter and Target feed parameters with different names, while Flag
    ''' and StatusCode come from the arguments rather than the row.
    ''' </summary>
    Public Function SalesTargetSave(ByVal aoDRV As DataRowView, ByVal flag As Integer, ByVal StatusCode As String) As SqlCommand
        SalesTargetSave = New SqlCommand
        With SalesTargetSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesTargetSave"
            With .Parameters
                .Add("@Yare", SqlDbType.Int).Value = aoDRV("iYear")
                ' A Dept value is sent as VarChar of 10 here, while SalesTargetGetOne and
                ' SaleTargetDelete size Dept at 20.
                .Add("@DeptOrOffice", SqlDbType.VarChar, 10).Value = aoDRV("Dept")
                .Add("@Quarter", SqlDbType.Int).Value = aoDRV("Quarter")
                .Add("@Target", SqlDbType.Decimal).Value = aoDRV("Target")
                .Add("@Flag", SqlDbType.Int).Value = flag
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
            End With
        End With
    End Function

    ''' <summary>
    ''' Parameterless lookup command.
    ''' </summary>
    Function YearBind() As SqlCommand
        YearBind = New SqlCommand
        With YearBind
            .CommandType = CommandType.StoredProcedure
            .CommandText = "YearBind"
        End With
    End Function

    ''' <summary>
    ''' Lists departments or offices for one year, passed as Int.
    ''' </summary>
    Public Function SalesTargetDeptOfficeGetAll(ByVal iYear As Integer) As SqlCommand
        SalesTargetDeptOfficeGetAll = New SqlCommand
        With SalesTargetDeptOfficeGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesTargetDeptOfficeGetAll"
            .Parameters.Add("@Year", SqlDbType.Int).Value = iYear
        End With
    End Function

    ''' <summary>
    ''' Lists all sales targets for one year, passed as Int.
    ''' </summary>
    Function SalesTargetGetAll(ByVal iYear As Integer) As SqlCommand
        SalesTargetGetAll = New SqlCommand
        With SalesTargetGetAll
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesTargetGetAll"
            .Parameters.Add("@Yaer", SqlDbType.Int).Value = iYear
        End With
    End Function

    ''' <summary>
    ''' Parameterless lookup command.
    ''' </summary>
    Function SalesDeptBind() As SqlCommand
        SalesDeptBind = New SqlCommand
        With SalesDeptBind
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesDeptBind"
        End With
    End Function

    ''' <summary>
    ''' Parameterless lookup command.
    ''' </summary>
    Function QuarterBind() As SqlCommand
        QuarterBind = New SqlCommand
        With QuarterBind
            .CommandType = CommandType.StoredProcedure
            .CommandText = "QuarterBind"
        End With
    End Function

    ''' <summary>
    ''' Selects one target by year, department, quarter and flag, the same four values
    ''' SaleTargetDelete sends.
    ''' </summary>
    Function SalesTargetGetOne(ByVal iYear As Integer, ByVal Dept As String, ByVal Quarter As Integer, ByVal Flag As Integer) As SqlCommand
        SalesTargetGetOne = New SqlCommand
        With SalesTargetGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesTargetGetOne"
            With .Parameters
                .Add("@iYear", SqlDbType.Int).Value = iYear
                .Add("@Dept", SqlDbType.VarChar, 20).Value = Dept
                .Add("@Quarter", SqlDbType.Int).Value = Quarter
                .Add("@Flag", SqlDbType.Int).Value = Flag
            End With
        End With
    End Function

    ''' <summary>
    ''' Salesman, customer and shortfall code are Object so DBNull.Value can be passed for a filter
    ''' the user left open; the language comes from Login.LangSeqNum rather than from an argument.
    ''' </summary>
    Function ShortFallList(ByVal PrintNum As String, ByVal PrintName As String, ByVal SalesmanCode As Object, ByVal CustCode As Object, ByVal BeginDate As String, ByVal EndDate As String, ByVal ShortFallCode As Object) As SqlCommand
        ShortFallList = New SqlCommand
        With ShortFallList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShortFallList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = PrintName
                .Add("@SalesmanCode", SqlDbType.VarChar, 15).Value = SalesmanCode
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = CustCode
                ' Both date bounds are strings converted by the DateTime parameters at execution,
                ' as in LateComeGetAll4List.
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
                .Add("@ShortFallCode", SqlDbType.Int).Value = ShortFallCode
                .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
            End With
        End With
    End Function

    ''' <summary>
    ''' A shortfall entry is addressed by print number plus sub-print number, and both integer
    ''' settings are sent exactly as given.
    ''' </summary>
    Function ShortFallSave(ByVal PrintNum As String, ByVal SubPrintNum As String, ByVal IsShortFall As Integer, ByVal IsShortFallNum As Integer) As SqlCommand
        ShortFallSave = New SqlCommand
        With ShortFallSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShortFallSave"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = SubPrintNum
                .Add("@IsShortFall", SqlDbType.Int).Value = IsShortFall
                .Add("@IsShortFallNum", SqlDbType.Int).Value = IsShortFallNum
            End With
        End With
    End Function

    ''' <summary>
    ''' Deletes one target using the same four values that SalesTargetGetOne reads.
    ''' </summary>
    Function SaleTargetDelete(ByVal iYear As Integer, ByVal Dept As String, ByVal Quarter As Integer, ByVal Flag As Integer) As SqlCommand
        SaleTargetDelete = New SqlCommand
        With SaleTargetDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SaleTargetDelete"
            With .Parameters
                .Add("@Year", SqlDbType.Int).Value = iYear
                .Add("@Dept", SqlDbType.VarChar, 20).Value = Dept
                .Add("@Quarter", SqlDbType.Int).Value = Quarter
                .Add("@Flag", SqlDbType.Int).Value = Flag
            End With
        End With
    End Function

End Module
End Namespace
