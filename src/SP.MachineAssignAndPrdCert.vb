' Builds one SqlCommand per stored procedure for these tasks: listing and assigning routing lines
' to machines, reassigning and unassigning them, listing and fetching production certificates, and
' reading machine schedules and shifts. Each function creates a new command and sets it to run the
' stored procedure that shares the function's name. It fills typed parameters from the arguments
' and returns the command without running it. No connection, transaction or timeout is set, so the
' caller must attach a connection and execute it. Date arguments arrive as strings and go through
' CDate, and some optional text filters become database NULL when empty. Most commands also send
' LangSeqNum, and the write commands send UserID as @ActionBy, both read when the command is
' built.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Returns the command for JORouting4MachineAssignList4Casebound. The Saddle and Postpress
    ''' builders below add the same nine parameters, with the same types, sizes and order, and
    ''' differ only in procedure name, so a parameter change made here must be repeated in both.
    ''' </summary>
    Public Function JORouting4MachineAssignList4Casebound(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, _
                                                    ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, _
                                                    ByVal asStatusCode As String, ByVal asRoutingDesc As String) As SqlCommand

        ' The returned command belongs to the caller, who must set its Connection before executing
        ' it; nothing here opens, runs or disposes anything.
        Dim loCmd As New SqlCommand
        With loCmd
            ' With CommandType.StoredProcedure, CommandText is a procedure name and SqlClient
            ' sends each parameter by name, so the names below must match the procedure's declared
            ' parameters exactly.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineAssignList4Casebound"
            With .Parameters
                ' Sent as given: an empty string reaches the procedure as empty text, not NULL,
                ' and a value longer than the declared 15 characters is cut to 15, so a
                ' 20-character print number arrives as its first 15 characters.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                ' IIf turns an empty filter into DBNull.Value so the procedure receives NULL.
                ' Because VB string equality treats Nothing as equal to "", a Nothing argument
                ' also becomes NULL. For example, "" gives NULL while "A1" is sent as "A1".
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                ' CDate parses the text using the current culture. Empty or unparsable text throws
                ' InvalidCastException here, before any command is returned, so both date bounds
                ' are required and cannot be left open.
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' LangSeqNum is read at build time, so a command built earlier keeps the value in
                ' effect then; as TinyInt it must lie between 0 and 255.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Same parameters and conversions as the case-bound list builder above, calling
    ''' JORouting4MachineAssignList4Saddle instead.
    ''' </summary>
    Public Function JORouting4MachineAssignList4Saddle(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, _
                                                    ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, _
                                                    ByVal asStatusCode As String, ByVal asRoutingDesc As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineAssignList4Saddle"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Same parameters and conversions as the case-bound list builder, calling
    ''' JORouting4MachineAssignList4Postpress.
    ''' </summary>
    Public Function JORouting4MachineAssignList4Postpress(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asSubPrintNum As String, _
                                                    ByVal asPrdStartDate As String, ByVal asPrdEndDate As String, ByVal asMachineTypeCode As String, _
                                                    ByVal asStatusCode As String, ByVal asRoutingDesc As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineAssignList4Postpress"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
                .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
                .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
            End With
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Builds the JORouting4MachineAssign command from a print number, a line number, two
    ''' quantities, a machine code and an assignment period. No argument is mapped from empty to
    ''' NULL, and both period dates must parse with CDate.
    ''' </summary>
    Public Function JORouting4MachineAssign(ByVal asPrintNum As String, ByVal aiJORLineNum As Integer, _
                                            ByVal aiRoutingQty As Integer, ByVal aiOSOQty As Integer, ByVal asMachineCode As String, _
                                            ByVal asAssignStartDate As String, ByVal asAssignEndDate As String, _
                                            ByVal asJORDNum As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineAssign"
            With .Parameters
                ' Declared with size 8000 instead of the 15 used by the list builders, so print
                ' number text up to 8000 characters is sent without being cut.
                .Add("@PrintNum", SqlDbType.VarChar, 8000).Value = asPrintNum
                .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
                .Add("@RoutingQty", SqlDbType.Int).Value = aiRoutingQty
                .Add("@OSOQty", SqlDbType.Int).Value = aiOSOQty
                .Add("@MachineCode", SqlDbType.VarChar, 10).Value = asMachineCode
                .Add("@AssignStartDate", SqlDbType.DateTime).Value = CDate(asAssignStartDate)
                .Add("@AssignEndDate", SqlDbType.DateTime).Value = CDate(asAssignEndDate)
                .Add("@JORDNum", EnumUDT.EnumUDTType.ActionBy).Value = asJORDNum
                ' @ActionBy comes from UserID rather than from an argument, so the command carries
                ' whatever UserID holds when it is built.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' aoRowVersion is typed Object, so a value read from a data row's rowversion
                ' column can be passed through unchanged; it is sent as SQL Server's 8-byte
                ' rowversion type.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

    Public Function JORouting4MachineReAssign(ByVal asPrintNum As String, ByVal asJORMNum As String, ByVal aiJORLineNum As Integer, _
                                           ByVal aiRoutingQty As Integer, ByVal aiOSOQty As Integer, ByVal asMachineCode As String, _
                                           ByVal asAssignStartDate As String, ByVal asAssignEndDate As String, _
                                           ByVal asJORDNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineReAssign"
            With .Parameters
                ' Same 8000-character size as the assign command, so the print number is not cut
                ' at 15 characters here either.
                .Add("@PrintNum", SqlDbType.VarChar, 8000).Value = asPrintNum
                .Add("@JORMNum", EnumUDT.EnumUDTType.ActionBy).Value = asJORMNum
                .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
                .Add("@RoutingQty", SqlDbType.Int).Value = aiRoutingQty
                .Add("@OSOQty", SqlDbType.Int).Value = aiOSOQty
                .Add("@MachineCode", SqlDbType.VarChar, 10).Value = asMachineCode
                .Add("@AssignStartDate", SqlDbType.DateTime).Value = CDate(asAssignStartDate)
                .Add("@AssignEndDate", SqlDbType.DateTime).Value = CDate(asAssignEndDate)
                .Add("@JORDNum", EnumUDT.EnumUDTType.ActionBy).Value = asJORDNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With

        Return loCmd
    End Function

    Public Function JORouting4MachineUnassign(ByVal asJORMNum As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORouting4MachineUnassign"
            With .Parameters
                .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

    Public Function PrdCertList(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asPrintName As String, _
                                            ByVal asSchStartDateFrom As String, ByVal asSchStartDateTo As String, _
                                            ByVal asSchEndDateFrom As String, ByVal asSchEndDateTo As String, _
                                            ByVal asOSOGRNDateFrom As String, ByVal asOSOGRNDateTo As String, _
                                            ByVal asMachineTypeCode As String, ByVal asMachineCode As String, _
                                            ByVal asModel As String, ByVal asPrdCertTypeCode As String, ByVal asPrdCertGroupCode As String, _
                                            ByVal asStatusCode As String, ByVal asPrdCertCat As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCertList"

        With cmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            ' All six date bounds go through CDate, so every one must be a parseable date string;
            ' empty text throws rather than becoming NULL.
            .Add("@SchStartDateFrom", SqlDbType.DateTime).Value = CDate(asSchStartDateFrom)
            .Add("@SchStartDateTo", SqlDbType.DateTime).Value = CDate(asSchStartDateTo)
            .Add("@SchEndDateFrom", SqlDbType.DateTime).Value = CDate(asSchEndDateFrom)
            .Add("@SchEndDateTo", SqlDbType.DateTime).Value = CDate(asSchEndDateTo)
            .Add("@OSOGRNDateFrom", SqlDbType.DateTime).Value = CDate(asOSOGRNDateFrom)
            .Add("@OSOGRNDateTo", SqlDbType.DateTime).Value = CDate(asOSOGRNDateTo)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            ' Unlike @MachineTypeCode just above, an empty machine code is sent as empty text, not
            ' NULL.
            .Add("@MachineCode", SqlDbType.VarChar, 10).Value = asMachineCode
            .Add("@Model", SqlDbType.NVarChar, 100).Value = asModel
            .Add("@PrdCertTypeCode", SqlDbType.VarChar, 10).Value = IIf(asPrdCertTypeCode = "", DBNull.Value, asPrdCertTypeCode)
            .Add("@PrdCertGroupCode", SqlDbType.VarChar, 10).Value = asPrdCertGroupCode
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@PrdCertCat", SqlDbType.VarChar, 10).Value = asPrdCertCat
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Builds the certificate list for one machine, report date, shift and supervisor. None of the
    ''' text values is mapped to NULL, and the report date must parse with CDate.
    ''' </summary>
    Public Function PrdCertListbyDateShift4Machine(ByVal asMachineCode As String, ByVal asReportDate As String, ByVal asShiftCode As String, _
                                          ByVal asSupervisor As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCertListbyDateShift4Machine"
        With cmd.Parameters
            .Add("@MachineCode", SqlDbType.VarChar, 10).Value = asMachineCode
            .Add("@ReportDate", SqlDbType.DateTime).Value = CDate(asReportDate)
            .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = asShiftCode
            .Add("@Supervisor", SqlDbType.VarChar, 10).Value = asSupervisor
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return cmd
    End Function

    Public Function JORouting4MachineGetOne(ByVal asJORMNum As String, ByVal asOGRNNum As String, ByVal aiOGRNLineNum As Int16) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "JORouting4MachineGetOne"

        With cmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
            ' aiOGRNLineNum is an Int16 widened into an Int parameter, so any Int16 value fits.
            .Add("@OGRNLineNum", SqlDbType.Int).Value = aiOGRNLineNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return cmd
    End Function
 
    ''' <summary>
    ''' Takes no arguments and adds no parameters; only the procedure name is sent.
    ''' </summary>
    Public Function ShiftListCombo() As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "ShiftListCombo"

        Return cmd
    End Function
    Public Function JORouting4MachineScheduleList(ByVal asMachineTypeCode As String, ByVal asMachineCode As String, ByVal asModel As String, _
                                     ByVal asSchDateFrom As String, ByVal asSchDateTo As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "JORouting4MachineScheduleList"

        With cmd.Parameters
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            ' Declared VarChar 100, wider than the 10 used for machine codes in most other
            ' builders, so longer machine code text is sent uncut.
            .Add("@MachineCode", SqlDbType.VarChar, 100).Value = IIf(asMachineCode = "", DBNull.Value, asMachineCode)
            .Add("@Model", SqlDbType.VarChar, 100).Value = asModel
            .Add("@SchDateFrom", SqlDbType.DateTime).Value = CDate(asSchDateFrom)
            .Add("@SchDateTo", SqlDbType.DateTime).Value = CDate(asSchDateTo)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Fetches one machine's schedule for one date. The machine code is sent as given, so an empty
    ''' string stays empty text here.
    ''' </summary>
    Public Function JORouting4MachineScheduleGetOne(ByVal asMachineCode As String, ByVal asScheduleDate As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "JORouting4MachineScheduleGetOne"

        With cmd.Parameters
            .Add("@MachineCode", SqlDbType.VarChar, 100).Value = asMachineCode
            .Add("@ScheduleDate", SqlDbType.DateTime).Value = CDate(asScheduleDate)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Builds the command that sets a sequence number on one JORMNum, sending the caller's row
    ''' version with it.
    ''' </summary>
    Public Function JORouting4MachineScheduleEditSerial(ByVal asJORMNum As String, ByVal aiSeqNum As Integer, ByVal aoRowVersion As Object) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "JORouting4MachineScheduleEditSerial"

        With cmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            ' aiSeqNum is an Integer, but the parameter is TinyInt, so only 0 to 255 fit. A value
            ' such as 300 is accepted here and fails only when the command is executed.
            .Add("@SeqNum", SqlDbType.TinyInt).Value = aiSeqNum
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With

        Return cmd
    End Function
    ''' <summary>
    ''' The six PrdCert4...GetAll builders share this shape and differ only in procedure name. Each
    ''' takes one JORMNum of up to 30 characters and sends LangSeqNum as Int rather than the TinyInt
    ''' used by the other builders.
    ''' </summary>
    Public Function PrdCert4PrintGetAll(ByVal asJORMNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4PrintGetAll"

        With cmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetAll, calling PrdCert4WebpressGetAll.
    ''' </summary>
    Public Function PrdCert4WebpressGetAll(ByVal asJORMNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4WebpressGetAll"

        With cmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetAll, calling PrdCert4BindGetAll.
    ''' </summary>
    Public Function PrdCert4BindGetAll(ByVal asJORMNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4BindGetAll"

        With cmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetAll, calling PrdCert4BindedGoodsGetAll.
    ''' </summary>
    Public Function PrdCert4BindedGoodsGetAll(ByVal asJORMNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4BindedGoodsGetAll"

        With cmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetAll, calling PrdCert4PostpressGetAll.
    ''' </summary>
    Public Function PrdCert4PostpressGetAll(ByVal asJORMNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4PostpressGetAll"

        With cmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetAll, calling PrdCert4OthersGetAll.
    ''' </summary>
    Public Function PrdCert4OthersGetAll(ByVal asJORMNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4OthersGetAll"

        With cmd.Parameters
            .Add("@JORMNum", SqlDbType.VarChar, 30).Value = asJORMNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return cmd
    End Function
    Public Function PrdCert4PrintGetOne(ByVal asPCNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4PrintGetOne"

        With cmd.Parameters
            ' A PCNum longer than 30 characters is cut to 30 by the declared size before it is
            ' sent.
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetOne, calling PrdCert4WebpressGetOne.
    ''' </summary>
    Public Function PrdCert4WebpressGetOne(ByVal asPCNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4WebpressGetOne"

        With cmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetOne, calling PrdCert4BindGetOne.
    ''' </summary>
    Public Function PrdCert4BindGetOne(ByVal asPCNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4BindGetOne"

        With cmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetOne, calling PrdCert4BindedGoodsGetOne.
    ''' </summary>
    Public Function PrdCert4BindedGoodsGetOne(ByVal asPCNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4BindedGoodsGetOne"

        With cmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetOne, calling PrdCert4PostpressGetOne.
    ''' </summary>
    Public Function PrdCert4PostpressGetOne(ByVal asPCNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4PostpressGetOne"

        With cmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Same shape as PrdCert4PrintGetOne, calling PrdCert4OthersGetOne.
    ''' </summary>
    Public Function PrdCert4OthersGetOne(ByVal asPCNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "PrdCert4OthersGetOne"

        With cmd.Parameters
            .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
        End With

        Return cmd
    End Function
End Module
End Namespace
