' Builds SqlCommand objects, without running them, that call named stored procedures for job-order
' guides and their detail lines, white sample records, forme supplements, a quality-certificate
' delete and several combo lists. Each function returns a new command set to
' CommandType.StoredProcedure with typed parameters but no connection or transaction, so the
' caller must attach those, execute it and dispose of it. Every delete, post, void, close and save
' command adds @ActionBy from Login.UserID, the three header saves also read Login.CompanyCode,
' and several reads pass Login.LangSeqNum. All of these are read when the command is built, so the
' login state must be set before any function here is called. Each save function copies fields
' from a DataRowView by column name and marks one parameter InputOutput, so a value the procedure
' sets can be read back from the command after it runs.
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp03

    ''' <summary>
    ''' Builds the guide list filter by passing each argument straight through as a typed string.
    ''' The sizes given (10, 30, 15, 50, 50) cap what is sent, so a longer filter text is cut to
    ''' that length when the command runs rather than raising an error here.
    ''' </summary>
    Public Function JOGuideMasterList _
        (ByVal asStatusCode As String, ByVal asJOGuideNum As String, ByVal asPrintNum As String, _
        ByVal asPrintName As String, ByVal asRoutingType As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' With CommandType.StoredProcedure this text is only the procedure name and must match
            ' the procedure in the database exactly; parameters are sent by name, not spliced into
            ' SQL text.
            .CommandText = "JOGuideMasterList"

            loPrm = .Parameters
            ' A filter argument passed as Nothing leaves the parameter Value null, which SqlClient
            ' treats as not supplied; only DBNull.Value sends SQL NULL.
            loPrm.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = asJOGuideNum
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loPrm.Add("@PrintName", SqlDbType.NVarChar, 50).Value = asPrintName
            loPrm.Add("@RoutingType", SqlDbType.NVarChar, 50).Value = asRoutingType
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Parameterless command; only the procedure name differs between this and the other combo
    ''' builders (PaperSourceListCombo1, ComboRptQuarter, ComboRptHalfYear).
    ''' </summary>
    Public Function CustTypeListCombo() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustTypeListCombo"
        End With

        Return loCmd
    End Function

    Public Function PaperSourceListCombo1() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSourceListCombo1"
        End With

        Return loCmd
    End Function

    Public Function JOGuideMasterDel _
        (ByVal asJOGuideNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideMasterDel"

            loPrm = .Parameters
            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = asJOGuideNum
            ' @ActionBy is VarChar(10), so a user ID longer than ten characters is cut to ten when
            ' sent.
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same parameters as JOGuideMasterDel; only the procedure name differs.
    ''' </summary>
    Public Function JOGuideMasterPost _
        (ByVal asJOGuideNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideMasterPost"

            loPrm = .Parameters
            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = asJOGuideNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function ComboRptQuarter() As SqlCommand

        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ComboRptQuarter"
        End With

        Return loCmd
    End Function

    Public Function ComboRptHalfYear() As SqlCommand

        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ComboRptHalfYear"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same parameters as JOGuideMasterDel and JOGuideMasterPost, naming the void procedure.
    ''' </summary>
    Public Function JOGuideMasterVoid _
        (ByVal asJOGuideNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideMasterVoid"

            loPrm = .Parameters
            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = asJOGuideNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function JOGuideMasterSave _
        (ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideMasterSave"

            loPrm = .Parameters

            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = aoDRV("JOGM_JOGNum")
            ' Switching Direction from the default Input is what lets the procedure's value flow
            ' back into this parameter; the value read back is also held to the 30-character size.
            loPrm("@JOGuideNum").Direction = ParameterDirection.InputOutput
            loPrm.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOGM_PrintNum")
            loPrm.Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("JOGM_OrderDate")
            loPrm.Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JOGM_StatusCode")


            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' Sends the row's stored Timestamp bytes unchanged, so the procedure receives the
            ' version the row was read with; the row view must have been loaded with
            ' JOGM_RowVersion.
            loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOGM_RowVersion")
            ' @SaveMode is fixed-length Char(10), so a shorter mode string reaches the procedure
            ' padded with trailing spaces to ten characters.
            loPrm.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one guide header by number only; unlike JOGuideDetGetAll it sends no language
    ''' number.
    ''' </summary>
    Public Function JOGuideMasterGetOne _
        (ByVal asJOGuideNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideMasterGetOne"

            loPrm = .Parameters

            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = asJOGuideNum
        End With

        Return loCmd
    End Function

    Public Function JOGuideDetGetAll _
        (ByVal asJOGuideNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideDetGetAll"

            loPrm = .Parameters
            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = asJOGuideNum
            loPrm.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Identifies one line by guide number plus line number. aiLineNum is an Integer but is sent as
    ''' SmallInt, so it must lie between -32768 and 32767; for example, 40000 is accepted here and
    ''' fails only when the command executes.
    ''' </summary>
    Public Function JOGuideDetDel _
        (ByVal asJOGuideNum As String, ByVal aiLineNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideDetDel"

            loPrm = .Parameters
            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = asJOGuideNum
            loPrm.Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function JOGuideDetSave _
       (ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideDetSave"

            loPrm = .Parameters

            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = aoDRV("JOGD_JOGNum")
            loPrm.Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("JOGD_LineNum")
            loPrm("@LineNum").Direction = ParameterDirection.InputOutput
            loPrm.Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOGD_RoutingTypeCode")
            ' The four free-text fields each go as NVarChar(500), which keeps non-ASCII text; any
            ' longer value is cut to 500 characters.
            loPrm.Add("@Detail", SqlDbType.NVarChar, 500).Value = aoDRV("JOGD_Detail")
            loPrm.Add("@Reminder", SqlDbType.NVarChar, 500).Value = aoDRV("JOGD_Reminder")
            loPrm.Add("@AmendRecord", SqlDbType.NVarChar, 500).Value = aoDRV("JOGD_AmendRecord")
            loPrm.Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("JOGD_Remark")

            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPrm.Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            ' @RowVersion is always sent as NULL here, whatever version column the row view holds,
            ' so no stored version reaches the procedure from this command.
            loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = DBNull.Value
        End With

        Return loCmd
    End Function

    Public Function JOGuideDetGetOne _
        (ByVal asJOGuideNum As String, ByVal aiLineNum As Integer) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOGuideDetGetOne"

            loPrm = .Parameters

            loPrm.Add("@JOGuideNum", SqlDbType.VarChar, 30).Value = asJOGuideNum
            loPrm.Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
        End With

        Return loCmd
    End Function

    Public Function WhiteSampleRecordDel _
        (ByVal asWSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordDel"

            loPrm = .Parameters
            loPrm.Add("@WSNum", SqlDbType.VarChar, 30).Value = asWSNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function WhiteSampleRecordPost _
        (ByVal asWSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordPost"

            loPrm = .Parameters
            loPrm.Add("@WSNum", SqlDbType.VarChar, 30).Value = asWSNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function WhiteSampleRecordVoid _
        (ByVal asWSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordVoid"

            loPrm = .Parameters
            loPrm.Add("@WSNum", SqlDbType.VarChar, 30).Value = asWSNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the white sample list filter. The made-on bounds arrive as strings but are typed
    ''' DateTime, so conversion happens only at execution, and text that cannot be parsed as a date
    ''' fails there rather than here.
    ''' </summary>
    Public Function WhiteSampleRecordList _
       (ByVal asStatusCode As String, ByVal asWSNum As String, ByVal asPrintNum As String, _
       ByVal asPrintName As String, ByVal asCustName As String, ByVal asMadeBy As String, _
       ByVal asMadeOnFrom As String, ByVal asMadeOnTo As String, ByVal CSCode As String, ByVal SalesmanCode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection


        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordList"

            loPrm = .Parameters
            loPrm.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            loPrm.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            loPrm.Add("@WSNum", SqlDbType.VarChar, 30).Value = asWSNum
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loPrm.Add("@PrintName", SqlDbType.NVarChar, 50).Value = asPrintName
            loPrm.Add("@CustName", SqlDbType.NVarChar, 50).Value = asCustName
            loPrm.Add("@MadeBy", SqlDbType.NVarChar, 50).Value = asMadeBy
            loPrm.Add("@MadeOnFrom", SqlDbType.DateTime).Value = asMadeOnFrom
            loPrm.Add("@MadeOnTo", SqlDbType.DateTime).Value = asMadeOnTo
            loPrm.Add("@CSCode", SqlDbType.NVarChar, 50).Value = CSCode
            loPrm.Add("@SalesmanCode", SqlDbType.NVarChar, 50).Value = SalesmanCode
        End With

        Return loCmd
    End Function

    Public Function WhiteSampleRecordSave _
      (ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordSave"

            loPrm = .Parameters
            loPrm.Add("@WSNum", SqlDbType.VarChar, 30).Value = aoDRV("WSR_WSNum")
            loPrm("@WSNum").Direction = ParameterDirection.InputOutput
            loPrm.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("WSR_PrintNum")
            loPrm.Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("WSR_OrderDate")
            ' The dimension and time values go as Decimal with no precision or scale set here,
            ' taken from whatever the row holds.
            loPrm.Add("@DimHeight", SqlDbType.Decimal).Value = aoDRV("WSR_DimHeight")
            loPrm.Add("@DimWidth", SqlDbType.Decimal).Value = aoDRV("WSR_DimWidth")
            loPrm.Add("@UOM", SqlDbType.VarChar, 10).Value = aoDRV("WSR_UOM")
            loPrm.Add("@QuotnNum", SqlDbType.NVarChar, 20).Value = aoDRV("WSR_QuotnNum")
            loPrm.Add("@Name", SqlDbType.NVarChar, 200).Value = aoDRV("WSR_Name")
            loPrm.Add("@CS", SqlDbType.VarChar, 10).Value = aoDRV("WSR_CS")
            loPrm.Add("@BindDetail", SqlDbType.NVarChar, 500).Value = aoDRV("WSR_BindDetail")
            loPrm.Add("@CutTime", SqlDbType.Decimal).Value = aoDRV("WSR_CutTime")
            loPrm.Add("@SemiTime", SqlDbType.Decimal).Value = aoDRV("WSR_SemiTime")
            loPrm.Add("@FinishedTime", SqlDbType.Decimal).Value = aoDRV("WSR_FinishedTime")
            loPrm.Add("@MadePerson", SqlDbType.VarChar, 10).Value = aoDRV("WSR_MadePerson")
            loPrm.Add("@MadeDate", SqlDbType.DateTime).Value = aoDRV("WSR_MadeDate")
            loPrm.Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("WSR_Remark")
            ' @Qty and @PPQty are text parameters, so whatever the row holds in these columns is
            ' sent as a string of up to 50 characters.
            loPrm.Add("@Qty", SqlDbType.NVarChar, 50).Value = aoDRV("WSR_Qty")
            loPrm.Add("@PPQty", SqlDbType.NVarChar, 50).Value = aoDRV("WSR_PPQty")
            loPrm.Add("@ExpectedCompleteDate", SqlDbType.DateTime).Value = aoDRV("WSR_ExpectedCompleteDate")
            loPrm.Add("@SalesmanCode", SqlDbType.NVarChar, 100).Value = aoDRV("WSR_SalesmanCode")
            loPrm.Add("@CustName", SqlDbType.NVarChar, 100).Value = aoDRV("CustName")
            ' These two parameter names keep the WSR_ column prefix, unlike the rest; the
            ' procedure's parameter names must match them exactly, since binding is by name.
            loPrm.Add("@WSR_BindTypeCode", SqlDbType.NVarChar, 50).Value = aoDRV("WSR_BindTypeCode")
            loPrm.Add("@WSR_BindStyle", SqlDbType.NVarChar, 50).Value = aoDRV("WSR_BindStyle")
            loPrm.Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("WSR_StatusCode")
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' Passes the row's stored version back, as the guide header save does.
            loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("WSR_RowVersion")
            loPrm.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one record together with the language number, as the list command does.
    ''' </summary>
    Public Function WhiteSampleRecordGetOne(ByVal asWSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordGetOne"

            loPrm = .Parameters

            loPrm.Add("@WSNum", SqlDbType.VarChar, 30).Value = asWSNum
            loPrm.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function FormeSupplimentDel _
        (ByVal asFRMSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSupplimentDel"

            loPrm = .Parameters
            loPrm.Add("@FRMSNum", SqlDbType.VarChar, 30).Value = asFRMSNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function FormeSupplimentPost _
        (ByVal asFRMSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSupplimentPost"

            loPrm = .Parameters
            loPrm.Add("@FRMSNum", SqlDbType.VarChar, 30).Value = asFRMSNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function FormeSupplimentClose _
        (ByVal asFRMSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSupplimentClose"

            loPrm = .Parameters
            loPrm.Add("@FRMSNum", SqlDbType.VarChar, 30).Value = asFRMSNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function FormeSupplimentVoid _
        (ByVal asFRMSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSupplimentVoid"

            loPrm = .Parameters
            loPrm.Add("@FRMSNum", SqlDbType.VarChar, 30).Value = asFRMSNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The order-date bounds are strings typed as DateTime, so their conversion waits until
    ''' execution, as in the white sample list.
    ''' </summary>
    Public Function FormeSupplimentList _
       (ByVal asStatusCode As String, ByVal asFRMSNum As String, ByVal asPrintNum As String, _
       ByVal asPrintName As String, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection


        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSupplimentList"

            loPrm = .Parameters
            loPrm.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            loPrm.Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            loPrm.Add("@FRMSNum", SqlDbType.VarChar, 30).Value = asFRMSNum
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loPrm.Add("@PrintName", SqlDbType.NVarChar, 50).Value = asPrintName
            loPrm.Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
            loPrm.Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
        End With

        Return loCmd
    End Function

    Public Function FormeSupplimentSave _
      (ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSupplimentSave"

            loPrm = .Parameters
            loPrm.Add("@FRMSNum", SqlDbType.VarChar, 30).Value = aoDRV("FRMS_FRMSNum")
            loPrm("@FRMSNum").Direction = ParameterDirection.InputOutput
            loPrm.Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("FRMS_LineNum")
            loPrm.Add("@Code", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("FRMS_PrintNum")
            loPrm.Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("FRMS_OrderDate")
            loPrm.Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("FRMS_BookPartCode")
            loPrm.Add("@FormeTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("FRMS_FormeTypeCode")
            loPrm.Add("@SigText", SqlDbType.NVarChar, 100).Value = aoDRV("FRMS_SigText")
            loPrm.Add("@SigTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("FRMS_SigTypeCode")
            ' Both flags are Bit, so the row values must convert to Boolean when the command runs;
            ' they are sent independently, with no check between them made here.
            loPrm.Add("@IsPositive", SqlDbType.Bit).Value = aoDRV("FRMS_IsPositive")
            loPrm.Add("@IsNegative", SqlDbType.Bit).Value = aoDRV("FRMS_IsNegative")
            loPrm.Add("@SuppReason", SqlDbType.NVarChar, 1000).Value = aoDRV("FRMS_SuppReason")
            loPrm.Add("@SuppDate", SqlDbType.DateTime).Value = aoDRV("FRMS_SuppDate")
            loPrm.Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("FRMS_StatusCode")
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPrm.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("FRMS_RowVersion")
            loPrm.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Unlike the parameterless combo builders, this one is filtered by print number and sends the
    ''' language number.
    ''' </summary>
    Public Function FormeSelectionListCombo _
       (ByVal asPrintNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSelectionListCombo"

            loPrm = .Parameters
            loPrm.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loPrm.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one forme supplement by number together with the language number, mirroring
    ''' WhiteSampleRecordGetOne.
    ''' </summary>
    Public Function FormeSupplimentGetOne(ByVal asFRMSNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FormeSupplimentGetOne"

            loPrm = .Parameters

            loPrm.Add("@FRMSNum", SqlDbType.VarChar, 30).Value = asFRMSNum
            loPrm.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function JOQualityCertDel _
       (ByVal asJOQCNum As String) As SqlCommand

        Dim loCmd As New SqlCommand
        Dim loPrm As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOQualityCertDel"

            loPrm = .Parameters
            loPrm.Add("@JOQCNum", SqlDbType.VarChar, 30).Value = asJOQCNum
            loPrm.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

End Module
End Namespace
