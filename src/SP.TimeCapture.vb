' Builds stored-procedure commands for the time-capture screens. Each public function returns a
' new SqlCommand that names a procedure. Its parameters come from the function's arguments and
' from the module-level values UserID, LoginID, CompanyCode and LangSeqNum, which are read at the
' moment of the call. No function sets a connection or executes anything, so the caller must
' attach an open SqlConnection and run the command. Where a parameter is InputOutput, the caller
' reads that parameter's Value back after execution. The functions do not depend on each other, so
' they can be called in any order.
Imports System.Data.SqlClient

Namespace Library
Public Module SP

    ''' <summary>
    ''' The date arrives as a string but goes into a DateTime parameter. SqlClient converts it only
    ''' when the command executes, so an unparseable value fails then rather than here.
    ''' TimeCaptureSave and GetNowCapturing behave the same way.
    ''' </summary>
    Public Function LoadTimeRecord(ByVal asNow As String, ByVal asWorkCentreCode As String, ByVal asMachineCode As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "LoadTimeRecord"}
        With loCmd.Parameters
            .Add("@CurrentDate", SqlDbType.DateTime).Value = asNow
            .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentreCode
            .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode
            ' UserID and LangSeqNum are read when these lines run, not when the command later
            ' executes.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
        End With
        Return loCmd
    End Function

    Public Function MachineListCombo4WorkCentre(ByVal asWorkCentreCode As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "MachineListCombo4WorkCentre"}
        With loCmd.Parameters
            ' IsNothing treats an empty string as a value, so "" is sent as an empty code. Nothing
            ' leaves @WorkCentreCode out entirely, and the procedure runs without it. The size
            ' here is 10, narrower than the 30 used for the work-centre parameter in
            ' LoadTimeRecord.
            If Not IsNothing(asWorkCentreCode) Then
                .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = asWorkCentreCode
            End If
        End With
        Return loCmd
    End Function

    Public Function MachineListCombo4WorkCentreType(ByVal asWorkCentreTypeCode As String, Optional ByVal asMachineTypeCode As String = "") As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "MachineListCombo4WorkCentreType"}
        With loCmd.Parameters
            ' A Nothing work-centre type drops both parameters, even when a machine type was
            ' given. Otherwise each empty string becomes DBNull. Because VB treats Nothing = "" as
            ' True, a Nothing machine type also becomes DBNull. Example: ("", "PR") sends
            ' @WorkCentreTypeCode as NULL and @MachineTypeCode as "PR".
            If Not IsNothing(asWorkCentreTypeCode) Then
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            End If
        End With
        Return loCmd
    End Function

    Public Function WCPreferencesGetOne() As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "WCPreferencesGetOne"}
        With loCmd.Parameters
            ' Takes no arguments; the preference row is selected only by LoginID and CompanyCode.
            .Add("@LoginID", SqlDbType.VarChar, 30).Value = LoginID
            .Add("@CompanyCode", SqlDbType.VarChar, 30).Value = CompanyCode
        End With
        Return loCmd
    End Function

    Public Function WCPreferencesSave(ByVal asLastWorkCentreCode As String, ByVal asLastMachineCode As String, _
                                      ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "WCPreferencesSave"}
        With loCmd.Parameters
            .Add("@LoginID", SqlDbType.VarChar, 30).Value = LoginID
            .Add("@CompanyCode", SqlDbType.VarChar, 30).Value = CompanyCode
            .Add("@LastWorkCentreCode", SqlDbType.VarChar, 30).Value = asLastWorkCentreCode
            .Add("@LastMachineCode", SqlDbType.VarChar, 30).Value = asLastMachineCode
            ' @SaveMode is a fixed-length Char(10) here, unlike the NVarChar save modes used
            ' elsewhere in the module.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With
        Return loCmd
    End Function

    Public Function TimeCaptureSave(ByVal asNow As String, ByVal asWorkCentreCode As String, ByVal asMachineCode As String, ByVal asGroupHeader As String, _
                        ByVal asSubGroupHeader As String, ByVal asPrintTimeType As String, asStartTime As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "TimeCaptureSave"}
        With loCmd.Parameters
            .Add("@CurrentDate", SqlDbType.DateTime).Value = asNow
            .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentreCode
            .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@GroupHeader", SqlDbType.VarChar, 30).Value = asGroupHeader
            .Add("@SubGroupHeader", SqlDbType.VarChar, 30).Value = asSubGroupHeader
            .Add("@PrintTimeType", SqlDbType.VarChar, 30).Value = asPrintTimeType
            ' @StartTime is a second DateTime fed from a string, so both asNow and asStartTime
            ' must be date text that SqlClient can convert.
            .Add("@StartTime", SqlDbType.DateTime).Value = asStartTime
        End With
        Return loCmd
    End Function

    Public Function PrintTimeTypeListCombo4WorkCentre(ByVal asWorkCentreCode As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "PrintTimeTypeListCombo4WorkCentre"}
        With loCmd.Parameters
            ' Follows the same Nothing-versus-empty rule as MachineListCombo4WorkCentre: only
            ' Nothing omits the parameter.
            If Not IsNothing(asWorkCentreCode) Then
                .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = asWorkCentreCode
            End If
        End With
        Return loCmd
    End Function

    Public Function GetPrdCertGroup(ByVal asJORMNum As String, ByVal asPrdCertGroup As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "GetPrdCertGroup"}
        With loCmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@PrdCertGroup", SqlDbType.VarChar, 30).Value = asPrdCertGroup
            ' Because the parameter is InputOutput, the procedure can return a value through it,
            ' which is read from loCmd.Parameters("@PrdCertGroup").Value after execution. The size
            ' of 30 also bounds the returned text. GetPrdCertType follows the same pattern with
            ' @PrdCertType.
            .Item("@PrdCertGroup").Direction = ParameterDirection.InputOutput
        End With
        Return loCmd
    End Function

    Public Function GetPrdCertType(ByVal asJORMNum As String, ByVal asPrdCertType As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "GetPrdCertType"}
        With loCmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@PrdCertType", SqlDbType.VarChar, 30).Value = asPrdCertType
            .Item("@PrdCertType").Direction = ParameterDirection.InputOutput
        End With
        Return loCmd
    End Function

    Public Function GetNowCapturing(ByVal asNow As String, ByVal asWorkCentreCode As String, ByVal asMachineCode As String, _
                                    ByVal asNowCapturing As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "GetNowCapturing"}
        With loCmd.Parameters
            .Add("@CurrentDate", SqlDbType.DateTime).Value = asNow
            .Add("@WorkCentreCode", SqlDbType.VarChar, 30).Value = asWorkCentreCode
            .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            ' @NowCapturing is sent as an empty string and is InputOutput, so the caller reads the
            ' procedure's result from its Value after execution, up to 100 characters.
            .Add("@NowCapturing", SqlDbType.NVarChar, 100).Value = ""
            .Item("@NowCapturing").Direction = ParameterDirection.InputOutput
        End With
        Return loCmd
    End Function

    Public Function EnquirybyMaintSchedule(ByVal asMachineCode As String, ByVal asStartDate As String, _
                                           ByVal asEndDate As String) As SqlCommand
        Dim loCmd As New SqlCommand With {.CommandType = CommandType.StoredProcedure, _
                                          .CommandText = "EnquirybyMaintSchedule"}
        With loCmd.Parameters
            .Add("@MachineCode", SqlDbType.VarChar, 30).Value = asMachineCode
            ' Unlike the other date parameters in this file, CDate converts at build time using
            ' the current culture. A bad date string therefore throws from this function before
            ' any SQL runs.
            .Add("@StartDate", SqlDbType.DateTime).Value = CDate(asStartDate)
            .Add("@EndDate", SqlDbType.DateTime).Value = CDate(asEndDate)
        End With
        Return loCmd
    End Function

End Module
End Namespace
