' Builds SqlCommand objects for stored procedures that list, save, delete, consolidate, post and
' schedule job routings, routing codes and customer products. Each function only creates the
' command, sets it to StoredProcedure with the procedure's name and fills named parameters. None
' opens a connection or executes, so the caller must attach a connection (and any transaction) and
' run it. Audit and language values come from the module-level UserID and LangSeqNum, read at the
' moment a command is built, so they must be set before a builder is called. SqlClient binds
' stored-procedure parameters by name, so each name must match the procedure, while the order of
' the Add calls does not matter.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

	' ----------------------------------------------------------------------------------------------------
#Region " JOAmendSummList "
	''' <summary>
	''' Builds the amendment summary query from five filters plus the current language. Only the
	''' print number is turned into DBNull when empty; the other filters are sent as given.
	''' </summary>
	Public Function JOAmendSummList(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asAmendDateFrom As String, ByVal asAmendDateTo As String, ByVal asAmendPerson As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOAmendSummList"
			With .Parameters
				' IIf picks DBNull for an empty print number, and because VB treats Nothing = ""
				' as True, a Nothing argument also becomes DBNull. IIf evaluates both branches and
				' yields Object, which is harmless here since neither branch has side effects.
				' With Size 15, a longer print number is cut to its first 15 characters when sent.
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = IIf(asPrintNum = "", System.DBNull.Value, asPrintNum)
				' Unlike @PrintNum, an empty print name is sent as an empty string, not as DBNull.
				.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
				' The date strings go into DateTime parameters unchanged. SqlClient converts them
				' when the command executes, so an empty or unparsable date surfaces as an error
				' at execution, not while building.
				.Add("@AmendDateFrom", SqlDbType.DateTime).Value = asAmendDateFrom
				.Add("@AmendDateTo", SqlDbType.DateTime).Value = asAmendDateTo
				.Add("@AmendPerson", SqlDbType.NVarChar, 50).Value = asAmendPerson
				' LangSeqNum is copied at build time, so a command built before the language
				' changes keeps the old value.
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region
	' ----------------------------------------------------------------------------------------------------

    ' ----------------------------------------------------------------------------------------------------
#Region " JOMasterGenRouting "
	''' <summary>
	''' Sends only the print number and the acting user; no language is passed.
	''' </summary>
	Public Function JOMasterGenRouting(ByVal asPrintNum As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOMasterGenRouting"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				' UserID is copied into @ActionBy when the command is built, and a value longer
				' than 10 characters is truncated when sent.
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region
	' ----------------------------------------------------------------------------------------------------

	' ----------------------------------------------------------------------------------------------------
#Region " JOMasterGenRoutingPreview "
	Public Function JOMasterGenRoutingPreview(ByVal asPrintNum As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JOMasterGenRoutingPreview"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region
	' ----------------------------------------------------------------------------------------------------

#Region " JORoutingList "
	''' <summary>
	''' Lists job routings by print, sub print, name and status, with a flag for OSO rollback and
	''' the current language.
	''' </summary>
	Public Function JORoutingList(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asPrintName As String, ByVal asStatusCode As String, ByVal abIsOSORollback As Boolean) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingList"
			With .Parameters
				' @PrintNum is sent as given, even when empty, unlike @SubPrintNum on the next
				' line.
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", System.DBNull.Value, asSubPrintNum)
				.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
				' Any casing of "all", for example "All", sends DBNull. Any other code, such as
				' "OPEN", is sent unchanged. asStatusCode must not be Nothing, because ToUpper on
				' Nothing throws NullReferenceException before IIf can choose.
				.Add("@StatusCode", SqlDbType.VarChar, 10).Value = IIf(asStatusCode.ToUpper = "ALL".ToUpper, System.DBNull.Value, asStatusCode)
				.Add("@IsOSORollback", SqlDbType.Bit).Value = abIsOSORollback
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingBatchAdd "
	''' <summary>
	''' Sends one batch line keyed by print number and line number, with the sign text and type
	''' passed through as given and the acting user.
	''' </summary>
	Public Function JORoutingBatchAdd(ByVal asPrintNum As String, ByVal aiLineNum As Integer, ByVal asSigText As String, ByVal asSigType As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingBatchAdd"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
				.Add("@SigText", SqlDbType.NVarChar, 100).Value = asSigText
				.Add("@SigType", SqlDbType.VarChar, 10).Value = asSigType
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " RoutingList "
	''' <summary>
	''' Needs only the language, so every routing row is requested in the current LangSeqNum.
	''' </summary>
	Public Function RoutingList() As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RoutingList"
			With .Parameters
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " RoutingDel "
	Public Function RoutingDel(ByVal asCode As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RoutingDel"
			With .Parameters
				.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " RoutingSave "
	''' <summary>
	''' Declared without a return type, so callers receive the SqlCommand typed as Object and must
	''' cast it, or rely on late binding, to use it as a command.
	''' </summary>
	Public Function RoutingSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RoutingSave"
			With .Parameters
				' Values are read from the row view by column name. A missing column throws while
				' the command is built, and DBNull cells pass through as DBNull. Column and
				' parameter names differ, for example Desc_1 feeds @Desc1.
				.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
				.Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
				.Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
				.Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
				.Add("@SeqNum", SqlDbType.Int).Value = aoDRV("SeqNum")
				.Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("RoutingTypeCode")
				.Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("MachineTypeCode")
				.Add("@PrdCertTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PrdCertTypeCode")
				.Add("@Routing4MachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("Routing4MachineTypeCode")
				.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
				.Add("@IsPrint", SqlDbType.Bit).Value = aoDRV("IsPrint")
				.Add("@IsOSO", SqlDbType.Bit).Value = aoDRV("IsOSO")
				.Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("Remark")
				' The row view's current RowVersion bytes are sent with the edits, so the row must
				' have been loaded with that column.
				.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
				' asSaveMode is sent unchanged; the values it may take are decided by the
				' procedure, not here.
				.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " RoutingGetOne "
	''' <summary>
	''' Fetches one routing by code. No language is sent, unlike RoutingList.
	''' </summary>
	Public Function RoutingGetOne(ByVal asCode As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RoutingGetOne"
			With .Parameters
				.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " Customer Product "
#Region " CustomerProductList "
	''' <summary>
	''' Like RoutingList, the only input is the current language.
	''' </summary>
	Public Function CustomerProductList() As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "CustomerProductList"
			With .Parameters
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " CustomerProductDel "
	''' <summary>
	''' Deletes one customer product by code and stamps the acting user.
	''' </summary>
	Public Function CustomerProductDel(ByVal asCode As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "CustomerProductDel"
			With .Parameters
				.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " CustomerProductSave "
	Public Function CustomerProductSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "CustomerProductSave"
			With .Parameters
				.Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("CPRD_Code")
				.Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("CPRD_CustCode")
				.Add("@PRDCCode", SqlDbType.VarChar, 10).Value = aoDRV("CPRD_PRDCCode")
				.Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("CPRD_IsSuspend")
				.Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("CPRD_Remark")
				' The CPRD_RowVersion value is passed straight into the Timestamp parameter,
				' DBNull included.
				.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CPRD_RowVersion")
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
				.Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " CustomerProductGetOne "
	''' <summary>
	''' Fetches one customer product by code, without a language parameter.
	''' </summary>
	Public Function CustomerProductGetOne(ByVal asCode As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "CustomerProductGetOne"
			With .Parameters
				.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
			End With
		End With
		Return loCmd
	End Function
#End Region
#End Region

#Region " ProductCategoryListCombo "
	''' <summary>
	''' Takes no parameters at all, not even LangSeqNum, so the With block only sets the command
	''' type and name.
	''' </summary>
	Public Function ProductCategoryListCombo() As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "ProductCategoryListCombo"
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingConsol "
	Public Function JORoutingConsol(ByVal asPrintNum As String, ByVal asJORLineNum As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingConsol"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@JORLineNumList", SqlDbType.VarChar, 8000).Value = asJORLineNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingAutoConsol "
	''' <summary>
	''' Consolidates from one routing list string, with no print number. As in JORoutingConsol, the
	''' string is sent unparsed and capped at 8000 characters.
	''' </summary>
	Public Function JORoutingAutoConsol(ByVal asRoutingList As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingAutoConsol"
			With .Parameters
				.Add("@RoutingList", SqlDbType.VarChar, 8000).Value = asRoutingList
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingEditSerial "
	''' <summary>
	''' aoJORRowVersion is typed Object so that a byte array or DBNull taken from a row can be
	''' passed straight into the Timestamp parameter.
	''' </summary>
	Public Function JORoutingEditSerial(ByVal asPrintNum As String, ByVal asJORLineNum As String, ByVal aiSeqNum As Integer, ByVal aoJORRowVersion As Object) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingEditSerial"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@JORLineNumList", SqlDbType.VarChar, 8000).Value = asJORLineNum
				.Add("@SeqNum", SqlDbType.Int).Value = aiSeqNum
				.Add("@RowVersion", SqlDbType.Timestamp).Value = aoJORRowVersion
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingPost "
	''' <summary>
	''' Posts one routing line, taking the line number as an Integer, unlike Void and Reopen, which
	''' take it as a String.
	''' </summary>
	Public Function JORoutingPost(ByVal asPrintNum As String, ByVal aiLineNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingPost"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingProcess "
	Public Function JORoutingProcess(ByVal asPrintNum As String, ByVal aiLineNum As Integer, ByVal aoRowVersion As Object) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingProcess"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@JORLineNum", SqlDbType.Int).Value = aiLineNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
				.Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingVoid "
	Public Function JORoutingVoid(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingVoid"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				' The line number arrives as a String and goes into an Int parameter. SqlClient
				' converts it at execution, so "3" is sent as 3, and an empty or non-numeric
				' string fails only when the command runs.
				.Add("@LineNum", SqlDbType.Int).Value = asLineNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingVoid4Assign "
	''' <summary>
	''' Same inputs as JORoutingVoid plus a row version, whose Object type lets a byte array or
	''' DBNull from a row pass through unchanged.
	''' </summary>
	Public Function JORoutingVoid4Assign(ByVal asPrintNum As String, ByVal asLineNum As String, ByVal aoRowVersion As Object) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingVoid4Assign"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@LineNum", SqlDbType.Int).Value = asLineNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
				.Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingReopen "
	''' <summary>
	''' Reopens one routing line. The String line number is converted to Int at execution, as in
	''' JORoutingVoid.
	''' </summary>
	Public Function JORoutingReopen(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingReopen"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@LineNum", SqlDbType.Int).Value = asLineNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingScheduleSchedule "
	''' <summary>
	''' The Schedule, ScheduleRollback, Evaluate, EvaluateRollback and Release builders all share
	''' these four parameters. They address one consolidation version by print number, sub print
	''' number and version number.
	''' </summary>
	Public Function JORoutingScheduleSchedule(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingScheduleSchedule"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				' Here an empty sub print number is sent as an empty string, whereas
				' JORoutingScheduleList, GetOne and RoutingDel turn it into DBNull.
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
				.Add("@ConsolVersionNum", SqlDbType.Int).Value = aiConsolVersionNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingScheduleScheduleRollback "
	''' <summary>
	''' Takes the same inputs as JORoutingScheduleSchedule and is aimed at the matching rollback
	''' procedure.
	''' </summary>
	Public Function JORoutingScheduleScheduleRollback(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingScheduleScheduleRollback"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
				.Add("@ConsolVersionNum", SqlDbType.Int).Value = aiConsolVersionNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingScheduleEvaluate "
	''' <summary>
	''' Takes the same four parameters as the schedule step and targets the evaluate procedure.
	''' </summary>
	Public Function JORoutingScheduleEvaluate(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingScheduleEvaluate"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
				.Add("@ConsolVersionNum", SqlDbType.Int).Value = aiConsolVersionNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingScheduleEvaluateRollback "
	''' <summary>
	''' Mirrors JORoutingScheduleEvaluate with the same parameters for the evaluate rollback
	''' procedure.
	''' </summary>
	Public Function JORoutingScheduleEvaluateRollback(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingScheduleEvaluateRollback"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
				.Add("@ConsolVersionNum", SqlDbType.Int).Value = aiConsolVersionNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingScheduleList "
	''' <summary>
	''' Lists routing schedules by print, sub print, name and status, with an amended flag and the
	''' current language.
	''' </summary>
	Public Function JORoutingScheduleList(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asPrintName As String, ByVal asStatusCode As String, ByVal abIsAmended As Boolean) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingScheduleList"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", System.DBNull.Value, asSubPrintNum)
				.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
				' Unlike JORoutingList, no "ALL" mapping is done here: the status code is sent
				' exactly as given, and Nothing is allowed.
				.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
				.Add("@IsAmended", SqlDbType.Bit).Value = abIsAmended
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingScheduleRelease "
	''' <summary>
	''' Takes the same version key and acting user as the other schedule steps, for the release
	''' procedure.
	''' </summary>
	Public Function JORoutingScheduleRelease(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingScheduleRelease"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
				.Add("@ConsolVersionNum", SqlDbType.Int).Value = aiConsolVersionNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingScheduleGetOne "
	''' <summary>
	''' Fetches one schedule version for a status code in the current language. An empty sub print
	''' number becomes DBNull.
	''' </summary>
	Public Function JORoutingScheduleGetOne(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Integer, ByVal asStatusCode As String) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingScheduleGetOne"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", System.DBNull.Value, asSubPrintNum)
				' The size argument 100 has no effect on an Int parameter, whose width is fixed,
				' so the version number is sent as an ordinary 4-byte integer.
				.Add("@ConsolVersionNum", SqlDbType.Int, 100).Value = aiConsolVersionNum
				.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
				.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
			End With
		End With
		Return loCmd
	End Function
#End Region

#Region " JORoutingScheduleRoutingDel "
	''' <summary>
	''' aiConsolVersionLineNum selects one line within the consolidation version. An empty sub print
	''' number is sent as DBNull, as in JORoutingScheduleGetOne.
	''' </summary>
	Public Function JORoutingScheduleRoutingDel(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiConsolVersionNum As Integer, ByVal aiConsolVersionLineNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "JORoutingScheduleRoutingDel"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				.Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", System.DBNull.Value, asSubPrintNum)
				.Add("@ConsolVersionNum", SqlDbType.Int).Value = aiConsolVersionNum
				.Add("@ConsolVersionLineNum", SqlDbType.Int).Value = aiConsolVersionLineNum
				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
			End With
		End With
		Return loCmd
	End Function
#End Region
End Module
End Namespace
