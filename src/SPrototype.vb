' Builds SqlCommand objects for raw-material report stored procedures, one function per procedure,
' all following the same pattern. Each function creates a new command, sets it to run a stored
' procedure by name, fills it with typed parameters from the caller's filter arguments, and
' returns it without running it. Date strings pass through CDate. Optional text filters turn
' Nothing into DBNull. Boolean switches become 1 or 0 bit values. Every command also carries the
' language number read from Login, and because no function keeps state between calls, each call
' returns an independent command.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

#Region "Report"


#Region "Raw Material Xml Report"
    ''' <summary>
    ''' Builds the command for the daily paper report by paper type with quantities. It and
    ''' RPX_DailyPaperByTransType are the only functions here that also take the two weight
    ''' switches. Both date strings must parse with CDate, or the call throws before any command is
    ''' returned.
    ''' </summary>
    Function RPX_DailyPaperByPaperTypeWithQty(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean, ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlCommand
        '---------------------------------------------------------------------------
        Dim lcmdTemp As New SqlCommand
        ' Refers to the same collection object as the command's Parameters, so every Add below
        ' lands on lcmdTemp itself.
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            ' StoredProcedure makes SqlClient treat CommandText as a procedure name and bind
            ' parameters by name. Each name added below must therefore match the procedure's
            ' parameter exactly, while the order in which they are added does not matter.
            .CommandType = CommandType.StoredProcedure

            ' This procedure name alone decides which report the database runs; the parameter list
            ' must match what that procedure declares.
            .CommandText = "RPX_DailyPaperByPaperTypeWithQty"
            lparamCollTemp = .Parameters
            ' CDate parses with the current culture, so a day-month string can be read differently
            ' under other regional settings. A string that is not a date raises
            ' InvalidCastException.
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            ' A date string with no time part becomes midnight, so whether the last day's rows are
            ' included depends on how the procedure compares against this value.
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' IsNothing catches only Nothing, so an empty string is sent as an empty VarChar
            ' rather than NULL; to skip a filter, the caller must pass Nothing. For example,
            ' asTransTypeCode = Nothing sends DBNull.Value. IIf evaluates both branches, which
            ' does no harm here because neither branch has side effects.
            lparamCollTemp.Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            ' The item number is declared with size 20, and the other codes with size 10.
            ' SqlClient sends at most the declared size for a variable-length input, so a longer
            ' value is cut to that length instead of being rejected.
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' The switch becomes Integer 1 or 0 before SqlClient converts it to bit: abShowIn =
            ' True sends 1, and False sends 0. The other switches below follow the same rule.
            lparamCollTemp.Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            lparamCollTemp.Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' These weight switches are sent independently of each other; whether both set or both
            ' clear makes sense is left to the procedure.
            lparamCollTemp.Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
            lparamCollTemp.Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)
            ' The language number is read from Login once, while the command is built. The TinyInt
            ' type limits it to 0 through 255.
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        ' The command is returned with no connection or transaction, so the caller must attach a
        ' connection, execute the command and dispose of it.
        Return lcmdTemp
    End Function

    ''' <summary>
    ''' Takes the same twelve arguments and makes the same conversions as
    ''' RPX_DailyPaperByPaperTypeWithQty, weight switches included. Only the procedure name differs.
    ''' </summary>
    Function RPX_DailyPaperByTransType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean, ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlCommand
        '---------------------------------------------------------------------------
        Dim lcmdTemp As New SqlCommand
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            .CommandType = CommandType.StoredProcedure

            ' Changing this name is enough to point the command at another procedure, provided
            ' that procedure accepts every parameter added below.
            .CommandText = "RPX_DailyPaperByTransType"
            lparamCollTemp = .Parameters
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            lparamCollTemp.Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            lparamCollTemp.Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            lparamCollTemp.Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' As in the paper-type command, ShowNonZeroWeight and ShowZeroWeight each become 1 or
            ' 0 independently.
            lparamCollTemp.Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
            lparamCollTemp.Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)
            ' Read from Login at build time, as in every function in this module.
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return lcmdTemp
    End Function

    ''' <summary>
    ''' The daily material command takes ten arguments. It has the same filters and In, Out and
    ''' transfer switches as the paper commands, but no weight switches.
    ''' </summary>
    Function RPX_DailyMaterialByTrans(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean) As SqlCommand
        '---------------------------------------------------------------------------
        Dim lcmdTemp As New SqlCommand
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            .CommandType = CommandType.StoredProcedure

            .CommandText = "RPX_DailyMaterialByTrans"
            lparamCollTemp = .Parameters
            ' Both dates are required: neither is checked for Nothing, so a missing date fails in
            ' CDate instead of being sent as NULL.
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            lparamCollTemp.Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' ShowIn and ShowOut are sent as given. Passing both as False is not rejected here, so
            ' the procedure decides what that returns.
            lparamCollTemp.Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            lparamCollTemp.Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return lcmdTemp
    End Function

    ''' <summary>
    ''' Takes exactly the same parameters as RPX_DailyMaterialByTrans; only the procedure it names
    ''' differs.
    ''' </summary>
    Function RPX_DailyMaterialByTransInItemTypeSeq(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean) As SqlCommand
        '---------------------------------------------------------------------------
        Dim lcmdTemp As New SqlCommand
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            .CommandType = CommandType.StoredProcedure

            .CommandText = "RPX_DailyMaterialByTransInItemTypeSeq"
            lparamCollTemp = .Parameters
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' Each optional code is independent of the others: any mix of Nothing and real values
            ' is accepted, and each Nothing is sent as NULL.
            lparamCollTemp.Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            lparamCollTemp.Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            lparamCollTemp.Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return lcmdTemp
    End Function

    ''' <summary>
    ''' Has the same ten-argument shape as RPX_DailyMaterialByTrans and differs only in the
    ''' procedure name.
    ''' </summary>
    Function RPX_DailyMaterialByItemType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean) As SqlCommand
        '---------------------------------------------------------------------------
        Dim lcmdTemp As New SqlCommand
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            .CommandType = CommandType.StoredProcedure

            .CommandText = "RPX_DailyMaterialByItemType"
            lparamCollTemp = .Parameters
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' Passing Nothing for every code, for example, sends NULL for all five codes and
            ' leaves only the date range and switches to narrow the result.
            lparamCollTemp.Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            lparamCollTemp.Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            lparamCollTemp.Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return lcmdTemp
    End Function

    ''' <summary>
    ''' Has the same ten-argument shape as the other daily material commands; it takes no weight
    ''' switches, unlike the daily paper command with quantities.
    ''' </summary>
    Function RPX_DailyMaterialByItemTypeWithQty(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean) As SqlCommand
        '---------------------------------------------------------------------------
        Dim lcmdTemp As New SqlCommand
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            .CommandType = CommandType.StoredProcedure

            .CommandText = "RPX_DailyMaterialByItemTypeWithQty"
            lparamCollTemp = .Parameters
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            lparamCollTemp.Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            lparamCollTemp.Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            lparamCollTemp.Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            ' HideTransfer = True sends 1, and False sends 0.
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return lcmdTemp
    End Function

    ''' <summary>
    ''' Has the same ten-argument shape again, differing from the other daily material commands only
    ''' in the procedure it names.
    ''' </summary>
    Function RPX_DailyMaterialByTransType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean) As SqlCommand
        '---------------------------------------------------------------------------
        Dim lcmdTemp As New SqlCommand
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            .CommandType = CommandType.StoredProcedure

            .CommandText = "RPX_DailyMaterialByTransType"
            lparamCollTemp = .Parameters
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            lparamCollTemp.Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            ' The item number gets the wider VarChar size of 20 here too, so values up to that
            ' length reach the procedure unchanged.
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            lparamCollTemp.Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            lparamCollTemp.Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' Every command in this module includes this parameter, so each procedure it names
            ' must declare @LangSeqNum.
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return lcmdTemp
    End Function

    ''' <summary>
    ''' The monthly command takes six arguments. It sends no transaction type, warehouse, ShowIn or
    ''' ShowOut parameters, keeping only the date range, owner, item filters, the transfer switch
    ''' and the language number.
    ''' </summary>
    Function RPX_MonthlyPaperByTrans(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asWHOwnerCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abHideTransfer As Boolean) As SqlCommand
        Dim lcmdTemp As New SqlCommand
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            .CommandType = CommandType.StoredProcedure

            .CommandText = "RPX_MonthlyPaperByTrans"
            lparamCollTemp = .Parameters
            ' Dates still arrive as strings and go through CDate, so the same culture and format
            ' rules apply as in the daily commands.
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' With no warehouse parameter, the owner code is the only location filter this
            ' procedure receives.
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' This is the only switch the monthly commands send: True sends 1, and False sends 0.
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return lcmdTemp
    End Function

    ''' <summary>
    ''' Has the same six-argument shape as RPX_MonthlyPaperByTrans and differs only in the procedure
    ''' name.
    ''' </summary>
    Function RPX_MonthlyMaterialByTrans(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asWHOwnerCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abHideTransfer As Boolean) As SqlCommand
        Dim lcmdTemp As New SqlCommand
        Dim lparamCollTemp As SqlParameterCollection

        With lcmdTemp
            .CommandType = CommandType.StoredProcedure

            .CommandText = "RPX_MonthlyMaterialByTrans"
            lparamCollTemp = .Parameters
            lparamCollTemp.Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            lparamCollTemp.Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            lparamCollTemp.Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            lparamCollTemp.Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            ' An empty string here is sent as an empty VarChar, not NULL, exactly as in the daily
            ' commands.
            lparamCollTemp.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            lparamCollTemp.Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' Read from Login at the moment this function runs.
            lparamCollTemp.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        ' The caller owns the returned command and must give it a connection before executing it.
        Return lcmdTemp
    End Function

#End Region

#End Region

End Module
End Namespace
