' Builds ready-to-run stored-procedure SqlCommand objects for certification stage updates,
' production progress records, combo lists and progress reports. Every function here creates a new
' command, sets the procedure name and fills the parameters. None of them sets a connection or
' executes anything, so the caller must attach a connection (and any transaction) and run the
' command. Several commands also read the shared UserID and LangSeqNum values at build time.
' Progress records typically move from the list to a single fetch or a time-capture fill, then to
' save, and then to post, reopen or delete, each keyed by PRDPNum.
Namespace Library
Partial Public Module SP

#Region "Certification (Stn) Print"
    ''' <summary>
    ''' Sends the print-stage certification update for one PC number together with the row version
    ''' the caller read. It shares the same three-parameter shape as the other certification stage
    ''' functions below, so a change to one usually needs the same change in all six.
    ''' </summary>
    Function PrdCert4PrintUpd(ByVal asPCNum As String, _
                                     ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PrdCert4PrintUpd"
        With loCmd.Parameters
            ' The Add overload's size argument caps the value sent, so a PC number longer than 30
            ' characters is cut to 30 rather than rejected on the client.
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            ' The value is typed Object so the byte array from a timestamp (rowversion) column can
            ' be passed straight through without conversion. If Nothing is passed instead of a
            ' byte array, the parameter goes out with no value.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            ' The acting user is taken from the shared UserID at the moment the command is built,
            ' not when it runs, so building a command before a login change would record the
            ' earlier user.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "Certification (Stn) Webpress"
    ''' <summary>
    ''' Webpress-stage certification update, identical to the print-stage command except for the
    ''' procedure name.
    ''' </summary>
    Function PrdCert4WebpressUpd(ByVal asPCNum As String, _
                                     ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PrdCert4WebpressUpd"
        With loCmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "Certification (Stn) Binding"
    ''' <summary>
    ''' Binding-stage certification update. Only the procedure name differs from the other stage
    ''' updates; the PC number, row version and acting user are passed the same way.
    ''' </summary>
    Function PrdCert4BindUpd(ByVal asPCNum As String, _
                                     ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PrdCert4BindUpd"
        With loCmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "Certification (Stn) Binded Goods"
    ''' <summary>
    ''' Bound-goods-stage certification update, following the same PC number, row version and user
    ''' pattern as the other stages.
    ''' </summary>
    Function PrdCert4BindedGoodsUpd(ByVal asPCNum As String, _
                                     ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PrdCert4BindedGoodsUpd"
        With loCmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "Certification (Stn) Postpress"
    ''' <summary>
    ''' Postpress-stage certification update, built exactly like the other stage commands.
    ''' </summary>
    Function PrdCert4PostpressUpd(ByVal asPCNum As String, _
                                     ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PrdCert4PostpressUpd"
        With loCmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "Certification (Stn) Others"
    ''' <summary>
    ''' Catch-all stage certification update for work outside the named stages, with the same three
    ''' parameters as the others.
    ''' </summary>
    Function PrdCert4OthersUpd(ByVal asPCNum As String, _
                                     ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PrdCert4OthersUpd"
        With loCmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "Update Last Lot No."
    ''' <summary>
    ''' Resets the last lot for one JORM number. Unlike the stage updates, it sends no row version
    ''' and no acting user, so the only input is the number itself.
    ''' </summary>
    Function PrdCertResetLastLot(ByVal asJORMNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PrdCertResetLastLot"
        With loCmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
        End With
        Return loCmd
    End Function
#End Region

#Region "Up Type List Combo"
    ''' <summary>
    ''' Fetches the up-type combo list, filtered only by the current language.
    ''' </summary>
    Function UpTypeListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "UpTypeListCombo"
        With loCmd.Parameters
            ' TinyInt holds 0 to 255, so LangSeqNum has to stay in that range or the command fails
            ' when it runs.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function
#End Region

#Region "Production Progress List"
    ''' <summary>
    ''' Builds the filtered progress list query. Three of the filters treat a blank string as "no
    ''' filter" by sending NULL, while the supervisor and status filters are always sent as given,
    ''' even when empty.
    ''' </summary>
    Function ProductionProgressList(ByVal asWorkCentreTypeCode As String, _
                            ByVal asWorkCentreCode As String, _
                            ByVal asMachineCode As String, _
                            ByVal asReportDateFrom As String, _
                            ByVal asReportDateTo As String, _
                            ByVal asShiftCode As String, _
                            ByVal asSupervisor As String, _
                            ByVal asStatusCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductionProgressList"
        With loCmd.Parameters
            .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = asWorkCentreTypeCode
            ' IIf returns Object, and VB string comparison treats Nothing as equal to "", so both
            ' "" and Nothing become DBNull.Value. For example, "" sends NULL, while "WC01" sends
            ' "WC01" unchanged.
            .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreCode = "", DBNull.Value, asWorkCentreCode)
            .Add("@MachineCode", SqlDbType.VarChar, 10).Value = IIf(asMachineCode = "", DBNull.Value, asMachineCode)
            ' CDate parses the text using the current culture, so "03/04/2024" can mean March or
            ' April depending on the machine settings. A non-date string throws
            ' InvalidCastException here, before any command is returned.
            .Add("@ReportDateFrom", SqlDbType.DateTime).Value = CDate(asReportDateFrom)
            .Add("@ReportDateTo", SqlDbType.DateTime).Value = CDate(asReportDateTo)
            .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = IIf(asShiftCode = "", DBNull.Value, asShiftCode)
            ' The supervisor and status are not mapped to NULL like the filters above, so an empty
            ' string reaches the procedure as an empty string.
            .Add("@Supervisor", SqlDbType.VarChar, 10).Value = asSupervisor
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            ' The language number goes out as Int here, whereas the other commands in this module
            ' send it as TinyInt.
            .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With
        Return loCmd
    End Function
#End Region

#Region "Get One Production Progress Record"
    ''' <summary>
    ''' Loads one progress record by its PRDP number. It is the single-record counterpart to the
    ''' list above and uses the same key that save, post, reopen and delete take.
    ''' </summary>
    Function ProductionProgressGetOne(ByVal asPRDPNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductionProgressGetOne"
        With loCmd.Parameters
            .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
        End With
        Return loCmd
    End Function
#End Region

#Region "Get Data from TimeCapture"
    ''' <summary>
    ''' Asks for time-capture data to prefill a progress record for one work centre, date, shift,
    ''' machine and time shift. Every string is sent exactly as given, so blanks arrive as empty
    ''' strings and not as NULL, unlike in the progress list.
    ''' </summary>
    Function ProductionProgressGetTimeCapture(ByVal asWorkCentreTypeCode As String, _
                            ByVal asWorkCentreCode As String, _
                            ByVal asRecordDate As String, _
                            ByVal asShiftCode As String, _
                            ByVal asMachineCode As String, _
                            ByVal asTimeShiftCode As String, _
                            ByVal asSupervisor As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductionProgressGetTimeCapture"
        With loCmd.Parameters
            .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = asWorkCentreTypeCode
            .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = asWorkCentreCode
            ' Same culture-dependent CDate parsing as the list, and a bad date string throws while
            ' the command is being built.
            .Add("@RecordDate", SqlDbType.DateTime).Value = CDate(asRecordDate)
            .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = asShiftCode
            .Add("@MachineCode", SqlDbType.VarChar, 10).Value = asMachineCode
            .Add("@TimeShiftCode", SqlDbType.VarChar, 10).Value = asTimeShiftCode
            .Add("@Supervisor", SqlDbType.VarChar, 10).Value = asSupervisor
        End With
        Return loCmd
    End Function
#End Region

#Region "Production Progress Artwork Group Combo"
    ''' <summary>
    ''' Fetches the artwork groups for one work centre on a given date and shift, using the same
    ''' CDate parsing for the date.
    ''' </summary>
    Function ProductionProgressArtGroupCombo(ByVal asWorkCentreCode As String, _
                                             ByVal asRecordDate As String, _
                                             ByVal asShiftCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductionProgressArtGroupCombo"
        With loCmd.Parameters
            .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = asWorkCentreCode
            .Add("@RecordDate", SqlDbType.DateTime).Value = CDate(asRecordDate)
            .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = asShiftCode
        End With
        Return loCmd
    End Function
#End Region

#Region "Save Production Progress"
    ''' <summary>
    ''' Copies every PRDP_ field out of a single DataRowView into the save procedure's parameters,
    ''' adding the work-centre type and save mode as separate arguments. Columns are looked up by
    ''' name, so a row view missing any of them throws while the command is being built. Values are
    ''' passed through unconverted, so a DBNull in the row is sent as NULL.
    ''' </summary>
    Function ProductionProgressSave(ByVal aoDRV As DataRowView, _
                                    ByVal asWorkCentreTypeCode As String, _
                                    ByVal asSaveMode As String)

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductionProgressSave"
        With loCmd.Parameters
            .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = aoDRV("PRDP_PRDPNum")
            ' Making the number InputOutput means whatever the procedure writes to @PRDPNum is
            ' available in this parameter after execution. The caller reads it back from the
            ' command's Parameters collection, which is how a record saved with a blank number can
            ' learn its new key.
            .Item("@PRDPNum").Direction = ParameterDirection.InputOutput
            .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_WorkCentreCode")
            .Add("@ReportDate", SqlDbType.DateTime).Value = aoDRV("PRDP_ReportDate")
            .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_ShiftCode")
            .Add("@TimeShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_TimeShiftCode")
            .Add("@MachineCode", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_MachineCode")
            .Add("@Supervisor", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_Supervisor")
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("PRDP_PrintNum")
            .Add("@WorkerNum", SqlDbType.Int).Value = aoDRV("PRDP_WorkerNum")
            ' No size is given for this decimal, so precision and scale come from the value
            ' itself.
            .Add("@PressPowderQty", SqlDbType.Decimal).Value = aoDRV("PRDP_PressPowderQty")
            ' In this Add overload the 9 is the Size argument; Precision and Scale are separate
            ' properties and are not set for any of the time and count fields below.
            .Add("@PrintTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_PrintTime")
            .Add("@WorkingTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_WorkingTime")
            .Add("@RunTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_RunTime")
            .Add("@IdleTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_IdleTime")
            .Add("@ImposingTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_ImposingTime")
            .Add("@SetTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_SetTime")
            .Add("@DownTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_DownTime")
            .Add("@InkRollerWashTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_InkRollerWashTime")
            .Add("@PaperWaitTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_PaperWaitTime")
            .Add("@InstructionWaitTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_InstructionWaitTime")
            .Add("@EquMaintainTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_EquMaintainTime")
            .Add("@EquServiceTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_EquServiceTime")
            .Add("@PlanStopTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_PlanStopTime")
            .Add("@RepBlankTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_RepBlankTime")
            .Add("@WashBlankTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_WashBlankTime")
            .Add("@WashRubberTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_WashRubberTime")
            .Add("@CustomerCheckColorTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_CustomerCheckColorTime")
            .Add("@WaitMaterialTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_WaitMaterialTime")
            .Add("@WaitRawMatTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_WaitRawMatTime")
            .Add("@WaitSemMatTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_WaitSemMatTime")
            .Add("@WaitUrgentTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_WaitUrgentTime")
            .Add("@FormeWaitTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_FormeWaitTime")
            .Add("@WashRollTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_WashRollTime")
            .Add("@OtherTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_OtherTime")
            .Add("@MaintainTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_MaintainTime")
            .Add("@PressPowderTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_PressPowderTime")
            .Add("@TotalTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_TotalTime")
            .Add("@ValidTime", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_ValidTime")
            .Add("@StopMachNum", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_StopMachNum")
            .Add("@CompleteNum", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_CompleteNum")
            .Add("@MachNum", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_MachNum")
            .Add("@ChgType", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_ChgType")
            .Add("@ChgFormeNum", SqlDbType.Decimal, 9).Value = aoDRV("PRDP_ChgFormeNum")
            ' Remarks go out as NVarChar, so non-Latin text survives, but anything past 500
            ' characters is cut off.
            .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("PRDP_Remark")
            ' Print quantities are sent as BigInt, so the row values must fit a 64-bit integer.
            .Add("@PreviousPrintQty", SqlDbType.BigInt).Value = aoDRV("PRDP_PreviousPrintQty")
            .Add("@CurrentPrintQty", SqlDbType.BigInt).Value = aoDRV("PRDP_CurrentPrintQty")
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_StatusCode")
            ' The row version that was loaded with the record is sent back with the save, in the
            ' same way the certification updates send theirs.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PRDP_RowVersion")
            ' As elsewhere, the acting user is taken from UserID when the command is built.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = asWorkCentreTypeCode
            ' The save mode is passed through as free text in Unicode, capped at 10 characters.
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
#End Region

#Region "Delete Production Progress"
    ''' <summary>
    ''' Deletes one progress record by number and records the acting user. No row version is sent,
    ''' unlike the save command.
    ''' </summary>
    Function ProductionProgressDel(ByVal asPRDPNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductionProgressDel"
        With loCmd.Parameters
            .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "ReOpen Production Progress"
    ''' <summary>
    ''' Reopens one progress record, taking the same number and user pair as the delete and post
    ''' commands.
    ''' </summary>
    Function ProductionProgressReopen(ByVal asPRDPNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductionProgressReopen"
        With loCmd.Parameters
            .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "Post Production Progress"
    ''' <summary>
    ''' Posts one progress record, again taking only the record number and the acting user.
    ''' </summary>
    Function ProductionProgressPost(ByVal asPRDPNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ProductionProgressPost"
        With loCmd.Parameters
            .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCmd
    End Function
#End Region

#Region "Work Centre List by Type Combo"
    ''' <summary>
    ''' Lists the work centres of one type for a combo box. The type code is sent as given, even
    ''' when it is blank.
    ''' </summary>
    Function WorkCentreListbyTypeCombo(ByVal asWorkCentreTypeCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "WorkCentreListbyTypeCombo"
        With loCmd.Parameters
            .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = asWorkCentreTypeCode
        End With
        Return loCmd
    End Function
#End Region

#Region "Get Printing Progress Schedule"
    ''' <summary>
    ''' Builds the routing schedule report for a print number, with an optional sub print number.
    ''' </summary>
    Function RPX_PrdRoutingSchedulebyJO(ByVal asPrintNum As String, _
                                        ByVal asSubPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_PrdRoutingSchedulebyJO"
        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' A blank or Nothing sub number becomes NULL, while the print number itself is always
            ' sent as given. For example, ("P100", "") sends "P100" and NULL.
            .Add("@SubPrintNum", SqlDbType.VarChar, 15).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)

        End With
        Return loCmd
    End Function
#End Region

#Region "Get Progress Overview by Job Order"
    Function RPX_GetProgressOverview(ByVal asToPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_GetProgressOverview"
        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asToPrintNum
        End With
        Return loCmd
    End Function
#End Region

#Region "Get Production Progress by Machine Type "
    ''' <summary>
    ''' Builds the machine-type estimation report over a date range, in the current language. Both
    ''' dates go through CDate, so either one can throw on bad input.
    ''' </summary>
    Function RPX_PrdMachTypeEstn(ByVal asMachineTypeCode As String, _
                                 ByVal asPrdDateFrom As String, _
                                 ByVal asPrdDateTo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_PrdMachTypeEstn"
        With loCmd.Parameters
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = asMachineTypeCode
            .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(asPrdDateFrom)
            .Add("@PrdDateTo", SqlDbType.DateTime).Value = CDate(asPrdDateTo)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function
#End Region

#Region "Get Progress Overview by Machine Type"
    ''' <summary>
    ''' Lists job orders by machine type over a date range. Unlike the estimation report above, it
    ''' sends no language number.
    ''' </summary>
    Function RPX_PrdJOListbyMachineType(ByVal asMachineTypeCode As String, _
                                     ByVal asPrdDateFrom As String, _
                                     ByVal asPrdDateTo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_PrdJOListbyMachineType"
        With loCmd.Parameters
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = asMachineTypeCode
            .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(asPrdDateFrom)
            .Add("@PrdDateTo", SqlDbType.DateTime).Value = CDate(asPrdDateTo)
        End With
        Return loCmd
    End Function
#End Region

#Region "Get Production Performance Estimation"
    ''' <summary>
    ''' Builds the overall production estimation report for a date range, sending only the two
    ''' parsed dates.
    ''' </summary>
    Function RPX_PrdEstn(ByVal asPrdDateFrom As String, _
                                        ByVal asPrdDateTo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_PrdEstn"
        With loCmd.Parameters
            .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(asPrdDateFrom)
            .Add("@PrdDateTo", SqlDbType.DateTime).Value = CDate(asPrdDateTo)
        End With
        Return loCmd
    End Function
#End Region

#Region "Get Production Performance Total Estimation"
    ''' <summary>
    ''' Builds the total estimation report, which is the same date range as above plus the current
    ''' language number.
    ''' </summary>
    Function RPX_PrdTotalPrdEstn(ByVal asPrdDateFrom As String, _
                                        ByVal asPrdDateTo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_PrdTotalPrdEstn"
        With loCmd.Parameters
            .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(asPrdDateFrom)
            .Add("@PrdDateTo", SqlDbType.DateTime).Value = CDate(asPrdDateTo)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function
#End Region

#Region "Get Progress Status by Job Order"
    ''' <summary>
    ''' Builds the job order status report for one print number, with the language number sent as
    ''' TinyInt.
    ''' </summary>
    Function RPX_PrdJOStat(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "RPX_PrdJOStat"
        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function
#End Region

End Module
End Namespace
