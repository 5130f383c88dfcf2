' Builds a ready-to-run SqlCommand for each of a set of stored procedures: delivery notes, SI
' files and packing OSO records, but none of these functions opens a connection or executes
' anything. Every function follows one pattern. It assigns a new SqlCommand to its own name as the
' return value, sets CommandType.StoredProcedure with a CommandText equal to the function name,
' then adds typed parameters. The caller must attach a connection (and any transaction), execute
' the command, and read back InputOutput parameters after execution. Save builders copy values
' column by column from a DataRowView, and several builders stamp the current UserID into
' @ActionBy.
Imports System.Data
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Nel

#Region "Deliver4HKDet"

    Public Function Deliver4HKDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Deliver4HKDetSave = New SqlCommand
        Deliver4HKDetSave.CommandType = CommandType.StoredProcedure
        Deliver4HKDetSave.CommandText = "Deliver4HKDetSave"
        With Deliver4HKDetSave.Parameters
            .Add("@DHKDMasterNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("DHKDMasterNum")
            ' The row's DHKDLineNum is bound to a parameter named @LineNum, not @DHKDLineNum. The
            ' name must match the procedure's declaration, because SqlClient binds
            ' stored-procedure parameters by name.
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV.Item("DHKDLineNum")
            ' InputOutput lets the procedure write a line number back into this parameter. The
            ' caller reads it from the command after execution, since the row itself is not
            ' updated by this code.
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@DHKDIsUseOriPrintName", SqlDbType.Bit).Value = aoDRV.Item("DHKDIsUseOriPrintName")
            .Add("@DHKDVersionDesc", SqlDbType.NVarChar, 50).Value = aoDRV.Item("DHKDVersionDesc")
            .Add("@DHKDPacketQty", SqlDbType.Int).Value = aoDRV.Item("DHKDPacketQty")
            .Add("@DHKDPacketUnitCode", SqlDbType.NVarChar, 10).Value = aoDRV.Item("DHKDPacketUnitCode")
            .Add("@DHKDPerQty", SqlDbType.Int).Value = aoDRV.Item("DHKDPerQty")
            .Add("@DHKDPerUnitCode", SqlDbType.NVarChar, 10).Value = aoDRV.Item("DHKDPerUnitCode")
            .Add("@DHKDMantissa", SqlDbType.Int).Value = aoDRV.Item("DHKDMantissa")
            .Add("@DHKDRemark", SqlDbType.NVarChar, 200).Value = aoDRV.Item("DHKDRemark")
            ' The status is never taken from the row. Every save through this builder sends
            ' "DRAFT", regardless of any status value the row holds.
            .Add("@DHKDStatusCode", SqlDbType.NVarChar, 10).Value = "DRAFT"

            ' DHKDPrintNum is copied from the row as is; a DBNull in the row reaches the procedure
            ' as SQL NULL.
            .Add("@DHKDPrintNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("DHKDPrintNum")

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' The row's stored version bytes go out as a Timestamp, so the procedure receives the
            ' version the row was loaded with. A DBNull version, as on a row never saved, is
            ' passed through unchanged.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("DHKDRowVersion")
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With
    End Function

#End Region

#Region "FinancialControlDeliveryPost"

    ''' <summary>
    ''' Sends only the print number and the acting user. No output parameter is declared, so any
    ''' result must come back through whichever execute call the caller uses.
    ''' </summary>
    Public Function FinancialControlDeliveryPost(ByVal FCDPrintNum As String) As SqlClient.SqlCommand
        FinancialControlDeliveryPost = New SqlClient.SqlCommand
        FinancialControlDeliveryPost.CommandType = CommandType.StoredProcedure
        FinancialControlDeliveryPost.CommandText = "FinancialControlDeliveryPost"
        With FinancialControlDeliveryPost.Parameters
            .Add("@FCDPrintNum", SqlDbType.VarChar, 30).Value = FCDPrintNum

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
    End Function

#End Region

#Region "Prn_Deliver4Mainland"

    Public Function Prn_Deliver4Mainland(ByVal DMNum As String) As SqlClient.SqlCommand
        Prn_Deliver4Mainland = New SqlClient.SqlCommand
        Prn_Deliver4Mainland.CommandType = CommandType.StoredProcedure
        Prn_Deliver4Mainland.CommandText = "Prn_Deliver4Mainland"
        With Prn_Deliver4Mainland.Parameters
            .Add("@DMNum", SqlDbType.VarChar, 30).Value = DMNum
        End With
    End Function

#End Region

#Region "GetFinancialControlDeliveryPostJob"

    Public Function GetFinancialControlDeliveryPostJob(ByVal FCDPrintNum As String, ByVal DMNum As String) As SqlClient.SqlCommand
        GetFinancialControlDeliveryPostJob = New SqlClient.SqlCommand
        GetFinancialControlDeliveryPostJob.CommandType = CommandType.StoredProcedure
        GetFinancialControlDeliveryPostJob.CommandText = "GetFinancialControlDeliveryPostJob"

        With GetFinancialControlDeliveryPostJob.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 30).Value = FCDPrintNum
            .Add("@DMNum", SqlDbType.NVarChar, 100).Value = DMNum
        End With
    End Function

#End Region

#Region "Deliver4MainlandPost"

    Public Function Deliver4MainlandPost(ByVal DMNum As String) As SqlClient.SqlCommand
        Deliver4MainlandPost = New SqlClient.SqlCommand
        Deliver4MainlandPost.CommandType = CommandType.StoredProcedure
        Deliver4MainlandPost.CommandText = "Deliver4MainlandPost"
        With Deliver4MainlandPost.Parameters
            .Add("@DMNum", SqlDbType.VarChar, 30).Value = DMNum

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
    End Function

#End Region

#Region "Prn_Deliver4HK"

    ''' <summary>
    ''' Keyed by DHKMNum as given. Prn_LocalDeliver4HK builds an identical parameter list against a
    ''' different procedure.
    ''' </summary>
    Public Function Prn_Deliver4HK(ByVal DHKMNum As String) As SqlClient.SqlCommand
        Prn_Deliver4HK = New SqlClient.SqlCommand
        Prn_Deliver4HK.CommandType = CommandType.StoredProcedure
        Prn_Deliver4HK.CommandText = "Prn_Deliver4HK"
        With Prn_Deliver4HK.Parameters
            .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
        End With
    End Function

#End Region

#Region "AccessTransportCostUserGetOne"

    ''' <summary>
    ''' Takes the user code as an argument and does not read UserID, so the caller chooses which
    ''' user is looked up.
    ''' </summary>
    Public Function AccessTransportCostUserGetOne(ByVal ATCUser As String) As SqlClient.SqlCommand
        AccessTransportCostUserGetOne = New SqlClient.SqlCommand
        AccessTransportCostUserGetOne.CommandType = CommandType.StoredProcedure
        AccessTransportCostUserGetOne.CommandText = "AccessTransportCostUserGetOne"
        With AccessTransportCostUserGetOne.Parameters
            .Add("@ATCUser", SqlDbType.NVarChar, 10).Value = ATCUser
        End With

    End Function

#End Region

#Region "SIFileList"

    Public Function SIFileList(ByVal SIPrintNum As String, ByVal SIFNum As String, ByVal StatusCode As String) As SqlClient.SqlCommand
        SIFileList = New SqlClient.SqlCommand
        SIFileList.CommandType = CommandType.StoredProcedure
        SIFileList.CommandText = "SIFileList"
        With SIFileList.Parameters
            .Add("@SIPrintNum", SqlDbType.VarChar, 30).Value = SIPrintNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
            .Add("@SIFNum", SqlDbType.NVarChar, 20).Value = SIFNum
        End With
    End Function

#End Region

#Region "SIFileGetOne"

    ''' <summary>
    ''' Empty SIID is mapped to DBNull.Value. Because VB treats Nothing = "" as True, a Nothing SIID
    ''' also becomes SQL NULL. IIf evaluates both branches and returns Object, which is harmless
    ''' here since both branches are plain values.
    ''' </summary>
    Public Function SIFileGetOne(ByVal SIID As String) As SqlCommand
        SIFileGetOne = New SqlCommand
        SIFileGetOne.CommandType = CommandType.StoredProcedure
        SIFileGetOne.CommandText = "SIFileGetOne"
        With SIFileGetOne.Parameters
            .Add("@SIID", SqlDbType.VarChar, 30).Value = IIf(SIID = "", DBNull.Value, SIID)
        End With
    End Function

#End Region

#Region "SIFileSave"

    ''' <summary>
    ''' Save builder for SI file rows. Two parameters are InputOutput, so after execution the caller
    ''' can read both the key and the line number the procedure settled on.
    ''' </summary>
    Public Function SIFileSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        SIFileSave = New SqlClient.SqlCommand
        SIFileSave.CommandType = CommandType.StoredProcedure
        SIFileSave.CommandText = "SIFileSave"
        With SIFileSave.Parameters
            ' The row's SINum column is sent under the name @SIID. Renaming either the column or
            ' the parameter breaks the binding.
            .Add("@SIID", SqlDbType.VarChar, 30).Value = aoDRV.Item("SINum")
            ' After execution, the key the procedure assigned or kept is found in
            ' Parameters("@SIID").Value, not in the DataRowView.
            .Item("@SIID").Direction = ParameterDirection.InputOutput
            .Add("@SIPrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("SIPrintNum")
            .Add("@SILineNum", SqlDbType.Int).Value = aoDRV.Item("SILineNum")
            ' @SILineNum is also returned through the same parameter, alongside @SIID.
            .Item("@SILineNum").Direction = ParameterDirection.InputOutput
            .Add("@SIDesc", SqlDbType.NVarChar, 250).Value = aoDRV.Item("SIDesc")
            ' SIIsCommom is spelled the same way in the column name and the parameter name, and
            ' both spellings must stay in step.
            .Add("@SIIsCommom", SqlDbType.Bit).Value = aoDRV.Item("SIIsCommom")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' The row version travels with the save so the procedure receives the version the row
            ' was read with.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("SIRowVersion")
            .Add("@SIEmailAddress", SqlDbType.VarChar, 50).Value = aoDRV.Item("SIEmailAddress")
            .Add("@SIJobPrintNum", SqlDbType.VarChar, 10).Value = aoDRV.Item("SIJobPrintNum")
            .Add("@SIIsSendMail", SqlDbType.Bit).Value = aoDRV.Item("SIIsSendMail")
        End With
    End Function

#End Region

#Region "GetSIServerPath"

    ''' <summary>
    ''' Single lookup keyed by a system code of up to 30 characters. The caller interprets whatever
    ''' result set the procedure returns.
    ''' </summary>
    Public Function GetSIServerPath(ByVal SYSP_Code As String) As SqlClient.SqlCommand
        GetSIServerPath = New SqlClient.SqlCommand
        GetSIServerPath.CommandType = CommandType.StoredProcedure
        GetSIServerPath.CommandText = "GetSIServerPath"
        With GetSIServerPath.Parameters
            .Add("@SYSP_Code", SqlDbType.NVarChar, 30).Value = SYSP_Code
        End With
    End Function

#End Region

#Region "SIFilePathUpdate"

    Public Function SIFilePathUpdate(ByVal SIID As String, ByVal SIFilePath As String) As SqlCommand
        SIFilePathUpdate = New SqlCommand
        SIFilePathUpdate.CommandType = CommandType.StoredProcedure
        SIFilePathUpdate.CommandText = "SIFilePathUpdate"
        With SIFilePathUpdate.Parameters
            .Add("@SIID", SqlDbType.VarChar, 30).Value = IIf(SIID = "", DBNull.Value, SIID)
            .Add("@SIFilePath", SqlDbType.NVarChar, 250).Value = SIFilePath
        End With
    End Function

    ''' <summary>
    ''' Three-argument overload: the same empty-to-NULL rule for SIID, plus the URL. Both path and
    ''' URL are sent as given, so empty strings are not turned into NULL.
    ''' </summary>
    Public Function SIFilePathUpdate(ByVal SIID As String, ByVal SIFilePath As String, ByVal SIFileURL As String) As SqlCommand
        SIFilePathUpdate = New SqlCommand
        SIFilePathUpdate.CommandType = CommandType.StoredProcedure
        SIFilePathUpdate.CommandText = "SIFilePathUpdate"
        With SIFilePathUpdate.Parameters
            .Add("@SIID", SqlDbType.VarChar, 30).Value = IIf(SIID = "", DBNull.Value, SIID)
            .Add("@SIFilePath", SqlDbType.NVarChar, 250).Value = SIFilePath
            .Add("@SIFileURL", SqlDbType.NVarChar, 250).Value = SIFileURL
        End With
    End Function

#End Region

#Region "SetSIFileEditCount"

    ''' <summary>
    ''' Sends only the SIID, with an empty or Nothing value turned into NULL.
    ''' </summary>
    Public Function SetSIFileEditCount(ByVal SIID As String) As SqlCommand
        SetSIFileEditCount = New SqlCommand
        SetSIFileEditCount.CommandType = CommandType.StoredProcedure
        SetSIFileEditCount.CommandText = "SetSIFileEditCount"
        With SetSIFileEditCount.Parameters
            .Add("@SIID", SqlDbType.VarChar, 30).Value = IIf(SIID = "", DBNull.Value, SIID)
        End With
    End Function

#End Region

#Region "Prn_LocalDeliver4HK"

    ''' <summary>
    ''' Same single DHKMNum parameter as Prn_Deliver4HK, sent to a different procedure.
    ''' </summary>
    Public Function Prn_LocalDeliver4HK(ByVal DHKMNum As String) As SqlClient.SqlCommand
        Prn_LocalDeliver4HK = New SqlClient.SqlCommand
        Prn_LocalDeliver4HK.CommandType = CommandType.StoredProcedure
        Prn_LocalDeliver4HK.CommandText = "Prn_LocalDeliver4HK"
        With Prn_LocalDeliver4HK.Parameters
            .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
        End With
    End Function

#End Region

#Region "Deliver4MainlandDel"

    Public Function Deliver4MainlandDel(ByVal DMNum As String) As SqlClient.SqlCommand
        Deliver4MainlandDel = New SqlClient.SqlCommand
        Deliver4MainlandDel.CommandType = CommandType.StoredProcedure
        Deliver4MainlandDel.CommandText = "Deliver4MainlandDel"
        With Deliver4MainlandDel.Parameters
            .Add("@DMNum", SqlDbType.VarChar, 30).Value = DMNum
        End With
    End Function

#End Region

#Region "Deliver4MainlandVOID"

    ''' <summary>
    ''' Same parameter list as Deliver4MainlandDel, aimed at a different procedure name.
    ''' </summary>
    Public Function Deliver4MainlandVOID(ByVal DMNum As String) As SqlCommand
        Deliver4MainlandVOID = New SqlCommand
        Deliver4MainlandVOID.CommandType = CommandType.StoredProcedure
        Deliver4MainlandVOID.CommandText = "Deliver4MainlandVOID"
        With Deliver4MainlandVOID.Parameters
            .Add("@DMNum", SqlDbType.VarChar, 30).Value = DMNum
        End With
    End Function

#End Region

#Region "Deliver4HKMasterPost"

    Public Function Deliver4HKMasterPost(ByVal DHKMNum As String) As SqlCommand
        Deliver4HKMasterPost = New SqlCommand
        Deliver4HKMasterPost.CommandType = CommandType.StoredProcedure
        Deliver4HKMasterPost.CommandText = "Deliver4HKMasterPost"
        With Deliver4HKMasterPost.Parameters
            .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = IIf(DHKMNum = "", DBNull.Value, DHKMNum)
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
    End Function

#End Region

#Region "SynchronizePCPLocalDelivery4HK"

    ''' <summary>
    ''' Sends only DHKMNum, mapped to NULL when empty or Nothing. No acting user is passed.
    ''' </summary>
    Public Function SynchronizePCPLocalDelivery4HK(ByVal DHKMNum As String) As SqlClient.SqlCommand
        SynchronizePCPLocalDelivery4HK = New SqlClient.SqlCommand
        SynchronizePCPLocalDelivery4HK.CommandType = CommandType.StoredProcedure
        SynchronizePCPLocalDelivery4HK.CommandText = "SynchronizePCPLocalDelivery4HK"
        With SynchronizePCPLocalDelivery4HK.Parameters
            .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = IIf(DHKMNum = "", DBNull.Value, DHKMNum)
        End With
    End Function

#End Region

#Region "Deliver4HKMasterDel"

    ''' <summary>
    ''' Master-level counterpart of Deliver4HKDetDel, keyed by DHKMNum alone with the same
    ''' empty-to-NULL mapping.
    ''' </summary>
    Public Function Deliver4HKMasterDel(ByVal DHKMNum As String) As SqlCommand
        Deliver4HKMasterDel = New SqlCommand
        Deliver4HKMasterDel.CommandType = CommandType.StoredProcedure
        Deliver4HKMasterDel.CommandText = "Deliver4HKMasterDel"
        With Deliver4HKMasterDel.Parameters
            .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = IIf(DHKMNum = "", DBNull.Value, DHKMNum)
        End With
    End Function

#End Region

#Region "Deliver4HKDetDel"

    ''' <summary>
    ''' Two-part key: the master number is mapped empty-to-NULL, while the line number is an
    ''' Integer. An Integer cannot be Nothing, so a line of 0 is sent as 0, never as NULL.
    ''' </summary>
    Public Function Deliver4HKDetDel(ByVal DHKDMasterNum As String, ByVal DHKDLineNum As Integer) As SqlCommand
        Deliver4HKDetDel = New SqlCommand
        Deliver4HKDetDel.CommandType = CommandType.StoredProcedure
        Deliver4HKDetDel.CommandText = "Deliver4HKDetDel"
        With Deliver4HKDetDel.Parameters
            .Add("@DHKDMasterNum", SqlDbType.VarChar, 30).Value = IIf(DHKDMasterNum = "", DBNull.Value, DHKDMasterNum)
            .Add("@DHKDLineNum", SqlDbType.Int).Value = DHKDLineNum
        End With
    End Function

#End Region

#Region "SIFileDel"

    ''' <summary>
    ''' SIID is passed as given, without the empty-to-DBNull mapping that SIFileGetOne and
    ''' SIFilePathUpdate apply. An empty string therefore reaches the procedure as an empty string.
    ''' </summary>
    Public Function SIFileDel(ByVal SIID As String) As SqlCommand
        SIFileDel = New SqlCommand
        SIFileDel.CommandType = CommandType.StoredProcedure
        SIFileDel.CommandText = "SIFileDel"
        With SIFileDel.Parameters
            .Add("@SIID", SqlDbType.VarChar, 30).Value = SIID
        End With
    End Function

#End Region

#Region "PackingOSOMasterList"

    ''' <summary>
    ''' List filter builder. LangSeqNum is not an argument and is read from outside the call when
    ''' the command is built. IsFactPrice is sent as a Bit, so True becomes 1 and False becomes 0.
    ''' </summary>
    Public Function PackingOSOMasterList(ByVal POSOMPrintNum As String, ByVal StatusCode As String, ByVal BeginDate As String, ByVal EndDate As String, ByVal IsFactPrice As Boolean) As SqlCommand
        PackingOSOMasterList = New SqlCommand
        PackingOSOMasterList.CommandType = CommandType.StoredProcedure
        PackingOSOMasterList.CommandText = "PackingOSOMasterList"
        With PackingOSOMasterList.Parameters
            .Add("@POSOMPrintNum", SqlDbType.VarChar, 30).Value = POSOMPrintNum
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
            .Add("@LangSeqNum", SqlDbType.NVarChar, 10).Value = LangSeqNum
            ' BeginDate and EndDate arrive as strings but are bound to DateTime parameters.
            ' SqlClient converts them only when the command executes, so text that cannot be
            ' parsed fails at execution, not while building.
            .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
            .Add("@EndDate", SqlDbType.DateTime).Value = EndDate
            .Add("@IsFactPrice", SqlDbType.Bit).Value = IsFactPrice
        End With
    End Function

#End Region

#Region "PackingOSOMasterGetOne"

    ''' <summary>
    ''' Fetches one master by number, with an empty or Nothing number sent as NULL.
    ''' </summary>
    Public Function PackingOSOMasterGetOne(ByVal POSOMNum As String) As SqlCommand
        PackingOSOMasterGetOne = New SqlCommand
        PackingOSOMasterGetOne.CommandType = CommandType.StoredProcedure
        PackingOSOMasterGetOne.CommandText = "PackingOSOMasterGetOne"
        With PackingOSOMasterGetOne.Parameters
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = IIf(POSOMNum = "", DBNull.Value, POSOMNum)
        End With
    End Function

#End Region

#Region "PackingOSOMasterSave"

    ''' <summary>
    ''' Master save built from one row. All columns named below must exist in the bound view.
    ''' </summary>
    Public Function PackingOSOMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        PackingOSOMasterSave = New SqlCommand
        PackingOSOMasterSave.CommandType = CommandType.StoredProcedure
        PackingOSOMasterSave.CommandText = "PackingOSOMasterSave"
        With PackingOSOMasterSave.Parameters
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("POSOMNum")
            ' InputOutput returns the master number the procedure used, which matters when the row
            ' had none yet. The caller must copy it back into the row after execution.
            .Item("@POSOMNum").Direction = ParameterDirection.InputOutput
            .Add("@POSOMPrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("POSOMPrintNum")
            .Add("@POSOMSupporterCode", SqlDbType.NVarChar, 20).Value = aoDRV.Item("POSOMSupporterCode")
            .Add("@POSOMSuppContactPerson", SqlDbType.NVarChar, 20).Value = aoDRV.Item("POSOMSuppContactPerson")
            .Add("@POSOMNotifyDate", SqlDbType.DateTime).Value = aoDRV.Item("POSOMNotifyDate")
            .Add("@POSOMIDeadLine", SqlDbType.DateTime).Value = aoDRV.Item("POSOMIDeadLine")
            .Add("@POSOMIsComeBack", SqlDbType.Bit).Value = aoDRV.Item("POSOMIsComeBack")
            .Add("@POSOMRemark", SqlDbType.NVarChar, 250).Value = aoDRV.Item("POSOMRemark")
            .Add("@POSOMPKNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("POSOMPKNum")
            .Add("@POSOMBookLineNum", SqlDbType.Int).Value = aoDRV.Item("POSOMBookLineNum")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' @RowVersion is added last here, while @SaveMode and @ActionBy come earlier. Because
            ' binding is by name, this order differs from the other save builders without effect.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("POSOMRowVersion")
        End With
    End Function

#End Region

#Region "PackingOSODetGetAll"

    ''' <summary>
    ''' Loads all detail lines for one master number, sent as given without empty-to-NULL mapping.
    ''' </summary>
    Public Function PackingOSODetGetAll(ByVal POSODMasterNum As String) As SqlCommand
        PackingOSODetGetAll = New SqlCommand
        PackingOSODetGetAll.CommandType = CommandType.StoredProcedure
        PackingOSODetGetAll.CommandText = "PackingOSODetGetAll"
        With PackingOSODetGetAll.Parameters
            .Add("@POSODMasterNum", SqlDbType.VarChar, 30).Value = POSODMasterNum
        End With
    End Function

#End Region

#Region "PackingOSODetGetOne"

    ''' <summary>
    ''' Single detail line by master number and Integer line number. Only the master part is mapped
    ''' to NULL when empty.
    ''' </summary>
    Public Function PackingOSODetGetOne(ByVal POSODMasterNum As String, ByVal POSODLineNum As Integer) As SqlCommand
        PackingOSODetGetOne = New SqlCommand
        PackingOSODetGetOne.CommandType = CommandType.StoredProcedure
        PackingOSODetGetOne.CommandText = "PackingOSODetGetOne"
        With PackingOSODetGetOne.Parameters
            .Add("@POSODMasterNum", SqlDbType.VarChar, 30).Value = IIf(POSODMasterNum = "", DBNull.Value, POSODMasterNum)
            .Add("@POSODLineNum", SqlDbType.Int).Value = POSODLineNum
        End With
    End Function

#End Region

#Region "PackingOSODetSave"

    Public Function PackingOSODetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        PackingOSODetSave = New SqlCommand
        PackingOSODetSave.CommandType = CommandType.StoredProcedure
        PackingOSODetSave.CommandText = "PackingOSODetSave"
        With PackingOSODetSave.Parameters
            .Add("@POSODMasterNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("POSODMasterNum")
            ' @LineNum takes the row's POSODLineNum, and any line number the procedure writes back
            ' is read from this parameter after execution.
            .Add("@LineNum", SqlDbType.Int).Value = aoDRV.Item("POSODLineNum")
            .Item("@LineNum").Direction = ParameterDirection.InputOutput
            .Add("@POSODSubPrintNum", SqlDbType.NVarChar, 5).Value = aoDRV.Item("POSODSubPrintNum")
            .Add("@POSODBookparkCode", SqlDbType.NVarChar, 20).Value = aoDRV.Item("POSODBookparkCode")
            .Add("@POSODRountingCode", SqlDbType.NVarChar, 20).Value = aoDRV.Item("POSODRountingCode")
            .Add("@POSODUnitCode", SqlDbType.NVarChar, 10).Value = aoDRV.Item("POSODUnitCode")
            .Add("@POSODQty", SqlDbType.Int).Value = aoDRV.Item("POSODQty")
            .Add("@POSODRemark", SqlDbType.NVarChar, 250).Value = aoDRV.Item("POSODRemark")
            ' Every detail saved through this builder goes out as "DRAFT", whatever status the row
            ' carries.
            .Add("@POSODStatusCode", SqlDbType.NVarChar, 10).Value = "DRAFT"
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("POSODRowVersion")
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

            ' These Decimal parameters leave Precision and Scale at their defaults. Only
            ' @POSOD_FactSum below is given an explicit shape.
            .Add("@POSOD_Price", SqlDbType.Decimal).Value = aoDRV.Item("POSOD_Price")
            .Add("@POSOD_Sum", SqlDbType.Decimal).Value = aoDRV.Item("POSOD_Sum")

            .Add("@POSOD_FactPrice", SqlDbType.Decimal).Value = aoDRV.Item("POSOD_FactPrice")
            ' @POSOD_Count is an Int, unlike the surrounding price and sum values, which are
            ' Decimal.
            .Add("@POSOD_Count", SqlDbType.Int).Value = aoDRV.Item("POSOD_Count")

            .Add("@POSOD_FactSum", SqlDbType.Decimal).Value = aoDRV.Item("POSOD_FactSum")
            ' These lines reach the same Parameters collection that the With block targets,
            ' declaring @POSOD_FactSum as decimal(18,4). That allows 18 digits in total, 4 after
            ' the point, so up to 14 digits before it.
            PackingOSODetSave.Parameters("@POSOD_FactSum").Precision = CType(18, Byte)
            PackingOSODetSave.Parameters("@POSOD_FactSum").Scale = CType(4, Byte)
        End With
    End Function

#End Region

#Region "Prn_PackingOSO"

    ''' <summary>
    ''' Print builder for one packing OSO master, keyed by POSOMNum as given.
    ''' </summary>
    Public Function Prn_PackingOSO(ByVal POSOMNum As String) As SqlClient.SqlCommand
        Prn_PackingOSO = New SqlClient.SqlCommand
        Prn_PackingOSO.CommandType = CommandType.StoredProcedure
        Prn_PackingOSO.CommandText = "Prn_PackingOSO"
        With Prn_PackingOSO.Parameters
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum
        End With
    End Function

#End Region

#Region "PackingOSOPost"

    ''' <summary>
    ''' Sends the master number and the acting user. There is no output parameter and no
    ''' empty-to-NULL mapping.
    ''' </summary>
    Public Function PackingOSOPost(ByVal POSOMNum As String) As SqlClient.SqlCommand
        PackingOSOPost = New SqlClient.SqlCommand
        PackingOSOPost.CommandType = CommandType.StoredProcedure
        PackingOSOPost.CommandText = "PackingOSOPost"
        With PackingOSOPost.Parameters
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
    End Function

#End Region

End Module
End Namespace
