' Builds ready-to-run SqlCommand objects for SQL Server stored procedures that cover delivery and
' declaration codes, job order routing, job order version lookups, time capture and several
' production reports. Every function sets CommandType to StoredProcedure, names the procedure,
' adds typed parameters and returns the command without a Connection or Transaction, so the caller
' must attach those and execute it. Several builders read values from Login (UserID, CompanyCode,
' LangSeqNum) instead of taking them as arguments, so those must be set before the builders run.
' Optional filters are turned into SQL NULL through IIf and DBNull.Value.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp03
#Region " Delivery "

    ''' <summary>
    ''' Copies the edited row's columns into the DeliverySave parameters. No return type is
    ''' declared, so the command comes back typed as Object and callers cast it to SqlCommand before
    ''' using its members.
    ''' </summary>
    Public Function DeliverySave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            '-- Main ------------------------------------------------------
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeliverySave"
            With .Parameters
                ' SqlClient sends at most the declared Size of a VarChar input, so an 11-character
                ' Code would reach the procedure cut to its first 10 characters.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                ' A Boolean True in IsSuspend is sent as bit 1, and a DBNull in the row is sent as
                ' SQL NULL.
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' Timestamp maps to SQL Server rowversion, an 8-byte binary value; the RowVersion
                ' bytes read with the row are sent back unchanged, and a DBNull column goes as
                ' NULL.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                ' ActionBy is not taken from the row; it is whatever Login.UserID holds at the
                ' moment the command is built.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

                ' asSaveMode is passed through unchanged, so the values it accepts are decided by
                ' the procedure, not here.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function


#End Region

#Region " Declaration "

    ''' <summary>
    ''' Uses the same parameter layout as DeliverySave with a different procedure name, so a column
    ''' added to one builder has to be added to the other by hand.
    ''' </summary>
    Public Function DeclarationSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            '-- Main ------------------------------------------------------
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeclarationSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function


#End Region

#Region " Job Order Routing "

    ''' <summary>
    ''' Builds the call that changes one routing line's scheduled dates. The line is identified by
    ''' print number, sub print number, consolidated version number and line number together.
    ''' </summary>
    Public Function JORoutingScheduleDateChange(ByVal asPrintNum As String, ByVal asSubPrintNum As String, _
      ByVal aiConsolVersionNum As Integer, ByVal aiConsolVersionLineNum As Integer, _
      ByVal asSchStartDate As String, ByVal asSchEndDate As String, ByVal aoRowVersion As Object)

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            '-- Main ------------------------------------------------------
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingScheduleDateChange"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
                .Add("@ConsolVersionNum", SqlDbType.Int).Value = aiConsolVersionNum
                .Add("@LineNum", SqlDbType.Int).Value = aiConsolVersionLineNum
                ' Both date strings go into DateTime parameters and are converted only when the
                ' command executes, so an unparseable string fails at execution time, not while
                ' the command is built.
                .Add("@EstStartDate", SqlDbType.DateTime).Value = asSchStartDate
                .Add("@EstEndDate", SqlDbType.DateTime).Value = asSchEndDate

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' aoRowVersion is typed Object, so the caller can pass either the row's byte array
                ' or DBNull.Value.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function

    Public Function JORoutingDescSave(ByVal asDesc As String) As SqlCommand

        Dim loCmd As New SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORoutingDescSave"

        With loCmd.Parameters
            .Add("@JORDNum", SqlDbType.VarChar, 30).Value = DBNull.Value
            ' Direction is set through the indexer after Add. The Size of 30 also limits how many
            ' characters of the returned value SqlClient reads back.
            .Item("@JORDNum").Direction = ParameterDirection.InputOutput
            ' CompanyCode is read from Login, not passed in, so it reflects the Login state when
            ' this runs.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode

            .Add("@Desc", SqlDbType.NVarChar, 100).Value = asDesc

            ' RowVersion is always NULL in this builder, so no earlier version is supplied.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = DBNull.Value
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Builds the search for machine routings to void. An empty sub print number or machine type is
    ''' sent as NULL; the other string filters are sent exactly as given.
    ''' </summary>
    Public Function JORouting4MachineVoidList(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, _
    ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, _
      ByVal asMachineTypeCode As String, ByVal asStatusCode As String, _
      ByVal asRoutingDesc As String) As SqlCommand

        Dim oCmd As New SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "JORouting4MachineVoidList"

        With oCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            ' IIf evaluates both branches and returns Object. For example, "" sends DBNull.Value
            ' (SQL NULL), while "A1" sends "A1".
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            ' CDate converts immediately using the current culture, so an empty or malformed date
            ' string throws InvalidCastException while the command is built, before any database
            ' call.
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)

            ' StatusCode has no empty-to-NULL mapping, so "" reaches the procedure as an empty
            ' string.
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            ' LangSeqNum is sent as TinyInt, so its value must fall in 0–255 for execution to
            ' succeed.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        Return oCmd

    End Function

	''' <summary>
	''' Lists inventory items for one print number and book part code. It has no access modifier,
	''' which in a Module means Public.
	''' </summary>
	Function Enquiry4InventItemList(ByVal asPrintNum As String, ByVal asBookPartCode As String) As SqlClient.SqlCommand
		Dim oCmd As New SqlCommand
		oCmd.CommandType = CommandType.StoredProcedure
		oCmd.CommandText = "Enquiry4InventItemList"
		With oCmd.Parameters
			.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
			.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
			' The book part code may be up to 30 characters; longer input is cut to 30 when sent.
			.Add("@BookPartCode", SqlDbType.VarChar, 30).Value = asBookPartCode
		End With
		Return oCmd
	End Function
#End Region

#Region " PRN Updated to current Consol version; PRN_JOVersions and PRN_JOINVNCMNTVersions "

	''' <summary>
	''' Each of the nine builders in this region sends the same two inputs, print number and version
	''' number, to a procedure of the same name; only CommandText differs.
	''' </summary>
	Public Function PRN_JOVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

		Dim loCmd As New SqlCommand()
		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "PRN_JOVersions"
			With .Parameters
				.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
				' @VersionNum is Int, so any Integer version number is sent without conversion.
				.Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
			End With
		End With

		Return loCmd

	End Function

    ''' <summary>
    ''' Same two-parameter shape, aimed at PRN_JO_SubDetVersions; the caller executes it with the
    ''' same print and version pair used for PRN_JOVersions.
    ''' </summary>
    Public Function PRN_JO_SubDetVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubDetVersions"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            End With
        End With

        Return loCmd

    End Function

    Public Function PRN_JO_SubISVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubISVersions"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Same shape again; only the procedure name distinguishes the routing lookup from the other
    ''' version lookups.
    ''' </summary>
    Public Function PRN_JO_SubRoutingVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubRoutingVersions"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            End With
        End With

        Return loCmd

    End Function

    Public Function PRN_JO_SubBPMVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubBPMVersions"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            End With
        End With

        Return loCmd

    End Function

    Public Function PRN_JO_SubCPMVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubCPMVersions"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            End With
        End With

        Return loCmd

    End Function

    Public Function PRN_JO_SubPPMVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubPPMVersions"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            End With
        End With

        Return loCmd

    End Function

    Public Function PRN_JO_SubSubPrintNumVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubSubPrintNumVersions"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Last of the nine identical builders, aimed at PRN_JO_SubSigCountVersions.
    ''' </summary>
    Public Function PRN_JO_SubSigCountVersions(ByVal asPrintNum As String, ByVal aiVersionNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubSigCountVersions"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
            End With
        End With

        Return loCmd

    End Function

#End Region

#Region " STP - Set Up Time "

    ''' <summary>
    ''' Loads the time records for one date, shift, work centre and machine. asNow is a string that
    ''' SqlClient converts to DateTime when the command executes.
    ''' </summary>
    Public Function LoadTimeRecord4Update(ByVal asNow As String, ByVal asShift As String, ByVal asWorkCentreCode As String, ByVal asMachineCode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LoadTimeRecord4Update"
            With .Parameters
                .Add("@CurrentDate", SqlDbType.DateTime).Value = asNow
                .Add("@Shift", SqlDbType.VarChar, 10).Value = asShift
                .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentreCode
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The Size of 0 has no effect, because fixed-length types such as TinyInt take
                ' their size from the type.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function

#End Region

#Region " STP - Time Capture Detail Details "
    ''' <summary>
    ''' Saves an edited time capture row together with its neighbours. The previous (PreTCNum) and
    ''' next (NextTCNum) record numbers and each record's rowversion are sent, so the procedure
    ''' receives all three records' versions in one call.
    ''' </summary>
    Public Function TimeCaptureModify(ByVal aoDRV As DataRowView) As SqlCommand
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TimeCaptureModify"

            With .Parameters
                .Add("@PreTCNum", SqlDbType.VarChar, 30).Value = aoDRV("PreTCNum")
                .Add("@StartTime", SqlDbType.DateTime).Value = aoDRV("StartTime")
                .Add("@EndTime", SqlDbType.DateTime).Value = aoDRV("EndTime")
                .Add("@TCNum", SqlDbType.VarChar, 30).Value = aoDRV("TCNum")
                .Add("@NextTCNum", SqlDbType.VarChar, 30).Value = aoDRV("NextTCNum")
                ' The row's shift columns carry a TC_ prefix, so the column names read here differ
                ' from the parameter names.
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("TC_ShiftCode")
				.Add("@TimeShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("TC_TimeShiftCode")


				.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
				' Three Timestamp parameters are sent: TC_RowVersion for the edited record, and
				' PreRowVersion and NextRowVersion for its neighbours. A DBNull in any of them is
				' sent as NULL.
				.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("TC_RowVersion")
                .Add("@PreRowVersion", SqlDbType.Timestamp).Value = aoDRV("PreRowVersion")
                .Add("@NextRowVersion", SqlDbType.Timestamp).Value = aoDRV("NextRowVersion")
            End With
        End With
        '-- Return Value ----------------------------------------------------
        Return oCmd
    End Function


    Public Function TimeCaptureDelete(ByVal aoDRV As DataRowView) As SqlCommand
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TimeCaptureDelete"

            With .Parameters
                .Add("@PreTCNum", SqlDbType.VarChar, 30).Value = aoDRV("PreTCNum")
                .Add("@StartTime", SqlDbType.DateTime).Value = aoDRV("StartTime")
                .Add("@EndTime", SqlDbType.DateTime).Value = aoDRV("EndTime")
                .Add("@TCNum", SqlDbType.VarChar, 30).Value = aoDRV("TCNum")

                .Add("@NextTCNum", SqlDbType.VarChar, 30).Value = aoDRV("NextTCNum")
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("TC_ShiftCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("TC_RowVersion")
                .Add("@PreRowVersion", SqlDbType.Timestamp).Value = aoDRV("PreRowVersion")
                .Add("@NextRowVersion", SqlDbType.Timestamp).Value = aoDRV("NextRowVersion")
            End With
        End With
        '-- Return Value ----------------------------------------------------
        Return oCmd
    End Function

    ''' <summary>
    ''' Fetches time capture data for a date, work centre, machine and time capture number. The date
    ''' string is converted at execution, like the other string-typed dates in this file.
    ''' </summary>
    Public Function GetTimeCaptureData(ByVal asDate As String, ByVal asShiftCode As String, ByVal asWorkCentre As String, ByVal asMachineCode As String, ByVal asTCNum As String) As SqlCommand
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetTimeCaptureData"
            With .Parameters
                .Add("@CurrentDate", SqlDbType.DateTime).Value = asDate
                .Add("@Shift", SqlDbType.VarChar, 10).Value = ""
                .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentre
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
                ' TCNum is added last. SqlClient binds stored procedure parameters by name, so the
                ' order of the Add calls does not matter.
                .Add("@TCNum", SqlDbType.VarChar, 30).Value = asTCNum
            End With
        End With
        '-- Return Value ----------------------------------------------------
        Return oCmd
    End Function
#End Region

#Region " JOR - Combine 4 Machine OSO Assign "

    ''' <summary>
    ''' Assigns part of a routing line's quantity to OSO. The optional asJORMNum defaults to "", and
    ''' because no IIf mapping is applied, that default is sent as an empty string rather than NULL.
    ''' </summary>
    Public Function JORouting4MachineOSOAssign(ByVal asPrintNum As String, ByVal aiJORLineNum As Integer, _
        ByVal aiRoutingQty As Integer, ByVal aiOSOQty As Integer, ByVal aoRowVersion As Object, _
        Optional ByVal asJORMNum As String = "") As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            '-- Main ------------------------------------------------------
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineOSOAssign"
            With .Parameters
                ' This @PrintNum allows up to 8000 characters, compared with the 15 used for
                ' @PrintNum by the other builders in this file.
                .Add("@PrintNum", SqlDbType.VarChar, 8000).Value = asPrintNum
                .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
                .Add("@RoutingQty", SqlDbType.Int).Value = aiRoutingQty
                .Add("@OSOQty", SqlDbType.Int).Value = aiOSOQty

                .Add("@JORMNum", SqlDbType.VarChar, 10).Value = asJORMNum

                ' The caller supplies the routing line's rowversion as Object, either bytes or
                ' DBNull.Value.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function
#End Region

#Region "Rpx_PrdProgressbyEmployee"
    ''' <summary>
    ''' Builds the employee production progress report. The IsWholeYear and IsAll flags turn off the
    ''' month and employee filters by sending NULL; for example, aiReportMonth = 3 with IsWholeYear
    ''' = False sends 3, while IsWholeYear = True sends NULL whatever the month.
    ''' </summary>
    Public Function Rpx_PrdProgressbyEmployee(ByVal aiReportYear As Integer, ByVal aiReportMonth As Int16, ByVal asWorkCentreTypeCode As String, ByVal asEmployeeCode As String, ByVal IsWholeYear As Boolean, ByVal IsAll As Boolean) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            '-- Main ------------------------------------------------------
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpx_PrdProgressbyEmployee"
            With .Parameters

                .Add("@ReportYear", SqlDbType.Int).Value = aiReportYear
                ' aiReportMonth is Int16 but the parameter is TinyInt, so a value outside 0–255
                ' fails when the command executes.
                .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, aiReportMonth)
                ' Work centre type is filtered by an empty-string test rather than a flag, so ""
                ' means all types.
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
                .Add("@EmplCode", SqlDbType.VarChar, 10).Value = IIf(IsAll, DBNull.Value, asEmployeeCode)

                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function
#End Region

#Region "Rpx_PrdProgressbyMachine"
    ''' <summary>
    ''' Machine version of the progress report with three independent switches: IsWholeYear nulls
    ''' the month, IsAllMT nulls the machine type and IsAll nulls the machine code. For example,
    ''' IsAllMT = True with IsAll = False filters by machine code only.
    ''' </summary>
    Public Function Rpx_PrdProgressbyMachine(ByVal aiReportYear As Integer, ByVal aiReportMonth As Int16, ByVal asWorkCentreTypeCode As String, ByVal asMachineTypeCode As String, ByVal asMachineCode As String, ByVal IsWholeYear As Boolean, ByVal IsAllMT As Boolean, ByVal IsAll As Boolean) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            '-- Main ------------------------------------------------------
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpx_PrdProgressbyMachine"
            With .Parameters

                .Add("@ReportYear", SqlDbType.Int).Value = aiReportYear
                .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, aiReportMonth)
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsAllMT, DBNull.Value, asMachineTypeCode)
                ' @MachineCode is sized 10 here, so SqlClient sends at most 10 characters of
                ' asMachineCode.
                .Add("@MachineCode", SqlDbType.VarChar, 10).Value = IIf(IsAll, DBNull.Value, asMachineCode)

                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function
#End Region

#Region "Rpx_PrdWorkCentreArrangement"
    ''' <summary>
    ''' Work centre arrangement report over a date range. Both date strings are converted at
    ''' execution, and abIsAllMT = True sends NULL for machine type whatever asMachineTypeCode
    ''' holds.
    ''' </summary>
    Public Function Rpx_PrdWorkCentreArrangement(ByVal asDateFrom As String, ByVal asDateTo As String, ByVal asWorkCentreTypeCode As String, ByVal asMachineTypeCode As String, ByVal abIsAllMT As Boolean) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            '-- Main ------------------------------------------------------
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpx_PrdWorkCentreArrangement"
            With .Parameters
                .Add("@FromDate", SqlDbType.DateTime).Value = asDateFrom
                .Add("@ToDate", SqlDbType.DateTime).Value = asDateTo
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
                ' When abIsAllMT is False, an empty asMachineTypeCode is sent as "" rather than
                ' NULL, because only the flag is tested here.
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(abIsAllMT, DBNull.Value, asMachineTypeCode)

                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function
#End Region

#Region "Rpt_PrdCustOrder4OSO"
    ''' <summary>
    ''' Builds the customer order report for OSO. An empty supplier or routing type becomes NULL,
    ''' while both dates are always sent as given, so neither can be empty or unparseable when the
    ''' command runs.
    ''' </summary>
    Public Function Rpt_PrdCustOrder4OSO(ByVal asSupplier As String, ByVal asDateFrom As String, ByVal asDateTo As String, ByVal asRoutType As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            '-- Main ------------------------------------------------------
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpt_PrdCustOrder4OSO"
            With .Parameters

                .Add("@Supplier", SqlDbType.VarChar, 10).Value = IIf(asSupplier = "", DBNull.Value, asSupplier)
                .Add("@DateFrom", SqlDbType.DateTime).Value = asDateFrom
                .Add("@DateTo", SqlDbType.DateTime).Value = asDateTo
                ' RoutType is NVarChar, so non-ASCII text in asRoutType is kept, whereas the
                ' VarChar supplier code is limited to the server code page.
                .Add("@RoutType", SqlDbType.NVarChar, 20).Value = IIf(asRoutType = "", DBNull.Value, asRoutType)

            End With
        End With

        '-- Return Value ----------------------------------------------------
        Return loCmd

    End Function
#End Region

End Module
End Namespace
