' Builds ready-to-run SqlCommand objects for stored procedures behind sales reports, invoice
' e-mail and Excel export, monthly and weekly print reports, large-vehicle freight records and
' prepress cost lists. Every function follows one pattern: it creates a new command, marks it as a
' stored procedure, sets the procedure name and adds typed parameters. The parameter values come
' from its arguments or, in a few cases, from LangSeqNum, LoginID, CompanyCode and EmplCode, read
' at the moment the command is built. No function opens a connection or executes anything. The
' caller attaches a connection (and a transaction, if any), runs the command and disposes it.
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP_Tmp03

    ''' <summary>
    ''' The dates arrive as strings but their parameters are typed DateTime, so SqlClient converts
    ''' them only when the command executes. A string that does not parse fails at that point, not
    ''' here. The six filter arguments are Object, so they also accept DBNull.Value, which reaches
    ''' the procedure as SQL NULL. Nothing instead leaves a parameter with no value, and SqlClient
    ''' omits such a parameter from the call.
    ''' </summary>
    Public Function Prn_SalesRPT1(ByVal BDate As String, ByVal EDate As String, ByVal Company As Object, ByVal Dept As Object, ByVal group As Object, ByVal SalesMan As Object, ByVal CreatedBy As Object, ByVal ProduceStatus As Object) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_SalesRPT1"
            With .Parameters
                .Add("@BDate", SqlDbType.DateTime).Value = BDate
                .Add("@EDate", SqlDbType.DateTime).Value = EDate
                ' These VarChar parameters have no size, so SqlClient sizes each one from its
                ' value and nothing is cut on this side. Any length limit comes from the
                ' procedure's own declarations.
                .Add("@CompanyCode", SqlDbType.VarChar).Value = Company
                .Add("@DepartMent", SqlDbType.VarChar).Value = Dept
                .Add("@GroupCode", SqlDbType.VarChar).Value = group
                .Add("@SalesCode", SqlDbType.VarChar).Value = SalesMan
                .Add("@CreateBy", SqlDbType.VarChar).Value = CreatedBy
                ' Size 2 means a longer value is cut to two characters when sent, so "ABC" arrives
                ' as "AB".
                .Add("@ProduceStatus", SqlDbType.VarChar, 2).Value = ProduceStatus
            End With
        End With
        ' The returned command has no Connection set; executing it before the caller assigns one
        ' throws.
        Return Cmd
    End Function

    ''' <summary>
    ''' Sends the same dates, company, department and kind that Prn_salesRPT2 sends, but without the
    ''' salesman code or isQP.
    ''' </summary>
    Public Function SaleRPT2BindSalesMan(ByVal BDate As String, ByVal EDate As String, ByVal Company As Object, ByVal DepartMent As Object, ByVal kind As Integer) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SaleRPT2BindSalesMan"

            With .Parameters
                .Add("@BDate", SqlDbType.DateTime).Value = BDate
                .Add("@EDate", SqlDbType.DateTime).Value = EDate
                ' Company and department are capped at 10 characters here. A 12-character code
                ' reaches the procedure as its first 10 characters.
                .Add("@Company", SqlDbType.VarChar, 10).Value = Company
                .Add("@DepartMent", SqlDbType.VarChar, 10).Value = DepartMent
                .Add("@Kind", SqlDbType.Int).Value = kind
            End With
        End With
        Return Cmd
    End Function

    ''' <summary>
    ''' Like SaleRPT2BindSalesMan, this adds a 10-character salesman code and an isQP flag. The flag
    ''' is an Integer rather than a Boolean, so whatever numeric values the procedure expects must
    ''' be supplied by the caller.
    ''' </summary>
    Public Function Prn_salesRPT2(ByVal BDate As String, ByVal EDate As String, ByVal Company As Object, ByVal DepartMent As Object, ByVal SalesManCode As Object, ByVal kind As Integer, ByVal isQP As Integer) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_salesRPT2"
            With .Parameters
                .Add("@BDate", SqlDbType.DateTime).Value = BDate
                .Add("@EDate", SqlDbType.DateTime).Value = EDate
                .Add("@Company", SqlDbType.VarChar, 10).Value = Company
                .Add("@DepartMent", SqlDbType.VarChar, 10).Value = DepartMent
                .Add("@SalesManCode", SqlDbType.VarChar, 10).Value = SalesManCode
                ' Kind and isQP are passed through unchanged, with no range check on this side.
                .Add("@Kind", SqlDbType.Int).Value = kind
                .Add("@isQP", SqlDbType.Int).Value = isQP
            End With
        End With
        Return Cmd
    End Function
    '-----选项4
    Public Function Prn_newPrint4Forecastt(ByVal BDate As String, ByVal EDate As String, ByVal Company As Object) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            ' CommandText must match the database procedure's name character for character,
            ' including its spelling.
            .CommandText = "Prn_newPrint4Forecastt"

            With .Parameters
                .Add("@BDate", SqlDbType.DateTime).Value = BDate
                .Add("@EDate", SqlDbType.DateTime).Value = EDate
                .Add("@Company", SqlDbType.VarChar, 10).Value = Company
            End With
        End With
        Return Cmd
    End Function
    '-------------
    Public Function BindIsStartProduce() As SqlCommand
        ' With no parameters, the result depends only on what is in the database when the command
        ' runs.
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindIsStartProduce"

        End With
        Return Cmd
    End Function
    ''' <summary>
    ''' This function runs the procedure named Prn_BigAmountPrint, so search the database by that
    ''' name rather than by this function's name.
    ''' </summary>
    Public Function Prn_BegAmountPrint(ByVal BDate As String, ByVal EDate As String, ByVal Code As Object) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_BigAmountPrint"

            With .Parameters
                .Add("@BDate", SqlDbType.DateTime).Value = BDate
                .Add("@EDate", SqlDbType.DateTime).Value = EDate
                ' Char(1) sends a single character and cuts anything longer, so "YES" arrives as
                ' "Y". Code is Object, so DBNull.Value is also accepted.
                .Add("@IsStartProduce", SqlDbType.Char, 1).Value = Code
            End With
        End With
        Return Cmd
    End Function


    ''' <summary>
    ''' Identifies one sales-order line by its order number (up to 30 characters) and its line
    ''' number.
    ''' </summary>
    Public Function GetPrintNum4Forecastt(ByVal SONum As String, ByVal SOD_Line As Integer) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetPrintNum4Forecastt"

            With .Parameters
                .Add("@SOOrderNum", SqlDbType.VarChar, 30).Value = SONum
                .Add("@SOD_Line", SqlDbType.Int).Value = SOD_Line
            End With
        End With
        Return Cmd
    End Function

