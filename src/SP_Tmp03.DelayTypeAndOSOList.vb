' Builds ready-to-run stored-procedure commands for delay types, OSO routing lists, sub-print
' suspension, machine-type combos and a weekly print-order report. Each function creates a new
' SqlCommand, names the procedure, adds typed parameters and returns it without a connection or
' execution, so the caller must attach a connection, open it and run the command. No state is kept
' between calls. The only shared inputs are LangSeqNum and UserID, which are read when each
' command is built, so a change to them only affects commands built afterwards.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Math
Imports Library.AppIcon
Imports Library.AppMessage
Imports Library.AppConstant

Namespace Library
Public Module SP_Tmp03
    Public Function OSOSummaryPopupNewOrderListGetMaxDate(ByVal asPrintNum As String, ByVal asSuppCode As String, ByVal asOSRTNumList As String) As SqlCommand
        Dim loComm As New SqlCommand
        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryPopupNewOrderListGetMaxDate"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = asSuppCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@OSRTNumList", SqlDbType.VarChar, 8000).Value = asOSRTNumList

                ' The starting value is DBNull rather than a date so nothing meaningful is sent
                ' in; the Direction is set on the next line by looking the parameter up by name,
                ' which must match the name given here exactly.
                .Add("@MaxDate", SqlDbType.DateTime).Value = DBNull.Value
                .Item("@MaxDate").Direction = ParameterDirection.Output
            End With

        End With

        Return loComm

    End Function

    ''' <summary>
    ''' Combo data for delay types in the current LangSeqNum; its twin OSODelayTypeListCombo differs
    ''' only in the procedure it calls.
    ''' </summary>
    Public Function DelayTypeListCombo() As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DelayTypeListCombo"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' Same shape as DelayTypeListCombo but targets the OSO delay-type procedure, so any parameter
    ''' change here should usually be mirrored there.
    ''' </summary>
    Public Function OSODelayTypeListCombo() As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODelayTypeListCombo"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loComm

    End Function


    ''' <summary>
    ''' Takes no parameters at all, so unlike the combo variants the result does not depend on
    ''' LangSeqNum.
    ''' </summary>
    Public Function DelayTypeList() As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DelayTypeList"
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' Parameterless like DelayTypeList, calling the OSO counterpart procedure.
    ''' </summary>
    Public Function OSODelayTypeList() As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODelayTypeList"
        End With

        Return loComm

    End Function


    Public Function DelayTypeDel(ByVal asCode As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DelayTypeDel"

            With .Parameters
                ' Codes longer than 10 characters are truncated to the declared size when sent, so
                ' an over-long code would address a different key.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

            End With
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' Mirrors DelayTypeDel for the OSO delay-type table, with the same 10-character limits on both
    ''' parameters.
    ''' </summary>
    Public Function OSODelayTypeDel(ByVal asCode As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODelayTypeDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

            End With
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' No return type is declared, so with Option Strict Off the function returns Object and
    ''' callers must cast it to SqlCommand. Every value comes straight from the row view by column
    ''' name, so the row must have Code, Desc_1 to Desc_3, IsSuspend and RowVersion columns or the
    ''' lookup throws.
    ''' </summary>
    Public Function DelayTypeSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String)
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DelayTypeSave"

            With .Parameters
                ' Row values are passed as they are, so a DBNull in any column reaches the
                ' procedure as NULL rather than being replaced by a default.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")

                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                ' RowVersion is forwarded as the raw Timestamp bytes read with the row, so the row
                ' must come from a query that selected that column.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' asSaveMode is passed through unchecked; the values it may take are decided by
                ' the procedure, not here.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' Identical in parameters and column names to DelayTypeSave, including the undeclared return
    ''' type, and differs only in calling OSODelayTypeSave.
    ''' </summary>
    Public Function OSODelayTypeSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String)
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODelayTypeSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")

                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' Looks up one OSO delay type by code; there is no language parameter, unlike the combo
    ''' command.
    ''' </summary>
    Public Function OSODelayTypeGetOne(ByVal asCode As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODelayTypeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loComm

    End Function

    Public Function DelayTypeGetOne(ByVal asCode As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DelayTypeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loComm

    End Function


    ''' <summary>
    ''' The seven JORouting4MachineOSOList functions take the same parameters and fill them the same
    ''' way, differing only in procedure name. Both dates must be parseable strings: CDate uses the
    ''' current culture and throws InvalidCastException on an empty or invalid string before any
    ''' command is returned.
    ''' </summary>
    Public Function JORouting4MachineOSOList(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, ByVal asRoutingDesc As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOList"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                ' IIf maps an empty sub-print number to DBNull so the procedure receives NULL.
                ' Because VB compares Nothing equal to "", a Nothing argument also becomes NULL.
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                ' Unlike the sub-print and machine-type filters, an empty PrintName or RoutingDesc
                ' is sent as an empty string, not NULL.
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Same parameter set as JORouting4MachineOSOList, calling the Webpress procedure.
    ''' </summary>
    Public Function JORouting4MachineOSOList4Webpress(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, ByVal asRoutingDesc As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOList4Webpress"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                ' For example, "2024-03-01" becomes midnight of that day, so any time-of-day
                ' cut-off is left to the procedure.
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loComm
    End Function


    ''' <summary>
    ''' Same parameter set as JORouting4MachineOSOList, calling the Print procedure.
    ''' </summary>
    Public Function JORouting4MachineOSOList4Print(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, ByVal asRoutingDesc As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOList4Print"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Same parameter set as JORouting4MachineOSOList, calling the Bind procedure.
    ''' </summary>
    Public Function JORouting4MachineOSOList4Bind(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, ByVal asRoutingDesc As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOList4Bind"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Same parameter set as JORouting4MachineOSOList, calling the Casebound procedure.
    ''' </summary>
    Public Function JORouting4MachineOSOList4Casebound(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, ByVal asRoutingDesc As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOList4Casebound"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Same parameter set as JORouting4MachineOSOList, calling the Saddle procedure.
    ''' </summary>
    Public Function JORouting4MachineOSOList4Saddle(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, ByVal asRoutingDesc As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOList4Saddle"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Same parameter set as JORouting4MachineOSOList, calling the Postpress procedure; a change to
    ''' any one of these seven parameter lists usually has to be repeated in the other six.
    ''' </summary>
    Public Function JORouting4MachineOSOList4Postpress(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, ByVal asRoutingDesc As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOList4Postpress"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loComm
    End Function

    ''' <summary>
    ''' Reads the keys from the JOS_-prefixed columns of a row view, so the row must come from a
    ''' result that has them, such as one that includes JOS_SuspendReason.
    ''' </summary>
    Public Function JOSubPrintNumSetSuspend(ByVal aoDRV As System.Data.DataRowView) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumSetSuspend"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("JOS_PrintNum")
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = aoDRV.Item("JOS_SubPrintNum")
                ' A missing reason is turned into an empty string, the opposite of the list
                ' commands' empty-to-NULL mapping, so the procedure never receives NULL here.
                .Add("@Reason", SqlDbType.NVarChar, 500).Value = IIf(aoDRV.Item("JOS_SuspendReason") Is DBNull.Value, "", aoDRV.Item("JOS_SuspendReason"))
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' Needs only the two key columns of the row; no reason or ActionBy is sent when suspension is
    ''' removed.
    ''' </summary>
    Public Function JOSubPrintNumUnSetSuspend(ByVal aoDRV As System.Data.DataRowView) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumUnSetSuspend"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("JOS_PrintNum")
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = aoDRV.Item("JOS_SubPrintNum")
            End With
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' Fetches every sub-print number of one print number together with language-dependent text for
    ''' the suspend screen.
    ''' </summary>
    Public Function JOSubPrintNumGetAll4Suspend(ByVal asPrintNum As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumGetAll4Suspend"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loComm

    End Function

    Public Function JORouting4MachineOSOAssignPopupList(ByVal asPrintNum As String, ByVal asJORLineNumList As String, ByVal asStatusCode As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOAssignPopupList"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@JORLineNumList", SqlDbType.NVarChar, 1000).Value = asJORLineNumList
                .Add("@StatusCode", SqlDbType.NVarChar, 20).Value = asStatusCode
            End With
        End With

        Return loComm

    End Function

    ''' <summary>
    ''' asJORMNum defaults to an empty string, which is sent as "" rather than NULL. The Integer
    ''' quantities are sent unchanged, so negative or zero values reach the procedure unchecked.
    ''' aoRowVersion must be the Timestamp value read with the routing row.
    ''' </summary>
    Public Function JORouting4MachineOSOAssignWithPending(ByVal asPrintNum As String, ByVal aiJORLineNum As Integer, ByVal aiRoutingQty As Integer, ByVal aiOSOQty As Integer, ByVal aoRowVersion As Object, Optional ByVal asJORMNum As String = "") As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOAssignWithPending"

            With .Parameters
                ' Declared with size 8000 here, although other commands in this module size
                ' @PrintNum at 15.
                .Add("@PrintNum", SqlDbType.VarChar, 8000).Value = asPrintNum
                .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
                .Add("@RoutingQty", SqlDbType.Int).Value = aiRoutingQty
                .Add("@OSOQty", SqlDbType.Int).Value = aiOSOQty
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
                .Add("@JORMNum", SqlDbType.VarChar, 10).Value = asJORMNum
            End With
        End With

        Return loComm
    End Function

    Public Function MachineTypeListCombo4WorkCentreType(ByVal asWorkCentreTypeCode As String) As SqlCommand
        Dim loComm As New SqlCommand

        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineTypeListCombo4WorkCentreType"

            With .Parameters
                ' This check must come before the IIf, because in the IIf Nothing and "" compare
                ' equal and would both become NULL.
                If Not IsNothing(asWorkCentreTypeCode) Then
                    .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
                End If
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return loComm

    End Function


    ''' <summary>
    ''' Parameter names here have no prefix, unlike the rest of the module. PrdDateFrom goes through
    ''' CDate, so an empty or unparseable string throws before the command is returned.
    ''' </summary>
    Public Function RPX_PrintOrderReportbyWeek(ByVal PrdDateFrom As String, ByVal CompanyCode As String, ByVal IsFinish As Boolean, ByVal IsIncldOSO As Boolean) As SqlCommand
        Dim loComm As New SqlCommand
        With loComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_PrintOrderReportbyWeek"
            With .Parameters
                .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(PrdDateFrom)
                ' CompanyCode is sized 22 rather than 10 like the other codes, and longer values
                ' are cut to that length when sent.
                .Add("@CompanyCode", SqlDbType.VarChar, 22).Value = CompanyCode
                .Add("@IsFinish", SqlDbType.Bit).Value = IsFinish
                ' Booleans go to Bit parameters directly, True as 1 and False as 0.
                .Add("@IsIncldOSO", SqlDbType.Bit).Value = IsIncldOSO

            End With
        End With
        Return loComm
    End Function


End Module
End Namespace
