' Builds SqlCommand objects for stored procedures that save one job-order routing schedule row or
' list routing rows, either unassigned or assigned. Each function creates a command, sets it to
' StoredProcedure with a CommandText equal to its own name, adds typed parameters and returns it.
' None assigns a connection or transaction, opens anything or executes, so the caller must do all
' of that. The list builders share one filter shape: print number, print name, optional sub-print
' number and machine type, a production date range, the user's language from Login and a routing
' description, and the assigned lists add a status code. Login values are read when a builder
' runs, so a command built before a login change keeps the earlier user and language.
Imports System.Data.SqlClient


Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Maps one routing schedule row onto the 24 parameters of JORoutingScheduleSave: 22 come from
    ''' the JORS_-prefixed columns of the given DataRowView, and the other two are the logged-in
    ''' user and the save mode. The declared return type is Object, but the value is always the
    ''' SqlCommand built here, so callers must cast it before setting a connection. Every column
    ''' named below must exist in the row's table, or the DataRowView indexer throws before any
    ''' command is returned.
    ''' </summary>
    Public Function JORoutingScheduleSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As Object

        Dim loCmd As New SqlClient.SqlCommand 
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORoutingScheduleSave"

        ' Except for the two remarks, column values pass through unchanged, so DBNull in any other
        ' column reaches the procedure as SQL NULL. The declared string sizes cap what is sent,
        ' because SqlParameter truncates longer strings to its Size. For example, a 12-character
        ' sub-print number is sent as its first 10 characters.
        with loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JORS_PrintNum")
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = aoDRV("JORS_SubPrintNum")
            ' Int parameters receive the column value as an Object, so a value that cannot become
            ' a 32-bit integer is not rejected by this assignment.
            .Add("@ConsolVersionNum", SqlDbType.Int).Value = aoDRV("JORS_ConsolVersionNum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("JORS_LineNum")
            .Add("@SeqNum", SqlDbType.Int).Value = aoDRV("JORS_SeqNum")
            .Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JORS_RoutingTypeCode")
            .Add("@RoutingCode", SqlDbType.VarChar, 10).Value = aoDRV("JORS_RoutingCode")
            .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("JORS_BookPartCode")
            .Add("@TotRoutingNum", SqlDbType.Int).Value = aoDRV("JORS_TotRoutingNum")
            .Add("@TotColorNum", SqlDbType.Int).Value = aoDRV("JORS_TotColorNum")
            .Add("@TotMachineNum", SqlDbType.Int).Value = aoDRV("JORS_TotMachineNum")
            .Add("@TotQty", SqlDbType.Int).Value = aoDRV("JORS_TotQty")
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JORS_MachineTypeCode")
            .Add("@EstFinishTime", SqlDbType.Decimal).Value = aoDRV("JORS_EstFinishTime")
            .Add("@BestMachineCode", SqlDbType.VarChar, 10).Value = aoDRV("JORS_BestMachineCode")
            .Add("@SecBestMachineCode", SqlDbType.VarChar, 10).Value = aoDRV("JORS_SecBestMachineCode")
            .Add("@EstStartDate", SqlDbType.DateTime).Value = aoDRV("JORS_EstStartDate")
            .Add("@EstEndDate", SqlDbType.DateTime).Value = aoDRV("JORS_EstEndDate")
            ' IIf evaluates both of its branches, so the column is read twice. The result is an
            ' empty string when the remark is DBNull and the stored text otherwise, so the
            ' procedure never receives NULL for this remark or for the schedule remark below.
            .Add("@EstRemark", SqlDbType.NVarChar, 500).Value = IIf(aoDRV("JORS_EstRemark") Is DBNull.Value, "", aoDRV("JORS_EstRemark"))
            .Add("@ScheduleRemark", SqlDbType.NVarChar, 500).Value = IIf(aoDRV("JORS_ScheduleRemark") Is DBNull.Value, "", aoDRV("JORS_ScheduleRemark"))
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JORS_StatusCode")
            ' The row version is taken from the row as loaded and placed in a Timestamp parameter,
            ' so the value sent is whatever the row held when this builder ran.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JORS_RowVersion")
            ' The acting user comes from the global Login state, not from the row, so the value
            ' sent is whoever is logged in when this builder runs, whoever last edited the row.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The save mode string is forwarded without any check here, so the procedure alone
            ' decides which values it accepts. As NVarChar 10, anything longer is cut to 10
            ' characters.
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        ' Assigning to the function name sets the return value. The command leaves unexecuted, and
        ' the caller owns it and must dispose it.
        JORoutingScheduleSave = loCmd

    End Function

    ''' <summary>
    ''' Builds the command for the general unassigned routing list. All seven inputs arrive as
    ''' strings. Print number, print name and routing description pass through as given, sub-print
    ''' number and machine type become optional filters, and the two production dates are parsed
    ''' with CDate. The six variants that follow take the same arguments and build the same
    ''' parameter list, and they differ only in the procedure they name.
    ''' </summary>
    Public Function JORouting4MachineUnassignList(ByVal asPrintNum As String, _
                                                  ByVal asPrintName As String, _
                                                  ByVal asSubPrintNum As String, _
                                                  ByVal asPrdStartDate As String, _
                                                  ByVal asPrdEndDate As String, _
                                                  ByVal asMachineTypeCode As String, _
                                                  ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineUnassignList"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            ' An empty sub-print number is sent as DBNull rather than as an empty string. In VB a
            ' Nothing string also compares equal to "", so Nothing becomes DBNull as well. For
            ' example, "" gives NULL and "A1" gives "A1".
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            ' CDate parses the text under the current culture, so the same string can give
            ' different dates on differently configured machines. An empty or unparseable string
            ' throws InvalidCastException while the command is being built, before any database
            ' call.
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            ' Machine type follows the same rule as sub-print number: an empty string means
            ' DBNull, and any other text is passed as is.
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            ' The language sequence number comes from Login and is declared TinyInt, whose range
            ' is 0 to 255.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            ' Routing description has no empty-to-NULL mapping, so an empty string reaches the
            ' procedure as an empty string, unlike sub-print number and machine type.
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        ' This builder and the list builders below are declared As SqlCommand, so unlike the save
        ' builder their results need no cast.
        JORouting4MachineUnassignList = loCmd

    End Function

    ''' <summary>
    ''' Unassigned-list variant for the Webpress procedure. Its inputs, parameter order and
    ''' empty-to-DBNull handling are the same as the general unassigned list, and only CommandText
    ''' differs.
    ''' </summary>
    Public Function JORouting4MachineUnassignList4Webpress(ByVal asPrintNum As String, _
                                                           ByVal asPrintName As String, _
                                                           ByVal asSubPrintNum As String, _
                                                           ByVal asPrdStartDate As String, _
                                                           ByVal asPrdEndDate As String, _
                                                           ByVal asMachineTypeCode As String, _
                                                           ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineUnassignList4Webpress"

        ' Each variant builds its parameters on its own, so any change to the filter rules has to
        ' be repeated in every builder to keep them aligned.
        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineUnassignList4Webpress = loCmd

    End Function

    ''' <summary>
    ''' Unassigned-list variant for the Print procedure. Its arguments and parameters match the
    ''' general version one for one.
    ''' </summary>
    Public Function JORouting4MachineUnassignList4Print(ByVal asPrintNum As String, _
                                                        ByVal asPrintName As String, _
                                                        ByVal asSubPrintNum As String, _
                                                        ByVal asPrdStartDate As String, _
                                                        ByVal asPrdEndDate As String, _
                                                        ByVal asMachineTypeCode As String, _
                                                        ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineUnassignList4Print"

        ' With CommandType.StoredProcedure, SqlClient binds parameters by name, so these names
        ' must match the procedure's declared parameters, and the order in which they are added
        ' does not bind them.
        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineUnassignList4Print = loCmd

    End Function

    ''' <summary>
    ''' Unassigned-list variant for the Bind procedure, with the same seven string inputs and the
    ''' same eight parameters.
    ''' </summary>
    Public Function JORouting4MachineUnassignList4Bind(ByVal asPrintNum As String, _
                                                       ByVal asPrintName As String, _
                                                       ByVal asSubPrintNum As String, _
                                                       ByVal asPrdStartDate As String, _
                                                       ByVal asPrdEndDate As String, _
                                                       ByVal asMachineTypeCode As String, _
                                                       ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineUnassignList4Bind"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            ' Only an exact empty string is treated as empty here, so a sub-print number made only
            ' of spaces is sent as those spaces and not as NULL.
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineUnassignList4Bind = loCmd

    End Function

    ''' <summary>
    ''' Unassigned-list variant for the Casebound procedure, identical to the general version apart
    ''' from CommandText.
    ''' </summary>
    Public Function JORouting4MachineUnassignList4Casebound(ByVal asPrintNum As String, _
                                                            ByVal asPrintName As String, _
                                                            ByVal asSubPrintNum As String, _
                                                            ByVal asPrdStartDate As String, _
                                                            ByVal asPrdEndDate As String, _
                                                            ByVal asMachineTypeCode As String, _
                                                            ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineUnassignList4Casebound"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            ' The start and end dates are converted separately, and nothing here checks that the
            ' start precedes the end, so a reversed range is sent exactly as given.
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineUnassignList4Casebound = loCmd

    End Function

    ''' <summary>
    ''' Unassigned-list variant for the Saddle procedure. It has the same inputs, and the same
    ''' empty-string and date-parsing rules apply.
    ''' </summary>
    Public Function JORouting4MachineUnassignList4Saddle(ByVal asPrintNum As String, _
                                                         ByVal asPrintName As String, _
                                                         ByVal asSubPrintNum As String, _
                                                         ByVal asPrdStartDate As String, _
                                                         ByVal asPrdEndDate As String, _
                                                         ByVal asMachineTypeCode As String, _
                                                         ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineUnassignList4Saddle"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineUnassignList4Saddle = loCmd

    End Function

    ''' <summary>
    ''' Unassigned-list variant for the Postpress procedure and the last of the six. This module has
    ''' no assigned-list builder for Casebound, Saddle or Postpress.
    ''' </summary>
    Public Function JORouting4MachineUnassignList4Postpress(ByVal asPrintNum As String, _
                                                            ByVal asPrintName As String, _
                                                            ByVal asSubPrintNum As String, _
                                                            ByVal asPrdStartDate As String, _
                                                            ByVal asPrdEndDate As String, _
                                                            ByVal asMachineTypeCode As String, _
                                                            ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineUnassignList4Postpress"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineUnassignList4Postpress = loCmd

    End Function

    ''' <summary>
    ''' Builds the command for the general assigned routing list. It takes the unassigned-list
    ''' inputs plus a status code, which is added between machine type and language, giving nine
    ''' parameters. The Webpress, Print and Bind variants that follow build identical parameters.
    ''' </summary>
    Public Function JORouting4MachineAssignList(ByVal asPrintNum As String, _
                                                ByVal asPrintName As String, _
                                                ByVal asSubPrintNum As String, _
                                                ByVal asPrdStartDate As String, _
                                                ByVal asPrdEndDate As String, _
                                                ByVal asMachineTypeCode As String, _
                                                ByVal asStatusCode As String, _
                                                ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineAssignList"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            ' The status code is passed as given with no empty-to-DBNull mapping, so an empty
            ' string reaches the procedure as an empty string, not as NULL, unlike the two
            ' optional filters above.
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineAssignList = loCmd

    End Function

    ''' <summary>
    ''' Assigned-list variant for the Webpress procedure. Its eight inputs and nine parameters are
    ''' the same as the general assigned list, and only CommandText differs.
    ''' </summary>
    Public Function JORouting4MachineAssignList4Webpress(ByVal asPrintNum As String, _
                                                         ByVal asPrintName As String, _
                                                         ByVal asSubPrintNum As String, _
                                                         ByVal asPrdStartDate As String, _
                                                         ByVal asPrdEndDate As String, _
                                                         ByVal asMachineTypeCode As String, _
                                                         ByVal asStatusCode As String, _
                                                         ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineAssignList4Webpress"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            ' The status code sits in the same position and follows the same pass-through rule as
            ' in the general assigned list.
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineAssignList4Webpress = loCmd

    End Function

    ''' <summary>
    ''' Assigned-list variant for the Print procedure, matching the general assigned builder
    ''' parameter for parameter.
    ''' </summary>
    Public Function JORouting4MachineAssignList4Print(ByVal asPrintNum As String, _
                                                      ByVal asPrintName As String, _
                                                      ByVal asSubPrintNum As String, _
                                                      ByVal asPrdStartDate As String, _
                                                      ByVal asPrdEndDate As String, _
                                                      ByVal asMachineTypeCode As String, _
                                                      ByVal asStatusCode As String, _
                                                      ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineAssignList4Print"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            ' As in every list builder, the end date goes through CDate independently of the start
            ' date, so each string has to parse on its own.
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        JORouting4MachineAssignList4Print = loCmd

    End Function

    ''' <summary>
    ''' Assigned-list variant for the Bind procedure. It has the same inputs, and its status code is
    ''' passed through unchanged.
    ''' </summary>
    Public Function JORouting4MachineAssignList4Bind(ByVal asPrintNum As String, _
                                                     ByVal asPrintName As String, _
                                                     ByVal asSubPrintNum As String, _
                                                     ByVal asPrdStartDate As String, _
                                                     ByVal asPrdEndDate As String, _
                                                     ByVal asMachineTypeCode As String, _
                                                     ByVal asStatusCode As String, _
                                                     ByVal asRoutingDesc As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORouting4MachineAssignList4Bind"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            .Add("@PrdStartDate", SqlDbType.DateTime).Value = CDate(asPrdStartDate)
            .Add("@PrdEndDate", SqlDbType.DateTime).Value = CDate(asPrdEndDate)
            .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMachineTypeCode = "", DBNull.Value, asMachineTypeCode)
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@RoutingDesc", SqlDbType.NVarChar, 50).Value = asRoutingDesc
        End With

        ' Like every builder here, it returns the command with all parameters set but with no
        ' connection and not executed.
        JORouting4MachineAssignList4Bind = loCmd

    End Function

End Module
End Namespace
