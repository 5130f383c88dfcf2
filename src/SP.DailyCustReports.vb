' Builds ready-to-run SqlCommand objects for the daily and monthly customer paper and material
' report stored procedures, one function per procedure. Each function sets the command type and
' procedure name, then adds typed parameters from its arguments. The two date strings are parsed
' with CDate, optional code filters become DBNull when Nothing, Boolean switches become 1 or 0
' bits, and the language number is read from Login.LangSeqNum. No connection, transaction or
' timeout is set and nothing is executed, so the caller must attach an open connection, run the
' command and dispose it. Apart from reading Login.LangSeqNum, the functions share no state.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP


    '------------------------------------------------------------------------------------------'
    '  Daily Cust Paper Receive & WH Out
    '------------------------------------------------------------------------------------------'

    Public Function RPX_DailyCustPaperByPaperTypeWithQty(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String _
                                                        , ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean _
                                                        , ByVal abHideTransfer As Boolean, ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlCommand
        ' A new command is created on every call, so each caller owns the returned command and its
        ' parameter collection outright.
        Dim lcmd As New SqlCommand

        ' With StoredProcedure, SqlClient binds parameters by name rather than position, so each
        ' name added below must match the procedure's own parameter name, and the order of the Add
        ' calls does not matter.
        lcmd.CommandType = CommandType.StoredProcedure
        ' The procedure name is the same text as the function name; it is resolved only when the
        ' command runs, so a mismatch shows up as a database error at execution, not at compile
        ' time.
        lcmd.CommandText = "RPX_DailyCustPaperByPaperTypeWithQty"

        With lcmd.Parameters

            ' CDate parses with the current culture, so the same text can land on a different day
            ' on a machine with other regional settings. Text that is not a date throws
            ' InvalidCastException here, before any database call. SqlDbType.DateTime only holds
            ' years from 1753 onward, so an earlier parsed date fails when the command executes.
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            ' The upper bound is sent exactly as parsed; a string with no time part becomes
            ' midnight, and whether that last day is included is decided inside the procedure.
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' IsNothing is true only for Nothing, so a missing filter is sent as DBNull while any
            ' other string, even an empty one, is sent as text. IIf evaluates both branches and
            ' returns Object, which is what lets a DBNull or a String be assigned to Value.
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            ' Item numbers get Size 20 while the other codes get 10. With Size set, SqlClient cuts
            ' a longer input string to that length, so a 25-character item number reaches the
            ' procedure as its first 20 characters.
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' IIf returns the Integer 1 or 0, which SqlClient converts to the bit: True gives 1,
            ' False gives 0.
            .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            ' Sent as a bit like the show switches; how it combines with ShowIn and ShowOut is
            ' decided inside the procedure, not here.
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' Both weight switches are always sent as independent bits, even when both are False;
            ' how the procedure treats that combination is not decided here.
            .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
            .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)
            ' The language number is read from Login.LangSeqNum when the command is built, not
            ' when it runs. TinyInt holds 0 to 255, so a value outside that range fails.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        ' Returned without a connection; the caller executes it and is responsible for disposing
        ' it.
        Return lcmd

    End Function

    ''' <summary>
    ''' Takes the same twelve arguments and sends the same twelve parameters plus the language
    ''' number as RPX_DailyCustPaperByPaperTypeWithQty; only the procedure name differs.
    ''' </summary>
    Public Function RPX_DailyCustPaperByTransType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String _
                                                     , ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean _
                                                     , ByVal abHideTransfer As Boolean, ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlCommand
        ' A separate command again, so results from this layout and the paper-type layout can be
        ' fetched independently.
        Dim lcmd As New SqlCommand

        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "RPX_DailyCustPaperByTransType"

        With lcmd.Parameters

            ' Same culture-dependent parsing and 1753 lower limit as the paper-type function; a
            ' bad date string throws before the command is returned.
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            ' The same 20-character cap applies here, so long item numbers are cut the same way in
            ' both paper reports.
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' Only the two paper functions send the weight switches; the material functions below
            ' omit them entirely.
            .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
            .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        Return lcmd

    End Function

    ''' <summary>
    ''' The material variants drop the two weight switches and take ten arguments. Apart from that
    ''' and the procedure name, their parameter names, types and sizes match the paper functions.
    ''' </summary>
    Public Function RPX_DailyCustMaterialByTrans(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String _
                                                     , ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean _
                                                     , ByVal abHideTransfer As Boolean) As SqlCommand
        Dim lcmd As New SqlCommand

        lcmd.CommandType = CommandType.StoredProcedure
        ' Each daily material function below builds an identical parameter set, so the procedure
        ' name is the only thing selecting which report layout is returned.
        lcmd.CommandText = "RPX_DailyCustMaterialByTrans"

        With lcmd.Parameters

            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' A Nothing transaction type becomes DBNull; any other value, for example a
            ' 12-character code, is sent with Size 10 and so is cut to its first 10 characters.
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            ' The material functions keep the transfer switch but not the weight switches.
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        Return lcmd

    End Function

    ''' <summary>
    ''' Same ten arguments and parameter set as RPX_DailyCustMaterialByTrans; only the procedure it
    ''' calls differs.
    ''' </summary>
    Public Function RPX_DailyCustMaterialByTransInItemTypeSeq(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String _
                                                     , ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean _
                                                     , ByVal abHideTransfer As Boolean) As SqlCommand
        Dim lcmd As New SqlCommand

        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "RPX_DailyCustMaterialByTransInItemTypeSeq"

        With lcmd.Parameters

            ' Parsed the same way as every other date in this module, so culture and the DateTime
            ' range apply here too.
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' Read from Login.LangSeqNum at build time, like every function here.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        Return lcmd

    End Function

    ''' <summary>
    ''' Same ten-argument shape as the other daily material builders; the procedure named below
    ''' selects the grouping.
    ''' </summary>
    Public Function RPX_DailyCustMaterialByItemType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String _
                                                     , ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean _
                                                     , ByVal abHideTransfer As Boolean) As SqlCommand
        Dim lcmd As New SqlCommand

        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "RPX_DailyCustMaterialByItemType"

        With lcmd.Parameters

            ' An unparsable string throws InvalidCastException here, so the caller gets no command
            ' at all.
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' True is sent as 1 and False as 0, matching the other builders.
            .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        Return lcmd

    End Function

    ''' <summary>
    ''' Same ten arguments and parameters as RPX_DailyCustMaterialByItemType; only the procedure
    ''' name differs.
    ''' </summary>
    Public Function RPX_DailyCustMaterialByItemTypeWithQty(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String _
                                                     , ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean _
                                                     , ByVal abHideTransfer As Boolean) As SqlCommand
        Dim lcmd As New SqlCommand

        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "RPX_DailyCustMaterialByItemTypeWithQty"

        With lcmd.Parameters

            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            ' The item number keeps the 20-character size used everywhere else in this module.
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        Return lcmd

    End Function

    ''' <summary>
    ''' The last daily builder, with the same ten arguments and parameter set as the other material
    ''' functions.
    ''' </summary>
    Public Function RPX_DailyCustMaterialByTransType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, ByVal asWHOwnerCode As String _
                                                     , ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abShowIn As Boolean, ByVal abShowOut As Boolean _
                                                     , ByVal abHideTransfer As Boolean) As SqlCommand
        Dim lcmd As New SqlCommand

        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "RPX_DailyCustMaterialByTransType"

        With lcmd.Parameters

            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' The transaction type filter is sent only by the daily builders; the monthly ones
            ' below leave it out.
            .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
            .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
            ' The transfer switch is the only Boolean filter that the monthly builders also keep.
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

        End With

        Return lcmd

    End Function

    '------------------------------------------------------------------------------------------'
    '  Monthly Cust Material Summary
    '------------------------------------------------------------------------------------------'

    Public Function RPX_MonthlyCustPaperByTrans(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asWHOwnerCode As String _
                                                       , ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abHideTransfer As Boolean) As SqlCommand
        ' The monthly builders take six arguments. They never add the transaction type, warehouse
        ' or in/out parameters, rather than sending them as DBNull, so the procedure sees those as
        ' not supplied.
        Dim lcmd As New SqlCommand

        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "RPX_MonthlyCustPaperByTrans"

        With lcmd.Parameters

            ' Parsed with CDate like the daily dates; the span between the two bounds is not
            ' checked here, so a from-date after the to-date is sent as given.
            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' The owner code is the only location filter in the monthly set, with no warehouse
            ' parameter.
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            ' Language number read at build time, as in the daily builders.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        ' Returned unexecuted and without a connection, like every builder here.
        Return lcmd

    End Function

    Public Function RPX_MonthlyCustMaterialByTrans(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asWHOwnerCode As String _
                                                       , ByVal asItemNum As String, ByVal asItemTypeCode As String, ByVal abHideTransfer As Boolean) As SqlCommand
        ' Same six-argument shape and parameter set as RPX_MonthlyCustPaperByTrans, but it calls
        ' the material procedure.
        Dim lcmd As New SqlCommand

        lcmd.CommandType = CommandType.StoredProcedure
        lcmd.CommandText = "RPX_MonthlyCustMaterialByTrans"

        With lcmd.Parameters

            .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
            .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
            ' A Nothing owner code becomes DBNull; any other string is sent with Size 10.
            .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
            .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
            .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
            ' The transfer switch is sent as 1 or 0, as in every other builder.
            .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        ' The caller attaches the connection, executes the command and disposes it.
        Return lcmd

    End Function

End Module
End Namespace
