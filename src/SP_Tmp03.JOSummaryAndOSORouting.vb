' Builds ready-to-run SqlCommand objects for stored procedures behind production-progress reports,
' job-order summary lists and status changes, machine routing popups, machine-type lookups and
' outside-routing assignment. Every function creates a new command, marks it as a stored
' procedure, adds typed parameters from its arguments and returns it with no connection set and
' nothing executed, so the caller must attach a connection and run it. Several arguments are
' turned into SQL NULL by a sentinel: an empty string, a day of -1, or a True "whole" or "all"
' flag. The shared LangSeqNum and UserID values are read while the command is built, not when it
' runs. Where a function declares an output parameter, the caller reads it back from the returned
' command's Parameters after execution.
Namespace Library
Partial Public Module SP_Tmp03

	Public Function Rpx_PrdProgressbyShift(ByVal aiReportYear As Integer, ByVal aiReportMonth As Int16, ByVal asWorkCentreTypeCode As String, ByVal asMachineTypeCode As String, ByVal asShiftCode As String, ByVal IsWholeYear As Boolean, ByVal IsAllMT As Boolean, ByVal IsAll As Boolean) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "Rpx_PrdProgressbyShift"
		loPara = loCmd.Parameters
		loPara.Add("@ReportYear", SqlDbType.Int).Value = aiReportYear
		' IIf evaluates both branches and returns Object, so the month is read even when it is
		' ignored. When it is sent, it must fit TinyInt (0 to 255) or execution fails.
		loPara.Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear = True, DBNull.Value, aiReportMonth)
		' VB string comparison treats Nothing as equal to "", so a Nothing code is also sent as
		' NULL.
		loPara.Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
		loPara.Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsAllMT = True, DBNull.Value, asMachineTypeCode)
		' This flag nulls only the shift; a True IsAllMT and a True IsAll act independently of
		' each other.
		loPara.Add("@ShiftCode", SqlDbType.VarChar, 10).Value = IIf(IsAll = True, DBNull.Value, asShiftCode)
		' The language sequence number is read here when the command is built, so changing it
		' afterwards does not affect this command.
		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		' This only drops the local reference; the parameters stay attached to loCmd.
		loPara = Nothing
		Return loCmd
	End Function
	''' <summary>
	''' This follows the same pattern as the shift report, with a report type string passed through
	''' unchanged and an extra day filter.
	''' </summary>
	Public Function Rpx_PrdProgressbyWorkCentre(ByVal asReportType As String, ByVal aiReportYear As Integer, ByVal aiReportMonth As Int16, ByVal aiReportDay As Int16, ByVal asWorkCentreTypeCode As String, ByVal asWorkCentreCode As String, ByVal IsWholeYear As Boolean, ByVal IsAll As Boolean) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "Rpx_PrdProgressbyWorkCentre"
		loPara = loCmd.Parameters
		loPara.Add("@ReportType", SqlDbType.NVarChar, 20).Value = asReportType
		loPara.Add("@ReportYear", SqlDbType.Int).Value = aiReportYear
		' A day of -1 is the sentinel for "no day" and becomes NULL. Any other value is sent as
		' TinyInt, so it must lie between 0 and 255.
		loPara.Add("@ReportDate", SqlDbType.TinyInt).Value = IIf(aiReportDay = -1, DBNull.Value, aiReportDay)
		loPara.Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear = True, DBNull.Value, aiReportMonth)
		loPara.Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
		' IsAll nulls only the work-centre code; the work-centre type is still filtered unless its
		' string is empty.
		loPara.Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = IIf(IsAll = True, DBNull.Value, asWorkCentreCode)
		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		loPara = Nothing
		Return loCmd
	End Function
	''' <summary>
	''' The job order is identified by print number, optional sub print number and consolidation
	''' version and line. A selected set of routing lines is passed as one string.
	''' </summary>
	Public Function JORouting4MachinePopupList(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Int16, ByVal aiConsolVersionLineNum As Int16, ByVal asJORLineNumList As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JORouting4MachinePopupList"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		' An empty sub print number becomes NULL. Both version numbers are Int16 but are sent as
		' TinyInt, so they must lie in 0 to 255.
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
		loPara.Add("@ConsolVersionNum", SqlDbType.TinyInt).Value = aiConsolVersionNum
		loPara.Add("@ConsolVersionLineNum", SqlDbType.TinyInt).Value = aiConsolVersionLineNum
		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		' The whole line-number list travels as a single NVarChar(1000) value; how it is split is
		' up to the procedure.
		loPara.Add("@JORLineNumList", SqlDbType.NVarChar, 1000).Value = asJORLineNumList
		loPara = Nothing

		Return loCmd
	End Function

	''' <summary>
	''' Unlike the popup list above, this command identifies the job order by one JORD number alone,
	''' with no sub print number or version.
	''' </summary>
	Public Function JORouting4MachineReassignPopupList(ByVal asJORDNum As String, ByVal asJORLineNumList As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JORouting4MachineReassignPopupList"

		loPara = loCmd.Parameters
		loPara.Add("@JORDNum", SqlDbType.VarChar, 30).Value = asJORDNum
		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		loPara.Add("@JORLineNumList", SqlDbType.NVarChar, 1000).Value = asJORLineNumList
		loPara = Nothing

		Return loCmd
	End Function

	Public Function GetIfAssigned(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Int16, ByVal aiConsolVersionLineNum As Int16) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "GetIfAssigned"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
		loPara.Add("@ConsolVersionNum", SqlDbType.TinyInt).Value = aiConsolVersionNum
		loPara.Add("@ConsolVersionLineNum", SqlDbType.TinyInt).Value = aiConsolVersionLineNum
		' The 0 is only an initial value; after execution, the caller reads
		' loCmd.Parameters("@Assigned").Value.
		loPara.Add("@Assigned", SqlDbType.TinyInt).Value = 0
		' The direction is set by looking the parameter up by name after Add, so the name must
		' match the one used on the line above.
		loPara.Item("@Assigned").Direction = ParameterDirection.Output
		loPara = Nothing
		Return loCmd
	End Function

	Public Function GetDimUOMCode(ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "GetDimUOMCode"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)

		' The empty string is only a placeholder for the VarChar(10) output; the result is read
		' from Parameters("@DimUOMCode") after execution.
		loPara.Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = ""
		loPara.Item("@DimUOMCode").Direction = ParameterDirection.Output
		loPara = Nothing
		Return loCmd
	End Function
	''' <summary>
	''' Unlike GetDimUOMCode, an empty sub print number is sent as an empty string, not NULL.
	''' </summary>
	Public Function JOActualDeliDateGetOne(ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOActualDeliDateGetOne"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
		loPara = Nothing
		Return loCmd
	End Function
	''' <summary>
	''' The save values come from the bound row, while the keys come from the separate print-number
	''' arguments.
	''' </summary>
	Public Function JOActualDeliDateSave(ByVal aoDRV As DataRowView, ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOActualDeliDateSave"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
		' Each value is taken from the DataRowView as it stands, so a DBNull in the row is sent as
		' NULL. A missing column makes Item throw before any command is returned.
		loPara.Add("@ActualDeliDate", SqlDbType.DateTime).Value = aoDRV.Item("JOS_ActualDeliDate")
		loPara.Add("@DeliDelayDeptCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("JOS_DeliDelayDeptCode")
		loPara.Add("@DeliDelayTypeCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("JOS_DeliDelayTypeCode")
		loPara.Add("@DeliDelayReason", SqlDbType.NVarChar, 100).Value = aoDRV.Item("JOS_DeliDelayReason")
		' The row's JOS_RowVersion value is passed as a Timestamp so the procedure receives the
		' version the row was loaded with.
		loPara.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("JOS_RowVersion")
		loPara = Nothing
		Return loCmd
	End Function
	Public Function GetExpectedDeliDate(ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "GetExpectedDeliDate"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum

		' The output starts as NULL; after execution, Parameters("@ExpectedDeliDate").Value is
		' either a DateTime or DBNull, so callers must test for DBNull.
		loPara.Add("@ExpectedDeliDate", SqlDbType.DateTime).Value = DBNull.Value
		loPara.Item("@ExpectedDeliDate").Direction = ParameterDirection.Output
		loPara = Nothing
		Return loCmd
	End Function

	''' <summary>
	''' This records the finish of one sub print number, with delay details and the acting user
	''' taken from UserID.
	''' </summary>
	Public Function JOSubPrintNumFinish(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asPrdFinishDate As String, ByVal asDeptCode As String, ByVal asDelayTypeCode As String, ByVal asDelayReason As String, ByVal asUserType As String, ByVal asJOS_IsShortFall As Integer, ByVal asJOS_IsShortFallNum As Integer) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOSubPrintNumFinish"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
		' The date arrives as a string and is converted to DateTime only when the command
		' executes, so a bad string fails at run time, not here.
		loPara.Add("@PrdFinishDate", SqlDbType.DateTime).Value = asPrdFinishDate
		loPara.Add("@DeptCode", SqlDbType.VarChar, 10).Value = asDeptCode
		loPara.Add("@DelayTypeCode", SqlDbType.VarChar, 10).Value = asDelayTypeCode
		loPara.Add("@DelayReason", SqlDbType.NVarChar, 100).Value = asDelayReason
		loPara.Add("@UserType", SqlDbType.VarChar, 10).Value = asUserType
		loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
		' The two integer arguments map, in order, to @ShortFallCode and @ShortFallName, both
		' typed Int.
		loPara.Add("@ShortFallCode", SqlDbType.Int).Value = asJOS_IsShortFall
		loPara.Add("@ShortFallName", SqlDbType.Int).Value = asJOS_IsShortFallNum
		loPara = Nothing
		Return loCmd
	End Function

	''' <summary>
	''' The only input is the print number; the acting user is stamped from UserID.
	''' </summary>
	Public Function JOMasterPrior(ByVal asPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOMasterPrior"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
		loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
		loPara = Nothing
		Return loCmd
	End Function
	''' <summary>
	''' This has the same filters as JOSummaryList except the last three, and the status code is
	''' required, with no default.
	''' </summary>
	Public Function JOSummaryListUnHandle(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, ByVal asActlDeliDateFrom As String, ByVal asActlDeliDateTo As String, ByVal asBindType As String, ByVal chkIsJustPrior As Boolean, ByVal chkIsJustGroup As Boolean, ByVal chkIsJustWebPress As Boolean, ByVal asSalesman As String, ByVal asStatusCode As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOSummaryListUnHandle"

		loPara = loCmd.Parameters

		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
		loPara.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode

		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		' All four date bounds are strings converted to DateTime at execution; empty or unparsable
		' strings fail then.
		loPara.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
		loPara.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
		loPara.Add("@ActlDeliDateFrom", SqlDbType.DateTime).Value = asActlDeliDateFrom
		loPara.Add("@ActlDeliDateTo", SqlDbType.DateTime).Value = asActlDeliDateTo
		loPara.Add("@BindType", SqlDbType.NVarChar, 30).Value = asBindType
		' The three Boolean check states are sent as Bit flags directly, with no NULL option.
		loPara.Add("@IsPrior", SqlDbType.Bit).Value = chkIsJustPrior
		loPara.Add("@IsGroup", SqlDbType.Bit).Value = chkIsJustGroup
		loPara.Add("@IsWebPress", SqlDbType.Bit).Value = chkIsJustWebPress
		' The salesman is the only filter here that becomes NULL when empty; the print number,
		' name and bind type are sent as given.
		loPara.Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = IIf(asSalesman = "", DBNull.Value, asSalesman)
		loPara = Nothing

		Return loCmd
	End Function
	''' <summary>
	''' When the status code is omitted, it defaults to "UNFINISH".
	''' </summary>
	Public Function JOSummaryList(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, ByVal asActlDeliDateFrom As String, ByVal asActlDeliDateTo As String, ByVal asBindType As String, ByVal chkIsJustPrior As Boolean, ByVal chkIsJustGroup As Boolean, ByVal chkIsJustWebPress As Boolean, ByVal asSalesman As String, ByVal IsNullJieShuDate As Integer, ByVal ISNULLPrdStatus4Shipment As Integer, ByVal ReferedPerson As String, Optional ByVal asStatusCode As String = "UNFINISH") As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOSummaryList"

		loPara = loCmd.Parameters

		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
		loPara.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode

		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		loPara.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
		loPara.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
		loPara.Add("@ActlDeliDateFrom", SqlDbType.DateTime).Value = asActlDeliDateFrom
		loPara.Add("@ActlDeliDateTo", SqlDbType.DateTime).Value = asActlDeliDateTo
		loPara.Add("@BindType", SqlDbType.NVarChar, 30).Value = asBindType
		loPara.Add("@IsPrior", SqlDbType.Bit).Value = chkIsJustPrior
		loPara.Add("@IsGroup", SqlDbType.Bit).Value = chkIsJustGroup
		loPara.Add("@IsWebPress", SqlDbType.Bit).Value = chkIsJustWebPress
		loPara.Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = IIf(asSalesman = "", DBNull.Value, asSalesman)
		' These two integers and the referred person are passed through unchanged, with no NULL
		' mapping.
		loPara.Add("@IsNullJieShuDate", SqlDbType.Int).Value = IsNullJieShuDate
		loPara.Add("@ISNULLPrdStatus4Shipment", SqlDbType.Int).Value = ISNULLPrdStatus4Shipment
		loPara.Add("@ReferedPerson", SqlDbType.NVarChar, 100).Value = ReferedPerson
		loPara = Nothing
		Return loCmd
	End Function

	''' <summary>
	''' The status code also defaults to "UNFINISH" here, so callers that want any other status must
	''' pass it explicitly.
	''' </summary>
	Public Function JOSummaryListFinish(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, ByVal asActlDeliDateFrom As String, ByVal asActlDeliDateTo As String, ByVal asPrdFinishDateFrom As String, ByVal asPrdFinishDateTo As String, ByVal asBindType As String, ByVal chkIsJustPrior As Boolean, ByVal chkIsJustGroup As Boolean, ByVal chkIsJustWebPress As Boolean, ByVal asSalesman As String, Optional ByVal asStatusCode As String = "UNFINISH") As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOSummaryListFinish"

		loPara = loCmd.Parameters

		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
		loPara.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode

		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		loPara.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
		loPara.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
		loPara.Add("@ActlDeliDateFrom", SqlDbType.DateTime).Value = asActlDeliDateFrom
		loPara.Add("@ActlDeliDateTo", SqlDbType.DateTime).Value = asActlDeliDateTo
		' The production-finish range is the extra filter over JOSummaryList; like the other
		' bounds, it is converted from strings at execution.
		loPara.Add("@PrdFinishDateFrom", SqlDbType.DateTime).Value = asPrdFinishDateFrom
		loPara.Add("@PrdFinishDateTo", SqlDbType.DateTime).Value = asPrdFinishDateTo

		loPara.Add("@BindType", SqlDbType.NVarChar, 30).Value = asBindType
		loPara.Add("@IsPrior", SqlDbType.Bit).Value = chkIsJustPrior
		loPara.Add("@IsGroup", SqlDbType.Bit).Value = chkIsJustGroup
		loPara.Add("@IsWebPress", SqlDbType.Bit).Value = chkIsJustWebPress
		loPara.Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = IIf(asSalesman = "", DBNull.Value, asSalesman)
		loPara = Nothing

		Return loCmd
	End Function

	''' <summary>
	''' This has the same shape as JOMasterPrior (print number plus UserID) but calls a different
	''' procedure.
	''' </summary>
	Public Function JOMasterHandle(ByVal asPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOMasterHandle"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
		loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
		loPara = Nothing
		Return loCmd
	End Function

	''' <summary>
	''' The print number and sub print number are the only inputs, and no user is recorded.
	''' </summary>
	Public Function SupplimentRoutDelAll(ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "SupplimentRoutDelAll"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
		loPara = Nothing
		Return loCmd
	End Function

	''' <summary>
	''' This reopens one sub print number and records UserID as the actor.
	''' </summary>
	Public Function JOSubPrintNumReOpen(ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOSubPrintNumReOpen"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
		loPara.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
		loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
		loPara = Nothing
		Return loCmd
	End Function
	''' <summary>
	''' The machine-type code and date range are passed through; the string dates are converted to
	''' DateTime at execution.
	''' </summary>
	Public Function MachineTypeCapacityList(ByVal asMTC As String, ByVal asStartDate As String, ByVal asEndDate As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "MachineTypeCapacityList"

		loPara = loCmd.Parameters
		loPara.Add("@MTC", SqlDbType.VarChar, 30).Value = asMTC
		loPara.Add("@StartDate", SqlDbType.DateTime).Value = asStartDate
		loPara.Add("@EndDate", SqlDbType.DateTime).Value = asEndDate
		loPara = Nothing
		Return loCmd
	End Function
	Public Function MachineTypeMachineListCombo(ByVal asMTC As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "MachineTypeMachineListCombo"

		loPara = loCmd.Parameters
		loPara.Add("@Type", SqlDbType.VarChar, 10).Value = asMTC
		loPara = Nothing
		Return loCmd
	End Function

	''' <summary>
	''' The print number is the sole filter parameter.
	''' </summary>
	Public Function JOSummaryList4States(ByVal asPrintNum As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "JOSummaryList4States"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara = Nothing
		Return loCmd
	End Function

	''' <summary>
	''' The selected routing lines go as one NVarChar(1000) string alongside the language sequence
	''' number.
	''' </summary>
	Public Function OSORoutingPopupList(ByVal asPrintNum As String, ByVal asJORLineNumList As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "OSORoutingPopupList"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		loPara.Add("@JORLineNumList", SqlDbType.NVarChar, 1000).Value = asJORLineNumList
		loPara = Nothing
		Return loCmd
	End Function

	''' <summary>
	''' This assigns one routing line to a supplier with a quantity and two dates, and passes back
	''' the row version supplied by the caller.
	''' </summary>
	Public Function OSORoutingAssign(ByVal asPrintNum As String, ByVal aiJORLineNum As Integer, ByVal aiOSOQty As Integer, ByVal asSuppCode As String, ByVal asExpRtnDate As String, ByVal asNotifyDate As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "OSORoutingAssign"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 8000).Value = asPrintNum
		loPara.Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
		loPara.Add("@OSOQty", SqlDbType.Int).Value = aiOSOQty
		loPara.Add("@SuppCode", SqlDbType.VarChar, 10).Value = asSuppCode
		' CDate converts now, using the current culture, so an empty or unparsable date string
		' throws InvalidCastException before any command is returned.
		loPara.Add("@ExpRtnDate", SqlDbType.DateTime).Value = CDate(asExpRtnDate)
		loPara.Add("@NotifyDate", SqlDbType.DateTime).Value = CDate(asNotifyDate)
		loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
		' The row version is passed as an untyped Object and sent as a Timestamp; whatever the
		' caller read with the row is forwarded unchanged.
		loPara.Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
		loPara = Nothing
		Return loCmd
	End Function

    ''' <summary>
    ''' A reassignment is keyed by the OSRT number alone and, unlike OSORoutingAssign, carries no
    ''' row version.
    ''' </summary>
    Public Function OSORoutingReAssign(ByVal asOSRTNum As String, ByVal asSuppCode As String, ByVal asExpRtnDate As String, ByVal asNotifyDate As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        Dim loPara As SqlClient.SqlParameterCollection
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OSORoutingReAssign"

        loPara = loCmd.Parameters
        loPara.Add("@OSRTNum", SqlDbType.VarChar, 30).Value = asOSRTNum
        loPara.Add("@SuppCode", SqlDbType.VarChar, 10).Value = asSuppCode
        ' Both dates go through CDate here too, so an invalid string fails while the command is
        ' built.
        loPara.Add("@ExpRtnDate", SqlDbType.DateTime).Value = CDate(asExpRtnDate)
        loPara.Add("@NotifyDate", SqlDbType.DateTime).Value = CDate(asNotifyDate)
        loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        loPara = Nothing
        Return loCmd
    End Function

	''' <summary>
	''' Several OSRT numbers travel as one VarChar(8000) string, filtered further by print number
	''' and supplier.
	''' </summary>
	Public Function OSOSummaryPopupNewOrderList(ByVal asPrintNum As String, ByVal asSuppCode As String, ByVal asOSRTNumList As String) As SqlClient.SqlCommand
		Dim loCmd As New SqlClient.SqlCommand
		Dim loPara As SqlClient.SqlParameterCollection
		loCmd.CommandType = CommandType.StoredProcedure
		loCmd.CommandText = "OSOSummaryPopupNewOrderList"

		loPara = loCmd.Parameters
		loPara.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
		loPara.Add("@SuppCode", SqlDbType.VarChar, 10).Value = asSuppCode
		loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
		loPara.Add("@OSRTNumList", SqlDbType.VarChar, 8000).Value = asOSRTNumList
		loPara = Nothing
		Return loCmd
	End Function
End Module
End Namespace
