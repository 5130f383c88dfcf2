' Builds ready-to-run stored procedure commands for material allocation, purchase requisitions,
' company parameters, function groups, item adjustments, user profiles and alert messages. Every
' function creates a fresh SqlCommand with no connection or transaction, sets only the procedure
' name and parameters, and returns it, so the caller must attach a connection and execute it.
' Parameter values come from three places: the function's arguments, named columns of a
' DataRowView bound to a screen row, and the shared Login state (CompanyCode, UserID, LangSeqNum,
' EmplCode). Login therefore has to be populated before any function that reads it is called. Some
' functions add untyped name/value parameters, whose SQL type is inferred from the value, while
' others declare an explicit SqlDbType and size.
Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Declared without a return type, so callers receive the command as Object and must cast it.
    ''' Most values come from the selected row, so it must contain the MA_, PMM_, JOM_ and PMD_
    ''' columns named below. Indexing a DataRowView by an absent column name throws rather than
    ''' returning null.
    ''' </summary>
    Public Function MatAllo2LotAndPRAndReplace(ByVal aoDRV As System.Data.DataRowView, ByVal asAlloQty As String, ByVal asPurchaseTypeCode As String, ByVal asPRQty As String, ByVal asUOMCode As String)
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAllo2LotAndPRAndReplace"
        With loSqlCmd.Parameters
            ' An allocation number of the current row identifies what is being split into lot
            ' allocation and purchase request.
            .Add("@MANum", aoDRV("MA_MANum"))
            .Add("@AlloQty", asAlloQty)

            'Insert new record into PR
            .Add("@PRNum", System.DBNull.Value)
            ' The request number and order date are sent as database NULL instead of being
            ' supplied by the caller, so the procedure receives no value for either.
            .Add("@OrderDate", System.DBNull.Value)
            .Add("@PurchaseType", asPurchaseTypeCode)
            .Add("@PMNum", aoDRV("MA_PMNum"))
            .Add("@PMLineNum", aoDRV("MA_PMLineNum"))
            ' Print number and sales order number come from differently prefixed columns of the
            ' same row, so the view behind it must join those sources.
            .Add("@PrintNum", aoDRV("PMM_PrintNum"))
            .Add("@SONum", aoDRV("JOM_SONum"))
            .Add("@ItemNum", aoDRV("MA_ItemNum"))
            ' The row's own quantity is sent, separately from the caller's allocated and requested
            ' quantities passed as strings.
            .Add("@Qty", aoDRV("MA_Qty"))
            .Add("@DateOfUsage", aoDRV("PMD_DateOfUsage"))
            ' The requesting employee comes from the logged-in session, not from the row.
            .Add("@EmplCode", Login.EmplCode)
            .Add("@UOMCode", asUOMCode)
            ' The requested quantity stays a string; its conversion to a number happens on the
            ' server side when the command runs.
            .Add("@PRQty", asPRQty)

            ' Audit user is the session's UserID, as in every other write command in this module
            ' that sends @ActionBy.
            .Add("@ActionBy", Login.UserID)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Adds one lot's share of an allocation. The key is allocation number, item and lot, and the
    ''' quantity is sent as a string, since all four parameters are untyped.
    ''' </summary>
    Public Function MatAlloLotAdd(ByVal asMANum As String, ByVal asItemNum As String, ByVal asLotNum As String, ByVal asAlloQty As String)
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAlloLotAdd"
        With loSqlCmd.Parameters
            .Add("@MANum", asMANum)
            .Add("@ItemNum", asItemNum)
            .Add("@LotNum", asLotNum)
            .Add("@AlloQty", asAlloQty)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Removes one lot line, identified by the same three keys MatAlloLotAdd uses, so a delete
    ''' needs the exact item and lot that were added.
    ''' </summary>
    Public Function MatAlloLotDel(ByVal asMANum As String, ByVal asItemNum As String, ByVal asLotNum As String)
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAlloLotDel"
        With loSqlCmd.Parameters
            .Add("@MANum", asMANum)
            .Add("@ItemNum", asItemNum)
            .Add("@LotNum", asLotNum)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Takes the actual item number rather than the allocation's item, matching MatAlloLotList, so
    ''' both query lots of the same item.
    ''' </summary>
    Public Function MatAlloLotGetSum(ByVal asMANum As String, ByVal asItemNumActual As String)
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAlloLotGetSum"
        With loSqlCmd.Parameters
            .Add("@MANum", asMANum)
            .Add("@ItemNumActual", asItemNumActual)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Takes only the allocation number, so it covers every lot line of that allocation regardless
    ''' of item or lot.
    ''' </summary>
    Public Function MatAlloLotDelAll(ByVal asMANum As String)
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAlloLotDelAll"
        With loSqlCmd.Parameters
            .Add("@MANum", asMANum)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Returns lot lines for one allocation and actual item; pairs with MatAlloLotGetSum, which
    ''' takes identical arguments.
    ''' </summary>
    Public Function MatAlloLotList(ByVal asMANum As String, ByVal asItemNumActual As String)
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAlloLotList"
        With loSqlCmd.Parameters
            .Add("@MANum", asMANum)
            .Add("@ItemNumActual", asItemNumActual)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Search command for the allocation list screen. Company and language come from Login, and
    ''' every filter is a string typed explicitly here so the server receives fixed sizes.
    ''' </summary>
    Public Function MatAlloList(ByVal asStatusCode As String, ByVal asPrintNum As String _
                                , ByVal asPrintName As String, ByVal asPMNum As String _
                                , ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String _
                                , ByVal asPMCreatorName As String, ByVal asPurchaserName As String) As SqlClient.SqlCommand

        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAlloList"
        With loSqlCmd.Parameters
            ' Company is taken from the session, so a search never spans companies unless
            ' Login.CompanyCode changes.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            ' The size argument has no effect on a fixed-length Int parameter.
            .Add("@LangSeqNum", SqlDbType.Int, 1).Value = Login.LangSeqNum
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            ' Both date bounds are strings assigned to DateTime parameters, so conversion happens
            ' only when the command executes, not when the parameter is added.
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
            .Add("@PMCreatorName", SqlDbType.NVarChar, 50).Value = asPMCreatorName
            .Add("@PurchaserName", SqlDbType.NVarChar, 50).Value = asPurchaserName
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Abort command for an allocation row, with the item number optional.
    ''' </summary>
    Public Function MatAllo2Abort(ByVal aoDRV As System.Data.DataRowView, ByVal asItemNum As String)
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAllo2Abort"
        With loSqlCmd.Parameters
            .Add("@MANum", aoDRV("MA_MANum"))
            ' IIf maps an empty item number to database NULL. In VB a Nothing string also compares
            ' equal to "", so Nothing gives NULL too.
            .Add("@ItemNum", IIf(asItemNum = "", System.DBNull.Value, asItemNum))
            .Add("@ActionBy", Login.UserID)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Confirms a quantity for an allocation row; item and unit may be blank, while the confirm
    ''' quantity is always sent as given.
    ''' </summary>
    Public Function MatAllo2ConfirmItem(ByVal aoDRV As System.Data.DataRowView, ByVal asItemNum As String, ByVal asUOMCode As String, ByVal asConfirmQty As String)
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "MatAllo2ConfirmItem"
        With loSqlCmd.Parameters
            .Add("@MANum", aoDRV("MA_MANum"))
            .Add("@ItemNum", IIf(asItemNum = "", System.DBNull.Value, asItemNum))
            ' Same empty-to-NULL rule as the item number, so a blank unit reaches the procedure as
            ' NULL rather than an empty string.
            .Add("@UOMCode", IIf(asUOMCode = "", System.DBNull.Value, asUOMCode))
            ' The quantity is not converted to NULL when blank, so an empty string is sent as-is.
            .Add("@ConfirmQty", asConfirmQty)
            .Add("@ActionBy", Login.UserID)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Consolidates several purchase requests into one; the numbers travel as a single string, with
    ''' their count passed separately as an integer.
    ''' </summary>
    Public Function PRConsol(ByVal asPRNumList As String, ByVal aiNumOfPR As Integer, ByVal asPurchaseType As String _
                             , ByVal asPurchaseOwnerCode As String, ByVal asSuppCode As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "PRConsol"
        With loSqlCmd.Parameters
            ' The list is one string parameter, so the caller must join the request numbers into
            ' whatever form the procedure splits.
            .Add("@PRNumList", asPRNumList)
            .Add("@CompanyCode", Login.CompanyCode)
            .Add("@NumOfPR", aiNumOfPR)
            .Add("@PurchaseType", asPurchaseType)
            .Add("@SuppCode", asSuppCode)
            .Add("@PurchaseOwnerCode", asPurchaseOwnerCode)
            .Add("@ActionBy", Login.UserID)
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' The only parameterless command here; unlike CompanyParGetAll it is not filtered by company.
    ''' </summary>
    Public Function SystemParGetAll() As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "SystemParGetAll"

        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Reads parameters for the session's company only.
    ''' </summary>
    Public Function CompanyParGetAll() As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "CompanyParGetAll"
        With loSqlCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Writes one company parameter by code for the session's company, with effective date and
    ''' value supplied as strings.
    ''' </summary>
    Public Function CompanyParUpdate(ByVal asCode As String, ByVal asEffectiveDate As String, ByVal asValue As String) As SqlClient.SqlCommand

        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "CompanyParUpdate"
        With loSqlCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 30).Value = asCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            ' The effective date string becomes a DateTime only at execution.
            .Add("@EffectiveDate", SqlDbType.DateTime).Value = asEffectiveDate
            .Add("@Value", SqlDbType.NVarChar, 100).Value = asValue
        End With
        Return loSqlCmd

    End Function


    ''' <summary>
    ''' Loads function items for a user code given by the caller, not for the logged-in user.
    ''' </summary>
    Public Function GetUserFunctionItem(ByVal asUserCode As String) As SqlClient.SqlCommand

        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "GetUserFunctionItem"
        With loSqlCmd.Parameters
            .Add("@UserCode", SqlDbType.VarChar, 10).Value = asUserCode

        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Reallocation for a material line, keyed by document number, line number and allocation
    ''' number, stamped with session user and company.
    ''' </summary>
    Public Function MatAlloAdd4Reallocate(ByVal asPMNum As String, ByVal aiPMLineNum As Integer, ByVal asMANum As String) As SqlClient.SqlCommand

        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "MatAlloAdd4Reallocate"
        With loSqlCmd.Parameters
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            ' The Integer line number goes into a SmallInt parameter, so it must lie between
            ' -32768 and 32767 or execution fails.
            .Add("@PMLineNum", SqlDbType.SmallInt).Value = aiPMLineNum
            .Add("@MANum", SqlDbType.VarChar, 15).Value = asMANum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        End With

        Return loSqlCmd

    End Function

    Public Function PapAlloAdd4Reallocate(ByVal asPMNum As String, ByVal aiPMLineNum As Integer, ByVal asPANum As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "PapAlloAdd4Reallocate"
        With loSqlCmd.Parameters
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@PMLineNum", SqlDbType.SmallInt).Value = aiPMLineNum
            .Add("@PANum", SqlDbType.VarChar, 15).Value = asPANum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Takes the company code as an argument instead of reading Login, so callers can query another
    ''' company than the session's.
    ''' </summary>
    Public Function InventSummGetAll2(ByVal asMatTypeCode As String, ByVal asCompanyCode As String) As SqlClient.SqlCommand

        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "InventSummGetAll2"
        With loSqlCmd.Parameters
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
        End With

        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Sends a print number with the session user for the amend procedure.
    ''' </summary>
    Public Function JOMasterAmend(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "JOMasterAmend"
        With loSqlCmd.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID

        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Registers a function item from a tree menu ID, button group ID and button function ID, each
    ''' at most 10 characters.
    ''' </summary>
    Public Function FunctionItemAdd(ByVal asTreeMenuID As String, ByVal asButtonGroupID As String, ByVal asButtonFunctionID As String) As SqlClient.SqlCommand

        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionItemAdd"
        With loSqlCmd.Parameters
            .Add("@TreeMenuID", SqlDbType.VarChar, 10).Value = asTreeMenuID
            .Add("@ButtonGroupID", SqlDbType.VarChar, 10).Value = asButtonGroupID
            .Add("@ButtonFunctionID", SqlDbType.VarChar, 10).Value = asButtonFunctionID
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Identical parameters to FunctionItemAdd, differing only in the target procedure name.
    ''' </summary>
    Public Function FunctionItemTmpAdd(ByVal asTreeMenuID As String, ByVal asButtonGroupID As String, ByVal asButtonFunctionID As String) As SqlClient.SqlCommand

        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionItemTmpAdd"
        With loSqlCmd.Parameters
            .Add("@TreeMenuID", SqlDbType.VarChar, 10).Value = asTreeMenuID
            .Add("@ButtonGroupID", SqlDbType.VarChar, 10).Value = asButtonGroupID
            .Add("@ButtonFunctionID", SqlDbType.VarChar, 10).Value = asButtonFunctionID
        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Lists function groups of the session's company.
    ''' </summary>
    Public Function FunctionGroupList() As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionGroupList"
        With loSqlCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode

        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Fetches one function group by ID; company is not sent, unlike FunctionGroupList.
    ''' </summary>
    Public Function FunctionGroupGetOne(ByVal asFunctionGroupID As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionGroupGetOne"
        With loSqlCmd.Parameters
            .Add("@FunctionGroupID", SqlDbType.VarChar, 10).Value = asFunctionGroupID

        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Saves a function group from its bound row. asSaveMode is passed through untouched, so the
    ''' procedure alone interprets it.
    ''' </summary>
    Public Function FunctionGroupSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionGroupSave"
        With loSqlCmd.Parameters
            ' The parameter type here is a member of EnumUDT rather than SqlDbType, and the same
            ' member is used for company code as well.
            .Add("@FunctionGroupID", EnumUDT.EnumUDTType.ActionBy).Value = aoDRV("FG_ID")
            .Add("@CompanyCode", EnumUDT.EnumUDTType.ActionBy).Value = aoDRV("FG_CompanyCode")
            .Add("@Desc_1", SqlDbType.NVarChar, 50).Value = aoDRV("FG_Desc_1")
            .Add("@Desc_2", SqlDbType.NVarChar, 50).Value = aoDRV("FG_Desc_2")
            .Add("@Desc_3", SqlDbType.NVarChar, 50).Value = aoDRV("FG_Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("FG_IsSuspend")
            ' The row's version value loaded with the group goes back as a Timestamp parameter
            ' alongside the edited fields.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("FG_RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode

        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Deletes a function group by ID only; items and members are not named here.
    ''' </summary>
    Public Function FunctionGroupDel(ByVal asFunctionGroupID As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionGroupDel"
        With loSqlCmd.Parameters
            .Add("@FunctionGroupID", SqlDbType.VarChar, 10).Value = asFunctionGroupID

        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Lists items of one function group.
    ''' </summary>
    Public Function FunctionGroupItemGetAll(ByVal asFunctionGroupID As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionGroupItemGetAll"
        With loSqlCmd.Parameters
            .Add("@FunctionGroupID", SqlDbType.VarChar, 10).Value = asFunctionGroupID

        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Links or unlinks an item in a group, with both keys read from FGIT_ columns of the row and
    ''' the mode passed through as given.
    ''' </summary>
    Public Function FunctionGroupItemSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionGroupItemSave"
        With loSqlCmd.Parameters
            .Add("@FunctionGroupID", SqlDbType.VarChar, 10).Value = aoDRV("FGIT_FunctionGroupID")
            .Add("@FunctionItemID", SqlDbType.VarChar, 10).Value = aoDRV("FGIT_FunctionItemID")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode

        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Removes one group-item link using the same two keys FunctionGroupItemSave reads from the
    ''' row.
    ''' </summary>
    Public Function FunctionGroupItemDel(ByVal asFunctionGroupID As String, ByVal asFunctionItemID As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionGroupItemDel"
        With loSqlCmd.Parameters
            .Add("@FunctionGroupID", SqlDbType.VarChar, 10).Value = asFunctionGroupID
            .Add("@FunctionItemID", SqlDbType.VarChar, 10).Value = asFunctionItemID

        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Lists members of a group for the session's company and language.
    ''' </summary>
    Public Function FunctionGroupMemberGetAll(ByVal asFunctionGroupID As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "FunctionGroupMemberGetAll"
        With loSqlCmd.Parameters
            .Add("@FunctionGroupID", SqlDbType.VarChar, 10).Value = asFunctionGroupID
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            ' LangSeqNum is sent as Int here but as TinyInt in the adjustment and profile lists.
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Lists item adjustments for one material type within the session's company.
    ''' </summary>
    Public Function ItemAdjustmentList(ByVal asMatTypeCode As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "ItemAdjustmentList"
        With loSqlCmd.Parameters
            .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = asMatTypeCode
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Fetches one adjustment by its number, with no company filter.
    ''' </summary>
    Public Function ItemAdjustmentGetOne(ByVal asITMAdjNum As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "ItemAdjustmentGetOne"
        With loSqlCmd.Parameters
            .Add("@ITMAdjNum", SqlDbType.VarChar, 15).Value = asITMAdjNum
        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Saves an adjustment from its bound row; the row must contain every ITAJ_ column below, and
    ''' company and audit user come from Login.
    ''' </summary>
    Public Function ItemAdjustmentSave(ByVal aoDRV As System.Data.DataRowView) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        'Command Name
        loSqlCmd.CommandText = "ItemAdjustmentSave"
        With loSqlCmd.Parameters
            .Add("@ITMAdjNum", SqlDbType.VarChar, 15).Value = aoDRV("ITAJ_ITMAdjNum")
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ITAJ_OrderDate")
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("ITAJ_ItemNum")
            .Add("@LotNum", SqlDbType.VarChar, 15).Value = aoDRV("ITAJ_LotNum")
            ' Original and new quantities are both sent so the procedure receives the before and
            ' after values of the lot.
            .Add("@OriginalQty", SqlDbType.Decimal, 9).Value = aoDRV("ITAJ_OriginalQty")
            .Add("@NewQty", SqlDbType.Decimal, 9).Value = aoDRV("ITAJ_NewQty")
            .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("ITAJ_UOMCode")
            .Add("@AdjReasonCode", SqlDbType.VarChar, 10).Value = aoDRV("ITAJ_AdjReasonCode")
            ' A DBNull remark in the row is passed through unchanged as SQL NULL.
            .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("ITAJ_Remark")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Lists user profiles of the session's company in the session's language.
    ''' </summary>
    Public Function UserProfileList() As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "UserProfileList"
        With loSqlCmd.Parameters
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With
        Return loSqlCmd
    End Function

    ''' <summary>
    ''' Lists alert message sources in the session's language, without a company filter.
    ''' </summary>
    Public Function AlertMsgSourceList() As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "AlertMsgSourceList"
        With loSqlCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With
        Return loSqlCmd
    End Function
    'spUserProfileGetOne (@UserCode	VARCHAR(10)
    Public Function UserProfileGetOne(ByVal asUserCode As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "UserProfileGetOne"
        With loSqlCmd.Parameters
            .Add("@UserCode", SqlDbType.VarChar, 10).Value = asUserCode

        End With
        Return loSqlCmd

    End Function

    ''' <summary>
    ''' Fetches one alert message source by its message code.
    ''' </summary>
    Public Function AlertMsgSourceGetOne(ByVal asMsgCode As String) As SqlClient.SqlCommand
        Dim loSqlCmd As New SqlClient.SqlCommand
        loSqlCmd.CommandType = CommandType.StoredProcedure
        loSqlCmd.CommandText = "AlertMsgSourceGetOne"
        With loSqlCmd.Parameters
            .Add("@MsgCode", SqlDbType.VarChar, 10).Value = asMsgCode

        End With
        Return loSqlCmd

    End Function

End Module
End Namespace
