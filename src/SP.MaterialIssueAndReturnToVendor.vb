' Builds ready-to-run SqlCommand objects for stored procedures that handle goods-received-note
' lines, material-issue lots, returns to vendor and unplanned GRNs. Each function creates a fresh
' command that calls the stored procedure of the same name. It fills the parameters from plain key
' arguments or from the columns of a DataRowView, then returns the command unexecuted and with no
' connection. Commands for saves, deletes and state changes stamp @ActionBy with Login.UserID, and
' a few detail reads pass Login.LangSeqNum, so Login must be populated before these builders run.
' Module members without an access modifier are Public, so every builder here can be called from
' outside the module.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Copies one GRN detail row, read through its GRD_ columns, into the procedure's parameters.
    ''' asSaveMode is passed on as text without any check, so only the procedure interprets it. If a
    ''' column name is missing from the view, the indexer throws ArgumentException before any
    ''' command is returned. A DBNull column value is sent as SQL NULL.
    ''' </summary>
    Public Function GRNDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        ' loPara is only a shortcut to loCmd.Parameters. The parameters belong to the command, so
        ' setting loPara to Nothing later drops the alias without removing anything.
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            ' With StoredProcedure, CommandText is a procedure name and parameters bind to it by
            ' name. Each name added below must match the procedure's declaration exactly; the
            ' order of the Add calls does not matter.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GRNDetSave"

            loPara = .Parameters
            ' For VarChar and NVarChar parameters, the size argument caps what is sent. A longer
            ' string is cut to that many characters rather than rejected.
            loPara.Add("@GRNNum", SqlDbType.VarChar, 15).Value = aoDRV("GRD_GRNNum")
            ' The line number goes out as SmallInt, so the column value must fit in -32768 to
            ' 32767 or execution fails with an overflow.
            loPara.Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("GRD_LineNum")
            loPara.Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("GRD_ItemNum")
            loPara.Add("@PONum", SqlDbType.VarChar, 15).Value = aoDRV("GRD_PONum")
            loPara.Add("@PODLineNum", SqlDbType.SmallInt).Value = aoDRV("GRD_PODLineNum")
            loPara.Add("@InspectNow", SqlDbType.Bit).Value = aoDRV("GRD_InspectNow")
            loPara.Add("@UseStockUOM", SqlDbType.Bit).Value = aoDRV("GRD_UseStockUOM")
            loPara.Add("@InspectRecord", SqlDbType.NVarChar, 1000).Value = aoDRV("GRD_InspectRecord")
            ' For Decimal, the third argument sets Size only; precision and scale are not set by
            ' this call.
            loPara.Add("@InspectQty", SqlDbType.Decimal, 9).Value = aoDRV("GRD_InspectQty")
            loPara.Add("@InspectQtyPass", SqlDbType.Decimal, 9).Value = aoDRV("GRD_InspectQtyPass")
            loPara.Add("@InspectQtyFail", SqlDbType.Decimal, 9).Value = aoDRV("GRD_InspectQtyFail")
            loPara.Add("@InspectQty4GRN", SqlDbType.Decimal, 9).Value = aoDRV("GRD_InspectQty4GRN")
            loPara.Add("@InspectQtyPass4GRN", SqlDbType.Decimal, 9).Value = aoDRV("GRD_InspectQtyPass4GRN")
            loPara.Add("@InspectQtyFail4GRN", SqlDbType.Decimal, 9).Value = aoDRV("GRD_InspectQtyFail4GRN")
            loPara.Add("@FailReasonCode", SqlDbType.VarChar, 10).Value = aoDRV("GRD_FailReasonCode")
            loPara.Add("@RecvdQty", SqlDbType.Decimal, 9).Value = aoDRV("GRD_RecvdQty")
            loPara.Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("GRD_UOMCode")
            loPara.Add("@RecvdQty4GRN", SqlDbType.Decimal, 9).Value = aoDRV("GRD_RecvdQty4GRN")
            loPara.Add("@UOMCode4GRN", SqlDbType.VarChar, 10).Value = aoDRV("GRD_UOMCode4GRN")
            loPara.Add("@RecvdQty4Vendor", SqlDbType.Decimal, 9).Value = aoDRV("GRD_RecvdQty4Vendor")
            loPara.Add("@UOMCode4Vendor", SqlDbType.VarChar, 10).Value = aoDRV("GRD_UOMCode4Vendor")
            loPara.Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("GRD_WHLocation")
            loPara.Add("@BadWHLocation", SqlDbType.VarChar, 15).Value = aoDRV("GRD_BadWHLocation")
            loPara.Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("GRD_LotNum")
            loPara.Add("@OldOrderNum", SqlDbType.NVarChar, 15).Value = aoDRV("GRD_OldOrderNum")
            loPara.Add("@ExpiryDate", SqlDbType.DateTime).Value = aoDRV("GRD_ExpiryDate")
            loPara.Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("GRD_Remark")
            ' The row's Timestamp (rowversion) bytes are sent back exactly as they were read into
            ' the DataRowView, so the row must have been loaded with this column.
            loPara.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("GRD_RowVersion")
            ' The acting user is taken from the session at build time, not from the row. A command
            ' built and executed later still carries the UserID that Login held when it was built.
            loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPara.Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            loPara = Nothing
        End With

        ' The caller must set the returned command's Connection and any Transaction before
        ' executing it, and owns disposing it.
        GRNDetSave = loCmd
    End Function


    ''' <summary>
    ''' Reads one material-issue master by its number. Nothing from Login is sent with this read.
    ''' </summary>
    Function MAIssueMasterGetOne(ByVal asMINum As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MAIssueMasterGetOne"

            loPara = .Parameters
            loPara.Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
            loPara = Nothing

        End With

        MAIssueMasterGetOne = loCmd

    End Function

    ''' <summary>
    ''' Deletes a material-issue master by number and records Login.UserID as the actor. Execution
    ''' is left to the caller, so any grouping with detail deletes in one transaction happens there.
    ''' </summary>
    Function MAIssueMasterDel(ByVal asMINum As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MAIssueMasterDel"

            loPara = .Parameters
            loPara.Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
            loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPara = Nothing

        End With

        MAIssueMasterDel = loCmd

    End Function

    ''' <summary>
    ''' Reads the lot detail of one issue line, sending the line number as a full Int and the
    ''' session's language sequence number.
    ''' </summary>
    Function MAIssueDetLotGetOne(ByVal asMINum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MAIssueDetLotGetOne"

            loPara = .Parameters
            loPara.Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
            loPara.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            ' TinyInt accepts only 0 to 255, so a LangSeqNum outside that range fails when the
            ' command runs.
            loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            loPara = Nothing

        End With

        MAIssueDetLotGetOne = loCmd

    End Function

    Function MAIssueDetLotSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MAIssueDetLotSave"

            loPara = .Parameters
            loPara.Add("@MINum", SqlDbType.VarChar, 15).Value = aoDRV("MIL_MINum")
            loPara.Add("@LineNum", SqlDbType.Int).Value = aoDRV("MIL_LineNum")
            ' Marking @LineNum InputOutput lets the procedure write a line number back. The caller
            ' can read it from loCmd.Parameters("@LineNum").Value only after execution, or, with a
            ' data reader, only after the reader is closed. Copying it into the row is left to the
            ' caller.
            loPara("@LineNum").Direction = ParameterDirection.InputOutput
            loPara.Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("MIL_ItemNum")
            loPara.Add("@RequestIssueQty", SqlDbType.Decimal, 9).Value = aoDRV("MIL_RequestIssueQty")
            loPara.Add("@IssueQty", SqlDbType.Decimal, 9).Value = aoDRV("MIL_IssueQty")
            loPara.Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("MIL_UOMCode")
            ' WHLocation is declared with size 10 here, so a location longer than ten characters
            ' is cut before it reaches the procedure.
            loPara.Add("@WHLocation", SqlDbType.VarChar, 10).Value = aoDRV("MIL_WHLocation")
            loPara.Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("MIL_LotNum")
            loPara.Add("@PMNum", SqlDbType.VarChar, 15).Value = aoDRV("MIL_PMNum")
            loPara.Add("@PMLineNum", SqlDbType.Int).Value = aoDRV("MIL_PMLineNum")
            loPara.Add("@OldOrderNum", SqlDbType.NVarChar, 15).Value = aoDRV("MIL_OldOrderNum")
            loPara.Add("@REMARK", SqlDbType.NVarChar, 1000).Value = aoDRV("MIL_REMARK")
            loPara.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MIL_RowVersion")
            loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPara.Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            loPara = Nothing

        End With

        MAIssueDetLotSave = loCmd

    End Function

    ''' <summary>
    ''' Deletes one issue-lot line, identified by issue number and an Int line number, and stamps
    ''' the acting user.
    ''' </summary>
    Function MAIssueDetLotDel(ByVal asMINum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MAIssueDetLotDel"

            loPara = .Parameters
            loPara.Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
            loPara.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPara = Nothing

        End With

        MAIssueDetLotDel = loCmd

    End Function

    ''' <summary>
    ''' Reads one return-to-vendor master by its number, with no user or language sent.
    ''' </summary>
    Function RtnToVenMasterGetOne(ByVal asRTVNum As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RtnToVenMasterGetOne"

            loPara = .Parameters
            loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
            loPara = Nothing

        End With

        RtnToVenMasterGetOne = loCmd

    End Function

    ''' <summary>
    ''' Reads all lines of one return-to-vendor document.
    ''' </summary>
    Function RtnToVenDetGetAll(ByVal asRTVNum As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RtnToVenDetGetAll"

            loPara = .Parameters
            loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
            ' The size 0 is ignored because TinyInt has a fixed size. The LangSeqNum value must
            ' still fit in 0 to 255.
            loPara.Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            loPara = Nothing

        End With

        RtnToVenDetGetAll = loCmd

    End Function

    ''' <summary>
    ''' Takes a customer code, not a document number, and sends only that; codes longer than twenty
    ''' characters are cut. How the credit result is reported is up to the procedure's output, which
    ''' the caller reads.
    ''' </summary>
    Function CheckCredit(ByVal CustCode As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CheckCredit"

            loPara = .Parameters
            loPara.Add("@CustCode", SqlDbType.VarChar, 20).Value = CustCode
            loPara = Nothing

        End With

        CheckCredit = loCmd

    End Function

    ''' <summary>
    ''' This and the Del, Post, Return and Void builders below have the same two-parameter shape and
    ''' differ only in procedure name. No order between these actions is checked here, so any
    ''' sequencing rule lives in the procedures or their callers.
    ''' </summary>
    Function RtnToVenApprove(ByVal asRTVNum As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RtnToVenApprove"

            loPara = .Parameters
            loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
            loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPara = Nothing

        End With

        RtnToVenApprove = loCmd

    End Function

	''' <summary>
	''' Deletes the whole return-to-vendor document by number and stamps the acting user.
	''' </summary>
	Function RtnToVenDel(ByVal asRTVNum As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RtnToVenDel"

			loPara = .Parameters
			loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara = Nothing

		End With

		RtnToVenDel = loCmd

	End Function

	''' <summary>
	''' Posts the return-to-vendor document. It takes the same inputs as approve and delete, so only
	''' the procedure name selects the action.
	''' </summary>
	Function RtnToVenPost(ByVal asRTVNum As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RtnToVenPost"

			loPara = .Parameters
			loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara = Nothing

		End With

		RtnToVenPost = loCmd

	End Function

	''' <summary>
	''' Sends the return action for the document with the acting user.
	''' </summary>
	Function RtnToVenReturn(ByVal asRTVNum As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RtnToVenReturn"

			loPara = .Parameters
			loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara = Nothing

		End With

		RtnToVenReturn = loCmd

	End Function

	''' <summary>
	''' Voids the document by number and stamps the acting user.
	''' </summary>
	Function RtnToVenVoid(ByVal asRTVNum As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RtnToVenVoid"

			loPara = .Parameters
			loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara = Nothing

		End With

		RtnToVenVoid = loCmd

	End Function

	''' <summary>
	''' Builds the rollback void for a return-to-vendor master.
	''' </summary>
	Function RtnToVenMasterVoid4Rollback(ByVal asRTVNum As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
            .CommandText = "RtnToVenMasterVoid4Rollback"

            loPara = .Parameters
            ' The RTV number is sent under @OrderNum because parameters bind to the procedure by
            ' name. Renaming this parameter here without renaming it in the procedure would make
            ' the call fail.
            loPara.Add("@OrderNum", SqlDbType.VarChar, 15).Value = asRTVNum
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara = Nothing

		End With

		RtnToVenMasterVoid4Rollback = loCmd

	End Function

	''' <summary>
	''' Reads one return line. aiLineNum is an Integer but goes out as SmallInt, so a value outside
	''' -32768 to 32767 fails at execution, not when the command is built. Unlike RtnToVenDetGetAll,
	''' no language number is sent.
	''' </summary>
	Function RtnToVenDetGetOne(ByVal asRTVNum As String, ByVal aiLineNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RtnToVenDetGetOne"

			loPara = .Parameters
			loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
			loPara.Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
			loPara = Nothing

		End With

		RtnToVenDetGetOne = loCmd

	End Function

	''' <summary>
	''' Deletes one return line by document number and SmallInt line number; the same range limit
	''' applies to aiLineNum.
	''' </summary>
	Function RtnToVenDetDel(ByVal asRTVNum As String, ByVal aiLineNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RtnToVenDetDel"

			loPara = .Parameters
			loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
			loPara.Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara = Nothing

		End With

		RtnToVenDetDel = loCmd

	End Function

	Function RtnToVenDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "RtnToVenDetSave"

			loPara = .Parameters
			loPara.Add("@RTVNum", SqlDbType.VarChar, 15).Value = aoDRV("RVD_RTVNum")
			loPara.Add("@LineNum", SqlDbType.SmallInt).Value = aoDRV("RVD_LineNum")
			loPara.Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("RVD_ItemNum")
			loPara.Add("@PONum", SqlDbType.VarChar, 15).Value = aoDRV("RVD_PONum")
			loPara.Add("@GRNNum", SqlDbType.VarChar, 15).Value = aoDRV("RVD_GRNNum")
			loPara.Add("@GRNLineNum", SqlDbType.SmallInt).Value = aoDRV("RVD_GRNLineNum")
			loPara.Add("@UseStockUOM", SqlDbType.Bit).Value = aoDRV("RVD_UseStockUOM")
			loPara.Add("@ReturnQty4GRN", SqlDbType.Decimal, 9).Value = aoDRV("RVD_ReturnQty4GRN")
			loPara.Add("@UOMCode4GRN", SqlDbType.VarChar, 10).Value = aoDRV("RVD_UOMCode4GRN")
			loPara.Add("@ReturnQty", SqlDbType.Decimal, 9).Value = aoDRV("RVD_ReturnQty")
			loPara.Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("RVD_UOMCode")
			' DataTable column lookup falls back to a case-insensitive match when no exact match
			' exists. RVD_WHlocation therefore resolves to an RVD_WHLocation column as long as
			' only one column matches ignoring case.
			loPara.Add("@WHLocation", SqlDbType.VarChar, 15).Value = aoDRV("RVD_WHlocation")
			loPara.Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("RVD_LotNum")
			loPara.Add("@ReturnReasonCode", SqlDbType.VarChar, 10).Value = aoDRV("RVD_ReturnReasonCode")
			loPara.Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("RVD_Remark")
			' The line's row version is sent as read, so the view must include RVD_RowVersion or
			' the indexer throws.
			loPara.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RVD_RowVersion")
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara.Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
			loPara = Nothing

		End With

		RtnToVenDetSave = loCmd

	End Function

	''' <summary>
	''' Reads one unplanned GRN master by its number.
	''' </summary>
	Public Function UnplanGRNMasterGetOne(ByVal asUGRNNum As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "UnplanGRNMasterGetOne"

			loPara = .Parameters
			loPara.Add("@UGRNNum", SqlDbType.VarChar, 15).Value = asUGRNNum
			loPara = Nothing

		End With

		UnplanGRNMasterGetOne = loCmd

	End Function

	''' <summary>
	''' Copies an unplanned GRN header, read through its UPGM_ columns, into the procedure's
	''' parameters. asSaveMode is passed on as text without any check.
	''' </summary>
	Public Function UnplanGRNMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "UnplanGRNMasterSave"

			loPara = .Parameters
			loPara.Add("@UGRNNum", SqlDbType.VarChar, 15).Value = aoDRV("UPGM_UGRNNum")
			' The company code comes from Login.CompanyCode rather than the row, so the value sent
			' is always the session's company, whatever the row holds.
			loPara.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
			loPara.Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGM_MatTypeCode")
			loPara.Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("UPGM_OrderDate")
			loPara.Add("@SuppCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGM_SuppCode")
			loPara.Add("@VendorDNNum", SqlDbType.NVarChar, 30).Value = aoDRV("UPGM_VendorDNNum")
			loPara.Add("@VendorInvNum", SqlDbType.NVarChar, 30).Value = aoDRV("UPGM_VendorInvNum")
			loPara.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGM_WarehouseCode")
			loPara.Add("@WarehousemanCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGM_WarehousemanCode")
			loPara.Add("@ReasonCode", SqlDbType.VarChar, 10).Value = aoDRV("UPGM_ReasonCode")
			' Remark is capped at 100 characters here; a longer remark is cut before it is sent.
			loPara.Add("@Remark", SqlDbType.NVarChar, 100).Value = aoDRV("UPGM_Remark")
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara.Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
			loPara = Nothing

		End With

		UnplanGRNMasterSave = loCmd

	End Function

	''' <summary>
	''' Reads all lines of one unplanned GRN and passes the session's language sequence number.
	''' </summary>
	Public Function UnplanGRNDetGetAll(ByVal asUGRNNum As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "UnplanGRNDetGetAll"

			loPara = .Parameters
			loPara.Add("@UGRNNum", SqlDbType.VarChar, 15).Value = asUGRNNum
			loPara.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
			loPara = Nothing

		End With

		UnplanGRNDetGetAll = loCmd

	End Function

    ''' <summary>
    ''' Approves an unplanned GRN by number and stamps the acting user.
    ''' </summary>
    Public Function UnplanGRNApprove(ByVal asUGRNNum As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanGRNApprove"

            loPara = .Parameters
            loPara.Add("@UGRNNum", SqlDbType.VarChar, 15).Value = asUGRNNum
            loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPara = Nothing

        End With

        UnplanGRNApprove = loCmd

    End Function

	''' <summary>
	''' Builds the rollback void for an unplanned GRN master.
	''' </summary>
	Function UnplanGRNMasterVoid4Rollback(ByVal asUGRNNum As String) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "UnplanGRNMasterVoid4Rollback"

			loPara = .Parameters
			' As in RtnToVenMasterVoid4Rollback, the document number is sent under the procedure's
			' @OrderNum name.
			loPara.Add("@OrderNum", SqlDbType.VarChar, 15).Value = asUGRNNum
			loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
			loPara = Nothing

		End With

		UnplanGRNMasterVoid4Rollback = loCmd

	End Function

    ''' <summary>
    ''' Deletes an unplanned GRN by number and stamps the acting user.
    ''' </summary>
    Public Function UnplanGRNDel(ByVal asUGRNNum As String) As SqlCommand
        Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UnplanGRNDel"

            loPara = .Parameters
            loPara.Add("@UGRNNum", SqlDbType.VarChar, 15).Value = asUGRNNum
            loPara.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            loPara = Nothing

        End With

        UnplanGRNDel = loCmd

    End Function

	''' <summary>
	''' Reads one unplanned GRN line. The Integer line number is narrowed to SmallInt, so only
	''' values from -32768 to 32767 execute.
	''' </summary>
	Public Function UnplanGRNDetGetOne(ByVal asUGRNNum As String, ByVal aiLineNum As Integer) As SqlCommand
		Dim loCmd As New SqlCommand, loPara As SqlParameterCollection

		With loCmd
			.CommandType = CommandType.StoredProcedure
			.CommandText = "UnplanGRNDetGetOne"

			loPara = .Parameters
			loPara.Add("@UGRNNum", SqlDbType.VarChar, 15).Value = asUGRNNum
			loPara.Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
			loPara = Nothing

		End With

		UnplanGRNDetGetOne = loCmd

	End Function

End Module
End Namespace
