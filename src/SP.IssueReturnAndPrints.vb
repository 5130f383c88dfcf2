' Builds ready-to-run stored procedure commands for login groups, material issue and item return
' steps, item movements, inventory transaction logs, maintenance schedules, machines, companies,
' user passwords and printed documents. Each function creates a new SqlCommand that calls the
' procedure with its own name, binds typed parameters and returns the command without a
' connection. The caller must attach a connection, and any transaction, before it executes the
' command. Save functions copy columns out of a DataRowView, and action functions take a document
' number. Most state-changing commands stamp @ActionBy from Login.UserID, and the inventory log
' lookups take company and language from Login, so Login must be filled before those commands are
' built.
Namespace Library
Partial Public Module SP

    Public Function LoginGroupDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' Each call creates a separate command, so no state is shared between callers. The caller
        ' owns the returned object and is responsible for disposing it after it runs.
        Dim loCmd As New SqlClient.SqlCommand

        ' With the StoredProcedure type, CommandText is read as a procedure name rather than SQL
        ' text. SqlClient sends parameters by name, so the order in which they are added below
        ' does not matter.
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LoginGroupDel"

        With loCmd.Parameters
            ' The declared size caps what is sent. A code longer than 10 characters is cut to 10
            ' characters when the command executes, and no error is raised here.
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            ' Login.UserID is read when the command is built, not when it runs. A command built
            ' before a user change therefore carries the earlier user.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Each aoDRV("...") lookup is by column name, so the view must expose every LGRP_ column
    ''' listed here, or the indexer throws before any command is returned. DBNull values in the row
    ''' are sent as SQL NULL. asSaveMode is passed through unchanged, and this module gives it no
    ''' meaning.
    ''' </summary>
    Public Function LoginGroupSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LoginGroupSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("LGRP_Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("LGRP_Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("LGRP_Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("LGRP_Desc_3")
            .Add("@SortSeqNum", SqlDbType.Int).Value = aoDRV("LGRP_SortSeqNum")
            .Add("@IsProtect", SqlDbType.Bit).Value = aoDRV("LGRP_IsProtect")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("LGRP_IsSuspend")
            ' The rowversion is taken as it is held in the view. The row must therefore have been
            ' loaded with the LGRP_RowVersion column present.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("LGRP_RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    Public Function LoginGroupGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "LoginGroupGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' The issue commands (reopen, approve, issue, void) share one shape: the issue number as
    ''' VarChar(15) plus the acting user. They differ only in the procedure they call, and nothing
    ''' here checks the document's current state before the command is built.
    ''' </summary>
    Public Function MAIssueMasterReOpen(ByVal asMINum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MAIssueMasterReOpen"

        With loCmd.Parameters
            .Add("@MINUm", SqlDbType.VarChar, 15).Value = asMINum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function MAIssueMasterApprove(ByVal asMINum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MAIssueMasterApprove"

        With loCmd.Parameters
            .Add("@MINUm", SqlDbType.VarChar, 15).Value = asMINum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

        Public Function MAIssueMasterIssue(ByVal asMINum As String) As SqlClient.SqlCommand
            Dim loCmd As New SqlClient.SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "MAIssueMasterIssue"

            With loCmd.Parameters
                .Add("@MINUm", SqlDbType.VarChar, 15).Value = asMINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        Public Function MAIssueMasterVoid(ByVal asMINum As String) As SqlClient.SqlCommand
            Dim loCmd As New SqlClient.SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "MAIssueMasterVoid"

            With loCmd.Parameters
                .Add("@MINUm", SqlDbType.VarChar, 15).Value = asMINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        Public Function MAIssueMasterVoid4RollBack(ByVal asMINum As String) As SqlClient.SqlCommand
            Dim loCmd As New SqlClient.SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "MAIssueMasterVoid4RollBack"

            With loCmd.Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asMINum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        ''' <summary>
        ''' The item return commands follow the issue commands: the return number as VarChar(15)
        ''' plus Login.UserID. The caller chooses post, approve, return or void by which function it
        ''' calls, and no state check happens here.
        ''' </summary>
        Public Function ItemReturnMasterPost(ByVal asITRNum As String) As SqlClient.SqlCommand
            Dim loCmd As New SqlClient.SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnMasterPost"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        Public Function ItemReturnMasterApprove(ByVal asITRNum As String) As SqlClient.SqlCommand
            Dim loCmd As New SqlClient.SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnMasterApprove"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        Public Function ItemReturnMasterReturn(ByVal asITRNum As String) As SqlClient.SqlCommand
            Dim loCmd As New SqlClient.SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnMasterReturn"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        Public Function ItemReturnMasterVoid(ByVal asITRNum As String) As SqlClient.SqlCommand
            Dim loCmd As New SqlClient.SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnMasterVoid"

            With loCmd.Parameters
                .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

        Public Function ItemReturnMasterVoid4Rollback(ByVal asITRNum As String) As SqlClient.SqlCommand
            Dim loCmd As New SqlClient.SqlCommand

            loCmd.CommandType = CommandType.StoredProcedure
            loCmd.CommandText = "ItemReturnMasterVoid4Rollback"

            With loCmd.Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 15).Value = asITRNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

            Return loCmd
        End Function

    ''' <summary>
    ''' Post, Out and In for item movements all bind the movement number as VarChar(15) plus the
    ''' acting user. Only the procedure name differs between them.
    ''' </summary>
    Public Function ItemMovementPost(ByVal asITMONum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ItemMovementPost"

        With loCmd.Parameters
            .Add("@ITMONum", SqlDbType.VarChar, 15).Value = asITMONum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Company and language come from Login rather than from arguments, so the result follows
    ''' whoever is logged in. LangSeqNum is bound as TinyInt, so it must fit between 0 and 255.
    ''' </summary>
    Public Function InventTransLogMasterGetOne(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "InventTransLogMasterGetOne"

        With loCmd.Parameters
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The item number is limited to 20 characters and the warehouse code to 10. Company and
    ''' language come from Login, as in InventTransLogMasterGetOne.
    ''' </summary>
    Public Function InventTransLogGetAll(ByVal asItemNum As String, ByVal asWarehouseCode As String, _
                           ByVal asTransDateFrom As String, ByVal asTransDateTo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "InventTransLogGetAll"

        With loCmd.Parameters
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = asWarehouseCode
            ' The date bounds arrive as strings but are bound to DateTime parameters. The provider
            ' converts them when the command executes, so a string it cannot read as a date fails
            ' at execution time, not in this function.
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = asTransDateFrom
            .Add("@TransDateTo", SqlDbType.DateTime).Value = asTransDateTo
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes no arguments and binds no parameters. The command only names the procedure.
    ''' </summary>
    Public Function MaintScheduleList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MaintScheduleList"

        Return loCmd
    End Function

    Public Function MaintScheduleDel(ByVal asMSNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MaintScheduleDel"

        With loCmd.Parameters
            .Add("@MSNum", SqlDbType.VarChar, 15).Value = asMSNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The maintenance window is sent as separate SmallInt hour and minute fields rather than as
    ''' times. For example, 8:30 to 10:15 goes as FromHour 8, FromMin 30, ToHour 10 and ToMin 15.
    ''' Nothing here checks that the values are within clock ranges or that the end comes after the
    ''' start.
    ''' </summary>
    Public Function MaintScheduleSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MaintScheduleSave"

        With loCmd.Parameters
            .Add("@MSNum", SqlDbType.VarChar, 15).Value = aoDRV("MS_MSNum")
            ' The description allows up to 200 characters, and longer text is cut at that size
            ' when sent.
            .Add("@Desc", SqlDbType.NVarChar, 200).Value = aoDRV("MS_Desc")
            .Add("@MachineID", SqlDbType.VarChar, 10).Value = aoDRV("MS_MachineID")
            .Add("@MaintDate", SqlDbType.DateTime).Value = aoDRV("MS_MaintDate")
            .Add("@FromHour", SqlDbType.SmallInt).Value = aoDRV("MS_FromHour")
            .Add("@FromMin", SqlDbType.SmallInt).Value = aoDRV("MS_FromMin")
            .Add("@ToHour", SqlDbType.SmallInt).Value = aoDRV("MS_ToHour")
            .Add("@ToMin", SqlDbType.SmallInt).Value = aoDRV("MS_ToMin")
            ' The view must include MS_RowVersion. The value is passed through exactly as it was
            ' loaded.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MS_RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    Public Function MaintScheduleGetOne(ByVal asMSNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MaintScheduleGetOne"

        With loCmd.Parameters
            .Add("@MSNum", SqlDbType.VarChar, 15).Value = asMSNum
        End With

        Return loCmd
    End Function

    Public Function MachineListCombo(ByVal asRoutingType As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "MachineListCombo"

        With loCmd.Parameters
            If asRoutingType <> "ALL" Then
                .Add("@Type", SqlDbType.VarChar, 10).Value = asRoutingType
            End If

        End With

        Return loCmd
    End Function

    Public Function CompanyDel(ByVal asCOMPCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CompanyDel"

        With loCmd.Parameters
            ' The company code is bound as VarChar(10), matching the length used for @CompanyCode
            ' in the inventory lookups.
            .Add("@COMPCode", SqlDbType.VarChar, 10).Value = asCOMPCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The view must expose every listed column under these exact names. Most columns use the COMP_
    ''' prefix, but the six delivery columns are read without it, so a view built only with COMP_
    ''' columns throws at those lookups.
    ''' </summary>
    Public Function CompanySave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CompanySave"

        With loCmd.Parameters
            .Add("@COMPCode", SqlDbType.VarChar, 10).Value = aoDRV("COMP_Code")
            .Add("@Name_1", SqlDbType.NVarChar, 60).Value = aoDRV("COMP_Name_1")
            .Add("@Name_2", SqlDbType.NVarChar, 60).Value = aoDRV("COMP_Name_2")
            .Add("@Name_3", SqlDbType.NVarChar, 60).Value = aoDRV("COMP_Name_3")
            .Add("@Address_1", SqlDbType.NVarChar, 200).Value = aoDRV("COMP_Address_1")
            .Add("@Address_2", SqlDbType.NVarChar, 200).Value = aoDRV("COMP_Address_2")
            .Add("@Address_3", SqlDbType.NVarChar, 200).Value = aoDRV("COMP_Address_3")
            .Add("@BaseCurrCode", SqlDbType.VarChar, 10).Value = aoDRV("COMP_BaseCurrCode")
            ' Fiscal start and end months are bound as TinyInt. Nothing here checks that they lie
            ' between 1 and 12 or that they are in order.
            .Add("@FiscalMonStart", SqlDbType.TinyInt).Value = aoDRV("COMP_FiscalMonStart")
            .Add("@FiscalMonEnd", SqlDbType.TinyInt).Value = aoDRV("COMP_FiscalMonEnd")
            .Add("@DeliveryName_1", SqlDbType.NVarChar, 60).Value = aoDRV("DeliveryName_1")
            .Add("@DeliveryName_2", SqlDbType.NVarChar, 60).Value = aoDRV("DeliveryName_2")
            .Add("@DeliveryName_3", SqlDbType.NVarChar, 60).Value = aoDRV("DeliveryName_3")
            .Add("@DeliveryAddressName_1", SqlDbType.NVarChar, 200).Value = aoDRV("DeliveryAddressName_1")
            .Add("@DeliveryAddressName_2", SqlDbType.NVarChar, 200).Value = aoDRV("DeliveryAddressName_2")
            .Add("@DeliveryAddressName_3", SqlDbType.NVarChar, 200).Value = aoDRV("DeliveryAddressName_3")
            .Add("@Tel", SqlDbType.NVarChar, 30).Value = aoDRV("COMP_Tel")
            .Add("@Fax", SqlDbType.NVarChar, 30).Value = aoDRV("COMP_Fax")
            .Add("@BankName", SqlDbType.NVarChar, 30).Value = aoDRV("COMP_BankName")
            .Add("@BankAccount", SqlDbType.NVarChar, 30).Value = aoDRV("COMP_BankAccount")
            .Add("@TaxCode", SqlDbType.NVarChar, 30).Value = aoDRV("COMP_TaxCode")
            ' The rowversion is sent as @COMPRowVersion, not as the @RowVersion name used by the
            ' login group and schedule saves.
            .Add("@COMPRowVersion", SqlDbType.Timestamp).Value = aoDRV("COMP_RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    Public Function CompanyGetOne(ByVal asCOMPCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CompanyGetOne"

        With loCmd.Parameters
            .Add("@COMPCode", SqlDbType.VarChar, 10).Value = asCOMPCode
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Binds no parameters and does not scope the call to Login.CompanyCode.
    ''' </summary>
    Public Function CompanyList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CompanyList"

        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as ItemMovementPost; only the procedure name differs.
    ''' </summary>
    Public Function ItemMovementOut(ByVal asITMONum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ItemMovementOut"

        With loCmd.Parameters
            .Add("@ITMONum", SqlDbType.VarChar, 15).Value = asITMONum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same shape as ItemMovementOut; the two commands differ only in the procedure name.
    ''' </summary>
    Public Function ItemMovementIn(ByVal asITMONum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ItemMovementIn"

        With loCmd.Parameters
            .Add("@ITMONum", SqlDbType.VarChar, 15).Value = asITMONum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Public Function UserProfileChangePW(ByVal asUserCode As String, ByVal asPasswordOld As String, _
                                     ByVal asPasswordNew As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "UserProfileChangePW"

        With loCmd.Parameters
            .Add("@UserCode", SqlDbType.VarChar, 10).Value = asUserCode
            .Add("@PasswordOld", SqlDbType.VarChar, 10).Value = asPasswordOld
            .Add("@PasswordNew", SqlDbType.VarChar, 10).Value = asPasswordNew
        End With

        Return loCmd
    End Function

    Public Function UserProfileGetPW(ByVal asUSRPCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "UserProfileGetPW"

        With loCmd.Parameters
            .Add("@USRPUserCode", SqlDbType.VarChar, 10).Value = asUSRPCode
        End With

        Return loCmd
    End Function

    Public Function PRN_GRN(ByVal asGRNNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PRN_GRN"

        With loCmd.Parameters
            .Add("@GRNNum", SqlDbType.VarChar, 1000).Value = asGRNNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The order number is capped at 30 characters, twice the width of the other document numbers
    ''' in this module.
    ''' </summary>
    Public Function Prn_InventTag(ByVal asOrderNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Prn_InventTag"

        With loCmd.Parameters
            .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The company code is an argument here instead of Login.CompanyCode, so the caller can print
    ''' tags for a company other than the logged-in one. The item, company and lot values are capped
    ''' at 20, 10 and 15 characters.
    ''' </summary>
    Public Function Prn_InventTag4InventLotMaster(ByVal asItemNum As String, ByVal asCompanyCode As String, _
                                                ByVal asLotNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Prn_InventTag4InventLotMaster"

        With loCmd.Parameters
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Add("@LotNum", SqlDbType.VarChar, 15).Value = asLotNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Binds one return number as VarChar(15).
    ''' </summary>
    Public Function PRN_RtnToVen(ByVal asRTVNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PRN_RtnToVen"

        With loCmd.Parameters
            .Add("@RTVNum", SqlDbType.VarChar, 15).Value = asRTVNum
        End With

        Return loCmd
    End Function

    Public Function PRN_MAIssue(ByVal asMINum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PRN_MAIssue"

        With loCmd.Parameters
            .Add("@MINum", SqlDbType.VarChar, 15).Value = asMINum
        End With

        Return loCmd
    End Function

    Public Function PRN_WHTransfer(ByVal asITMONum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PRN_WHTransfer"

        With loCmd.Parameters
            .Add("@ITMONum", SqlDbType.VarChar, 15).Value = asITMONum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes the return number used by the ItemReturnMaster commands, with the same 15-character
    ''' cap.
    ''' </summary>
    Public Function PRN_ItemReturn(ByVal asITRNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PRN_ItemReturn"

        With loCmd.Parameters
            .Add("@ITRNum", SqlDbType.VarChar, 15).Value = asITRNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Binds a single VarChar(15) document number.
    ''' </summary>
    Public Function PRN_UnplanIssue(ByVal asUPINum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PRN_UnplanIssue"

        With loCmd.Parameters
            .Add("@UPINum", SqlDbType.VarChar, 15).Value = asUPINum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Binds a single VarChar(15) document number, following the same pattern as the other print
    ''' commands.
    ''' </summary>
    Public Function PRN_UnplanGRN(ByVal asUGRNNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PRN_UnplanGRN"

        With loCmd.Parameters
            .Add("@UGRNNum", SqlDbType.VarChar, 15).Value = asUGRNNum
        End With

        Return loCmd
    End Function

End Module
End Namespace
