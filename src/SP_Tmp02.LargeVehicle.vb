' Builds SqlCommand objects for stored procedures that read and change large-vehicle headers,
' their detail lines and pack-master records; none of them executes anything. Each function
' creates a new command, marks it as a stored procedure, names the procedure and adds typed
' parameters taken from its arguments, from a DataRowView, or from the shared Login values
' (UserID, LangSeqNum, CompanyCode). No connection or transaction is set on any command, so the
' caller must attach one before executing. Parameters marked InputOutput can be read back from the
' returned command's Parameters collection after it runs. Many commands carry a RowVersion
' timestamp that the caller obtained from an earlier read of the same record.
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP_Tmp02



    Public Function LargeVehicleDetSave(ByVal asType As String, ByVal asLVnum As String, ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        LargeVehicleDetSave = New SqlClient.SqlCommand
        With LargeVehicleDetSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetSave"
            With .Parameters
                ' The header number always comes from the asLVnum argument, never from the row, so
                ' the row view need not contain an LVNum column.
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVnum
                Select Case asType
                    Case "List"
                        .Add("@LineNum", SqlDbType.Int).Value = System.DBNull.Value
                        .Item("@LineNum").Direction = System.Data.ParameterDirection.InputOutput
                    Case "Form"
                        .Add("@LineNum", SqlDbType.Int).Value = aoDRV("LineNum")
                        .Item("@LineNum").Direction = System.Data.ParameterDirection.InputOutput
                    Case Else
                        .Add("@LineNum", SqlDbType.Int).Value = aoDRV("LineNum")
                End Select
                .Add("@PrintNum", EnumUDT.EnumUDTType.ActionBy).Value = aoDRV("PrintNum")
                ' Every aoDRV("...") read below needs that column in the row view, because the
                ' DataRowView indexer fails on a name it does not contain. A DBNull cell passes
                ' through unchanged as a SQL NULL.
                .Add("@DetLineNum", SqlDbType.Int).Value = aoDRV("DetLineNum")

                .Add("@BookTitle", SqlDbType.NVarChar, 150).Value = aoDRV("BookTitle")
                .Add("@Description", SqlDbType.NVarChar, 500).Value = aoDRV("Description")
                .Add("@Qty", SqlDbType.Decimal).Value = aoDRV("Qty")
                .Add("@SubBarch", SqlDbType.Int).Value = aoDRV("SubBarch")
                .Add("@TitleBarch", SqlDbType.Int).Value = aoDRV("TitleBarch")
                .Add("@SeqPalletMinNum", SqlDbType.Int).Value = aoDRV("SeqPalletMinNum")
                .Add("@SeqPalletMaxNum", SqlDbType.Int).Value = aoDRV("SeqPalletMaxNum")
                .Add("@NumOfCarton", SqlDbType.Int).Value = aoDRV("NumOfCarton")
                .Add("@UnitOfCarton", SqlDbType.Int).Value = aoDRV("UnitOfCarton")
                .Add("@NumOfPallet", SqlDbType.Int).Value = aoDRV("NumOfPallet")
                .Add("@NumOfBook", SqlDbType.Int).Value = aoDRV("NumOfBook")
                .Add("@UnitOfBook", SqlDbType.Int).Value = aoDRV("UnitOfBook")
                .Add("@NumOfRemain", SqlDbType.Int).Value = aoDRV("NumOfRemain")
                .Add("@Length", SqlDbType.Decimal).Value = aoDRV("Length")
                .Add("@Width", SqlDbType.Decimal).Value = aoDRV("Width")
                .Add("@Height", SqlDbType.Decimal).Value = aoDRV("Height")
                ' No size is given for @Remark or @Processor, so ADO.NET infers the size of these
                ' input parameters from the value supplied.
                .Add("@Remark", SqlDbType.NVarChar).Value = aoDRV("Remark")
                .Add("@NetWeight", SqlDbType.Decimal).Value = aoDRV("NetWeight")
                .Add("@GrossWeight", SqlDbType.Decimal).Value = aoDRV("GrossWeight")
                .Add("@Processor", SqlDbType.NVarChar).Value = aoDRV("Processor")
                ' The acting user is the logged-in user, whatever the row holds.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' asSaveMode is passed through as text; the procedure interprets its values.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
    End Function
    Public Function LargeVehicleDetGetOne(ByVal asLVNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        LargeVehicleDetGetOne = New SqlClient.SqlCommand
        With LargeVehicleDetGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetGetOne"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = IIf(asLVNum = Nothing, System.DBNull.Value, asLVNum)
                .Add("@LineNum", SqlDbType.Int).Value = IIf(aiLineNum = 0, System.DBNull.Value, aiLineNum)
                ' The session's language sequence number is sent so the procedure receives the
                ' current user's language setting.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
    End Function
    ''' <summary>
    ''' Lists all detail lines of one header. Unlike the single-line read above, Nothing is not
    ''' mapped to DBNull here.
    ''' </summary>
    Public Function LargeVehicleDetList(ByVal asLVNum As String) As SqlClient.SqlCommand
        LargeVehicleDetList = New SqlClient.SqlCommand
        With LargeVehicleDetList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetList"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
    End Function
    Public Function LargeVehiclePost(ByVal asLVNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        LargeVehiclePost = New SqlClient.SqlCommand
        With LargeVehiclePost
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehiclePost"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVNum
                .Item("@LVNum").Direction = System.Data.ParameterDirection.InputOutput
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function
    ''' <summary>
    ''' Fetches candidate lines keyed by pack number and print number rather than by a large-vehicle
    ''' number. No Login value is sent.
    ''' </summary>
    Public Function LargeVehicleDetPopUpList(ByVal asPKNum As String, ByVal asPrintNum As String) As SqlClient.SqlCommand
        LargeVehicleDetPopUpList = New SqlClient.SqlCommand
        With LargeVehicleDetPopUpList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetPopUpList"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
    End Function
    ''' <summary>
    ''' Despite its prefix, asLineNo is an Integer and is sent as an Int.
    ''' </summary>
    Public Function PackLargeVehicleUpd(ByVal asPKNum As String, ByVal asPrintNum As String, ByVal asLineNo As Integer) As SqlClient.SqlCommand
        PackLargeVehicleUpd = New SqlClient.SqlCommand
        With PackLargeVehicleUpd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackLargeVehicleUpd"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNo", SqlDbType.Int).Value = asLineNo
            End With
        End With
    End Function
    ''' <summary>
    ''' Takes the same two keys as the pop-up list but calls a different procedure.
    ''' </summary>
    Public Function PackLargeVehicleDet(ByVal asPKNum As String, ByVal asPrintNum As String) As SqlClient.SqlCommand
        PackLargeVehicleDet = New SqlClient.SqlCommand
        With PackLargeVehicleDet
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackLargeVehicleDet"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
    End Function
    Public Function LargeVehicleDetDel(ByVal asLVNum As String, ByVal aiLineNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        LargeVehicleDetDel = New SqlClient.SqlCommand
        With LargeVehicleDetDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDetDel"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
                .Item("@RowVersion").Direction = System.Data.ParameterDirection.InputOutput
            End With
        End With
    End Function
    ''' <summary>
    ''' Every value except ActionBy comes from the row view, so the row must contain each column
    ''' named below.
    ''' </summary>
    Public Function PackMasterLargeVehicleSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        PackMasterLargeVehicleSave = New SqlClient.SqlCommand
        With PackMasterLargeVehicleSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterLargeVehicleSave"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = aoDRV("PKNum")
                ' @LineNum is declared VarChar(15) here, whereas the other large-vehicle commands
                ' send it as an Int.
                .Add("@LineNum", SqlDbType.VarChar, 15).Value = aoDRV("LineNum")
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("PrintNum")
                .Add("@PrintDetLineNum", SqlDbType.Int).Value = aoDRV("PrintDetLineNum")
                .Add("@Type", SqlDbType.NVarChar, 10).Value = aoDRV("Type")
                .Add("@NumOfPallet", SqlDbType.Int).Value = aoDRV("NumOfPallet")
                .Add("@NumOfCarton", SqlDbType.Int).Value = aoDRV("NumOfCarton")
                .Add("@NumOfBook", SqlDbType.Int).Value = aoDRV("NumOfBook")
                .Add("@NumOfRemain", SqlDbType.Int).Value = aoDRV("NumOfRemain")
                .Add("@WeightPerBox", SqlDbType.Decimal).Value = aoDRV("WeightPerBox")
                .Add("@WeightPerPallet", SqlDbType.Decimal).Value = aoDRV("WeightPerPallet")
                .Add("@Length", SqlDbType.Decimal).Value = aoDRV("Length")
                .Add("@Width", SqlDbType.Decimal).Value = aoDRV("Width")
                .Add("@Height", SqlDbType.Decimal).Value = aoDRV("Height")
                ' @NetWeight is filled from the WeightPerBox column and @GrossWeight from
                ' WeightPerPallet, so each of those columns is sent twice.
                .Add("@NetWeight", SqlDbType.Decimal).Value = aoDRV("WeightPerBox")
                .Add("@GrossWeight", SqlDbType.Decimal).Value = aoDRV("WeightPerPallet")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
    End Function
    ''' <summary>
    ''' Voids a header. It sends only the key, the acting user and the caller's timestamp.
    ''' </summary>
    Public Function LargeVehicleVoid(ByVal asLVNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        LargeVehicleVoid = New SqlClient.SqlCommand
        With LargeVehicleVoid
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleVoid"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function

    ''' <summary>
    ''' Takes no parameters; the procedure is called as-is.
    ''' </summary>
    Public Function TransCompanyListCombo() As SqlClient.SqlCommand
        TransCompanyListCombo = New SqlClient.SqlCommand
        With TransCompanyListCombo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TransCompanyListCombo"
        End With
    End Function
    ''' <summary>
    ''' Deletes a header with the same three parameters as the void command.
    ''' </summary>
    Public Function LargeVehicleDel(ByVal asLVNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        LargeVehicleDel = New SqlClient.SqlCommand
        With LargeVehicleDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleDel"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function
    Public Function LargeVehicleSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        LargeVehicleSave = New SqlClient.SqlCommand
        With LargeVehicleSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleSave"
            With .Parameters
                .Add("@LV_Num", SqlDbType.VarChar, 30).Value = aoDRV("LV_Num")
                .Item("@LV_Num").Direction = System.Data.ParameterDirection.InputOutput
                .Add("@LV_FollowPersonCode", SqlDbType.VarChar, 10).Value = aoDRV("LV_FollowPersonCode")
                .Add("@LV_CantonSizeCode", SqlDbType.VarChar, 10).Value = aoDRV("LV_CantonSizeCode")
                .Add("@LV_LicensePlate", SqlDbType.VarChar, 10).Value = aoDRV("LV_LicensePlate")
                ' The departure value is sent as VarChar(10), so the row's value is converted to
                ' text of that type rather than to a date type.
                .Add("@LV_DepartureOn", SqlDbType.VarChar, 10).Value = aoDRV("LV_DepartureOn")
                .Add("@LV_Remark", SqlDbType.NVarChar, 500).Value = aoDRV("LV_Remark")
                .Add("@LV_TransCost", SqlDbType.Decimal).Value = aoDRV("LV_TransCost")
                .Add("@LV_ContainerNum", SqlDbType.NVarChar, 20).Value = aoDRV("LV_ContainerNum")
                .Add("@LV_DeclaratForm", SqlDbType.NVarChar, 20).Value = aoDRV("LV_DeclaratForm")
                .Add("@LV_StripPaperNum", SqlDbType.NVarChar, 20).Value = aoDRV("LV_StripPaperNum")
                .Add("@LV_ShipBookNum", SqlDbType.NVarChar, 20).Value = aoDRV("LV_ShipBookNum")
                .Add("@LV_CreateOn", SqlDbType.NVarChar, 20).Value = aoDRV("LV_CreateOn")
                ' Both @LV_CreateBy and @LV_UpdateBy are set to the logged-in user regardless of
                ' what the row holds. Which of them the procedure keeps for a given save mode is
                ' decided inside the procedure.
                .Add("@LV_CreateBy", SqlDbType.NVarChar, 20).Value = Login.UserID
                .Add("@LV_UpdateOn", SqlDbType.NVarChar, 20).Value = aoDRV("LV_UpdateOn")
                .Add("@LV_UpdateBy", SqlDbType.NVarChar, 20).Value = Login.UserID
                ' The row's RowVersion goes in, and the parameter is InputOutput so a returned
                ' value can be copied back into the row after the save.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Item("@RowVersion").Direction = System.Data.ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                ' The company code comes from the login session, not from the row.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With
    End Function
    Public Function LargeVehicleGetOne(ByVal asLVnum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        LargeVehicleGetOne = New SqlClient.SqlCommand
        With LargeVehicleGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleGetOne"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVnum
            End With
        End With
    End Function

    ''' <summary>
    ''' Posts a pack master. This command and the PackMaster commands that follow share the same
    ''' three parameters: the pack number, the logged-in user and the caller's timestamp.
    ''' </summary>
    Public Function PackMasterPost(ByVal asPKNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        PackMasterPost = New SqlClient.SqlCommand
        With PackMasterPost
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterPost"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function
    ''' <summary>
    ''' Deletes a pack master, identified by PKNum and checked against the caller's timestamp.
    ''' </summary>
    Public Function PackMasterDel(ByVal asPKNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        PackMasterDel = New SqlClient.SqlCommand
        With PackMasterDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterDel"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function
    ''' <summary>
    ''' Reopens a pack master and adds a status code to the shared parameters. The code is passed
    ''' through as text.
    ''' </summary>
    Public Function PackMasterReOpen(ByVal asPKNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        PackMasterReOpen = New SqlClient.SqlCommand
        With PackMasterReOpen
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterReOpen"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function
    ''' <summary>
    ''' Voids a pack master with the shared three parameters.
    ''' </summary>
    Public Function PackMasterVoid(ByVal asPKNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        PackMasterVoid = New SqlClient.SqlCommand
        With PackMasterVoid
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterVoid"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function
    ''' <summary>
    ''' Approves a pack master. IsFirstApprove is a String sent as NVarChar(100); the procedure
    ''' interprets its value.
    ''' </summary>
    Public Function PackMasterApprove(ByVal asPKNum As String, ByVal aoRowVersion As Object, ByVal IsFirstApprove As String) As SqlClient.SqlCommand
        PackMasterApprove = New SqlClient.SqlCommand
        With PackMasterApprove
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterApprove"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
                .Add("@IsFirstApprove", SqlDbType.NVarChar, 100).Value = IsFirstApprove
            End With
        End With
    End Function

    ''' <summary>
    ''' Retrieves a pack master with the shared three parameters.
    ''' </summary>
    Public Function PackMasterRetrieve(ByVal asPKNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        PackMasterRetrieve = New SqlClient.SqlCommand
        With PackMasterRetrieve
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterRetrieve"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function
    ''' <summary>
    ''' Calls the complement procedure for a pack master with the shared three parameters.
    ''' </summary>
    Public Function PackMasterComplement(ByVal asPKNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        PackMasterComplement = New SqlClient.SqlCommand
        With PackMasterComplement
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterComplement"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function
    ''' <summary>
    ''' Calls the back procedure for a pack master with the shared three parameters, like the
    ''' commands above.
    ''' </summary>
    Public Function PackMasterBack(ByVal asPKNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        PackMasterBack = New SqlClient.SqlCommand
        With PackMasterBack
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterBack"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
    End Function


End Module
End Namespace
