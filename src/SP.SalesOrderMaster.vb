' Builds ready-to-run SqlCommand objects for stored procedures that list, read and change sales
' orders, and that look up production, print and routing data. Each function creates a fresh
' command, marks it as a stored procedure, sets the procedure name and adds typed parameters, then
' returns it with no connection attached. The caller must set a connection, execute the command,
' and read any InputOutput or Output parameter after execution. LangSeqNum, CompanyCode and UserID
' are read when each command is built, so a command created before one of them changes still
' carries the old value.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP

#Region " Add "



    Function GetProductionProgressWorker(ByVal asPRDPNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetProductionProgressWorker"

            With .Parameters
                ' The size argument of 0 has no effect, because TinyInt is a fixed-length type.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
                .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
                ' The empty string is sent in as the input half of the InputOutput pair. Add
                ' returns the parameter, but the direction is set afterwards through a lookup by
                ' name.
                .Add("@WorkerList", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@WorkerList").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd

    End Function



#End Region
#Region "Add 2008/10/25"

    Function GetLargestLotNum(ByVal asJORMNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetLargestLotNum"

            With .Parameters
                .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
                ' No size is given because Int is fixed-length.
                .Add("@LotNum", SqlDbType.Int).Value = 0
                .Item("@LotNum").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd

    End Function

#End Region

#Region "Add 2008/10/27"

    Function GetPrintName(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetPrintName"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 50).Value = ""
                .Item("@PrintName").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd

    End Function


#End Region

#Region "Add 2008/12/04"

    Function GetPrintStatus(ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetPrintStatus"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@Status", SqlDbType.NVarChar, 50).Value = ""
                .Item("@Status").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd

    End Function
#End Region

#Region "Add 2008/12/16"


    ''' <summary>
    ''' Takes no parameters. Whatever the procedure returns is read from its result set, not from
    ''' parameters.
    ''' </summary>
    Function OSOTypeListCombo() As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOTypeListCombo"
        End With
        Return loCmd
    End Function

#End Region


#Region "Add 2008/12/14"

    ''' <summary>
    ''' CDate converts asReportDate while the command is being built, using the current culture. An
    ''' empty or unparseable string therefore throws InvalidCastException here, before any database
    ''' call is made.
    ''' </summary>
    Function PrdCertListbyDateShift4PrintMachine(ByVal asMachineCode As String, _
         ByVal asReportDate As String _
       , ByVal asShiftCode As String _
    , ByVal asSupervisor As String) As SqlCommand

        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertListbyDateShift4PrintMachine"

            With .Parameters
                .Add("@MachineCode", SqlDbType.VarChar, 10).Value = asMachineCode
                .Add("@ReportDate", SqlDbType.DateTime).Value = CDate(asReportDate)
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = asShiftCode
                .Add("@Supervisor", SqlDbType.VarChar, 10).Value = asSupervisor
                ' @LangSeqNum is added last. Stored procedure parameters bind by name, so their
                ' order in the collection does not matter.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function



#End Region


#Region "Add 2008/12/13"

    Function GetProductionProgressWorkerNum(ByVal asPRDPNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetProductionProgressWorkerNum"

            With .Parameters
                .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
                .Add("@WorkerNum", SqlDbType.Int).Value = 0
                .Item("@WorkerNum").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd

    End Function
#End Region

#Region "Add 2008/12/20"

    ''' <summary>
    ''' Has the same parameters, sizes and CDate conversion as PrdCertListbyDateShift4PrintMachine;
    ''' only the procedure name differs. A change to one of the two usually needs to be made in the
    ''' other as well.
    ''' </summary>
    Function PrdCertListbyDateShift4BindMachine(ByVal asMachineCode As String, _
       ByVal asReportDate As String _
     , ByVal asShiftCode As String _
  , ByVal asSupervisor As String) As SqlCommand

        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertListbyDateShift4BindMachine"

            With .Parameters
                .Add("@MachineCode", SqlDbType.VarChar, 10).Value = asMachineCode
                .Add("@ReportDate", SqlDbType.DateTime).Value = CDate(asReportDate)
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = asShiftCode
                .Add("@Supervisor", SqlDbType.VarChar, 10).Value = asSupervisor
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function
#End Region

    ''' <summary>
    ''' An empty sub print number is sent as SQL NULL, not as an empty string.
    ''' </summary>
    Function RoutingArrangementList(ByVal asPrintNum As String _
         , ByVal asSubPrintNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingArrangementList"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' In VB a Nothing string compares equal to "", so both Nothing and "" become
                ' DBNull.Value. Any other value, for example "A1", is passed through unchanged.
                ' IIf evaluates both branches, which is harmless here because both are plain
                ' values.
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Takes no parameters. The result is read from the procedure's result set.
    ''' </summary>
    Function FormeFoldListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeFoldListCombo"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Passes only the sales order number. No language or user value is sent.
    ''' </summary>
    Function PRN_SO(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_SO"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            End With
        End With

        Return loCmd

    End Function


    Function SOMasterList(ByVal asStatusCode As String _
     , ByVal asCustomer As String _
     , ByVal asPrintName As String _
     , ByVal asSalesMan As String _
     , ByVal asOrderNum As String _
     , ByVal asPrintNum As String _
     , ByVal asLoginEmplCode As String _
     , ByVal asCreatedOnFrom As String _
    , ByVal asCreatedOnto As String _
    , ByVal asInShanghai As Integer _
    , ByVal ExpectedExFacDateBegin As String _
    , ByVal ExpectedExFacDateEnd As String _
    , ByVal IsjccExpectedExFacDate As Boolean _
    , ByVal IsReprint As Boolean _
    , ByVal IsInvoice As Integer) As SqlCommand

        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterList"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                ' CompanyCode is not a parameter of this function. It is taken from the shared
                ' value, so each search is scoped to the company current at build time.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@Customer", SqlDbType.NVarChar, 100).Value = asCustomer
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@Salesman", SqlDbType.NVarChar, 100).Value = asSalesMan
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@PrintNum", SqlDbType.NVarChar, 100).Value = asPrintNum
                .Add("@LoginEmpl_Code", SqlDbType.NVarChar, 100).Value = asLoginEmplCode

                ' The date parameters are given string values, not Date values. Unlike the CDate
                ' calls elsewhere in this module, the conversion to DateTime is left to SqlClient
                ' when the command executes. A bad string therefore fails at execution time, not
                ' here.
                .Add("@CreatedOnFrom", SqlDbType.DateTime).Value = asCreatedOnFrom
                .Add("@CreatedOnTo", SqlDbType.DateTime).Value = asCreatedOnto
                ' asInShanghai is an Integer rather than a Boolean, so the procedure receives
                ' whatever number the caller passes.
                .Add("@IsInShanghai", SqlDbType.Int).Value = asInShanghai
                .Add("@ExpectedExFacDateBegin", SqlDbType.DateTime).Value = ExpectedExFacDateBegin
                .Add("@ExpectedExFacDateEnd", SqlDbType.DateTime).Value = ExpectedExFacDateEnd
                ' The Boolean maps directly to the Bit parameter.
                .Add("@IsjccExpectedExFacDate", SqlDbType.Bit).Value = IsjccExpectedExFacDate
                .Add("@SOD_IsReprint", SqlDbType.Int).Value = IsReprint
                .Add("@IsInvoice", SqlDbType.Int).Value = IsInvoice

            End With
        End With

        Return loCmd

    End Function


#Region "Add 20070910"

    ''' <summary>
    ''' The VarChar parameter has no explicit size. SqlClient infers the size from the length of the
    ''' value at execution time, rather than fixing it at 30 as the other sales order number
    ''' parameters do.
    ''' </summary>
    Function GetSOSalesmanAddCSMail(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetSOSalesmanAddCSMail"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar).Value = asSONum
            End With
        End With

        Return loCmd

    End Function

#End Region


    Function SOMasterPost(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterPost"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' The function name and the procedure name differ (SOMasterApproveAmend). Search by the
    ''' procedure string when tracing this call.
    ''' </summary>
    Function SOMasterAppAmend(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterApproveAmend"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Sends the same order number and ActionBy pair as SOMasterApprove, but calls the re-approve
    ''' procedure.
    ''' </summary>
    Function SOMasterReApprove(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterReApprove"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function

#Region "Add 2008/08/21"

    ''' <summary>
    ''' The command text must match the stored procedure name exactly as it exists in the database.
    ''' Here it is spelled differently from the function name.
    ''' </summary>
    Function AmendJOMasterStatusToAmend(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AmendJOMaterStatusToAmend"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function

#End Region


    Function SOMasterApprove(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterApprove"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function


    Function SOMasterCloseCheckJO(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterCloseCheckJO"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@HasReference", SqlDbType.Bit).Direction = ParameterDirection.Output
            End With
        End With

        Return loCmd

    End Function


    Function SOMasterDel(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterDel"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Closes a single order. SOMasterClose4Batch handles several orders in one call.
    ''' </summary>
    Function SOMasterClose(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterClose"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' The order numbers travel as one string of up to 8000 characters, and the procedure does the
    ''' splitting. This code passes the string unchanged.
    ''' </summary>
    Function SOMasterClose4Batch(ByVal asSONumList As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterClose4Batch"

            With .Parameters
                .Add("@SONumList", SqlDbType.VarChar, 8000).Value = asSONumList
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' aoRowVersion is passed exactly as given. For a Timestamp parameter it is
                ' normally the 8-byte rowversion value that was read earlier with the data.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Unlike the other status commands, this one also takes a target status code, allowing up to
    ''' 20 characters.
    ''' </summary>
    Function SOMasterAmend(ByVal asSONum As String, ByVal asStatusCode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterAmend"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                ' @StatusCode here is VarChar(20), while SOMasterList declares its @StatusCode as
                ' VarChar(10).
                .Add("@StatusCode", SqlDbType.VarChar, 20).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function


    Function AddJOIS(ByVal asSONum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOISFromSODetBookPartAdd"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            End With
        End With
        Return loCmd
    End Function

    Function SOMasterVoid(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterVoid"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Takes no output parameter and no user. Any answer from the procedure has to be read from
    ''' what it returns on execution.
    ''' </summary>
    Function SOMasterCheckAmendReason(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterCheckAmendReason"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Sends the order number and the acting user to the history update procedure.
    ''' </summary>
    Function SOMasterHistoryUpd(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterHistoryUpd"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Takes no parameters. The list is read from the result set.
    ''' </summary>
    Function ClientOfficeListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ClientOfficeListCombo"
        End With
        Return loCmd
    End Function


    ''' <summary>
    ''' Takes no parameters. The list is read from the result set.
    ''' </summary>
    Function SalesGroupListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesGroupListCombo"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The argument keeps the database column style name EMPL_Code, and it is sent as VarChar(10).
    ''' </summary>
    Function GetDeptCodeOneDesc(ByVal EMPL_Code As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetDeptCodeOneDesc"
            With .Parameters
                .Add("@EMPL_Code", SqlDbType.VarChar, 10).Value = EMPL_Code
            End With
        End With
        Return loCmd
    End Function


    ''' <summary>
    ''' Takes no parameters. The list is read from the result set.
    ''' </summary>
    Function ProductTypeListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProductTypeListCombo"
        End With
        Return loCmd
    End Function


    ''' <summary>
    ''' Lists the version numbers recorded for one sales order.
    ''' </summary>
    Function SOVersionNumListCombo(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOVersionNumListCombo"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Reads one sales order header. LangSeqNum is sent so the procedure can return text in the
    ''' current language.
    ''' </summary>
    Function SOMasterGetOne(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterGetOne"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Reads the current detail lines of an order. Its counterpart SODet4AmendGetAll reads the
    ''' lines for a given version number instead.
    ''' </summary>
    Function SODetGetAll(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetGetAll"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' aiVersionNum is sent as an Int, together with the order number and the language value.
    ''' </summary>
    Function SODet4AmendGetAll(ByVal asSONum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODet4AmendGetAll"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' Reads the extra cost lines of an order in the current language.
    ''' </summary>
    Function SOXCostGetAll(ByVal asSONum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOXCostGetAll"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function


    ''' <summary>
    ''' This is the version-specific form of SOXCostGetAll, and it has the same parameters as
    ''' SODet4AmendGetAll.
    ''' </summary>
    Function SOXCost4AmendGetAll(ByVal asSONum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOXCost4AmendGetAll"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loCmd

    End Function

End Module
End Namespace
