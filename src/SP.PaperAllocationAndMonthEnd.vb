' Builds ready-to-run SqlCommand objects for stored procedures covering paper allocation work
' tables, supplier and lookup lists, cut-paper printouts, month-end processing and daily paper
' reports. Each function creates a new command and sets it to StoredProcedure with the procedure
' name. It then adds typed parameters taken from its arguments, from a DataRowView or from the
' shared Login state, and returns the command without executing anything. No connection or
' transaction is attached here, so the caller must assign Connection, and Transaction if one is
' used, before executing. SqlClient binds stored-procedure parameters by name, so parameter names
' must match the procedures' declarations.
Namespace Library
Partial Public Module SP

#Region " PapAllo "

    ''' <summary>
    ''' Saves a batch of allocation numbers passed together in one string, tagged with the
    ''' purchaser, the purchase type and Login.UserID as the acting user. The month-end builders
    ''' below use Login.LoginID for the same role, so keep each as it stands when editing.
    ''' </summary>
    Public Function PapAlloSave4Batch(ByVal asPANum As String, ByVal asPurchaser As String, _
    ByVal asPurchaseType As String, ByVal asRowVersion As Object) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloSave4Batch"
            With .Parameters
                ' The whole list travels as a single VarChar value, and the declared size of 8000
                ' caps how long that string can be.
                .Add("@PANumList", SqlDbType.VarChar, 8000).Value = asPANum
                .Add("@PurchaserCode", SqlDbType.VarChar, 10).Value = asPurchaser
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = asPurchaseType
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version is passed as a Timestamp without conversion, so the caller must
                ' supply the binary value read with the same record, or DBNull.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = asRowVersion
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Takes the PANum and RowVersion straight from the selected DataRowView, so the view's source
    ''' must expose PA_PANum and PA_RowVersion columns; the indexer throws if either column is
    ''' missing.
    ''' </summary>
    Public Function PapAlloLotWorkDelAll(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloLotWorkDelAll"
            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PA_RowVersion")
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Same parameter shape as PapAlloLotWorkDelAll, aimed at the PO work procedure; both read the
    ''' row version from PA_RowVersion of the same row that supplies the PANum.
    ''' </summary>
    Public Function PapAlloPOWorkDelAll(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloPOWorkDelAll"
            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PA_RowVersion")
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Lists lot work rows for the selected allocation row and adds Login.LangSeqNum as a TinyInt,
    ''' so that value must stay within 0 to 255 or execution fails.
    ''' </summary>
    Public Function PapAlloLotWorkList(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloLotWorkList"
            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                ' The row's PA_ItemNum column is sent under the name @ItemNumActual, not @ItemNum
                ' as in PapAlloLotWorkAdd.
                .Add("@ItemNumActual", SqlDbType.VarChar, 20).Value = aoDRV("PA_ItemNum")
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd

    End Function

    Public Function PapAlloPOWorkList(ByVal aoDRV As DataRowView) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloPOWorkList"
            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                .Add("@ItemNumActual", SqlDbType.VarChar, 20).Value = aoDRV("PA_ItemNum")
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Declared without an As clause, so the function returns Object holding the SqlCommand and
    ''' callers need to cast it. Despite its prefix, asAlloQty is a Decimal.
    ''' </summary>
    Public Function PapAlloLotWorkAdd(ByVal aoDRV As DataRowView, _
    ByVal asLotNum As String, ByVal asAlloQty As Decimal)

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloLotWorkAdd"
            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("PA_ItemNum")
                .Add("@LotNum", SqlDbType.VarChar, 22).Value = asLotNum
                ' Only a size of 9 is given here; no Precision or Scale is set on @AlloQty, unlike
                ' the result decimals in MonthEndCalculationByItem.
                .Add("@AlloQty", SqlDbType.Decimal, 9).Value = asAlloQty
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Adds one PO line allocation for the selected row's PANum. Like PapAlloLotWorkAdd, it has no
    ''' declared return type and hands the command back as Object.
    ''' </summary>
    Public Function PapAlloPOWorkAdd(ByVal aoDRV As DataRowView, _
    ByVal asPONum As String, ByVal asPODLineNum As Integer, ByVal asAlloQty As Decimal)

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloPOWorkAdd"
            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV("PA_PANum")
                .Add("@PONum", SqlDbType.VarChar, 15).Value = asPONum
                ' The Integer line number is sent as SmallInt, so a value outside -32768 to 32767
                ' fails when the command executes rather than here.
                .Add("@LineNum", SqlDbType.SmallInt).Value = asPODLineNum
                .Add("@AlloQty", SqlDbType.Decimal, 9).Value = asAlloQty
            End With
        End With

        Return loCmd

    End Function

#End Region

#Region " SupplierProfile "

    ''' <summary>
    ''' All three filters are passed as given, with no mapping to DBNull, so whatever the caller
    ''' supplies, including an empty string, reaches the procedure unchanged.
    ''' </summary>
    Public Function SuppProfileList(ByVal asCode As String, ByVal asCompanyCode As String, ByVal asName As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppProfileList"
            With .Parameters

                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                ' Name is NVarChar while Code and CompanyCode are VarChar, so only the name filter
                ' carries Unicode text as-is.
                .Add("@Name", SqlDbType.NVarChar, 60).Value = asName
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            End With

        End With
        Return loCmd
    End Function

#End Region

#Region " PaperAC2 "

    ''' <summary>
    ''' Parameterless lookup; the caller only needs to attach a connection and execute it.
    ''' </summary>
    Public Function PaperAC2Search() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC2Search"
        End With

        Return loCmd

    End Function

    Public Function PaperAC2SearchOne() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperAC2SearchOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10)
            End With
        End With

        Return loCmd

    End Function

#End Region

#Region " ItemAC3 "

    ''' <summary>
    ''' Same pattern as PaperAC2Search, for the ItemAC3 procedure.
    ''' </summary>
    Public Function ItemAC3Search() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC3Search"
        End With

        Return loCmd

    End Function

    Public Function ItemAC3SearchOne() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC3SearchOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10)
            End With
        End With

        Return loCmd

    End Function

#End Region

#Region " PRN_CutPaper "

    ''' <summary>
    ''' Builds the cut-paper print command for one CPNum, which is sent as VarChar of size 15.
    ''' </summary>
    Public Function PRN_CutPaperOut(ByVal asCPNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_CutPaperOut"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Takes the same single CPNum parameter as PRN_CutPaperOut; only the procedure name differs.
    ''' </summary>
    Public Function PRN_CutPaperIN(ByVal asCPNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_CutPaperIn"
            With .Parameters
                .Add("@CPNum", SqlDbType.VarChar, 15).Value = asCPNum
            End With
        End With

        Return loCmd

    End Function

#End Region

#Region " Purchaser "

    ''' <summary>
    ''' Takes no arguments and adds no parameters; only the procedure name is set, as in
    ''' CompanyGetAll and InventTransTypeListCombo4PurchaseInfo.
    ''' </summary>
    Public Function PurchaserListCombo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PurchaserListCombo"
        End With

        Return loCmd

    End Function

#End Region

#Region " Company "

    Public Function CompanyGetAll() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CompanyGetAll"
        End With

        Return loCmd

    End Function

#End Region

#Region " TransReason "

    ''' <summary>
    ''' The transaction type code is assigned as given; unlike the report builders, Nothing is not
    ''' turned into DBNull here.
    ''' </summary>
    Public Function TransReasonListCombo(ByVal asTransTypeCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TransReasonListCombo"
            With .Parameters
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = asTransTypeCode
            End With
        End With

        Return loCmd

    End Function

#End Region

#Region " Month-end "

    ''' <summary>
    ''' Sends only the company code; unlike the other month-end builders, it records no ActionBy.
    ''' </summary>
    Public Function GetLastMonthEndDate(ByVal asCompanyCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetLastMonthEndDate"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Runs the month-end calculation for one company and period. Optional filters map to DBNull,
    ''' and the Boolean switches are turned into 1 or 0 for bit parameters.
    ''' </summary>
    Public Function MonthEndCalculation(ByVal asCompanyCode As String, ByVal aiProcessYear As Integer, ByVal aiProcessMonth As Integer, _
    ByVal asMatTypeCode As String, ByVal asIsPaper As String, ByVal abIsLocked As Boolean, ByVal abIsFinalize As Boolean) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MonthEndCalculation"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                ' ProcessYear goes as SmallInt and ProcessMonth as TinyInt, so the month must stay
                ' within 0 to 255 and the year within SmallInt range, or execution fails. A
                ' four-digit year fits.
                .Add("@ProcessYear", SqlDbType.SmallInt).Value = aiProcessYear
                .Add("@ProcessMonth", SqlDbType.TinyInt).Value = aiProcessMonth
                ' An empty MatTypeCode becomes DBNull. VB treats Nothing as equal to "" in string
                ' comparison, so Nothing also becomes DBNull. IIf evaluates both branches, which
                ' is harmless here because neither branch has side effects.
                .Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = IIf(asMatTypeCode = "", DBNull.Value, asMatTypeCode)
                ' Three-way mapping for asIsPaper: "" or Nothing gives DBNull, "Y" gives 1, and
                ' any other text, such as "N", gives 0.
                .Add("@IsPaper", SqlDbType.Bit).Value = IIf(asIsPaper = "", DBNull.Value, IIf(asIsPaper = "Y", 1, 0))
                .Add("@IsLocked", SqlDbType.Bit).Value = IIf(abIsLocked, 1, 0)
                .Add("@IsFinalize", SqlDbType.Bit).Value = IIf(abIsFinalize, 1, 0)
                ' The acting user is taken from Login.LoginID, as in MonthEndCalculationByItem and
                ' MonthEndCalculationRollback.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID
            End With
        End With

        Return loCmd

    End Function

    Public Function MonthEndCalculationByItem(ByVal asCompanyCode As String, ByVal aiProcessYear As Integer, ByVal aiProcessMonth As Integer, _
    ByVal asItemNum As String, ByVal abIsLocked As Boolean) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MonthEndCalculationByItem"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                .Add("@ProcessYear", SqlDbType.SmallInt).Value = aiProcessYear
                .Add("@ProcessMonth", SqlDbType.TinyInt).Value = aiProcessMonth
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@IsLocked", SqlDbType.Bit).Value = IIf(abIsLocked, 1, 0)
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID
                ' Each result parameter is seeded with 0 because InputOutput parameters are sent
                ' to the procedure as well as read back; if the procedure never assigns one, the
                ' caller gets that 0 back.
                .Add("@Cost4HK", SqlDbType.Decimal, 9).Value = 0
                ' Precision 38 with Scale 4 allows up to 34 digits before the decimal point and 4
                ' after, so a returned figure of 12.5 reads back as 12.5000.
                .Item("@Cost4HK").Scale = 4
                .Item("@Cost4HK").Precision = 38
                ' Without InputOutput, the value the procedure writes would not be copied back
                ' into this parameter after execution.
                .Item("@Cost4HK").Direction = ParameterDirection.InputOutput
                .Add("@Qty4HK", SqlDbType.Decimal, 9).Value = 0
                .Item("@Qty4HK").Scale = 4
                .Item("@Qty4HK").Precision = 38
                .Item("@Qty4HK").Direction = ParameterDirection.InputOutput
                .Add("@Cost4PRC", SqlDbType.Decimal, 9).Value = 0
                .Item("@Cost4PRC").Scale = 4
                .Item("@Cost4PRC").Precision = 38
                .Item("@Cost4PRC").Direction = ParameterDirection.InputOutput
                .Add("@Qty4PRC", SqlDbType.Decimal, 9).Value = 0
                .Item("@Qty4PRC").Scale = 4
                .Item("@Qty4PRC").Precision = 38
                .Item("@Qty4PRC").Direction = ParameterDirection.InputOutput
                .Add("@WastageQty", SqlDbType.Decimal, 9).Value = 0
                .Item("@WastageQty").Scale = 4
                .Item("@WastageQty").Precision = 38
                .Item("@WastageQty").Direction = ParameterDirection.InputOutput
                .Add("@RemainQty", SqlDbType.Decimal, 9).Value = 0
                .Item("@RemainQty").Scale = 4
                .Item("@RemainQty").Precision = 38
                .Item("@RemainQty").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Rolls back month-end for one company, recording Login.LoginID as the acting user. No year or
    ''' month is passed, so the procedure alone decides which period is affected.
    ''' </summary>
    Public Function MonthEndCalculationRollback(ByVal asCompanyCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MonthEndCalculationRollback"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.LoginID
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region " InventTransType "

    ''' <summary>
    ''' Parameterless list command; only the procedure name is set.
    ''' </summary>
    Public Function InventTransTypeListCombo4PurchaseInfo() As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InventTransTypeListCombo4PurchaseInfo"
        End With

        Return loCmd

    End Function

#End Region

#Region " Daily Report by Transaction Type for Paper "

    ''' <summary>
    ''' Builds the daily paper report by transaction type from a date range, five optional text
    ''' filters, five display flags and the login language.
    ''' </summary>
    Function RPX_DailyPaperByTrans(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, _
                            ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, _
                            ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean, ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand

        loCmd = New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_DailyPaperByTrans"
            With .Parameters
                ' The date strings are assigned as-is to DateTime parameters and converted by
                ' SqlClient when the command runs, so an unparsable string fails at execution
                ' rather than here. RPX_DailyPaperByPaperType converts them earlier with CDate.
                .Add("@TransDateFrom", SqlDbType.DateTime).Value = asTransDateFrom
                .Add("@TransDateTo", SqlDbType.DateTime).Value = asTransDateTo
                ' Only Nothing becomes DBNull; an empty string is sent as "". This differs from
                ' MonthEndCalculation, where "" is what maps to DBNull.
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)

                ' These three flags are Booleans assigned directly, while the two weight flags go
                ' through IIf to 1 or 0; both forms arrive as the same bit value.
                .Add("@ShowIn", SqlDbType.Bit).Value = abShowIn
                .Add("@ShowOut", SqlDbType.Bit).Value = abShowOut
                .Add("@HideTransfer", SqlDbType.Bit).Value = abHideTransfer
                .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
                .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)

                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        ' Assigning to the function name sets the return value, with the same effect as Return
        ' loCmd elsewhere in this module.
        RPX_DailyPaperByTrans = loCmd

    End Function

    ''' <summary>
    ''' Parameters are identical to RPX_DailyPaperByTrans, including the raw date strings and the
    ''' DBNull mapping that applies only to Nothing; only the procedure name differs.
    ''' </summary>
    Function RPX_DailyPaperByTransInPaperTypeSeq(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, _
                            ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, _
                            ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean, ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand

        loCmd = New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_DailyPaperByTransInPaperTypeSeq"
            With .Parameters
                .Add("@TransDateFrom", SqlDbType.DateTime).Value = asTransDateFrom
                .Add("@TransDateTo", SqlDbType.DateTime).Value = asTransDateTo
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)

                .Add("@ShowIn", SqlDbType.Bit).Value = abShowIn
                .Add("@ShowOut", SqlDbType.Bit).Value = abShowOut
                .Add("@HideTransfer", SqlDbType.Bit).Value = abHideTransfer
                .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
                .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)

                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        RPX_DailyPaperByTransInPaperTypeSeq = loCmd

    End Function

#End Region

#Region " Daily Report by Paper Type for Paper "

    ''' <summary>
    ''' Takes the same filters as the two transaction-type reports, but converts the dates in the
    ''' client and sends every flag through IIf.
    ''' </summary>
    Function RPX_DailyPaperByPaperType(ByVal asTransDateFrom As String, ByVal asTransDateTo As String, ByVal asTransTypeCode As String, _
                            ByVal asWHOwnerCode As String, ByVal asWarehouseCode As String, ByVal asItemNum As String, ByVal asItemTypeCode As String, _
                            ByVal abShowIn As Boolean, ByVal abShowOut As Boolean, ByVal abHideTransfer As Boolean, ByVal abShowNonZeroWeight As Boolean, ByVal abShowZeroWeight As Boolean) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand

        loCmd = New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_DailyPaperByPaperType"
            With .Parameters
                ' CDate parses the string with the current culture while the command is being
                ' built, so an unparsable date throws InvalidCastException here, before any
                ' database call.
                .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
                .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)

                ' Each Boolean becomes 1 or 0 explicitly, whereas the transaction-type reports
                ' assign ShowIn, ShowOut and HideTransfer as raw Booleans.
                .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
                .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
                .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
                .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
                .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)

                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        RPX_DailyPaperByPaperType = loCmd

    End Function
#End Region

End Module

End Namespace
