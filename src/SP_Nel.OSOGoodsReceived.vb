' Builds SqlCommand objects for stored procedures covering delivery lines, sales-order master
' searches, print previews, and goods-received master, detail and routing records. Each function
' creates a new command and marks it as a stored-procedure call. It fills the parameters from its
' arguments, from DataRowView columns, or from the shared Login values (UserID, CompanyCode,
' LangSeqNum), which are read at the moment the command is built. The command is returned without
' being executed and with no connection or transaction attached, so the caller must attach both
' and run it. Save and delete commands carry a timestamp @RowVersion. Where that parameter is
' InputOutput, the caller reads the new version from the command after execution and keeps it for
' the next call on the same record.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Namespace Library
Partial Public Module SP_Nel

#Region "OSO Delivery Detail"
    ''' <summary>
    ''' Builds a save for one delivery line from a row whose columns use the MID_ prefix, while the
    ''' delivery number, status and row version come in as separate arguments. Each named column
    ''' must exist in the row view's table, or the indexer throws before the command is returned.
    ''' </summary>
    Public Function OSOMADeliveryDetSave(ByVal aoDeliNum As String, ByVal aoDRV As DataRowView, ByVal asSaveMode As String, ByVal asStatus_Code As String, ByVal asRowVersion As Object) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryDetSave"
            With .Parameters
                ' The delivery number is the only key sent; the line number below is not taken
                ' from the row.
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = aoDeliNum
                ' The line number starts at 0 and is InputOutput, so the procedure can assign the
                ' line number, and the caller reads it back from Parameters("@LineNum").Value
                ' after execution.
                .Add("@LineNum", SqlDbType.Int).Value = 0
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@ItemCode", SqlDbType.NVarChar, 50).Value = aoDRV("MID_ItemNum")
                ' The item description is filled from the row's "Spec" column, not from a
                ' description column.
                .Add("@ItemDesc", SqlDbType.NVarChar, 500).Value = aoDRV("Spec")
                .Add("@TotalQty", SqlDbType.Float).Value = aoDRV("MID_Qty")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("MID_UOMCode")
                ' The remark is always sent as an empty string on this path; only the edit-save
                ' variant below passes a stored remark.
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = ""
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatus_Code
                ' The acting user is taken from Login at build time, not at execution time.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The caller's timestamp goes in, and the procedure's value comes back through the
                ' same InputOutput parameter after execution.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = asRowVersion
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Calls the same OSOMADeliveryDetSave procedure as the function above, but every value,
    ''' including the existing line number, comes from a row that carries OMAED_ line columns and
    ''' OMAEM_ columns. This makes it the path for rows that already exist, with asSaveMode telling
    ''' the procedure what to do.
    ''' </summary>
    Public Function OSOMADeliveryDetEditSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryDetSave"
            With .Parameters
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = aoDRV("OMAED_Num")
                ' The row's current line number is sent in, and because the parameter is
                ' InputOutput, whatever the procedure sets is read back after execution.
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("OMAED_LineNum")
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@ItemCode", SqlDbType.NVarChar, 50).Value = aoDRV("OMAED_ItemCode")
                .Add("@ItemDesc", SqlDbType.NVarChar, 500).Value = aoDRV("OMAED_ItemDesc")
                .Add("@TotalQty", SqlDbType.Float).Value = aoDRV("OMAED_Qty")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("OMAED_UOMCode")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("OMAED_Remark")
                ' The status code and the row version both come from the OMAEM_ columns rather
                ' than the OMAED_ line columns.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OMAEM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OMAEM_RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function OSODeliveryDetDel(ByVal asODELNum As String, ByVal asLineNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryDetDel"
            With .Parameters
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                ' The line number arrives as a string but is bound as SmallInt, so it is converted
                ' when the command runs. It must be numeric and within -32768 to 32767; for
                ' example, "3" is sent as 3.
                .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' The row version here is InputOutput, so the caller can read the procedure's
                ' value back after execution.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            End With
        End With
        Return loCmd
    End Function

    Public Function OSOMADeliveryDetDel(ByVal asDeliNum As String, ByVal asLineNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryDetDel"
            With .Parameters
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region "Oracle SO Master"

    ''' <summary>
    ''' Builds a search over sales-order masters, scoped to the logged-in company. It takes one flag
    ''' per status, and the amended flag appears only in this search.
    ''' </summary>
    Public Function OSOMasterSearch(ByVal asOSONum As String, ByVal asPrintNum As String, ByVal asPrintName As String, ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsApprove As Boolean, ByVal abIsClose As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean, ByVal abIsAmend As Boolean) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMasterSearch"
            With .Parameters
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@PrintName", SqlDbType.NVarChar, 60).Value = asPrintName
                ' IIf yields the integer 1 or 0, which is bound to a VarChar parameter and so
                ' reaches the procedure as the text "1" or "0". For example, abIsDraft = True is
                ' sent as "1".
                .Add("@IsDraft", SqlDbType.VarChar, 10).Value = IIf(abIsDraft, 1, 0)
                .Add("@IsPost", SqlDbType.VarChar, 10).Value = IIf(abIsPost, 1, 0)
                .Add("@IsApprove", SqlDbType.VarChar, 10).Value = IIf(abIsApprove, 1, 0)
                .Add("@IsClose", SqlDbType.VarChar, 10).Value = IIf(abIsClose, 1, 0)
                .Add("@IsDelete", SqlDbType.VarChar, 10).Value = IIf(abIsDelete, 1, 0)
                .Add("@IsVoid", SqlDbType.VarChar, 10).Value = IIf(abIsVoid, 1, 0)
                .Add("@IsAmend", SqlDbType.VarChar, 10).Value = IIf(abIsAmend, 1, 0)
                ' The language sequence from Login is passed so the procedure can pick
                ' language-specific text.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same as OSOMasterSearch but without print number, print name or the amended flag. It calls
    ''' OSOMasterSearchOne, again scoped to Login.CompanyCode.
    ''' </summary>
    Public Function OSOMasterSearchOne(ByVal asOSONum As String, ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsApprove As Boolean, ByVal abIsClose As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMasterSearchOne"
            With .Parameters
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@IsDraft", SqlDbType.VarChar, 10).Value = IIf(abIsDraft, 1, 0)
                .Add("@IsPost", SqlDbType.VarChar, 10).Value = IIf(abIsPost, 1, 0)
                .Add("@IsApprove", SqlDbType.VarChar, 10).Value = IIf(abIsApprove, 1, 0)
                .Add("@IsClose", SqlDbType.VarChar, 10).Value = IIf(abIsClose, 1, 0)
                .Add("@IsDelete", SqlDbType.VarChar, 10).Value = IIf(abIsDelete, 1, 0)
                .Add("@IsVoid", SqlDbType.VarChar, 10).Value = IIf(abIsVoid, 1, 0)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Oracle SO Print Preview"

    Public Function Prn_OSODelivery(ByVal asODELNum As String) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_OSODelivery"
            With .Parameters
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    Public Function Prn_OSOMADelivery(ByVal asDeliNum As String) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_OSOMADelivery"
            With .Parameters
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region "OSO Goods Received"

    ''' <summary>
    ''' Builds the goods-received list query. It takes status code, order, print, supplier and GRN
    ''' number filters plus an order-date range, and always scopes the result to Login.CompanyCode.
    ''' </summary>
    Public Function OSOGRNMasterList(ByVal asStatusCode As String, ByVal asOSONum As String, ByVal asPrintNum As String, ByVal asSuppName As String, ByVal asSuppDNNum As String, ByVal asOGRNNum As String, ByVal adOrderDateFrom As Date, ByVal adOrderDateTo As Date) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNMasterList"
            With .Parameters
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
                .Add("@SuppDNNum", SqlDbType.NVarChar, 30).Value = asSuppDNNum
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' Both dates are Date values, so they cannot be Nothing; a caller that wants no
                ' lower or upper bound must pass some concrete date.
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the post action for one goods-received master, sending the status code, the acting
    ''' user and the caller's row version.
    ''' </summary>
    Public Function OSOGRNMasterPost(ByVal asOGRNNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNMasterPost"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version here is input only (the default direction), so this command
                ' carries no updated version back to the caller.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the delete for one goods-received master. It has the same parameter shape as
    ''' OSOGRNMasterPost, and the row version is again input only.
    ''' </summary>
    Public Function OSOGRNMasterDel(ByVal asOGRNNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNMasterDel"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds a fetch of one goods-received master, optionally passing a row version.
    ''' </summary>
    Public Function OSOGRNMasterGetOne(ByVal asOGRNNum As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNMasterGetOne"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                ' A row version of Nothing is turned into DBNull.Value so the procedure receives
                ' SQL NULL. IIf evaluates both branches, which is harmless here because neither
                ' branch has side effects.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, DBNull.Value, aoRowVersion)
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the goods-received master save from a row with OGRM_ columns; asSaveMode is passed
    ''' through for the procedure to act on.
    ''' </summary>
    Public Function OSOGRNMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNMasterSave"
            With .Parameters
                ' The GRN number is InputOutput, so the procedure can return a number for a new
                ' master. The caller reads it from Parameters("@OGRNNum").Value after execution.
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = aoDRV("OGRM_OGRNNum")
                .Item("@OGRNNum").Direction = ParameterDirection.InputOutput
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = aoDRV("OGRM_OSONum")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("OGRM_OrderDate")
                .Add("@SuppDNNum", SqlDbType.NVarChar, 30).Value = aoDRV("OGRM_SuppDNNum")
                .Add("@GRNPerson", SqlDbType.VarChar, 10).Value = aoDRV("OGRM_GRNPerson")
                ' The pass and fail flags are sent as two separate bits; this code does not check
                ' that at most one of them is set.
                .Add("@IsGoodsPass", SqlDbType.Bit).Value = aoDRV("OGRM_IsGoodsPass")
                .Add("@IsGoodsFail", SqlDbType.Bit).Value = aoDRV("OGRM_IsGoodsFail")
                .Add("@ReturnAddress", SqlDbType.NVarChar, 200).Value = aoDRV("OGRM_ReturnAddress")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("OGRM_Remark")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OGRM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version goes in from the row, and the procedure's value is read back
                ' after execution for use in later detail or routing saves.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OGRM_RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

#Region "MRN Detail"
    ''' <summary>
    ''' Fetches all detail lines of one goods-received master in the user's language.
    ''' </summary>
    Public Function OSOGRNDetGetAll(ByVal asOGRNNum As String) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNDetGetAll"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                ' The size argument 0 has no effect on a TinyInt parameter.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one detail line, binding the Integer line number as SmallInt, so values outside
    ''' -32768 to 32767 fail when the command runs.
    ''' </summary>
    Public Function OSOGRNDetGetOne(ByVal asOGRNNum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNDetGetOne"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds a detail-line save from a row that holds both OGRD_ line columns and the master's
    ''' OGRM_ status and row version.
    ''' </summary>
    Public Function OSOGRNDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNDetSave"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = aoDRV("OGRD_OGRNNum")
                ' The line number is InputOutput, so the procedure can assign it and the caller
                ' reads it back after execution.
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("OGRD_LineNum")
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@Material", SqlDbType.NVarChar, 50).Value = aoDRV("OGRD_Material")
                .Add("@ItemName", SqlDbType.NVarChar, 50).Value = aoDRV("OGRD_ItemName")
                .Add("@PackingQty", SqlDbType.Decimal, 9).Value = aoDRV("OGRD_PackingQty")
                .Add("@PackingDetail", SqlDbType.NVarChar, 200).Value = aoDRV("OGRD_PackingDetail")
                .Add("@TotalQty", SqlDbType.Decimal, 9).Value = aoDRV("OGRD_TotalQty")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("OGRD_UOMCode")
                .Add("@SigText", SqlDbType.NVarChar, 100).Value = aoDRV("OGRD_SigText")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("OGRD_Remark")
                ' The status code and the timestamp are the master's, taken from OGRM_ columns,
                ' not line-level values.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OGRM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OGRM_RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds a detail-line delete that sends the acting user along with the status code and the
    ''' InputOutput row version.
    ''' </summary>
    Public Function OSOGRNDetDel(ByVal asOGRNNum As String, ByVal asLineNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNDetDel"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                ' The string line number is converted to SmallInt when the command runs, so it
                ' must be numeric and in range.
                .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            End With
        End With
        Return loCmd
    End Function

#End Region


#Region "GRN Routing"
    ''' <summary>
    ''' Fetches all routing lines of one goods-received master in the user's language.
    ''' </summary>
    Public Function OSOGRNRoutingGetAll(ByVal asOGRNNum As String) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNRoutingGetAll"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one routing line, binding the line number as Int, unlike OSOGRNDetGetOne, which uses
    ''' SmallInt.
    ''' </summary>
    Public Function OSOGRNRoutingGetOne(ByVal asOGRNNum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNRoutingGetOne"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds a routing-line save, mixing master columns (OGRM_), routing columns (OGRR_) and
    ''' OSOD_JORLineNum from the same row, and also passing the language sequence.
    ''' </summary>
    Public Function OSOGRNRoutingSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNRoutingSave"
            With .Parameters
                .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = aoDRV("OGRM_OGRNNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("OGRR_LineNum")
                ' With the direction set to Output, the value assigned from OGRR_LineNum is not
                ' sent to the server; the procedure supplies the line number and the caller reads
                ' it back after execution.
                .Item("@LineNum").Direction = ParameterDirection.Output
                ' The JOR line number is taken from an OSOD_ column, so the row view must carry
                ' that column as well as the OGRM_ and OGRR_ ones.
                .Add("@JORLineNum", SqlDbType.Int).Value = aoDRV("OSOD_JORLineNum")
                .Add("@ItemDesc", SqlDbType.NVarChar, 100).Value = aoDRV("OGRR_ItemDesc")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OGRM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OGRM_RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

#End Region

#End Region

End Module
End Namespace
