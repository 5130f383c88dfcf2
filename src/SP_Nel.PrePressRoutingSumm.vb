' Builds ready-to-run SqlCommand objects for stored procedures covering delivery note printing,
' pre-press routing summary master and detail records, job order milestone and production progress
' reports, binding details, and unassigned OSO summaries. Every function creates a new command,
' sets CommandType to StoredProcedure and the procedure name, adds typed parameters by name, and
' returns the command without opening a connection or executing it. Company code, user ID and
' language sequence number are read from Login when each command is built, so they reflect whoever
' is logged in at that moment. The save commands mark their key and row-version parameters
' InputOutput so the caller can read the procedure's returned values from the same command after
' executing it.
Imports System.Data.SqlClient
Imports SqlHelper
Imports System.Web

Namespace Library
Partial Public Module SP_Nel

#Region "Generic"

#Region "Finished Goods Delivery Note"
    'a.	Finished Goods Delivery Note PRINTING (SP : Prn_FinishedGoodsDelivery)
    Public Function Prn_FinishedGoodsDelivery(ByVal asFGDNNum As String) As SqlCommand

        ' The new command has no Connection, so the caller must attach one (and any transaction),
        ' execute it, and dispose of it; the same holds for every function in this module.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_FinishedGoodsDelivery"
            With .Parameters
                ' For variable-length types, SqlClient sends at most the declared Size, so a
                ' delivery note number longer than 30 characters reaches the procedure truncated.
                .Add("@FGDNum", SqlDbType.VarChar, 30).Value = asFGDNNum
                ' The language number is read from Login at build time, so a command built before
                ' a login change keeps the old language; TinyInt limits it to 0–255.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd

    End Function


    'b.	PrePress Routing Summary LIST (M001) 
    Public Function PrePressRoutingSummMasterList(ByVal asStatusCode As String, ByVal asPPRSNum As String, ByVal asPrintNum As String, ByVal asBlueSampleIssuedStatusCode As String, ByVal asBlueSampleConfirmedStatusCode As String, ByVal adOrderDateFrom As Date, ByVal adOrderDateTo As Date, ByVal asFormeIssuedStatusCode As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummMasterList"
            With .Parameters
                ' The parameters are added in a different order from the method signature, which
                ' is harmless because stored procedure parameters are matched by name, not
                ' position.
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                ' The company code is not a method argument, so this list is always limited to the
                ' logged-in company.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' The print-number filter accepts up to 22 characters here; longer input is cut to
                ' 22 before it is sent.
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@BlueSampleIssuedStatusCode", SqlDbType.NVarChar, 50).Value = asBlueSampleIssuedStatusCode
                .Add("@BlueSampleConfirmedStatusCode", SqlDbType.NVarChar, 50).Value = asBlueSampleConfirmedStatusCode
                .Add("@FormeIssuedStatusCode", SqlDbType.NVarChar, 50).Value = asFormeIssuedStatusCode
                ' Dates are non-nullable Date values and are always sent; the caller must pass
                ' dates inside the SQL DateTime range (year 1753 onward), because an unset Date
                ' (year 1) fails at execution.
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
                ' The status code is the first method argument but is sent last; only the
                ' parameter name links it to the procedure.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    'c.	PrePress Routing Summary POST (M002) 
    Public Function PrePressRoutingSummMasterPost(ByVal asPPRSNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummMasterPost"
            With .Parameters
                ' Post, close and delete all send the same four parameters and differ only in
                ' procedure name.
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' ActionBy comes from the logged-in user, not from the caller, so the action is
                ' recorded against whoever built the command.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version is input only here, so no refreshed value is returned; after
                ' posting, the caller's copy of the row version is stale unless it re-reads the
                ' record.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd

    End Function

    'd.	PrePress Routing Summary CLOSE (M003)
    Public Function PrePressRoutingSummMasterClose(ByVal asPPRSNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' This has the same shape as the post command, and the caller supplies the status code
            ' to send with the close.
            .CommandText = "PrePressRoutingSummMasterClose"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd

    End Function


    'e.	PrePress Routing Summary DELETE (M004)
    Public Function PrePressRoutingSummMasterDel(ByVal asPPRSNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' As with post and close, the row version is sent but not returned.
            .CommandText = "PrePressRoutingSummMasterDel"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

    'f.	PrePress Routing Summary GET ONE (M005)
    Public Function PrePressRoutingSummMasterGetOne(ByVal asPPRSNum As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummMasterGetOne"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                ' A parameter whose Value is Nothing is not sent at all, so Nothing is mapped to
                ' DBNull to send an explicit SQL NULL instead. IIf evaluates both branches, which
                ' is harmless here.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, DBNull.Value, aoRowVersion)
            End With
        End With

        Return loCmd
    End Function


    'g.	  PrePress	Routing	Summary SAVE (M006)

    Public Function PrePressRoutingSummMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummMasterSave"
            With .Parameters
                ' Values come straight from the row view by column name; a missing column throws
                ' when the command is built, and a DBNull column value is sent as SQL NULL.
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = aoDRV("PPSM_PPRSNum")
                ' InputOutput lets the caller read back whatever record number the procedure
                ' leaves in @PPRSNum after execution; it stays limited to 30 characters.
                .Item("@PPRSNum").Direction = ParameterDirection.InputOutput
                ' The company code comes from Login, not from the row, so a record is always saved
                ' under the current login's company.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' The print number is sized 15 here, so a value longer than 15 characters is
                ' truncated when saved.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("PPSM_PrintNum")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("PPSM_OrderDate")
                .Add("@PrePressRoutingTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PPSM_PrePressRoutingTypeCode")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("PPSM_Remark")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("PPSM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version is taken from the row and marked InputOutput, so the value the
                ' procedure writes back can be copied into PPSM_RowVersion before the next save or
                ' delete.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PPSM_RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                ' The save mode is passed through unchanged; which strings the procedure accepts
                ' is decided there.
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function


    'h.	  PrePress	Routing Summary Detail GET ALL (M007)
    Public Function PrePressRoutingSummDetGetAll(ByVal asPPRSNum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummDetGetAll"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                ' A Size of 0 has no effect on a fixed-length type such as TinyInt.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    'i.	  PrePress	Routing Summary Detail GET ONE (M008) 
    Public Function PrePressRoutingSummDetGetOne(ByVal asPPRSNum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummDetGetOne"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                ' The Integer line number goes into a SmallInt, so values outside −32768 to 32767
                ' fail at execution.
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    'j.	  PrePress	Routing Summary Detail SAVE (M009) 

    Public Function PrePressRoutingSummDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummDetSave"
            With .Parameters
                ' The detail row view must also carry the master columns PPSM_StatusCode and
                ' PPSM_RowVersion, because the parameters below read them from the same row.
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = aoDRV("PPSD_PPRSNum")
                ' The line number is Int here but SmallInt in the detail get-one and delete
                ' commands; InputOutput returns the line number the procedure sets after a save.
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("PPSD_LineNum")
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("PPSD_BookPartCode")
                .Add("@FormeIssueTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("PPSD_FormeIssueTypeCode")
                ' Bit parameters take the row's Boolean value as is; DBNull is sent as NULL.
                .Add("@IsManuscriptColor", SqlDbType.Bit).Value = aoDRV("PPSD_IsManuscriptColor")
                .Add("@SigText", SqlDbType.SmallInt).Value = aoDRV("PPSD_SigText")
                .Add("@BlueSampleIssuedDate", SqlDbType.DateTime).Value = aoDRV("PPSD_BlueSampleIssuedDate")
                .Add("@BlueSampleIssuedPerson", SqlDbType.VarChar, 10).Value = aoDRV("PPSD_BlueSampleIssuedPerson")
                .Add("@BlueSampleConfirmedDate", SqlDbType.DateTime).Value = aoDRV("PPSD_BlueSampleConfirmedDate")
                .Add("@IsFormePosNeg", SqlDbType.Bit).Value = aoDRV("PPSD_IsFormePosNeg")
                ' No precision or scale is set on this Decimal parameter, so SqlClient infers them
                ' from the value it sends.
                .Add("@ColorNum", SqlDbType.Decimal).Value = aoDRV("PPSD_ColorNum")
                .Add("@FormeIssuedDate", SqlDbType.DateTime).Value = aoDRV("PPSD_FormeIssuedDate")
                .Add("@FormeMakeupPerson", SqlDbType.VarChar, 10).Value = aoDRV("PPSD_FormeMakeupPerson")
                .Add("@FormeIssuedPerson", SqlDbType.VarChar, 10).Value = aoDRV("PPSD_FormeIssuedPerson")
                .Add("@IsFormeReceived", SqlDbType.Bit).Value = aoDRV("PPSD_IsFormeReceived")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("PPSD_Remark")
                ' Two status codes are sent: the detail line's own status and the master's status,
                ' each from its own column.
                .Add("@PPSDStatusCode", SqlDbType.VarChar, 10).Value = aoDRV("PPSD_StatusCode")
                .Add("@PPSMStatusCode", SqlDbType.VarChar, 10).Value = aoDRV("PPSM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The master's row version guards the detail save, and the returned value should
                ' replace PPSM_RowVersion so that later detail or master saves send the current
                ' one.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PPSM_RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    'k.	  PrePress	Routing Summary Detail DELETE (M0010)
    Public Function PrePressRoutingSummDetDel(ByVal asPPRSNum As String, ByVal asLineNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummDetDel"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                ' The line number arrives as a string and SqlClient converts it to SmallInt at
                ' execution. For example, "3" works, but "" or "abc" fails.
                .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum
                ' The caller's status code is sent as the master status (@PPSMStatusCode), not as
                ' a detail status.
                .Add("@PPSMStatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Unlike the master delete, the row version here is InputOutput, so the caller can
                ' read back the master's new version after the detail line is removed.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd
    End Function

    'l.	  JO Routing List 4 Prepress Routing Summary (M015)

    Public Function JORoutingList4PrePressRoutingSumm(ByVal asPPRSNum As String, ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingList4PrePressRoutingSumm"
            With .Parameters
                ' Both the summary number and the print number are sent, and the routing list for
                ' that print is returned in the current language.
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    'm.	  Pre-Press	Routing	Type List Combo (M017)

    Public Function PrePressRoutingTypeListCombo() As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' This procedure takes no parameters, and the Parameters collection stays empty.
            .CommandText = "PrePressRoutingTypeListCombo"

        End With

        Return loCmd
    End Function

    'n.	JO Milestone Summary List (M0019)
    Public Function JOMilestoneSummList(ByVal asPrintNum As String, ByVal asPrintName As String, ByVal adOrderDateFrom As Date, ByVal adOrderDateTo As Date, ByVal adSalesman As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMilestoneSummList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
                ' IsNothing only catches Nothing, so an empty salesman string is sent as '' rather
                ' than NULL, unlike the production-progress filters, which treat "" as NULL too.
                .Add("@Salesman", SqlDbType.VarChar, 10).Value = IIf(IsNothing(adSalesman), DBNull.Value, adSalesman)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    'o.	PRODUCTION AREA - Production Progress
    Public Function Rpx_PrdProductionProgress(ByVal asReportType As String, ByVal aiReportYear As Integer, ByVal aiReportMonth As Int16, ByVal aiReportDay As Int16, _
ByVal asWorkCentreTypeCode As String, ByVal asWorkCentreCode As String, _
ByVal asShiftCode As String, ByVal asMachineCode As String, _
ByVal asEmployeeCode As String, ByVal IsWholeYear As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpx_PrdProductionProgress"
            With .Parameters
                ' The report type is passed as free text of up to 20 characters, and the procedure
                ' decides how to interpret it.
                .Add("@ReportType", SqlDbType.NVarChar, 20).Value = asReportType
                .Add("@ReportYear", SqlDbType.Int).Value = aiReportYear
                ' When IsWholeYear is True, the month is sent as NULL whatever aiReportMonth
                ' holds. For example, year 2020, month 5 with IsWholeYear True sends month NULL.
                .Add("@ReportMonth", SqlDbType.TinyInt).Value = IIf(IsWholeYear, DBNull.Value, aiReportMonth)
                ' −1 is the only day value turned into NULL; 0 and other values are sent as is,
                ' and any other negative number fails the TinyInt conversion at execution.
                .Add("@ReportDay", SqlDbType.TinyInt).Value = IIf(aiReportDay = -1, DBNull.Value, aiReportDay)
                ' In Visual Basic, comparing a string to "" is also True for Nothing, so both an
                ' empty and an unset code become NULL here and in the four filters below.
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
                .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreCode = "", DBNull.Value, asWorkCentreCode)
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = IIf(asShiftCode = "", DBNull.Value, asShiftCode)
                .Add("@MachineCode", SqlDbType.VarChar, 10).Value = IIf(asMachineCode = "", DBNull.Value, asMachineCode)
                .Add("@EmployeeCode", SqlDbType.VarChar, 10).Value = IIf(asEmployeeCode = "", DBNull.Value, asEmployeeCode)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function


#End Region

#Region "Binding"

    'a.	Binding DETAIL LIST (M001) 
    Public Function BindDetailList() As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailList"
            With .Parameters
                ' The language number is the only parameter sent, so this list is not filtered by
                ' company or user.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd

    End Function

    'b.	Binding DETAIL DELETE (M002) 
    Public Function BindDetailDel(ByVal asBindCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailDel"
            With .Parameters
                ' The bind code is sized 10 here but 30 in the get-one and save commands, so a
                ' code longer than 10 characters is truncated when deleting.
                .Add("@BindCode", SqlDbType.VarChar, 10).Value = asBindCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version is input only, so nothing is returned to refresh the caller's
                ' copy.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

    'c.	Binding DETAIL GET ONE (M003)
    Public Function BindDetailGetOne(ByVal asBindCode As String, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailGetOne"
            With .Parameters
                .Add("@BindCode", SqlDbType.VarChar, 30).Value = asBindCode
                ' Nothing becomes DBNull for the same reason as the pre-press get-one command: a
                ' null Value would leave the parameter unsent.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, DBNull.Value, aoRowVersion)
            End With
        End With

        Return loCmd
    End Function


    'd.	  Binding DETAIL SAVE (M004)

    Public Function BindDetailSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailSave"
            With .Parameters
                ' The binding save sends no company code; it uses the row's BNDD_ columns and the
                ' current user only.
                .Add("@BindCode", SqlDbType.VarChar, 30).Value = aoDRV("BNDD_Code")
                .Add("@Desc_1", SqlDbType.NVarChar, 1000).Value = aoDRV("BNDD_Desc_1")
                .Add("@Desc_2", SqlDbType.NVarChar, 1000).Value = aoDRV("BNDD_Desc_2")
                .Add("@Desc_3", SqlDbType.NVarChar, 1000).Value = aoDRV("BNDD_Desc_3")
                .Add("@BindPartCode", SqlDbType.VarChar, 10).Value = aoDRV("BNDD_BindPartCode")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("BNDD_IsSuspend")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("BNDD_RowVersion")
                ' InputOutput lets the caller copy the procedure's returned row version back into
                ' BNDD_RowVersion.
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function

    'e.	Binding Part LIST COMBO (M005) 
    Public Function BindPartListCombo() As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindPartListCombo"
            ' The With block adds nothing, so the procedure is called with no parameters.
            With .Parameters
            End With
        End With

        Return loCmd

    End Function

    'f.	Type LIST COMBO (M006)
    Public Function BindTypeListCombo() As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindTypeListCombo"
            ' As with the part combo, no parameters are sent.
            With .Parameters
            End With
        End With

        Return loCmd
    End Function

    'g.	  Routing LIST COMBO 4 Binding DETAIL (M009)

    Public Function RoutingListCombo4BindDetail() As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingListCombo4BindDetail"
            With .Parameters
                ' Only the language number is sent, so the procedure can return routing names in
                ' the logged-in language.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd

    End Function


#End Region

#Region "OSO Summary Unassign"
    'a.	  OSO Summary Unassign List (M001)

    Public Function OSOSummaryUnassignList(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asPrintName As String, ByVal abIsOSOPending As Boolean) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryUnassignList"
            With .Parameters
                ' The print number and print name are sent as given; if either is Nothing its
                ' Value is null and the parameter is left out of the call rather than sent as
                ' NULL.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' Both an empty and an unset sub-print number become SQL NULL, because "" compares
                ' equal to Nothing in Visual Basic.
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                ' The Boolean maps directly to a Bit, so False is sent as 0 rather than treated as
                ' "no filter".
                .Add("@IsOSOPending", SqlDbType.Bit).Value = abIsOSOPending
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    'b.	  OSO Summary Unassign PENDING (M002)

    Public Function OSOSummaryPending(ByVal asPrintNum As String, ByVal aiJORLineNum As Integer, ByVal aoRowVersion As Object) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryPending"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' The job order routing line number is sent as Int together with the print number;
                ' neither is checked here.
                .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version is input only, so the caller receives no refreshed value from
                ' this command.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return loCmd
    End Function

#End Region

#End Region

End Module
End Namespace
