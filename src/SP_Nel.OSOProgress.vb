' Builds SqlCommand objects, one per stored procedure, for outsource order GRN routing and
' printing, outsource order progress master and detail rows, and finished goods delivery records.
' Each function creates a new command set to StoredProcedure with the procedure name as its text,
' binds its arguments to typed parameters and returns it without a connection or transaction, so
' the caller attaches those, executes it and disposes it. The acting user, company and language
' are read from the module-level UserID, CompanyCode and LangSeqNum when a builder runs, so they
' must hold current values before it is called. Some parameters are InputOutput, and the values
' the procedure leaves in them can be read from the returned command's Parameters only after
' execution.
Imports System.Data.SqlClient
Imports System.Web

Namespace Library
Partial Public Module SP_Nel

#Region "Job Order Routing"
    Public Function OSOGRNRoutingSave( _
            ByVal asOGRNNum As String, _
            ByVal aiLineNum As Integer, _
            ByVal aiJORLineNum As Integer, _
            ByVal asItemDesc As String, _
            ByVal aiQty As Integer, _
            ByVal abIsPrint As Boolean, _
            ByVal asStatusCode As String, _
            ByVal aoRowVersion As Object, _
            ByVal asSaveMode As String) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSOGRNRoutingSave"
        ' The command has no Connection, so executing it as returned throws. The caller must
        ' assign an open SqlConnection first, plus the SqlTransaction if one is active on that
        ' connection.
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            ' SqlClient cuts string values longer than an explicit Size to that size when it sends
            ' them. An @OGRNNum over 30 characters therefore reaches the procedure shortened
            ' rather than raising an error.
            .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
            .Add("@ItemDesc", SqlDbType.NVarChar, 100).Value = asItemDesc
            .Add("@Qty", SqlDbType.Int).Value = aiQty
            ' A Boolean bound to a bit parameter goes as 1 for True and 0 for False.
            .Add("@IsPrint", SqlDbType.Bit).Value = abIsPrint
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            ' UserID is read now, when the command is built, not when it executes. If the module's
            ' UserID changes between the two, the earlier value is the one sent.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' TinyInt holds 0 to 255. A LangSeqNum outside that range makes execution fail, not
            ' this function.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            ' Timestamp is SQL Server's 8-byte rowversion type. The value passed in is the row
            ' version the caller last read for this line, and because the next line makes it
            ' InputOutput, the value after the procedure runs comes back on the same parameter.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
        End With
        Return loCmd
    End Function

    Public Function OSOGRNRoutingDel( _
            ByVal asOGRNNum As String, _
            ByVal asLineNum As String, _
            ByVal asStatusCode As String, _
            ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSOGRNRoutingDel"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
            ' asLineNum is a String bound to a SmallInt parameter, and SqlClient converts it when
            ' the command executes. For example, "12" goes as 12, while non-numeric text or a
            ' number outside -32768 to 32767 makes execution fail.
            .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
        End With
        Return loCmd
    End Function
#End Region

#Region "Outsource Order GRN Print"
    ''' <summary>
    ''' Builds a call that carries only the GRN number and the language number. Any other narrowing
    ''' of the detail rows is up to the procedure.
    ''' </summary>
    Public Function OSODetList4OGRN( _
            ByVal asOGRNNum As String) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSODetList4OGRN"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the print call for a whole GRN, taking the same two inputs as OSODetList4OGRN and
    ''' differing only in procedure name.
    ''' </summary>
    Public Function Prn_OSOGRN( _
        ByVal asOGRNNum As String) As SQLCommand
        Const _PROCEDURE_NAME As String = "Prn_OSOGRN"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the print call for a single GRN line. aiLineNum selects the line, with the GRN number
    ''' and language as in the other print calls.
    ''' </summary>
    Public Function Prn_PrdCertificate4OSO( _
        ByVal asOGRNNum As String, _
        ByVal aiLineNum As Integer) As SQLCommand
        Const _PROCEDURE_NAME As String = "Prn_PrdCertificate4OSO"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OGRNNum", SqlDbType.VarChar, 30).Value = asOGRNNum
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function
#End Region

#Region "Outsource Order Progress"
    ''' <summary>
    ''' Builds the filtered list call for progress masters. Parameters are added in a different
    ''' order from the arguments, which is harmless because SqlClient binds stored procedure
    ''' parameters by name, not by position.
    ''' </summary>
    Public Function OSOProgressMasterList( _
            ByVal asStatusCode As String, _
            ByVal asOSONum As String, _
            ByVal asPrintNum As String, _
            ByVal asSuppName As String, _
            ByVal asOPGNum As String, _
            ByVal adOrderDateFrom As Date, _
            ByVal adOrderDateTo As Date) As SQLCommand

        Const _PROCEDURE_NAME As String = "OSOProgressMasterList"

        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
            .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
            .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            ' A Date argument cannot be Nothing, so an unset date arrives as Date.MinValue in year
            ' 1. SQL datetime starts in the year 1753, so such a value makes execution throw
            ' rather than act as an open bound.
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the post call for one progress master.
    ''' </summary>
    Public Function OSOProgressMasterPost( _
            ByVal asOPGNum As String, _
            ByVal asStatusCode As String, _
            ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSOProgressMasterPost"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' Unlike the save calls, @RowVersion stays a plain input here. The command therefore
            ' returns no new row version, and a caller needing the current one must fetch it
            ' again, for example through OSOProgressMasterGetOne.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the delete call for a progress master, with the same parameters as the post call. The
    ''' procedure name alone tells the two apart.
    ''' </summary>
    Public Function OSOProgressMasterDel( _
            ByVal asOPGNum As String, _
            ByVal asStatusCode As String, _
            ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSOProgressMasterDel"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the call that fetches one progress master. The row version is optional: pass Nothing
    ''' when none is known yet.
    ''' </summary>
    Public Function OSOProgressMasterGetOne( _
            ByVal asOPGNum As String, _
            ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSOProgressMasterGetOne"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            ' Nothing becomes DBNull.Value because SqlClient treats a parameter whose Value is
            ' Nothing as not supplied, and then the call fails unless the procedure has a default.
            ' DBNull sends an explicit NULL instead. IIf evaluates both branches, which has no
            ' effect here because neither has side effects.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, System.DBNull.Value, aoRowVersion)
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the master save call from the columns of a bound row. The DataRowView indexer throws
    ''' if a named OPGM_ column is missing from the view's table, and DBNull values in the row are
    ''' sent as SQL NULL.
    ''' </summary>
    Public Function OSOProgressMasterSave( _
        ByVal aoDRV As DataRowView, _
        ByVal asSaveMode As String) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSOProgressMasterSave"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = aoDRV("OPGM_OPGNum")
            ' @OPGNum is InputOutput, so the number the procedure leaves, for example on a first
            ' save when the row has none yet, can be read back after execution. Nothing here
            ' writes it into aoDRV, so the caller must copy it across if the row should hold it.
            .Item("@OPGNum").Direction = ParameterDirection.InputOutput
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = aoDRV("OPGM_OSONum")
            .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("OPGM_OrderDate")
            .Add("@FirstSampleDate", SqlDbType.DateTime).Value = aoDRV("OPGM_FirstSampleDate")
            .Add("@OwnReply", SqlDbType.VarChar, 1000).Value = aoDRV("OPGM_OwnReply")
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OPGM_StatusCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' The row version is taken from the row, but the updated value returns only on the
            ' parameter. The caller copies it into OPGM_RowVersion before the next save from the
            ' same row.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OPGM_RowVersion")
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the call that fetches every detail line of one progress master.
    ''' </summary>
    Public Function OSOProgressDetGetAll(ByVal asOPGNum As String) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSOProgressDetGetAll"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            ' A size of 0 on a fixed-length type leaves the length to the type. This therefore
            ' behaves like the TinyInt language parameters elsewhere that pass no size.
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the call that fetches a single detail line, identified by the master number and
    ''' aiLineNum.
    ''' </summary>
    Public Function OSOProgressDetGetOne( _
            ByVal asOPGNum As String, _
            ByVal aiLineNum As Integer) As SQLCommand
        Const _PROCEDURE_NAME As String = "OSOProgressDetGetOne"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the detail save call from a row. Besides the OPGD_ columns, it reads the master's
    ''' OPGM_StatusCode and OPGM_RowVersion, so the view passed in must expose both sets of columns.
    ''' </summary>
    Public Function OSOProgressDetSave( _
            ByVal aoDRV As DataRowView, _
            ByVal asSaveMode As String) As SQLCommand

        Const _PROCEDURE_NAME As String = "OSOProgressDetSave"

        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = aoDRV("OPGD_OPGNum")
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV("OPGD_LineNum")
            ' @LineNum is InputOutput so the line number the procedure settles on, such as on an
            ' insert, can be read back after execution.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@JORLineNum", SqlDbType.Int).Value = aoDRV("OPGD_JORLineNum")
            ' The 9 here is the parameter Size. Precision and Scale are not set, so SqlClient
            ' derives them from each value it sends.
            .Add("@ProducedQty", SqlDbType.Decimal, 9).Value = aoDRV("OPGD_ProducedQty")
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OPGM_StatusCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OPGM_RowVersion")
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the batch detail save call. The master number and line come from the arguments, not
    ''' from the row, and the row supplies only status and row version; unlike OSOProgressDetSave,
    ''' no quantity or JOR line is sent.
    ''' </summary>
    Public Function OSOProgressDetSaveBatch( _
            ByVal aoDRV As DataRowView, _
            ByVal asOPGNum As String, _
            ByVal aiLineNum As Integer, _
            ByVal asSaveMode As String) As SQLCommand

        Const _PROCEDURE_NAME As String = "OSOProgressDetSaveBatch"

        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            ' The line number and row version are read back after execution in the same way as in
            ' the single-line save.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OPGM_StatusCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OPGM_RowVersion")
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
        End With
        Return loCmd
    End Function


    Public Function OSOProgressDetDel( _
        ByVal asOPGNum As String, _
        ByVal asLineNum As String, _
        ByVal asStatusCode As String, _
        ByVal aoRowVersion As Object) As SQLCommand

        Const _PROCEDURE_NAME As String = "OSOProgressDetDel"

        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME

        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            ' The string line number converts to SmallInt at execution, with the same failures as
            ' in OSOGRNRoutingDel.
            .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the batch delete call. Its parameters match OSOProgressDetDel except that the line
    ''' number is typed Integer.
    ''' </summary>
    Public Function OSOProgressDetDelBatch( _
        ByVal asOPGNum As String, _
        ByVal aiLineNum As Integer, _
        ByVal asStatusCode As String, _
        ByVal aoRowVersion As Object) As SQLCommand

        Const _PROCEDURE_NAME As String = "OSOProgressDetDelBatch"

        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME

        With loCmd.Parameters
            .Add("@OPGNum", SqlDbType.VarChar, 30).Value = asOPGNum
            ' An Integer going into SmallInt is range-checked at execution. For example, 40000
            ' exceeds 32767 and makes the call throw there, not here.
            .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
        End With
        Return loCmd
    End Function
#End Region

#Region "Finished Goods Delivery"

    ''' <summary>
    ''' Builds the filtered list call for deliveries. Unset Date arguments run into the datetime
    ''' lower bound described in OSOProgressMasterList.
    ''' </summary>
    Public Function FinishedGoodsDeliveryList( _
            ByVal asStatusCode As String, _
            ByVal asFGDNum As String, _
            ByVal asPrintNum As String, _
            ByVal adOrderDateFrom As Date, _
            ByVal adOrderDateTo As Date) As SQLCommand

        Const _PROCEDURE_NAME As String = "FinishedGoodsDeliveryList"

        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@FGDNum", SqlDbType.VarChar, 30).Value = asFGDNum
            .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the post call for a delivery. The Out, Del and Void builders below take the same
    ''' three inputs and add the same four parameters, so only the procedure name separates them.
    ''' </summary>
    Public Function FinishedGoodsDeliveryPost( _
            ByVal asFGDNum As String, _
            ByVal asStatusCode As String, _
            ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "FinishedGoodsDeliveryPost"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@FGDNum", SqlDbType.VarChar, 30).Value = asFGDNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With
        Return loCmd
    End Function

    Public Function FinishedGoodsDeliveryOut( _
           ByVal asFGDNum As String, _
           ByVal asStatusCode As String, _
           ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "FinishedGoodsDeliveryOut"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@FGDNum", SqlDbType.VarChar, 30).Value = asFGDNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the delete call for a delivery; no new row version comes back on the command.
    ''' </summary>
    Public Function FinishedGoodsDeliveryDel( _
            ByVal asFGDNum As String, _
            ByVal asStatusCode As String, _
            ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "FinishedGoodsDeliveryDel"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@FGDNum", SqlDbType.VarChar, 30).Value = asFGDNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the void call for a delivery, sending the same values as the delete call.
    ''' </summary>
    Public Function FinishedGoodsDeliveryVoid( _
            ByVal asFGDNum As String, _
            ByVal asStatusCode As String, _
            ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "FinishedGoodsDeliveryVoid"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@FGDNum", SqlDbType.VarChar, 30).Value = asFGDNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the call that fetches one delivery, with the same optional row version handling as
    ''' OSOProgressMasterGetOne.
    ''' </summary>
    Public Function FinishedGoodsDeliveryGetOne( _
            ByVal asFGDNum As String, _
            ByVal aoRowVersion As Object) As SQLCommand
        Const _PROCEDURE_NAME As String = "FinishedGoodsDeliveryGetOne"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            .Add("@FGDNum", SqlDbType.VarChar, 30).Value = asFGDNum
            .Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, System.DBNull.Value, aoRowVersion)
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the delivery save call from a row of FGD_ columns. Every listed column must exist in
    ''' the view's table, and DBNull values in the row are sent as SQL NULL.
    ''' </summary>
    Public Function FinishedGoodsDeliverySave( _
        ByVal aoDRV As DataRowView, _
        ByVal asSaveMode As String) As SQLCommand
        Const _PROCEDURE_NAME As String = "FinishedGoodsDeliverySave"
        Dim loCmd As New SQLCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = _PROCEDURE_NAME
        With loCmd.Parameters
            ' @FGDNum is InputOutput, so the number the procedure leaves can be read back after
            ' execution. The caller copies it into the row if needed.
            .Add("@FGDNum", SqlDbType.VarChar, 30).Value = aoDRV("FGD_FGDNum")
            .Item("@FGDNum").Direction = ParameterDirection.InputOutput
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("FGD_OrderDate")
            ' This @PrintNum has Size 15, while the list filter accepts 22. A print number longer
            ' than 15 characters is cut when saved here.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("FGD_PrintNum")
            .Add("@ContactPerson", SqlDbType.NVarChar, 50).Value = aoDRV("FGD_ContactPerson")
            .Add("@ContactTel", SqlDbType.NVarChar, 50).Value = aoDRV("FGD_ContactTel")
            .Add("@DeliveryCompany", SqlDbType.NVarChar, 50).Value = aoDRV("FGD_DeliveryCompany")
            .Add("@DeliveryAddress", SqlDbType.NVarChar, 200).Value = aoDRV("FGD_DeliveryAddress")
            .Add("@TransportCompany", SqlDbType.NVarChar, 50).Value = aoDRV("FGD_TransportCompany")
            .Add("@TRN1Code", SqlDbType.VarChar, 10).Value = aoDRV("FGD_TRN1Code")
            .Add("@TransportNum", SqlDbType.NVarChar, 50).Value = aoDRV("FGD_TransportNum")
            .Add("@ReferedPerson", SqlDbType.VarChar, 10).Value = aoDRV("FGD_ReferedPerson")
            .Add("@ArrivalDate", SqlDbType.DateTime).Value = aoDRV("FGD_ArrivalDate")
            ' The quantity and weight decimals carry Size 9 with no precision or scale set, as in
            ' OSOProgressDetSave.
            .Add("@RequestedQty", SqlDbType.Decimal, 9).Value = aoDRV("FGD_RequestedQty")
            .Add("@ActualQty", SqlDbType.Decimal, 9).Value = aoDRV("FGD_ActualQty")
            .Add("@PackingDetail", SqlDbType.NVarChar, 50).Value = aoDRV("FGD_PackingDetail")
            .Add("@WeightPerCTN", SqlDbType.Decimal, 9).Value = aoDRV("FGD_WeightPerCTN")
            .Add("@WeightUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("FGD_WeightUOMCode")
            .Add("@CTNQty", SqlDbType.Decimal, 9).Value = aoDRV("FGD_CTNQty")
            .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("FGD_Remark")
            .Add("@Remark4CS", SqlDbType.NVarChar, 1000).Value = aoDRV("FGD_Remark4CS")
            .Add("@Remark4Logistics", SqlDbType.NVarChar, 1000).Value = aoDRV("FGD_Remark4Logistics")
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("FGD_StatusCode")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' The refreshed row version returns on this parameter after execution, not into
            ' FGD_RowVersion. Copy it into the row before saving again from the same row.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("FGD_RowVersion")
            .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
        End With
        Return loCmd
    End Function
#End Region

End Module
End Namespace
