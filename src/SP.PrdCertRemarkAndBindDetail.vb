' Builds SQL Server stored-procedure commands without running them. They cover product certificate
' remarks, job-order summaries, per-user grid layouts, binding details and templates, error
' logging, delivery quantity calculation, production progress enquiry and production card workers.
' Every function returns a new SqlCommand with CommandType StoredProcedure, the procedure name and
' typed parameters, but with no connection or transaction, so the caller must attach one, execute
' the command and dispose of it. Session context is read from Login (UserID, LangSeqNum) and App
' at the moment a command is built, not when it runs. A few commands declare InputOutput
' parameters whose values the caller reads back from the Parameters collection after execution.
Imports System.Data
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP

#Region "PrdCertRemark"
    ''' <summary>
    ''' Filters the combo rows by certificate group and sends the current session language with the
    ''' request. The group code is sent as given: unlike the enquiry builder further down, an empty
    ''' string is not turned into NULL.
    ''' </summary>
    Public Function PrdCertRemarkListCombo(ByVal asPrdCertGroupCode As String) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertRemarkListCombo"

            With .Parameters
                .Add("@PrdCertGroupCode", SqlDbType.VarChar, 10).Value = asPrdCertGroupCode
                ' Login.LangSeqNum is read when the command is built, so a command that is kept
                ' and re-run after the user switches language still carries the old language id.
                .Add("@LangSeqNum", SqlDbType.UniqueIdentifier).Value = Login.LangSeqNum
            End With
        End With
        Return cmd
    End Function

    ''' <summary>
    ''' Unfiltered counterpart of the combo query; the session language is its only parameter.
    ''' </summary>
    Public Function PrdCertRemarkList() As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertRemarkList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.UniqueIdentifier).Value = Login.LangSeqNum
            End With
        End With
        Return cmd
    End Function

    Public Function PrdCertRemarkDel(ByVal asCode As String) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertRemarkDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return cmd
    End Function

    ''' <summary>
    ''' Maps one edited grid row to the save procedure. The DataRowView must expose the columns
    ''' Code, Desc_1, Desc_2, Desc_3, PrdCertGroupCode, IsSuspend and RowVersion. The declared
    ''' return type is Object although a SqlCommand is returned, so callers need a cast or late
    ''' binding to use the result as a command.
    ''' </summary>
    Public Function PrdCertRemarkSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As Object
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertRemarkSave"

            With .Parameters
                ' Values are copied straight from the row cells, so a DBNull cell is sent as SQL
                ' NULL, and nothing is trimmed or defaulted here.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@PrdCertGroupCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("PrdCertGroupCode")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                ' The RowVersion is sent back exactly as the row holds it, next to @SaveMode, so
                ' the procedure receives the version the client loaded along with the caller's
                ' mode string.
                .Add("@RowVersion", SqlDbType.TinyInt).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return cmd
    End Function

    ''' <summary>
    ''' Fetches one remark by code; unlike the list queries it sends no language id.
    ''' </summary>
    Public Function PrdCertRemarkGetOne(ByVal asCode As String) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdCertRemarkGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return cmd
    End Function
#End Region

#Region "JO_Summary"
    Public Function JOSummaryList(ByVal asPrintNum As String, ByVal asPrintName As String, Optional ByVal asStatusCode As String = "UNFINISH") As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSummaryList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.UniqueIdentifier).Value = Login.LangSeqNum
            End With
        End With
        Return cmd
    End Function

    ''' <summary>
    ''' Has the same parameter set and the same UNFINISH default as JOSummaryList; only the
    ''' procedure name differs, so a parameter added to one usually needs adding to the other.
    ''' </summary>
    Public Function JOSummaryListFinish(ByVal asPrintNum As String, ByVal asPrintName As String, Optional ByVal asStatusCode As String = "UNFINISH") As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSummaryListFinish"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.UniqueIdentifier).Value = Login.LangSeqNum
            End With
        End With
        Return cmd
    End Function
#End Region

#Region "Grid Label Grouping Sequence"
    ''' <summary>
    ''' Stores one user's column sequence, grouping and sort settings for the grid identified by
    ''' pSPName, each as an NVarChar(1000) string. pTimestamp is sent as 8-byte binary, the size of
    ''' a SQL Server timestamp value, and must be supplied by the caller from an earlier read.
    ''' </summary>
    Public Function GridLdlSeqSave(ByVal pSPName As String, ByVal pEmplCode As String, ByVal pSeqStr As String, ByVal pGrpStr As String, ByVal pSortStr As String, ByVal pTimestamp() As Byte) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CtrlGridLblSeqSave"

            With .Parameters
                .Add("@SP", SqlDbType.NVarChar, 50).Value = pSPName
                .Add("@User", SqlDbType.NVarChar, 50).Value = pEmplCode
                .Add("@Value", SqlDbType.NVarChar, 1000).Value = pSeqStr
                .Add("@GrpValue", SqlDbType.NVarChar, 1000).Value = pGrpStr
                .Add("@SortValue", SqlDbType.NVarChar, 1000).Value = pSortStr
                .Add("@Timestamp", SqlDbType.Binary, 8).Value = pTimestamp
            End With
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Removes the stored layout for one grid and user, using the same two keys as the save but no
    ''' timestamp.
    ''' </summary>
    Public Function GridLdlSeqDelete(ByVal pSPName As String, ByVal pUserID As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CtrlGridLblSeqDel"

            With .Parameters
                .Add("@SP", SqlDbType.NVarChar, 50).Value = pSPName
                .Add("@User", SqlDbType.NVarChar, 50).Value = pUserID
            End With
        End With

        Return cmd
    End Function
#End Region

#Region "BindDetailDet"
    ''' <summary>
    ''' Lists the routing entries attached to one binding detail code, returned in the session
    ''' language.
    ''' </summary>
    Public Function BindDetailDetGetAll(ByVal asBindDetailCode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailDetGetAll"

            With .Parameters
                .Add("@BindDetailCode", SqlDbType.VarChar, 10).Value = asBindDetailCode
                .Add("@LangSeqNum", SqlDbType.UniqueIdentifier).Value = Login.LangSeqNum
            End With
        End With

        Return cmd
    End Function

    Public Function BindDetailDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailDetSave"

            With .Parameters
                .Add("@BindDetailCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("BNDE_BNDDCode")
                .Add("@RoutingCode", SqlDbType.VarChar, 10).Value = aoDRV.Item("ROUT_Code")
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Deletes by the binding detail code and routing code pair, the same two values the save
    ''' sends.
    ''' </summary>
    Public Function BindDetailDetDel(ByVal asBindDetailCode As String, ByVal asRoutingCode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailDetDel"

            With .Parameters
                .Add("@BindDetailCode", SqlDbType.VarChar, 10).Value = asBindDetailCode
                .Add("@RoutingCode", SqlDbType.VarChar, 10).Value = asRoutingCode
            End With
        End With

        Return cmd
    End Function
#End Region

#Region "Error Log"
    ''' <summary>
    ''' Logs an exception and adds the signed-in user and App.GetApplicationVersion automatically.
    ''' Each string parameter has an explicit size, and SqlClient cuts variable-length values to
    ''' that size when sending. For example, a 3000-character stack trace is stored as its first
    ''' 2000 characters, and a message is cut at 500.
    ''' </summary>
    Public Function ErrorLogAdd(ByVal asProvider As String, ByVal asProcedure As String, ByVal asMessage As String, ByVal asStackTrace As String) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ErrorLogAdd"
            With .Parameters
                .Add("@UserCode", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@AppVersion", SqlDbType.VarChar, 15).Value = App.GetApplicationVersion
                .Add("@Provider", SqlDbType.NVarChar, 100).Value = asProvider
                .Add("@Procedure", SqlDbType.NVarChar, 100).Value = asProcedure
                .Add("@Message", SqlDbType.NVarChar, 500).Value = asMessage
                .Add("@StackTrace", SqlDbType.NVarChar, 2000).Value = asStackTrace
            End With
        End With
        Return cmd
    End Function
#End Region

#Region "OSODelivery"
    Public Function OSODeliveryDetCalQty(ByVal asPackingDetail As String, ByVal afPackingQty As Integer, ByVal afTotalQty As Integer) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryDetCalQty"
            With .Parameters
                .Add("@PackingDetail", SqlDbType.NVarChar, 200).Value = asPackingDetail
                .Add("@PackingQty", SqlDbType.Decimal, 9).Value = afPackingQty
                ' Direction must be InputOutput before execution; if it stayed Input, values the
                ' procedure assigns would not come back to the client.
                .Item("@PackingQty").Direction = ParameterDirection.InputOutput
                .Add("@TotalQty", SqlDbType.Decimal, 9).Value = afTotalQty
                .Item("@TotalQty").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return cmd
    End Function
#End Region

#Region "Enquiry_Prd_Progress"
    ''' <summary>
    ''' Each optional text filter maps an empty string to DBNull, so a blank field reaches the
    ''' procedure as NULL instead of an empty string. In Visual Basic a Nothing string also compares
    ''' equal to "", so Nothing is sent as NULL too. The two date arguments are not mapped this way.
    ''' </summary>
    Public Function Enquiry4PrdProgressbyPrintNum(ByVal asPrintNum As String, ByVal asMachineCode As String, ByVal asEnquiryDateFrom As String, ByVal asEnquiryDateTo As String, ByVal asShiftCode As String, ByVal asWHOwnerCode As String, ByVal asWorkCentreTypeCode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Enquiry4PrdProgressbyPrintNum"
            With .Parameters
                ' IIf evaluates both branches and returns Object, which lets DBNull.Value and a
                ' String share one expression.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = IIf(asPrintNum = "", DBNull.Value, asPrintNum)
                .Add("@MachineCode", SqlDbType.VarChar, 30).Value = IIf(asMachineCode = "", DBNull.Value, asMachineCode)
                ' The date strings are assigned as strings to DateTime parameters and are
                ' converted only when the command executes, so an empty or unparseable date fails
                ' at execution, not while the command is built.
                .Add("@EnquiryDateFrom", SqlDbType.DateTime).Value = asEnquiryDateFrom
                .Add("@EnquiryDateTo", SqlDbType.DateTime).Value = asEnquiryDateTo
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = IIf(asShiftCode = "", DBNull.Value, asShiftCode)
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(asWHOwnerCode = "", DBNull.Value, asWHOwnerCode)
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = IIf(asWorkCentreTypeCode = "", DBNull.Value, asWorkCentreTypeCode)
                .Add("@LangSeqNum", SqlDbType.UniqueIdentifier).Value = Login.LangSeqNum
            End With
        End With

        Return cmd
    End Function
#End Region

#Region "BindingDetailTemplate"
    ''' <summary>
    ''' Sends no parameters, not even the session language.
    ''' </summary>
    Public Function BindDetailTemplateMasterList() As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailTemplateMasterList"
        End With

        Return cmd
    End Function

    Public Function BindDetailTemplateMasterDel(ByVal asCode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailTemplateMasterDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Loads the template header only; its lines come from BindDetailTemplateDetGetAll with the
    ''' same code.
    ''' </summary>
    Public Function BindDetailTemplateMasterGetOne(ByVal asCode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailTemplateMasterGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return cmd
    End Function

    Public Function BindDetailTemplateDetGetAll(ByVal asCode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailTemplateDetGetAll"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@LangSeqNum", SqlDbType.UniqueIdentifier).Value = Login.LangSeqNum
            End With
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Takes the row as Object and indexes it late-bound, so any object whose default indexer
    ''' accepts a column name, such as a DataRowView or a DataRow, works. A wrong type or a missing
    ''' BNTM_ column fails only at run time.
    ''' </summary>
    Public Function BindDetailTemplateMasterSave(ByVal aoDRV As Object, ByVal asSaveMode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailTemplateMasterSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("BNTM_Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("BNTM_Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("BNTM_Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("BNTM_Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("BNTM_IsSuspend")
                ' BNTM_RowVersion and the save mode are sent together, as in PrdCertRemarkSave.
                .Add("@RowVersion", SqlDbType.TinyInt).Value = aoDRV("BNTM_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return cmd
    End Function

    Public Function BindDetailTemplateDetSave(ByVal asBindDetailCode As String, ByVal asCode As String, ByVal asBookPartCode As String, ByVal aiBookPartSeqNum As Short, ByVal asPartText As String, ByVal asSaveMode As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailTemplateDetSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@BindDetailCode", SqlDbType.VarChar, 10).Value = asBindDetailCode
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = asBookPartCode
                .Add("@BookPartSeqNum", SqlDbType.Int).Value = aiBookPartSeqNum
                .Add("@PartText", SqlDbType.NVarChar, 100).Value = asPartText
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Removes one template line identified by template code and line number, and records the
    ''' signed-in user.
    ''' </summary>
    Public Function BindDetailTemplateDetDel(ByVal asCode As String, ByVal aiLineNum As Short) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailTemplateDetDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@LineNum", SqlDbType.SmallMoney).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Builds a parameterless combo query for templates.
    ''' </summary>
    Public Function BindDetailTemplateListCombo() As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BindDetailTemplateListCombo"

        End With

        Return cmd
    End Function

#End Region

#Region "JO_SubPrintNum"
    ''' <summary>
    ''' Creates a supplementary sub print number under a print number. Both date strings go through
    ''' CDate here, using the current culture, so an empty or invalid date throws
    ''' InvalidCastException while the command is built, before any database call.
    ''' </summary>
    Public Function JOSubPrintNumAdd4Suppliment(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal aiQty As Integer, ByVal aiSigCount As Integer, ByVal asExpectedDeliDate As String, ByVal asActualDeliDate As String, ByVal abIsSuppliment As Boolean, ByVal asRemark As String, ByVal asSuppOrderNo As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumAdd4Suppliment"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = asSubPrintNum
                .Add("@Qty", SqlDbType.Int).Value = aiQty
                .Add("@SigCount", SqlDbType.SmallMoney).Value = aiSigCount
                .Add("@ExpectedDeliDate", SqlDbType.DateTime).Value = CDate(asExpectedDeliDate)
                .Add("@ActualDeliDate", SqlDbType.DateTime).Value = CDate(asActualDeliDate)
                .Add("@IsSuppliment", SqlDbType.Bit).Value = abIsSuppliment
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = asRemark
                .Add("@SuppOrderNo", SqlDbType.NVarChar, 30).Value = asSuppOrderNo
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return cmd
    End Function

    Public Function JORoutingAdd4Suppliment(ByVal asPrintNum As String, ByVal aiLineNum As Integer, ByVal asNewSubPrintNum As String) As SqlCommand
        Dim cmd As New SqlCommand

        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingAdd4Suppliment"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@NewSubPrintNum", SqlDbType.VarChar, 10).Value = asNewSubPrintNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return cmd
    End Function

#End Region

#Region "ProdCard"
    ''' <summary>
    ''' Combo query with no parameters.
    ''' </summary>
    Public Function ConnectTypeListCombo() As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ConnectTypeListCombo"
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Combo query with no parameters.
    ''' </summary>
    Public Function TimeShiftListCombo() As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TimeShiftListCombo"
        End With

        Return cmd
    End Function
    ''' <summary>
    ''' The empty Parameters block leaves the collection empty, the same as omitting it.
    ''' </summary>
    Public Function StopTimeTypeListCombo() As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StopTimeTypeListCombo"

            With .Parameters

            End With
        End With

        Return cmd
    End Function
    ''' <summary>
    ''' Sends the current time, the work centre, machine, shift and time shift held in App, and the
    ''' signed-in user as supervisor.
    ''' </summary>
    Public Function CheckIfFirstRecord() As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CheckIfFirstRecord"

            With .Parameters
                ' Date.Now is formatted as text with the current culture and converted back to
                ' DateTime when the command executes, so fractions of a second are lost on the
                ' way.
                .Add("@CurrentDate", SqlDbType.DateTime).Value = Date.Now().ToString
                .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = App.WorkCentreCode
                .Add("@MachineCode", SqlDbType.VarChar, 10).Value = App.MachineCode
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = App.ShiftCode
                .Add("@TimeShiftCode", SqlDbType.VarChar, 10).Value = App.TimeShiftCode
                .Add("@Supervisor", SqlDbType.VarChar, 10).Value = Login.UserID
                ' @IsFirstRecord starts at 0 and is InputOutput. After execution the caller reads
                ' cmd.Parameters("@IsFirstRecord").Value, which stays 0 unless the procedure
                ' assigns it.
                .Add("@IsFirstRecord", SqlDbType.Bit).Value = 0
                .Item("@IsFirstRecord").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return cmd
    End Function
    ''' <summary>
    ''' The size 0 on the UniqueIdentifier parameter has no effect, since that type has a fixed
    ''' length.
    ''' </summary>
    Public Function PrdProgressWorkerList(ByVal asPRDPNum As String) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdProgressWorkerList"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.UniqueIdentifier, 0).Value = Login.LangSeqNum
                .Add("@PRDPNum", SqlDbType.VarChar, 10).Value = asPRDPNum
            End With
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Adds one worker to a production progress record, sending the same pair of values that the
    ''' hours save and the delete take.
    ''' </summary>
    Public Function ProductionProgressWorkerSave(ByVal asPRDPNum As String, ByVal asWorker As String) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProductionProgressWorkerSave"

            With .Parameters
                .Add("@PRDPNum", SqlDbType.VarChar, 10).Value = asPRDPNum
                .Add("@Worker", SqlDbType.VarChar, 10).Value = asWorker

            End With
        End With

        Return cmd
    End Function

    Public Function PrdProgressWorkerHoursSave(ByVal asPRDPNum As String, ByVal asWorker As String, ByVal WorderHours As Decimal) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdProgressWorkerHoursSave"

            With .Parameters
                .Add("@PRDPNum", SqlDbType.VarChar, 10).Value = asPRDPNum
                .Add("@Worker", SqlDbType.VarChar, 10).Value = asWorker
                .Add("@WordHours", SqlDbType.Decimal, 9).Value = WorderHours

            End With
        End With

        Return cmd
    End Function

    ''' <summary>
    ''' Removes one worker from a production progress record, identified by the same two values the
    ''' save sends.
    ''' </summary>
    Public Function ProductionProgressWorkerDel(ByVal asPRDPNum As String, ByVal asWorker As String) As SqlCommand
        Dim cmd As New SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ProductionProgressWorkerDel"

            With .Parameters
                .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
                .Add("@Worker", SqlDbType.VarChar, 10).Value = asWorker
            End With
        End With

        Return cmd
    End Function

#End Region

End Module
End Namespace
