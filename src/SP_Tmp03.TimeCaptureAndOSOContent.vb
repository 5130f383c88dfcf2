' Builds ready-to-run SqlCommand objects for stored procedures covering time capture, work-centre
' preferences, OSO finish dates and content, PM detail lines, unit lookups and large-vehicle
' records. Every function follows the same pattern: create a command, set CommandType to
' StoredProcedure with the procedure name, add typed parameters, and return the command without a
' connection, so the caller must attach a connection and execute it. Several functions also read
' shared session state (Login.UserID, Login.LangSeqNum, Login.CompanyCode, Login.LoginID,
' App.ShiftCode, App.TimeShiftCode) at build time, so that state must be set before the command is
' built, not just before it runs. A few commands expose InputOutput parameters that the caller
' reads back after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp03

    ''' <summary>
    ''' Builds the monthly print-order report command; the two Boolean flags become bit parameters,
    ''' so True is sent as 1 and False as 0.
    ''' </summary>
    Public Function RPX_PrintOrderReportbyMonth( _
  ByVal PrdDateFrom As String, _
  ByVal CompanyCode As String, _
  ByVal IsFinish As Boolean, _
  ByVal IsIncldOSO As Boolean _
  ) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_PrintOrderReportbyMonth"

            With .Parameters
                ' CDate parses the string with the current culture at build time, so an unparsable
                ' value throws InvalidCastException here, before any command is returned. Most
                ' other functions instead pass date strings straight through and leave conversion
                ' to execution time.
                .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(PrdDateFrom)
                .Add("@CompanyCode", SqlDbType.VarChar, 22).Value = CompanyCode

                .Add("@IsFinish", SqlDbType.Bit).Value = IsFinish
                .Add("@IsIncldOSO", SqlDbType.Bit).Value = IsIncldOSO
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Loads time records for one work centre and machine. The shift codes come from the App
    ''' session values, not from arguments, so they reflect whatever shift is current when this is
    ''' called.
    ''' </summary>
    Public Function LoadTimeRecord(ByVal asNow As String, ByVal asWorkCentreCode As String, ByVal asMachineCode As String, ByVal asPrintNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LoadTimeRecord"

            With .Parameters
                ' The string is stored as-is on a DateTime parameter; SqlClient converts it only
                ' when the command executes, so a bad date string fails at execution, not here.
                .Add("@CurrentDate", SqlDbType.DateTime).Value = asNow
                .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentreCode
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode

                ' The acting user is taken from the login session, so commands built before login
                ' carry whatever UserID holds at that moment.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = App.ShiftCode
                .Add("@TimeShiftCode", SqlDbType.VarChar, 10).Value = App.TimeShiftCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' Size 0 has no effect for a fixed-length tinyint; the language sequence selects
                ' which language's text the procedure returns.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Saves the last-used work centre, machine and shift selections for the current login and
    ''' company; asSaveMode is passed through unchanged, and its meaning is decided by the
    ''' procedure.
    ''' </summary>
    Public Function WCPreferencesSave(ByVal asLastWorkCentreCode As String, ByVal asLastMachineCode As String, ByVal asLastShiftCode As String, ByVal asLastTimeShiftCode As String, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WCPreferencesSave"

            With .Parameters
                .Add("@LoginID", SqlDbType.VarChar, 30).Value = Login.LoginID
                .Add("@CompanyCode", SqlDbType.VarChar, 30).Value = Login.CompanyCode

                .Add("@LastWorkCentreCode", SqlDbType.VarChar, 30).Value = asLastWorkCentreCode
                .Add("@LastMachineCode", SqlDbType.VarChar, 30).Value = asLastMachineCode

                .Add("@LastShiftCode", SqlDbType.VarChar, 10).Value = asLastShiftCode
                .Add("@LastTimeShiftCode", SqlDbType.VarChar, 10).Value = asLastTimeShiftCode

                ' Char is fixed-length, so a shorter mode string is padded to 10 characters on the
                ' server side.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Records a time entry as of asNow for a work centre and machine. Unlike TimeCaptureAddNew, it
    ''' takes no end time and reads both shift codes from App rather than from arguments.
    ''' </summary>
    Public Function TimeCaptureSave(ByVal asNow As String, ByVal asWorkCentreCode As String, ByVal asMachineCode As String, ByVal asGroupHeader As String, ByVal asSubGroupHeader As String, ByVal asPrintTimeType As String, ByVal asStartTime As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TimeCaptureSave"

            With .Parameters
                .Add("@CurrentDate", SqlDbType.DateTime).Value = asNow
                .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentreCode
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

                .Add("@GroupHeader", SqlDbType.VarChar, 30).Value = asGroupHeader
                .Add("@SubGroupHeader", SqlDbType.VarChar, 30).Value = asSubGroupHeader
                .Add("@PrintTimeType", SqlDbType.VarChar, 30).Value = asPrintTimeType
                ' As with @CurrentDate, the start-time string is converted to DateTime only at
                ' execution.
                .Add("@StartTime", SqlDbType.DateTime).Value = asStartTime
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = App.ShiftCode
                .Add("@TimeShiftCode", SqlDbType.VarChar, 10).Value = App.TimeShiftCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes a single date string for the machine-type utilisation report; its conversion to
    ''' DateTime is deferred to execution.
    ''' </summary>
    Public Function RPX_PrdMachTypeUtlzn(ByVal asDateFrom As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_PrdMachTypeUtlzn"

            With .Parameters
                .Add("@PrdDateFrom", SqlDbType.DateTime).Value = asDateFrom
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one OSO finish-date record by its number; a number longer than 10 characters is
    ''' truncated to the parameter size when sent.
    ''' </summary>
    Public Function OSOActualFinishDateGetOne(ByVal asOSONum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOActualFinishDateGetOne"

            With .Parameters
                .Add("@OSONum", SqlDbType.VarChar, 10).Value = asOSONum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Saves the finish date and delay details taken straight from a bound row. Column values are
    ''' passed through unchanged, so a DBNull in the row becomes SQL NULL. A column name missing
    ''' from the row's table throws ArgumentException when the command is built.
    ''' </summary>
    Public Function OSOActualFinishDateSave(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOActualFinishDateSave"

            With .Parameters
                .Add("@OSONum", SqlDbType.VarChar, 10).Value = aoDRV.Item("OSOM_OSONum")
                .Add("@ActualFinishDate", SqlDbType.DateTime).Value = aoDRV.Item("OSOM_ActualFinishDate")

                .Add("@DelayDeptCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("OSOM_DelayDeptCode")
                .Add("@DelayTypeCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("OSOM_DelayTypeCode")
                .Add("@DelayReason", SqlDbType.NVarChar, 100).Value = aoDRV.Item("OSOM_DelayReason")

                ' Sends the row's rowversion as it was read, so the procedure receives the version
                ' the caller last saw for this record.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("OSOM_RowVersion")
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Performs the same row-based save as OSOActualFinishDateSave and adds a status code, the
    ''' acting user and a user type, all taken from the arguments or the session.
    ''' </summary>
    Public Function OSOActualFinishDateCloseSave(ByVal aoDRV As DataRowView, ByVal asStatus As String, ByVal asUserType As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOActualFinishDateCloseSave"

            With .Parameters
                .Add("@OSONum", SqlDbType.VarChar, 10).Value = aoDRV.Item("OSOM_OSONum")
                .Add("@ActualFinishDate", SqlDbType.DateTime).Value = aoDRV.Item("OSOM_ActualFinishDate")

                .Add("@DelayDeptCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("OSOM_DelayDeptCode")
                .Add("@DelayTypeCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("OSOM_DelayTypeCode")
                .Add("@DelayReason", SqlDbType.NVarChar, 100).Value = aoDRV.Item("OSOM_DelayReason")

                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatus
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The user type is declared NVarChar 100, wider than the other code parameters in
                ' this command.
                .Add("@UserType", SqlDbType.NVarChar, 100).Value = asUserType

                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("OSOM_RowVersion")
            End With
        End With

        Return loCmd
    End Function

    Public Function GetExpectedFinishDate4OSO(ByVal asOSONum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetExpectedFinishDate4OSO"

            With .Parameters
                .Add("@OSONum", SqlDbType.VarChar, 10).Value = asOSONum
                .Add("@ExpectedFinishDate", SqlDbType.DateTime).Value = DBNull.Value
                ' InputOutput is required here: the default Input direction would send the NULL
                ' but never return the value the procedure sets.
                .Item("@ExpectedFinishDate").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists time types for a combo box, filtered by work centre and type, with text in the
    ''' session's language.
    ''' </summary>
    Public Function TimeTypeListCombo(ByVal asWorkCentreCode As String, ByVal asTimeType As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TimeTypeListCombo"

            With .Parameters
                .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = asWorkCentreCode
                .Add("@TimeType", SqlDbType.VarChar, 10).Value = asTimeType
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists routing entries for a print number and machine, with text in the session's language.
    ''' </summary>
    Public Function RoutingByPrintNumListCombo(ByVal asPrintNum As String, ByVal asMachineCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingByPrintNumListCombo"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@MachineCode", SqlDbType.VarChar, 10).Value = asMachineCode
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Adds a complete time entry with explicit date, start, end and both shift codes. Because the
    ''' shift codes come from the arguments rather than App, entries can be added for a shift other
    ''' than the current one.
    ''' </summary>
    Public Function TimeCaptureAddNew(ByVal asDate As String, ByVal asShiftCode As String, ByVal asTimeShiftCode As String, ByVal asWorkCentreCode As String, ByVal asMachineCode As String, ByVal asGroupHeader As String, ByVal asSubGroupHeader As String, ByVal asPrintTimeType As String, ByVal asStartTime As String, ByVal asEndTime As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TimeCaptureAddNew"

            With .Parameters
                .Add("@Date", SqlDbType.DateTime).Value = asDate
                .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentreCode
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

                .Add("@GroupHeader", SqlDbType.VarChar, 30).Value = asGroupHeader
                .Add("@SubGroupHeader", SqlDbType.VarChar, 30).Value = asSubGroupHeader
                ' IIf evaluates to Object, so an empty type is sent as SQL NULL. In VB, Nothing =
                ' "" is True, so a Nothing argument also becomes NULL. For example, "" gives NULL,
                ' while a non-empty value such as "A" is sent as "A".
                .Add("@PrintTimeType", SqlDbType.VarChar, 30).Value = IIf(asPrintTimeType = "", DBNull.Value, asPrintTimeType)
                .Add("@StartTime", SqlDbType.DateTime).Value = asStartTime
                .Add("@EndTime", SqlDbType.DateTime).Value = asEndTime
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = asShiftCode
                .Add("@TimeShiftCode", SqlDbType.VarChar, 10).Value = asTimeShiftCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Creates or updates an OSO content entry, depending on asSaveMode. The optional arguments
    ''' default to an empty string, so callers can omit the supplier, dates and remark.
    ''' </summary>
    Public Function OSOContentSave( _
ByVal asOSOCNum As String, _
ByVal asPrintNum As String, _
ByVal asOSOContent As String, _
ByVal asSaveMode As String, _
Optional ByVal asSuppCode As String = "", _
Optional ByVal asExpRtnDate As String = "", _
Optional ByVal asNotifyDate As String = "", _
Optional ByVal asRemark As String = "" _
) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOContentSave"

            With .Parameters
                .Add("@OSOCNum", SqlDbType.VarChar, 30).Value = asOSOCNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@OSOContent", SqlDbType.NVarChar, 500).Value = asOSOContent

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The company code comes from the login session, so the entry is saved under the
                ' caller's current company.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode

                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

                ' The supplier and remark stay as empty strings when omitted, while the two dates
                ' are mapped to NULL below, because an empty string cannot be converted to
                ' DateTime.
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = asSuppCode
                ' An omitted date gives "" and is sent as NULL; any other string is converted to
                ' DateTime at execution, so a malformed date fails at execution time.
                .Add("@ExpRtnDate", SqlDbType.DateTime).Value = IIf(asExpRtnDate = "", DBNull.Value, asExpRtnDate)
                .Add("@NotifyDate", SqlDbType.DateTime).Value = IIf(asNotifyDate = "", DBNull.Value, asNotifyDate)
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = asRemark
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Passes only the content number to the procedure, with no user or session values.
    ''' </summary>
    Public Function OSOContentHandled(ByVal asOSOCNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOContentHandled"

            With .Parameters
                .Add("@OSOCNum", SqlDbType.VarChar, 30).Value = asOSOCNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists OSO content for a print number within a date range. The status filter defaults to
    ''' "Draft" when the caller omits it.
    ''' </summary>
    Public Function OSOContentList(ByVal asPrintNum As String, ByVal asCntStartDate As String, ByVal asCntEndDate As String, Optional ByVal asStatusCode As String = "Draft") As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOContentList"

            With .Parameters
                ' The print number is sized 22 here, wider than the 15 used for @PrintNum
                ' elsewhere in this module.
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@CntStartDate", SqlDbType.DateTime).Value = asCntStartDate
                .Add("@CntEndDate", SqlDbType.DateTime).Value = asCntEndDate
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@StatusCode", SqlDbType.NVarChar, 10).Value = asStatusCode
            End With
        End With

        Return loCmd
    End Function

    Public Function GetWorkCentreTypeCode(ByVal asWorkCentreCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetWorkCentreTypeCode"

            With .Parameters
                .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentreCode
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = ""
                ' For an InputOutput VarChar, Size 10 also caps the returned value, so a longer
                ' type code would come back truncated to 10 characters.
                .Item("@WorkCentreTypeCode").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends a whole list of print numbers as one NVarChar string of up to 3000 characters. The
    ''' procedure defines how the list is split, so callers must match its expected format.
    ''' </summary>
    Public Function JOSubPrintNumPopupList(ByVal asPrintNumList As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumPopupList"

            With .Parameters
                .Add("@PrintNumList", SqlDbType.NVarChar, 3000).Value = asPrintNumList
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Clones one PM detail line identified by PM number and line number, recording the current
    ''' user as the actor.
    ''' </summary>
    Public Function PMDetClone(ByVal asPMNum As String, ByVal asLineNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMDetClone"

            With .Parameters
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                ' The line number is passed as a string to an Int parameter; it is converted at
                ' execution, so a non-numeric value such as "" fails there rather than here.
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Generates PM detail lines automatically from a print number; no session values are sent.
    ''' </summary>
    Public Function PMDetAuto(ByVal asPrintNum As String, ByVal asPMNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMDetAuto"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no parameters; the caller runs it to fetch the carton unit list.
    ''' </summary>
    Public Function BindUnitOfCarton() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindUnitOfCarton"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The procedure name ("BindBookUnit") differs from the function name, so searching for the
    ''' procedure by the function's name will not find it.
    ''' </summary>
    Public Function BindUnitOfBook() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindBookUnit"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' NChar is declared without a size, so SqlClient infers the size from the length of the value
    ''' supplied.
    ''' </summary>
    Public Function LargeVehicleSelect(ByVal VehicleNum As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleSelect"

            With .Parameters
                .Add("@VehicleNum", SqlDbType.NChar).Value = VehicleNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the filtered vehicle list. Parameters are bound by name for stored procedures, so the
    ''' order in which they are added need not match the argument order, such as asStatusCode coming
    ''' first in the signature.
    ''' </summary>
    Public Function LargeVehicleList(ByVal asStatusCode As String, ByVal SDate As String, ByVal EDate As String, _
                                  ByVal LVNum As String, _
                                  ByVal PringNum As String, _
                                  ByVal LicensePlate As String, _
                                  ByVal ShipBookNum As String, _
                                  ByVal DeclaratForm As String, _
                                  ByVal ContainerNum As String, _
                                  ByVal ShipmentListCode As String, _
                                  ByVal CantonSizeCode As Object, _
                                  ByVal IsFare As Integer) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleList"

            With .Parameters
                .Add("@SDate", SqlDbType.DateTime).Value = SDate
                .Add("@EDate", SqlDbType.DateTime).Value = EDate
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = LVNum
                ' The NVarChar filters have no declared size, so each one's size is inferred from
                ' its value.
                .Add("@PringNum", SqlDbType.NVarChar).Value = PringNum
                .Add("@LicensePlate", SqlDbType.NVarChar).Value = LicensePlate
                .Add("@ShipBookNum", SqlDbType.NVarChar).Value = ShipBookNum
                .Add("@DeclaratForm", SqlDbType.NVarChar).Value = DeclaratForm
                .Add("@ContainerNum", SqlDbType.VarChar, 22).Value = ContainerNum
                .Add("@ShipmentListCode", SqlDbType.NVarChar).Value = ShipmentListCode
                ' CantonSizeCode is typed Object, so a caller can pass DBNull.Value to send NULL;
                ' any other value must be convertible to Int at execution.
                .Add("@CantonSizeCode", SqlDbType.Int).Value = CantonSizeCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
                ' IsFare is sent as an int, not a bit, so the procedure receives whatever integer
                ' the caller supplies.
                .Add("@IsFare", SqlDbType.Int).Value = IsFare
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Saves a large-vehicle row from a bound DataRowView. Two parameters are InputOutput, so after
    ''' execution the caller reads back the vehicle number and the new row version from the
    ''' command's parameters.
    ''' </summary>
    Public Function LargeVehicleSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleSave"

            With .Parameters
                .Add("@LV_Num", SqlDbType.VarChar, 30).Value = aoDRV.Item("LV_Num")
                ' InputOutput lets the procedure replace the number sent from the row, for example
                ' by assigning one when a new record is added, and return it through
                ' Parameters("@LV_Num").Value.
                .Item("@LV_Num").Direction = ParameterDirection.InputOutput
                .Add("@LV_FollowPersonCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("LV_FollowPersonCode")
                .Add("@LV_CantonSizeCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("LV_CantonSizeCode")
                .Add("@LV_LicensePlate", SqlDbType.VarChar, 10).Value = aoDRV.Item("LV_LicensePlate")
                .Add("@LV_TransComp", SqlDbType.NVarChar, 20).Value = aoDRV.Item("LV_TransComp")
                .Add("@LV_DepartureOn", SqlDbType.DateTime).Value = aoDRV.Item("LV_DepartureOn")
                .Add("@LV_Remark", SqlDbType.NVarChar, 500).Value = aoDRV.Item("LV_Remark")

                ' Decimal is declared without precision or scale, so these are inferred from the
                ' value taken from the row.
                .Add("@LV_TransCost", SqlDbType.Decimal).Value = aoDRV.Item("LV_TransCost")

                .Add("@LV_ContainerNum", SqlDbType.NVarChar, 100).Value = aoDRV.Item("LV_ContainerNum")
                .Add("@LV_DeclaratForm", SqlDbType.NVarChar, 100).Value = aoDRV.Item("LV_DeclaratForm")
                .Add("@LV_StripPaperNum", SqlDbType.NVarChar, 100).Value = aoDRV.Item("LV_StripPaperNum")
                .Add("@LV_ShipBookNum", SqlDbType.NVarChar, 100).Value = aoDRV.Item("LV_ShipBookNum")
                .Add("@LV_ShipmentListCode", SqlDbType.NVarChar, 100).Value = aoDRV.Item("LV_ShipmentListCode")

                .Add("@LV_CreateOn", SqlDbType.NVarChar, 20).Value = "2009/01/11"
                ' Both the creator and the updater are set to the current session user, whichever
                ' save mode is used.
                .Add("@LV_CreateBy", SqlDbType.NVarChar, 20).Value = Login.UserID
                .Add("@LV_UpdateOn", SqlDbType.NVarChar, 20).Value = "2009/01/11"
                .Add("@LV_UpdateBy", SqlDbType.NVarChar, 20).Value = Login.UserID
                ' The row version starts as NULL rather than the row's stored value. The procedure
                ' fills it, and the caller can read the new value from
                ' Parameters("@RowVersion").Value after execution.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = DBNull.Value
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

                ' The company code comes from the login session, not from the row being saved.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode


                .Add("@LV_DanSHuang", SqlDbType.VarChar, 10).Value = aoDRV.Item("LV_DanSHuang")

                ' These two decimal amounts, like @LV_TransCost, take their precision and scale
                ' from the row values.
                .Add("@LV_YJFare", SqlDbType.Decimal).Value = aoDRV.Item("LV_YJFare")
                .Add("@LV_ReYJFare", SqlDbType.Decimal).Value = aoDRV.Item("LV_ReYJFare")
                .Add("@LV_ReRemark", SqlDbType.NVarChar, 50).Value = aoDRV.Item("LV_ReRemark")
                ' The invoice number is the last parameter and is passed through from the row
                ' unchanged, so a DBNull there is sent as SQL NULL.
                .Add("@LV_InvoiceNum", SqlDbType.NVarChar, 20).Value = aoDRV.Item("LV_InvoiceNum")

            End With
        End With

        Return loCmd
    End Function
End Module
End Namespace
