' Builds ready-to-run stored procedure calls for user profiles, user function groups, alert
' message sources, sales order binding information, stock takes, allocation voids and lookup
' lists. Every function creates a new SqlCommand, sets CommandType.StoredProcedure and the
' procedure name, fills the typed parameters, and returns the command without executing it. The
' caller must attach a connection (and any transaction), execute the command and dispose of it.
' Company, language and acting user come from Login, so they hold the values at the moment the
' command is built. The caller's inputs come either as a DataRowView with prefixed column names or
' as plain arguments.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Copies the USRP_ columns of one bound row into the UserProfileSave parameters, adding the
    ''' acting user and the caller's save mode. Each aoDRV lookup throws if the row's table has no
    ''' column of that name, and a DBNull field is sent as SQL NULL.
    ''' </summary>
    Public Function UserProfileSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserProfileSave"

            With .Parameters
                ' VarChar(10) fixes the parameter length, so a longer code is cut to ten
                ' characters when sent instead of being rejected on the client.
                .Add("@UserCode", SqlDbType.VarChar, 10).Value = aoDRV("USRP_UserCode")
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = aoDRV("USRP_CompanyCode")
                .Add("@UserName", SqlDbType.VarChar, 10).Value = aoDRV("USRP_UserName")
                .Add("@EmplCode", SqlDbType.VarChar, 10).Value = aoDRV("USRP_EmplCode")
                .Add("@Password", SqlDbType.VarChar, 10).Value = aoDRV("USRP_Password")
                .Add("@PasswordExpDate", SqlDbType.DateTime).Value = aoDRV("USRP_PasswordExpDate")
                ' The size argument has no effect on a DateTime parameter, so this behaves the
                ' same as the PasswordExpDate line above.
                .Add("@LastLoginOn", SqlDbType.DateTime, 0).Value = aoDRV("USRP_LastLoginOn")
                .Add("@LastAppVersionMajor", SqlDbType.SmallInt).Value = aoDRV("USRP_LastAppVersionMajor")
                .Add("@LastAppVersionMinor", SqlDbType.SmallInt).Value = aoDRV("USRP_LastAppVersionMinor")
                .Add("@LastAppVersionRevision", SqlDbType.SmallInt).Value = aoDRV("USRP_LastAppVersionRevision")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("USRP_IsSuspend")
                ' The row's stored timestamp is passed back unchanged as a Timestamp parameter, so
                ' the value read with the row reaches the procedure.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("USRP_RowVersion")
                ' ActionBy is taken from Login.UserID rather than from the row, so the acting user
                ' is whoever is logged in when the command is built.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Builds the delete call for one user profile, keyed on the user code alone with no company
    ''' filter.
    ''' </summary>
    Public Function UserProfileDel(ByVal asUserCode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserProfileDel"

            With .Parameters
                .Add("@UserCode", SqlDbType.VarChar, 10).Value = asUserCode
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Lists a user's function groups, narrowed to the company currently held in Login.CompanyCode.
    ''' </summary>
    Public Function UserFuncGrpGetAll(ByVal asUserCode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserFuncGrpGetAll"

            With .Parameters
                .Add("@UserCode", SqlDbType.VarChar, 10).Value = asUserCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Reads binding information for one sales order book line, identified by order number, detail
    ''' line and book line.
    ''' </summary>
    Public Function SODetBookBindInfor(ByVal SODBBI_SOOrderNum As String, ByVal SODBBI_SODLineNum As Integer, ByVal ODBBI_SODBLineNum As Integer) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookBindInfor"

            With .Parameters
                .Add("@SODBBI_SOOrderNum", SqlDbType.VarChar, 30).Value = SODBBI_SOOrderNum
                ' Both line numbers arrive as Integer but go to VarChar parameters, so the
                ' procedure receives their decimal text, for example 3 is sent as "3".
                .Add("@SODBBI_SODLineNum", SqlDbType.VarChar, 10).Value = SODBBI_SODLineNum
                .Add("@SODBBI_SODBLineNum", SqlDbType.VarChar, 10).Value = ODBBI_SODBLineNum
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Lists alert message source users for one function code. LangSeqNum goes in a TinyInt, so
    ''' Login.LangSeqNum must lie between 0 and 255 when the command runs.
    ''' </summary>
    Public Function AlertMsgSourceUserGetAll(ByVal asFuncCode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgSourceUserGetAll"

            With .Parameters
                .Add("@FuncCode", SqlDbType.VarChar, 10).Value = asFuncCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Builds the save call for one user-to-function-group link from the UFGP_ columns of the bound
    ''' row, stamped with the current user and the caller's save mode.
    ''' </summary>
    Public Function UserFuncGrpSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserFuncGrpSave"

            With .Parameters
                .Add("@UserCode", SqlDbType.VarChar, 10).Value = aoDRV("UFGP_UserCode")
                .Add("@FuncGrpID", SqlDbType.VarChar, 10).Value = aoDRV("UFGP_FuncGrpID")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Saves one binding information code against a sales order book line; the save mode string is
    ''' passed through unchanged.
    ''' </summary>
    Public Function SODetBook2BindInforSave(ByVal SODBBI_SOOrderNum As String, ByVal SODBBI_SODLineNum As Integer, ByVal SODBBI_SODBLineNum As Integer, ByVal BNDTIFP_Code As Integer, ByVal asSaveMode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBook2BindInforSave"

            With .Parameters
                .Add("@SODBBI_SOOrderNum", SqlDbType.VarChar, 30).Value = SODBBI_SOOrderNum
                ' As in SODetBookBindInfor, the integer line numbers and the code below are sent
                ' as VarChar text.
                .Add("@SODBBI_SODLineNum", SqlDbType.VarChar, 10).Value = SODBBI_SODLineNum
                .Add("@SODBBI_SODBLineNum", SqlDbType.VarChar, 10).Value = SODBBI_SODBLineNum
                .Add("@SODBBI_BNDTIFP_Code", SqlDbType.VarChar, 10).Value = BNDTIFP_Code
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Saves one function-code-to-employee link for alert messages, with the acting user taken from
    ''' Login.
    ''' </summary>
    Public Function AlertMsgSourceUserSave(ByVal pFuncCode As String, ByVal pEmpCode As String, ByVal pSaveMode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgSourceUserSave"

            With .Parameters
                .Add("@FuncCode", SqlDbType.VarChar, 10).Value = pFuncCode
                .Add("@EmpCode", SqlDbType.VarChar, 10).Value = pEmpCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = pSaveMode
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Deletes one alert source link; both the function code and the employee code are needed to
    ''' pick the row.
    ''' </summary>
    Public Function AlertMsgSourceUserDel(ByVal pFuncCode As String, ByVal pEmpCode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgSourceUserDel"

            With .Parameters
                .Add("@FuncCode", SqlDbType.VarChar, 10).Value = pFuncCode
                .Add("@EmpCode", SqlDbType.VarChar, 10).Value = pEmpCode
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Deletes one user-to-function-group link, keyed on user code plus group ID.
    ''' </summary>
    Public Function UserFuncGrpDel(ByVal asUserCode As String, ByVal asFuncGrpID As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UserFuncGrpDel"

            With .Parameters
                .Add("@UserCode", SqlDbType.VarChar, 10).Value = asUserCode
                .Add("@FuncGrpID", SqlDbType.VarChar, 10).Value = asFuncGrpID
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Deletes one binding information code from a sales order book line, using the same four keys
    ''' the save call sends.
    ''' </summary>
    Public Function SODetBook2BindInforDel(ByVal SODBBI_SOOrderNum As String, ByVal SODBBI_SODLineNum As Integer, ByVal SODBBI_SODBLineNum As Integer, ByVal SODBBI_BNDTIFP_Code As Integer) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBook2BindInforDel"

            With .Parameters
                .Add("@SODBBI_SOOrderNum", SqlDbType.VarChar, 30).Value = SODBBI_SOOrderNum
                .Add("@SODBBI_SODLineNum", SqlDbType.VarChar, 10).Value = SODBBI_SODLineNum
                .Add("@SODBBI_SODBLineNum", SqlDbType.VarChar, 10).Value = SODBBI_SODBLineNum
                .Add("@SODBBI_BNDTIFP_Code", SqlDbType.VarChar, 10).Value = SODBBI_BNDTIFP_Code
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Lists stock take headers with the given status for the current company, in the current
    ''' language.
    ''' </summary>
    Public Function StockTakeMasterList(ByVal asStatusCode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeMasterList"

            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Fetches one stock take header by number, narrowed to the current company.
    ''' </summary>
    Public Function StockTakeMasterGetOne(ByVal asSTNum As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeMasterGetOne"

            With .Parameters
                .Add("@STM_STNum", SqlDbType.VarChar, 15).Value = asSTNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Lists every detail line of one stock take for the current company and language.
    ''' </summary>
    Public Function StockTakeDetGetAll(ByVal asSTNum As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeDetGetAll"

            With .Parameters
                .Add("@STD_STNum", SqlDbType.VarChar, 15).Value = asSTNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Builds the stock take header insert from the STM_ columns of the bound row; CompanyCode
    ''' comes from Login, not from the row.
    ''' </summary>
    Public Function StockTakeMasterAdd(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeMasterAdd"

            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = aoDRV("STM_STNum")
                .Add("@Date", SqlDbType.DateTime).Value = aoDRV("STM_Date")
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = aoDRV("STM_WarehouseCOde")
                .Add("@StartTagNum", SqlDbType.Int).Value = aoDRV("STM_StartTagNum")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' With CommandType.StoredProcedure the parameters bind by name, so adding SaveMode
                ' before MatTypeCode and IsPaper does not change how they reach the procedure.
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("STM_MatTypeCode")
                .Add("@IsPaper", SqlDbType.Bit).Value = aoDRV("STM_IsPaper")
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Closes one stock take, recording the current user as the one who closed it.
    ''' </summary>
    Public Function StockTakeMasterClose(ByVal asSTNum As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeMasterClose"

            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Adds stock take detail lines in one batch for a stock take, filtered by material type and
    ''' the paper flag.
    ''' </summary>
    Public Function StockTakeDetBatchAdd(ByVal asSTNum As String, ByVal asMatType As String, ByVal asIsPaper As Int16) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeDetBatchAdd"

            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatType
                ' The Int16 argument is handed to a Bit parameter and converted to a bit when the
                ' command executes.
                .Add("@IsPaper", SqlDbType.Bit).Value = asIsPaper
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Adjusts the counted quantity on one stock take tag, identified by stock take number, tag
    ''' number and tag add number, sending the original quantity alongside the new one.
    ''' </summary>
    Public Function StockTakeDetAdjustOne(ByVal asSTNum As String, ByVal aiTagNum As Integer, ByVal aiTagAddNum As Integer, ByVal adOriginalQty As Decimal, ByVal adAdjustQty As Decimal) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "StockTakeDetAdjustOne"

            With .Parameters
                .Add("@STD_STNum", SqlDbType.VarChar, 15).Value = asSTNum
                ' The size 8 given on these Int parameters is not used for a fixed-length Int
                ' type.
                .Add("@STD_TagNum", SqlDbType.Int, 8).Value = aiTagNum
                .Add("@STD_TagAddNum", SqlDbType.Int, 8).Value = aiTagAddNum
                ' For Decimal the third argument sets Size, not Precision or Scale. Those stay
                ' unset, so SqlClient takes them from the value, for example 12.50 goes with scale
                ' 2.
                .Add("@STD_OriginalQty", SqlDbType.Decimal, 9).Value = adOriginalQty
                .Add("@AdjustQty", SqlDbType.Decimal, 9).Value = adAdjustQty
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Builds the stock take listing report call. The two Boolean switches are turned into 1 or 0
    ''' for Bit parameters.
    ''' </summary>
    Public Function Rpt_StockTakeList(ByVal asSTNum As String, ByVal asbIsIncludeNoAmend As Boolean, ByVal asbIsExport As Boolean) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpt_StockTakeList"

            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' IIf picks 1 when the flag is True and 0 when it is False; both branches are
                ' evaluated, which is harmless here because they are constants.
                .Add("@IsIncludeNoAmend", SqlDbType.Bit).Value = IIf(asbIsIncludeNoAmend, 1, 0)
                .Add("@IsExport", SqlDbType.Bit).Value = IIf(asbIsExport, 1, 0)
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Same report pattern as Rpt_StockTakeList, for the allocation and reserve listing, with only
    ''' the export switch.
    ''' </summary>
    Public Function Rpt_StockTakeList4AllocReserve(ByVal asSTNum As String, ByVal asbIsExport As Boolean) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Rpt_StockTakeList4AllocReserve"

            With .Parameters
                .Add("@STNum", SqlDbType.VarChar, 15).Value = asSTNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@IsExport", SqlDbType.Bit).Value = IIf(asbIsExport, 1, 0)
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Builds the void call for one paper allocation and sets up three InputOutput text parameters
    ''' that the caller reads back after executing.
    ''' </summary>
    Public Function PapAlloVoid(ByVal asPANum As String, ByVal asVoidType As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloVoid"

            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = asPANum
                ' asVoidType is a String placed in a TinyInt parameter, so it must hold text that
                ' converts to a number from 0 to 255, or execution fails.
                .Add("@VoidType", SqlDbType.TinyInt).Value = asVoidType
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' Each returned text starts as an empty string and is marked InputOutput. After
                ' execution the caller reads .Parameters("@ReturnErr").Value, and the sizes 50 and
                ' 1000 cap how much text comes back.
                .Add("@ReturnErr", SqlDbType.NVarChar, 50).Value = ""
                .Item("@ReturnErr").Direction = ParameterDirection.InputOutput
                .Add("@ReturnSub1", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@ReturnSub1").Direction = ParameterDirection.InputOutput
                .Add("@ReturnSub2", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@ReturnSub2").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Updates the void remark for one paper allocation number; no acting user is sent with this
    ''' call.
    ''' </summary>
    Public Function PapAlloVoidRemarkUpd(ByVal asPANum As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloVoidRemarkUpd"

            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = asPANum
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Same shape as PapAlloVoid for a material allocation, including the three InputOutput return
    ''' texts and the numeric text rule for the void type.
    ''' </summary>
    Public Function MatAlloVoid(ByVal asMANum As String, ByVal asVoidType As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MatAlloVoid"

            With .Parameters
                .Add("@MANum", SqlDbType.VarChar, 15).Value = asMANum
                .Add("@VoidType", SqlDbType.TinyInt).Value = asVoidType
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@ReturnErr", SqlDbType.NVarChar, 50).Value = ""
                .Item("@ReturnErr").Direction = ParameterDirection.InputOutput
                .Add("@ReturnSub1", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@ReturnSub1").Direction = ParameterDirection.InputOutput
                .Add("@ReturnSub2", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@ReturnSub2").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Updates the void remark for one material allocation number, mirroring PapAlloVoidRemarkUpd.
    ''' </summary>
    Public Function MatAlloVoidRemarkUpd(ByVal asMANum As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MatAlloVoidRemarkUpd"

            With .Parameters
                .Add("@MANum", SqlDbType.VarChar, 15).Value = asMANum
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Lists purchase order detail lines for price history, filtered by item and supplier.
    ''' </summary>
    Public Function PODetList4PriceHistory(ByVal asItemNum As String, ByVal asSuppCode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PODetList4PriceHistory"

            With .Parameters
                ' This Add overload takes a name and a value, so the SQL type and size are
                ' inferred from the .NET value: a String goes as NVarChar sized to its length.
                .Add("@ItemNum", asItemNum)
                .Add("@SuppCode", asSuppCode)
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' Lists the units of measure usable for purchasing one item; the item number parameter is
    ''' VarChar(20), wider than the ten used for codes elsewhere.
    ''' </summary>
    Public Function UOMListCombo4Purchase(ByVal asItemNum As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "UOMListCombo4Purchase"

            With .Parameters
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
            End With
        End With

        Return aoSQLCmd

    End Function

    ''' <summary>
    ''' The procedure takes no parameters, so the empty parameter block adds nothing and the command
    ''' is just the procedure name.
    ''' </summary>
    Public Function GetApplicationVersion() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetApplicationVersion"
            With .Parameters
            End With
        End With

        Return oCmd
    End Function

    ''' <summary>
    ''' Runs AlertMsgInCount for one receiving employee code; the method name and the procedure name
    ''' differ.
    ''' </summary>
    Public Function GetAlertMsg(ByVal asEmployeeCode As String) As SqlCommand
        Dim aoSQLCmd As New SqlCommand
        With aoSQLCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgInCount"

            With .Parameters
                .Add("@Receiver", SqlDbType.VarChar, 10).Value = asEmployeeCode
            End With
        End With

        Return aoSQLCmd
    End Function

    ''' <summary>
    ''' Fills a paper selection list for the current company.
    ''' </summary>
    Public Function PaperListCombo() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperListCombo"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With

        Return oCmd

    End Function

    ''' <summary>
    ''' Fills a material selection list for the current company.
    ''' </summary>
    Public Function MaterialListCombo() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "MaterialListCombo"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With

        Return oCmd

    End Function

    ''' <summary>
    ''' Fills a customer item selection list for the current company.
    ''' </summary>
    Public Function CustItemListCombo() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemListCombo"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            End With
        End With

        Return oCmd

    End Function

    ''' <summary>
    ''' Calls ExportTypeListCombo with no parameters, so the result does not depend on the logged-in
    ''' company.
    ''' </summary>
    Public Function ExportTypeListCombo() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "ExportTypeListCombo"
        End With

        Return oCmd

    End Function

    ''' <summary>
    ''' Calls ConditionOperatorListCombo with no parameters, the same as the export type list.
    ''' </summary>
    Public Function ConditionOperatorListCombo() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "ConditionOperatorListCombo"
        End With

        Return oCmd

    End Function

    Public Function PaperSearch(Optional ByVal asPurchaseTypeCode As String = "") As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = asPurchaseTypeCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            End With
        End With

        Return oCmd

    End Function

    ''' <summary>
    ''' Searches customer items for the current company in the current language.
    ''' </summary>
    Public Function CustItemSearch() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustItemSearch"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            End With
        End With

        Return oCmd

    End Function

    ''' <summary>
    ''' Searches paper for unplanned issue, with the same company and language filter as the other
    ''' searches.
    ''' </summary>
    Public Function PaperSearch4UnplanIssue() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4UnplanIssue"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return oCmd

    End Function

    ''' <summary>
    ''' Searches paper for stock adjustment; its parameters match PaperSearch4UnplanIssue, and only
    ''' the procedure name differs.
    ''' </summary>
    Public Function PaperSearch4Adjustment() As SqlCommand

        Dim oCmd As New SqlCommand
        With oCmd

            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSearch4Adjustment"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return oCmd

    End Function

End Module
End Namespace
