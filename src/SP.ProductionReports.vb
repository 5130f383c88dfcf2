' Builds SqlCommand objects for stored procedures that feed production reports, maintain amendment
' reason types, read and write job order detail lines, and fill lookup lists. Every function
' follows the same pattern: create a command, mark it as a stored procedure, name the procedure,
' attach typed parameters and return it. None of them sets a connection or executes anything, so
' the caller must assign a connection, and any transaction, before running the command and must
' dispose of it afterwards. Several values come from the shared Login object instead of from
' arguments, so they reflect the user and language in effect when the command is built, not when
' it later runs. Being a partial module, its functions are shared members that callers reach as SP
' members or unqualified inside the namespace.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Both date strings go through CDate, which parses with the current culture, so a numeric
    ''' day/month string can be read day-first or month-first depending on regional settings. An
    ''' empty or unparseable string throws InvalidCastException here, before any command is
    ''' returned.
    ''' </summary>
    Public Function RPX_PrdPrintArrangement(ByVal asPrdDateFrom As String, _
                                            ByVal asPrdDateTo As String, _
                                            ByVal abIsShowCompleted As Boolean, _
                                            ByVal abIsIncludeOSO As Boolean) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdPrintArrangement"
        With loCMD.Parameters
            ' A date-only string becomes midnight of that day, so the range sent carries no time
            ' of day unless the caller's string includes one.
            .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(asPrdDateFrom)
            .Add("@PrdDateTo", SqlDbType.DateTime).Value = CDate(asPrdDateTo)
            ' Both flags go across as Bit, so True arrives at the procedure as 1 and False as 0.
            .Add("@IsShowCompleted", SqlDbType.Bit).Value = abIsShowCompleted
            .Add("@IsIncludeOSO", SqlDbType.Bit).Value = abIsIncludeOSO
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Builds the routing lookup for one print number, optionally narrowed by a sub-print number.
    ''' </summary>
    Public Function RPX_PrdRouting(ByVal asPrintNum As String, ByVal asSubPrintNum As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdRouting"
        With loCMD.Parameters
            ' With an explicit size of 15, SqlClient sends at most 15 characters of the print
            ' number, so a longer value is cut off rather than rejected.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' IIf returns Object and evaluates both branches; an empty string, or Nothing, which
            ' VB compares equal to "", becomes DBNull so the procedure receives SQL NULL instead
            ' of an empty varchar. Example: ("P1", "") sends NULL, while ("P1", "A") sends 'A'.
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Same keys and empty-to-NULL rule as RPX_PrdRouting, plus a routing type.
    ''' </summary>
    Public Function RPX_PrdRoutingPrintBind(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asRoutType As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdRoutingPrintBind"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
            ' Unlike the sub-print number, the routing type is not mapped to NULL, so an empty
            ' string is sent as an empty NVarChar value.
            .Add("@RoutType", SqlDbType.NVarChar, 10).Value = asRoutType

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Takes only the date range; the same CDate culture and failure rules as
    ''' RPX_PrdPrintArrangement apply to both strings.
    ''' </summary>
    Public Function RPX_PrdStat4AllMachine(ByVal asPrdDateFrom As String, _
                                        ByVal asPrdDateTo As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdStat4AllMachine"
        With loCMD.Parameters
            .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(asPrdDateFrom)
            .Add("@PrdDateTo", SqlDbType.DateTime).Value = CDate(asPrdDateTo)

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' The routing type code is passed exactly as given, with no empty-to-NULL mapping, before the
    ''' two dates are parsed.
    ''' </summary>
    Public Function RPX_PrdStatbyRoutingType(ByVal asRoutingTypeCode As String, _
                                            ByVal asPrdDateFrom As String, _
                                            ByVal asPrdDateTo As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdStatbyRoutingType"
        With loCMD.Parameters
            .Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = asRoutingTypeCode
            .Add("@PrdDateFrom", SqlDbType.DateTime).Value = CDate(asPrdDateFrom)
            .Add("@PrdDateTo", SqlDbType.DateTime).Value = CDate(asPrdDateTo)

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' IsWholeYear chooses what the month parameter carries. Example: asMonth = 7 with IsWholeYear
    ''' False sends 7; the same call with IsWholeYear True sends NULL, and asMonth is ignored.
    ''' </summary>
    Public Function RPX_PrdOnTimeDelivery(ByVal asYear As Integer, _
                                            ByVal asMonth As Short, _
                                            ByVal IsWholeYear As Boolean) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdOnTimeDelivery"
        With loCMD.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            ' asMonth is a Short but the parameter is TinyInt, so only 0 to 255 fit; a value
            ' outside that range is not checked here and surfaces as an error when the command
            ' executes.
            .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, asMonth)
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Takes the same year, month and whole-year arguments, with the same NULL-month rule, as
    ''' RPX_PrdOnTimeDelivery; only the procedure name differs.
    ''' </summary>
    Public Function RPX_PrdOnTimeDelivery4Year(ByVal asYear As Integer, _
                                            ByVal asMonth As Short, _
                                            ByVal IsWholeYear As Boolean) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdOnTimeDelivery4Year"
        With loCMD.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, asMonth)
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Same parameter contract as RPX_PrdOnTimeDelivery, sent to the per-creator procedure.
    ''' </summary>
    Public Function RPX_PrdOnTimeDeliverybyCreator(ByVal asYear As Integer, _
                                            ByVal asMonth As Short, _
                                            ByVal IsWholeYear As Boolean) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdOnTimeDeliverybyCreator"
        With loCMD.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, asMonth)
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Same parameter contract as RPX_PrdOnTimeDelivery, sent to the procedure for OSO finish
    ''' dates.
    ''' </summary>
    Public Function RPX_PrdOnTimeFinish4OSO(ByVal asYear As Integer, _
                                            ByVal asMonth As Short, _
                                            ByVal IsWholeYear As Boolean) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "RPX_PrdOnTimeFinish4OSO"
        With loCMD.Parameters
            .Add("@ReportYear", SqlDbType.Int).Value = asYear
            .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, asMonth)
        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Carries no parameters, so the command is complete once a connection is attached.
    ''' </summary>
    Public Function AmendReasonTypeList() As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "AmendReasonTypeList"
        Return loCMD

    End Function

    ''' <summary>
    ''' The code identifies the row to delete, and the acting user is added from the session.
    ''' </summary>
    Public Function AmendReasonTypeDel(ByVal asCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "AmendReasonTypeDel"
        With loCMD.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            ' Login.UserID is read at build time, so a command built under one login and run later
            ' still reports that user.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        End With
        Return loCMD

    End Function


    ''' <summary>
    ''' Declared without an As clause; with Option Strict off it returns Object, so a caller that
    ''' needs SqlCommand members works with it late-bound or converts it. Each column named below
    ''' must exist in the row's view, otherwise the indexer throws before anything is returned, and
    ''' DBNull values in the row pass through as SQL NULL.
    ''' </summary>
    Public Function AmendReasonTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "AmendReasonTypeSave"
        With loCMD.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            ' The row's RowVersion value is sent back unchanged as a Timestamp parameter, so the
            ' procedure gets the version the row held when it was loaded, or DBNull for a row that
            ' has none.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The save mode string is passed through as given, and only the procedure gives it
            ' meaning.
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        End With
        Return loCMD
    End Function

    ''' <summary>
    ''' Fetches one amendment reason type by its code; the code is sent as given, with no
    ''' empty-to-NULL mapping.
    ''' </summary>
    Public Function AmendReasonTypeGetOne(ByVal asCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "AmendReasonTypeGetOne"
        With loCMD.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Same single-key lookup shape as AmendReasonTypeGetOne, aimed at the invoice type procedure.
    ''' </summary>
    Public Function InvoiceTypeGetOne(ByVal asCode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "InvoiceTypeGetOne"
        With loCMD.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        End With
        Return loCMD

    End Function

    Public Function AmendReasonTypeListCombo(Optional ByVal asStatusCode As String = "") As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "AmendReasonTypeListCombo"
        With loCMD.Parameters

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Reads the detail lines under one print number and line, with the session's language sequence
    ''' number sent alongside the keys.
    ''' </summary>
    Public Function JOISDetGetAll(ByVal asPrintNum As String, _
                              ByVal aiLineNum As Integer) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOISDetGetAll"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' aiLineNum is an Integer but the parameter is SmallInt, so values outside -32768 to
            ' 32767 fail only when the command executes.
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Takes only the print number, so no line filter is sent, unlike JOISDetGetAll.
    ''' </summary>
    Public Function JOISDetEnquiry(ByVal asPrintNum As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOISDetEnquiry"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Same as JOISDetGetAll with a history number added; that value is also bound as SmallInt and
    ''' has the same range limit.
    ''' </summary>
    Public Function JOISDet4AmendGetAll(ByVal asPrintNum As String, _
                                   ByVal aiLineNum As Integer, _
                                   ByVal aiHistoryNum As Integer) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOISDet4AmendGetAll"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            .Add("@HistoryNum", SqlDbType.SmallInt).Value = aiHistoryNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' aiJOISLineNum names the parent line and comes from the caller, while the detail's own line
    ''' number comes from the row's JOID_LineNum column. The row must also carry the PMD_, MT_Code,
    ''' IsPaper, UpQty, Qty, Remark and AlloRemark columns, or the indexer throws.
    ''' </summary>
    Public Function JOISDetSave(ByVal asPrintNum As String, ByVal aiJOISLineNum As Integer, _
                         ByVal aoDRV As DataRowView, _
                         ByVal asSaveMode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOISDetSave"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@JOISLineNum", SqlDbType.SmallInt).Value = aiJOISLineNum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("JOID_LineNum")
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = aoDRV("PMD_PMNum")
            .Add("@PMLineNum", SqlDbType.SmallInt).Value = aoDRV("PMD_LineNum")
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("MT_Code")
            .Add("@IsPaper", SqlDbType.Bit).Value = aoDRV("IsPaper")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("PMD_ItemNum")
            .Add("@UpQty", SqlDbType.Int).Value = aoDRV("UpQty")
            .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("Qty")
            .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("Remark")
            ' AlloRemark is sent only by this save; JOBindingDetSave has no counterpart.
            .Add("@AlloRemark", SqlDbType.NVarChar, 500).Value = aoDRV("AlloRemark")
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' The delete is keyed by print number, parent line and detail line; unlike AmendReasonTypeDel,
    ''' no acting user is sent.
    ''' </summary>
    Public Function JOISDetDel(ByVal asPrintNum As String, ByVal aiJOISLineNum As Integer, _
                               ByVal aiLineNum As Integer) As SqlCommand


        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOISDetDel"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@JOISLineNum", SqlDbType.SmallInt).Value = aiJOISLineNum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum

        End With

        Return loCMD

    End Function

    ''' <summary>
    ''' Binding counterpart of JOISDetGetAll, with the same keys, language parameter and SmallInt
    ''' range limit.
    ''' </summary>
    Public Function JOBindingDetGetAll(ByVal asPrintNum As String, _
                             ByVal aiLineNum As Integer) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOBindingDetGetAll"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Binding counterpart of JOISDetEnquiry, filtered only by print number.
    ''' </summary>
    Public Function JOBindingDetEnquiry(ByVal asPrintNum As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOBindingDetEnquiry"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Binding counterpart of JOISDet4AmendGetAll; the line and history numbers both go out as
    ''' SmallInt.
    ''' </summary>
    Public Function JOBindingDet4AmendGetAll(ByVal asPrintNum As String, _
                            ByVal aiLineNum As Integer, _
                            ByVal aiHistoryNum As Integer) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOBindingDet4AmendGetAll"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            .Add("@HistoryNum", SqlDbType.SmallInt).Value = aiHistoryNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Mirrors JOISDetSave, but the detail line number is read from the JOBD_LineNum column and no
    ''' AlloRemark is sent, so the row needs one column fewer.
    ''' </summary>
    Public Function JOBindingDetSave(ByVal asPrintNum As String, ByVal aiJOBLineNum As Integer, _
                            ByVal aoDRV As DataRowView, _
                            ByVal asSaveMode As String) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOBindingDetSave"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@JOBLineNum", SqlDbType.SmallInt).Value = aiJOBLineNum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("JOBD_LineNum")
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = aoDRV("PMD_PMNum")
            .Add("@PMLineNum", SqlDbType.SmallInt).Value = aoDRV("PMD_LineNum")
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("MT_Code")
            .Add("@IsPaper", SqlDbType.Bit).Value = aoDRV("IsPaper")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("PMD_ItemNum")
            .Add("@UpQty", SqlDbType.Int).Value = aoDRV("UpQty")
            .Add("@Qty", SqlDbType.Decimal, 9).Value = aoDRV("Qty")
            .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("Remark")
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

        End With
        Return loCMD

    End Function

    ''' <summary>
    ''' Binding counterpart of JOISDetDel, keyed the same way and likewise sending no acting user.
    ''' </summary>
    Public Function JOBindingDetDel(ByVal asPrintNum As String, ByVal aiJOBLineNum As Integer, _
                            ByVal aiLineNum As Integer) As SqlCommand


        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOBindingDetDel"
        With loCMD.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@JOBLineNum", SqlDbType.SmallInt).Value = aiJOBLineNum
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum

        End With

        Return loCMD

    End Function

    ''' <summary>
    ''' Lookup list command with no parameters.
    ''' </summary>
    Public Function OverseasOfficeListCombo() As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "OverseasOfficeListCombo"
        Return loCMD

    End Function

    ''' <summary>
    ''' Lookup list command with no parameters.
    ''' </summary>
    Public Function CSListCombo() As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "CSListCombo"
        Return loCMD

    End Function

    ''' <summary>
    ''' Passes the company, the customer and the IsOthers flag, plus the logged-in employee code
    ''' from the session instead of an argument.
    ''' </summary>
    Public Function JOMasterGenPrintNum(ByVal asCompanyCode As String, _
                                            ByVal asCustCode As String, _
                                            ByVal abIsOthers As Boolean) As SqlCommand

        Dim loCMD As New SqlCommand
        loCMD.CommandType = CommandType.StoredProcedure
        loCMD.CommandText = "JOMasterGenPrintNum"
        With loCMD.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
            .Add("@IsOthers", SqlDbType.Bit).Value = abIsOthers
            ' Login.EmplCode is captured when the command is built, so reusing the command after a
            ' change of login still sends the earlier employee.
            .Add("@EmployeeCode", SqlDbType.VarChar, 10).Value = Login.EmplCode

        End With
        Return loCMD

    End Function
End Module
End Namespace