#Region "送货单"
    '-------------------------------Customer Profile Edit-----------------------------
    '得到Customer Profile的EMailTypeBind
    Public Function CustEMailTypeBind() As SqlCommand
        ' LangSeqNum is not an argument; its value when this runs is sent as @LanguageNum. It is
        ' typed Int here, whereas SalesInvoiceToExcel sends the same value as TinyInt.
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustEMailTypeBind"
            .Parameters.Add("@LanguageNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return Cmd
    End Function


    '得到EMail
    Public Function CustProfileEmailFromInvoice4NotChoose(ByVal SIH_InvNo As Object) As SqlCommand
        ' Takes the same 30-character invoice number as CustProfileEmailFromInvoice4Choose and
        ' differs from it only in the procedure it runs.
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailFromInvoice4NotChoose"
            .Parameters.Add("@SIH_InvNo", SqlDbType.VarChar, 30).Value = SIH_InvNo
        End With

        Return Cmd
    End Function

    ''' <summary>
    ''' The counterpart of the NotChoose variant above, with the same single parameter and the same
    ''' 30-character cap.
    ''' </summary>
    Public Function CustProfileEmailFromInvoice4Choose(ByVal SIH_InvNo As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailFromInvoice4Choose"
            .Parameters.Add("@SIH_InvNo", SqlDbType.VarChar, 30).Value = SIH_InvNo
        End With

        Return Cmd
    End Function


    Public Function SalesInvoiceHeaderEmailReport(ByVal SIH_InvNo As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesInvoiceHeaderEmailReport"
            With .Parameters
                .Add("@InvNo", SqlDbType.VarChar, 30).Value = SIH_InvNo
                .Add("@EMailedBy", SqlDbType.VarChar, 10).Value = LoginID
            End With
        End With
        Return Cmd
    End Function
    '------------------------------------------------------------------------------
#End Region


#Region "SalesInvoice"

    Public Function SalesInvoiceToExcel(ByVal asStatusCode As String, _
                                             ByVal asCustomer As String, _
                                             ByVal asSalesman As String, _
                                             ByVal asPrintNum As String, _
                                     ByVal asInvoiceStartDate As String, _
                                     ByVal asInvoiceEndDate As String, _
                                     ByVal asApproveStartDate As String, _
                                     ByVal asApproveEndDate As String) As SqlCommand
        ' All four dates go through CDate right away, which uses the current culture. An empty or
        ' unparseable string therefore throws InvalidCastException here, before any database work,
        ' unlike the string-to-DateTime parameters elsewhere in this file, which fail only at
        ' execution.
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesInvoiceToExcel"
            With .Parameters
                ' CompanyCode and EmplCode are not arguments, so the export always uses the values
                ' current when the command is built. Customer and salesman are NVarChar(100), so
                ' non-ASCII names keep their characters. In the VarChar parameters, characters
                ' outside the server code page can be lost.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' TinyInt holds 0 to 255. A LangSeqNum of 300, for example, passes this line but
                ' fails with an overflow when the command executes.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@Customer", SqlDbType.NVarChar, 100).Value = asCustomer
                .Add("@Salesman", SqlDbType.NVarChar, 100).Value = asSalesman
                .Add("@InvStartDate", SqlDbType.DateTime).Value = CDate(asInvoiceStartDate)
                .Add("@InvEndDate", SqlDbType.DateTime).Value = CDate(asInvoiceEndDate)
                .Add("@ApproveStartDate", SqlDbType.DateTime).Value = CDate(asApproveStartDate)
                .Add("@ApproveEndDate", SqlDbType.DateTime).Value = CDate(asApproveEndDate)
                .Add("@LoginEmpl_Code", SqlDbType.NVarChar, 100).Value = EmplCode
            End With
        End With

        Return cmd

    End Function

#End Region


    ''' <summary>
    ''' Takes no parameters, so repeated calls build identical commands.
    ''' </summary>
    Public Function Prn_PrintMonth4Test() As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonth4Test"

        End With

        Return Cmd
    End Function

    Public Function Prn_PrintMonthReport(ByVal BeginDate As String, ByVal CompanyCode As Object, ByVal CreateBeginDate As Object, ByVal CreateEndDate As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonthReport"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                ' Parameter names such as @_COMP must match the procedure's declaration exactly,
                ' because SqlClient binds stored-procedure parameters by name, not by position.
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@CreateBeginDate", SqlDbType.DateTime).Value = CreateBeginDate
                .Add("@CreateEndDate", SqlDbType.DateTime).Value = CreateEndDate
            End With
        End With

        Return Cmd
    End Function

    '得到Email
    Public Function GetEMailByLogin(ByVal Code As String) As SqlCommand
        ' The login code is capped at 10 characters, so a longer code arrives truncated and is
        ' looked up in that form.
        Dim Cmd As New SqlCommand

            With Cmd
                .CommandType = CommandType.StoredProcedure
                .CommandText = "GetEMailByLogin"
                .Parameters.Add("@LoginCode", SqlDbType.VarChar, 10).Value = Code
            End With

            Return Cmd
    End Function


    ''' <summary>
    ''' Unlike the monthly reports, this sends only a start date and a company code, with no
    ''' creation-date range.
    ''' </summary>
    Public Function Prn_PrintWeekReport(ByVal BeginDate As String, ByVal CompanyCode As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintWeekReport"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With

        Return Cmd
    End Function


    '根据SO_NUM得到订单号
    Public Function Prn_Sales4Forecast(ByVal SOM_OrderNum As String) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_Sales4Forecast"
            .Parameters.Add("@SOM_OrderNum", SqlDbType.VarChar, 30).Value = SOM_OrderNum
        End With

        Return Cmd
    End Function


    ''' <summary>
    ''' Prn_PrintMonthReport2 through Prn_PrintMonthReport8 build commands identical to
    ''' Prn_PrintMonthReport's except for CommandText. If one of those procedures gains or renames a
    ''' parameter, only its own function here needs the matching change.
    ''' </summary>
    Public Function Prn_PrintMonthReport2(ByVal BeginDate As String, ByVal CompanyCode As Object, ByVal CreateBeginDate As Object, ByVal CreateEndDate As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonthReport2"
            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@CreateBeginDate", SqlDbType.DateTime).Value = CreateBeginDate
                .Add("@CreateEndDate", SqlDbType.DateTime).Value = CreateEndDate
            End With
        End With

        Return Cmd
    End Function


    ''' <summary>
    ''' Same four inputs and types as Prn_PrintMonthReport2, including the caller-supplied company
    ''' code shadowing the shared one.
    ''' </summary>
    Public Function Prn_PrintMonthReport3(ByVal BeginDate As String, ByVal CompanyCode As Object, ByVal CreateBeginDate As Object, ByVal CreateEndDate As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonthReport3"
            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@CreateBeginDate", SqlDbType.DateTime).Value = CreateBeginDate
                .Add("@CreateEndDate", SqlDbType.DateTime).Value = CreateEndDate
            End With
        End With

        Return Cmd
    End Function

    Public Function Prn_PrintMonthReport4(ByVal BeginDate As String, ByVal CompanyCode As Object, ByVal CreateBeginDate As Object, ByVal CreateEndDate As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonthReport4"
            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@CreateBeginDate", SqlDbType.DateTime).Value = CreateBeginDate
                .Add("@CreateEndDate", SqlDbType.DateTime).Value = CreateEndDate
            End With
        End With

        Return Cmd
    End Function


    Public Function Prn_PrintMonthReport5(ByVal BeginDate As String, ByVal CompanyCode As Object, ByVal CreateBeginDate As Object, ByVal CreateEndDate As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonthReport5"
            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@CreateBeginDate", SqlDbType.DateTime).Value = CreateBeginDate
                .Add("@CreateEndDate", SqlDbType.DateTime).Value = CreateEndDate
            End With
        End With

        Return Cmd
    End Function


    ''' <summary>
    ''' Again the monthly parameter set; BeginDate is a string converted at execution, while the
    ''' creation dates are passed as given.
    ''' </summary>
    Public Function Prn_PrintMonthReport6(ByVal BeginDate As String, ByVal CompanyCode As Object, ByVal CreateBeginDate As Object, ByVal CreateEndDate As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonthReport6"
            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@CreateBeginDate", SqlDbType.DateTime).Value = CreateBeginDate
                .Add("@CreateEndDate", SqlDbType.DateTime).Value = CreateEndDate
            End With
        End With

        Return Cmd
    End Function


    Public Function Prn_PrintMonthReport7(ByVal BeginDate As String, ByVal CompanyCode As Object, ByVal CreateBeginDate As Object, ByVal CreateEndDate As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonthReport7"
            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@CreateBeginDate", SqlDbType.DateTime).Value = CreateBeginDate
                .Add("@CreateEndDate", SqlDbType.DateTime).Value = CreateEndDate
            End With
        End With

        Return Cmd
    End Function

    ''' <summary>
    ''' The last monthly variant; its parameter list is the same as Prn_PrintMonthReport's.
    ''' </summary>
    Public Function Prn_PrintMonthReport8(ByVal BeginDate As String, ByVal CompanyCode As Object, ByVal CreateBeginDate As Object, ByVal CreateEndDate As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintMonthReport8"
            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@CreateBeginDate", SqlDbType.DateTime).Value = CreateBeginDate
                .Add("@CreateEndDate", SqlDbType.DateTime).Value = CreateEndDate
            End With
        End With

        Return Cmd
    End Function


    ''' <summary>
    ''' Prn_PrintWeekReport2 through Prn_PrintWeekReport8 mirror Prn_PrintWeekReport and differ only
    ''' in the procedure they name.
    ''' </summary>
    Public Function Prn_PrintWeekReport2(ByVal BeginDate As String, ByVal CompanyCode As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintWeekReport2"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With

        Return Cmd
    End Function


    Public Function Prn_PrintWeekReport3(ByVal BeginDate As String, ByVal CompanyCode As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintWeekReport3"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With

        Return Cmd
    End Function


    Public Function Prn_PrintWeekReport4(ByVal BeginDate As String, ByVal CompanyCode As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintWeekReport4"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With

        Return Cmd
    End Function


    Public Function Prn_PrintWeekReport5(ByVal BeginDate As String, ByVal CompanyCode As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintWeekReport5"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With

        Return Cmd
    End Function


    Public Function Prn_PrintWeekReport6(ByVal BeginDate As String, ByVal CompanyCode As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintWeekReport6"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With

        Return Cmd
    End Function


    Public Function Prn_PrintWeekReport7(ByVal BeginDate As String, ByVal CompanyCode As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintWeekReport7"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With

        Return Cmd
    End Function


    ''' <summary>
    ''' The last weekly variant, with the same two parameters.
    ''' </summary>
    Public Function Prn_PrintWeekReport8(ByVal BeginDate As String, ByVal CompanyCode As Object) As SqlCommand
        Dim Cmd As New SqlCommand

        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintWeekReport8"

            With .Parameters
                .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
                .Add("@_COMP", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With

        Return Cmd
    End Function


    ''' <summary>
    ''' Looks up a large vehicle's financial rows by its 30-character number, the same width used by
    ''' the count and insert commands below.
    ''' </summary>
    Public Function LargeVehicleFinancialGetList(ByVal LV_Num As String) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleFinancialGetList"
            .Parameters.Add("@LV_Num", SqlDbType.VarChar, 30).Value = LV_Num
        End With
        Return Cmd
    End Function

    ''' <summary>
    ''' NetWeight and Amount are Decimal with no precision or scale set, so SqlClient takes them
    ''' from each value. Any rounding to the procedure's declared scale happens on the server.
    ''' </summary>
    Public Function LargeVehicleFinancialCount(ByVal LV_Num As String, ByVal NetWeight As Decimal, ByVal Amount As Decimal, ByVal Currency As String) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleFinancialCount"
            With .Parameters
                .Add("@LV_Num", SqlDbType.VarChar, 30).Value = LV_Num
                .Add("@NetWeight", SqlDbType.Decimal).Value = NetWeight
                .Add("@Amount", SqlDbType.Decimal).Value = Amount
                .Add("@Currency", SqlDbType.VarChar, 10).Value = Currency
            End With
        End With
        Return Cmd
    End Function

    Public Function LargeVehicleFinancialInsert(ByVal LVF_Num As String, ByVal LVF_PrintNum As String, ByVal LVF_weight As Decimal, _
                                                ByVal LVF_Rate As Decimal, ByVal LVF_Amount As Decimal, ByVal LVF_Currency As String, _
                                                ByVal LVF_TotalFare As Decimal) As SqlCommand
        ' All seven values are sent as given and no arithmetic happens here. Any relation between
        ' weight, rate, amount and total fare must be kept by the caller or the procedure.
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleFinancialInsert"
            With .Parameters
                .Add("@LVF_Num", SqlDbType.VarChar, 30).Value = LVF_Num
                ' The print number is capped at 15 characters, the same width SalesInvoiceToExcel
                ' uses for @PrintNum.
                .Add("@LVF_PrintNum", SqlDbType.VarChar, 15).Value = LVF_PrintNum
                .Add("@LVF_weight", SqlDbType.Decimal).Value = LVF_weight
                .Add("@LVF_Rate", SqlDbType.Decimal).Value = LVF_Rate
                .Add("@LVF_Amount", SqlDbType.Decimal).Value = LVF_Amount
                .Add("@LVF_Currency", SqlDbType.VarChar, 10).Value = LVF_Currency
                .Add("@LVF_ToTalFare", SqlDbType.Decimal).Value = LVF_TotalFare
            End With
        End With
        Return Cmd
    End Function


    ''' <summary>
    ''' A parameterless lookup, like PSMonthBind and CompanyBind below; each depends only on
    ''' database contents.
    ''' </summary>
    Public Function PSYearsBind() As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PSYearsBind"

        End With
        Return Cmd
    End Function

    Public Function PSMonthBind() As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PSMonthBind"

        End With
        Return Cmd
    End Function

    Public Function CompanyBind() As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CompanyBind"
        End With
        Return Cmd
    End Function

    ''' <summary>
    ''' Year and Month are plain Integers with no range check here, so a Month of 13 reaches the
    ''' procedure unchanged.
    ''' </summary>
    Public Function EXECERPFromPrepress(ByVal Year As Integer, ByVal Month As Integer, ByVal CompanyCode As String) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EXECERPFromPrepress"
            With .Parameters
                .Add("@Year", SqlDbType.Int).Value = Year
                .Add("@Month", SqlDbType.Int).Value = Month
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            End With
        End With
        Return Cmd
    End Function


    ''' <summary>
    ''' Takes the same year, month and company inputs as EXECERPFromPrepress and builds a command
    ''' for the list procedure.
    ''' </summary>
    Public Function CostPrePressGetList(ByVal Year As Integer, ByVal Month As Integer, ByVal ComanyCode As String) As SqlCommand
        Dim Cmd As New SqlCommand
        With Cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CostPrePressGetList"
            With .Parameters
                .Add("@Year", SqlDbType.Int).Value = Year
                .Add("@Month", SqlDbType.Int).Value = Month
                ' The parameter name @ComanyCode is used as it stands; it must match the
                ' procedure's declaration for the binding by name to succeed.
                .Add("@ComanyCode", SqlDbType.VarChar, 10).Value = ComanyCode

            End With
        End With
        Return Cmd
    End Function

End Module
End Namespace
