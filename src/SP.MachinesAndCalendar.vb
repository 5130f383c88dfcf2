' Builds ready-to-run SqlCommand objects for the stored procedures that list, fetch, save and
' delete routing types, machine types, holiday calendar days, extra paper allowances for rolls and
' sheets, print and bind machines, and login groups. Each function only configures a new command:
' it sets CommandType to StoredProcedure, names the procedure and adds typed parameters. No
' function sets a connection or transaction or executes anything, so the caller must attach an
' open connection before running the result. Parameter values come from the arguments, from
' DataRowView columns for the Save functions, and from the shared Login state for the acting user
' and language. Every Save and Del command sends the current Login.UserID as @ActionBy, and every
' Save command forwards the caller's save mode unchanged.
Imports System.Data.SqlClient

Namespace Library
Public Module SP

#Region " RoutingType "

    ''' <summary>
    ''' Each call returns a brand-new command, so the caller owns it and is responsible for
    ''' disposing it; nothing is cached or shared between calls.
    ''' </summary>
    Public Function RoutingTypeDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            ' With StoredProcedure, CommandText holds only the procedure name and parameters are
            ' bound by name, so the order of the Add calls below does not affect execution.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingTypeDel"
            With .Parameters
                ' The size of 10 limits how much of this VarChar value is sent; a longer code is
                ' cut to 10 characters rather than rejected at this point.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                ' Login.UserID is read while the command is built, not when it runs, so a command
                ' built before the user changes still carries the earlier ID.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Copies the edited row's columns into the RoutingTypeSave parameters. Each named column
    ''' (Code, Desc_1 to Desc_3, IsSuspend, RowVersion) must exist in the row, or the DataRowView
    ''' indexer throws before any command is returned. asSaveMode is passed through as given, so the
    ''' values it accepts are whatever the procedure handles.
    ''' </summary>
    Public Function RoutingTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingTypeSave"
            With .Parameters
                ' A DBNull column value is passed through unchanged and reaches the procedure as
                ' SQL NULL; no default is substituted here.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.[Bit]).Value = aoDRV("IsSuspend")
                ' Timestamp corresponds to SQL Server rowversion, an 8-byte binary value; the
                ' value loaded with the row is sent back alongside the edited fields.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Sends only the code; unlike the list functions that pass Login.LangSeqNum, this command
    ''' carries no user or language parameter.
    ''' </summary>
    Public Function RoutingTypeGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingTypeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Adds no parameters at all, so the result depends only on the procedure and the current
    ''' database contents.
    ''' </summary>
    Public Function RoutingTypeListCombo() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingTypeListCombo"
        End With
        Return loCmd
    End Function

    'OSO0207 - BEGIN
    Public Function MachineTypeList() As SqlCommand
        ' Login.LangSeqNum is sent as a TinyInt, which holds 0 to 255, and like the user ID it is
        ' read when the command is built.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineTypeList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    Public Function MachineTypeDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineTypeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function MachineTypeGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineTypeGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function


    Public Function MachineTypeListCombo(ByVal asRoutingType As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineTypeListCombo"
            With .Parameters
                If asRoutingType <> "ALL" Then
                    .Add("@Type", SqlDbType.VarChar, 10).Value = asRoutingType
                    .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                End If
            End With
        End With
        Return loCmd
    End Function

    Public Function PaperTypeFromPCPCombo() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperTypeFromPCPCombo"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function


    'OSO0207 - END

    Public Function PaperFromCountryListCombo() As SqlCommand
        ' The procedure called is PaperFromCountry, which lacks the ListCombo part of this
        ' function's name. To trace the database side, search for the CommandText, not for the
        ' function name.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperFromCountry"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

    'OSO0307 - BEGIN
    Public Function OSONumOfRoutingTypeGetAll()
        ' Built the same way as the language-aware lists: a single TinyInt @LangSeqNum taken from
        ' Login, and nothing else.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSONumOfRoutingTypeGetAll"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    'OSO0307 - END

#Region " Holiday Calendar "

    ''' <summary>
    ''' The holiday, extra paper roll and extra paper sheet list procedures take no language number,
    ''' unlike the machine and paper lists above.
    ''' </summary>
    Public Function HolidayCalendarList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HolidayCalendarList"
        End With
        Return loCmd
    End Function


    Public Function HolidayCalendarDel(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HolidayCalendarDel"
            With .Parameters
                ' The ID arrives as a string but the parameter is Int. SqlClient converts it only
                ' when the command executes, so "12" works, while a non-numeric string fails at
                ' execution rather than here.
                .Add("@ID", SqlDbType.Int).Value = asID
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Maps the HC_-prefixed row columns to the procedure parameters. The AM and PM flags are
    ''' separate bit parameters, each sent exactly as found in the row.
    ''' </summary>
    Public Function HolidayCalendarSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HolidayCalendarSave"
            With .Parameters
                .Add("@ID", SqlDbType.Int).Value = aoDRV("HC_ID")
                ' CDate converts the value here, at build time. Unlike the other columns, a DBNull
                ' date therefore throws InvalidCastException instead of becoming SQL NULL, and a
                ' string value is parsed using the current culture.
                .Add("@CalendarDate", SqlDbType.DateTime).Value = CDate(aoDRV("HC_CalendarDate"))
                .Add("@IsAM", SqlDbType.[Bit]).Value = aoDRV("HC_IsHolidayAM")
                .Add("@IsPM", SqlDbType.[Bit]).Value = aoDRV("HC_IsHolidayPM")
                ' Holiday descriptions allow 100 characters each, twice the 50 allowed for routing
                ' type descriptions.
                .Add("@Desc1", SqlDbType.NVarChar, 100).Value = aoDRV("HC_HolidayDesc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 100).Value = aoDRV("HC_HolidayDesc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 100).Value = aoDRV("HC_HolidayDesc_3")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("HC_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function HolidayCalendarGetOne(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HolidayCalendarGetOne"
            With .Parameters
                ' Uses the same deferred conversion as HolidayCalendarDel: the string ID becomes
                ' an Int only when the command executes.
                .Add("@ID", SqlDbType.Int).Value = asID
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region " ExtraPaperRoll "

    ''' <summary>
    ''' Takes no parameters, so the caller gets the procedure's full list every time.
    ''' </summary>
    Public Function ExtraPaperRollList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperRollList"
        End With
        Return loCmd
    End Function


    Public Function ExtraPaperRollDel(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperRollDel"
            With .Parameters
                ' SmallInt holds -32768 to 32767, so an ID string outside that range, such as
                ' "40000", fails when the command executes.
                .Add("@ID", SqlDbType.SmallInt).Value = asID
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the row's smaller-than and larger-than bounds together with the print and bind
    ''' additions as four Int parameters. The bounds are passed exactly as stored, with no check
    ''' here that one lies below the other.
    ''' </summary>
    Public Function ExtraPaperRollSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperRollSave"
            With .Parameters
                .Add("@ID", SqlDbType.SmallInt).Value = aoDRV("EPR_ID")
                .Add("@SmallerThan", SqlDbType.Int).Value = aoDRV("EPR_Smaller_Than")
                .Add("@LargerThan", SqlDbType.Int).Value = aoDRV("EPR_Larger_Than")
                .Add("@PrintAdd", SqlDbType.Int).Value = aoDRV("EPR_PrintAdd")
                .Add("@BindAdd", SqlDbType.Int).Value = aoDRV("EPR_BindAdd")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("EPR_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function ExtraPaperRollGetOne(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperRollGetOne"
            With .Parameters
                ' As in the Del command, this ID is a SmallInt, while holiday IDs use Int; the two
                ' kinds of ID are not interchangeable in range.
                .Add("@ID", SqlDbType.SmallInt).Value = asID
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region " ExtraPaperSheet "

    Public Function ExtraPaperSheetList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperSheetList"
        End With
        Return loCmd
    End Function

    Public Function ExtraPaperSheetDel(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperSheetDel"
            With .Parameters
                .Add("@ID", SqlDbType.SmallInt).Value = asID
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Has the same shape as ExtraPaperRollSave, but in place of the two additions it sends eleven
    ''' Int values, one per Text, Ends, SkinPaper and Cover column, after the two bounds.
    ''' </summary>
    Public Function ExtraPaperSheetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperSheetSave"
            With .Parameters
                .Add("@ID", SqlDbType.SmallInt).Value = aoDRV("EPS_ID")
                .Add("@SmallerThan", SqlDbType.Int).Value = aoDRV("EPS_Smaller_Than")
                .Add("@LargerThan", SqlDbType.Int).Value = aoDRV("EPS_Larger_Than")
                .Add("@Text11", SqlDbType.Int).Value = aoDRV("EPS_Text_11")
                .Add("@Text22", SqlDbType.Int).Value = aoDRV("EPS_Text_22")
                .Add("@Text42", SqlDbType.Int).Value = aoDRV("EPS_Text_42")
                .Add("@Text44", SqlDbType.Int).Value = aoDRV("EPS_Text_44")
                .Add("@Text54", SqlDbType.Int).Value = aoDRV("EPS_Text_54")
                .Add("@Text55", SqlDbType.Int).Value = aoDRV("EPS_Text_55")
                .Add("@Ends11", SqlDbType.Int).Value = aoDRV("EPS_Ends_11")
                ' The column name is spelled EPS_SKinPaper_20, with a capital K. If the column is
                ' renamed, this string must be kept in step with it.
                .Add("@SkinPaper20", SqlDbType.Int).Value = aoDRV("EPS_SKinPaper_20")
                .Add("@Cover40", SqlDbType.Int).Value = aoDRV("EPS_Cover_40")
                .Add("@Cover50", SqlDbType.Int).Value = aoDRV("EPS_Cover_50")
                .Add("@Cover60", SqlDbType.Int).Value = aoDRV("EPS_Cover_60")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("EPS_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function ExtraPaperSheetGetOne(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExtraPaperSheetGetOne"
            With .Parameters
                .Add("@ID", SqlDbType.SmallInt).Value = asID
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region " PrintMachine "

    ''' <summary>
    ''' Sends only the language number. The parameter collection is filled before the command is
    ''' returned, just as in the other lists.
    ''' </summary>
    Public Function PrintMachineList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrintMachineList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With

        End With
        Return loCmd
    End Function

    Public Function PrintMachineDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrintMachineDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    Public Function PrintMachineSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrintMachineSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("PM_MachineID")
                .Add("@Model", SqlDbType.NVarChar, 100).Value = aoDRV("PM_Model")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("PM_Remark")
                .Add("@MaxLength", SqlDbType.SmallInt).Value = aoDRV("PM_MaxLength")
                .Add("@MaxWidth", SqlDbType.SmallInt).Value = aoDRV("PM_MaxWidth")
                .Add("@MinLength", SqlDbType.SmallInt).Value = aoDRV("PM_MinLength")
                .Add("@MinWidth", SqlDbType.SmallInt).Value = aoDRV("PM_MinWidth")
                .Add("@MaxPrintLength", SqlDbType.SmallInt).Value = aoDRV("PM_MaxPrintLength")
                .Add("@MaxPrintWidth", SqlDbType.SmallInt).Value = aoDRV("PM_MaxPrintWidth")
                .Add("@PlateLength", SqlDbType.SmallInt).Value = aoDRV("PM_PlateLength")
                .Add("@PlateWidth", SqlDbType.SmallInt).Value = aoDRV("PM_PlateWidth")
                .Add("@Gripper", SqlDbType.SmallInt).Value = aoDRV("PM_Gripper")
                .Add("@PlatePrint", SqlDbType.SmallInt).Value = aoDRV("PM_PlatePrint")
                .Add("@DailyCapacity", SqlDbType.Int).Value = aoDRV("PM_DailyCapacity")
                .Add("@AvgSpeedNotCal", SqlDbType.Int).Value = aoDRV("PM_AvgSpeedNotCal")
                .Add("@MaxSpeed", SqlDbType.Int).Value = aoDRV("PM_MaxSpeed")
                .Add("@MachineType", SqlDbType.VarChar, 10).Value = aoDRV("PM_MachineType")
                .Add("@MachineGroup", SqlDbType.VarChar, 10).Value = aoDRV("PM_MachineGroup")
                .Add("@WorkCentreType", SqlDbType.VarChar, 10).Value = aoDRV("PM_WKCTCode")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PM_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                ' @IsFast and @IsNew are added after @SaveMode. Because stored procedure
                ' parameters bind by name, their position here has no effect.
                .Add("@IsFast", SqlDbType.Bit).Value = aoDRV("PM_IsFast")
                .Add("@IsNew", SqlDbType.Bit).Value = aoDRV("PM_IsNew")
            End With
        End With
        Return loCmd
    End Function

    Public Function PrintMachineGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrintMachineGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region " BindMachine "

    Public Function BindMachineList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindMachineList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    Public Function BindMachineDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindMachineDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Mirrors PrintMachineSave using BM_ columns, but without the print area, plate, gripper and
    ''' plate print values: 18 parameters instead of 24. MachineGroup and WorkCentreType come after
    ''' SaveMode, which is harmless for the same reason, since binding is by name.
    ''' </summary>
    Public Function BindMachineSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindMachineSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("BM_MachineID")
                .Add("@Model", SqlDbType.NVarChar, 100).Value = aoDRV("BM_Model")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("BM_Remark")
                .Add("@MaxLength", SqlDbType.SmallInt).Value = aoDRV("BM_MaxLength")
                .Add("@MaxWidth", SqlDbType.SmallInt).Value = aoDRV("BM_MaxWidth")
                .Add("@MinLength", SqlDbType.SmallInt).Value = aoDRV("BM_MinLength")
                .Add("@MinWidth", SqlDbType.SmallInt).Value = aoDRV("BM_MinWidth")
                .Add("@DailyCapacity", SqlDbType.Int).Value = aoDRV("BM_DailyCapacity")
                .Add("@AvgSpeedNotCal", SqlDbType.Int).Value = aoDRV("BM_AvgSpeedNotCal")
                .Add("@MaxSpeed", SqlDbType.Int).Value = aoDRV("BM_MaxSpeed")
                .Add("@MachineType", SqlDbType.VarChar, 10).Value = aoDRV("BM_MachineType")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("BM_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                .Add("@MachineGroup", SqlDbType.VarChar, 10).Value = aoDRV("BM_MachineGroup")
                .Add("@WorkCentreType", SqlDbType.VarChar, 10).Value = aoDRV("BM_WKCTCode")
                .Add("@IsFast", SqlDbType.Bit).Value = aoDRV("BM_IsFast")
                .Add("@IsNew", SqlDbType.Bit).Value = aoDRV("BM_IsNew")
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Like PrintMachineGetOne, it sends the machine code as VarChar(10), so a longer code is cut
    ''' before the lookup.
    ''' </summary>
    Public Function BindMachineGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindMachineGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

#End Region

    ''' <summary>
    ''' Takes no parameters and sits outside the regions, but it follows the same pattern: the
    ''' caller supplies the connection and runs the command.
    ''' </summary>
    Public Function LoginGroupList() As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LoginGroupList"
        End With
        Return loCmd
    End Function

End Module
End Namespace
