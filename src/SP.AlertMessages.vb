' Builds ready-to-run SqlCommand objects for stored procedures covering daily stock export
' reports, allocation re-open, paper requisition void and delete, alert message trays and PR
' consolidation. Each function creates a new command, sets it to call a stored procedure by name,
' fills a typed parameter list from its arguments or from a DataRowView, and returns it with no
' connection or transaction attached, so the caller must supply both and run it. Session values
' such as the language, user ID, employee code and company code are read from Login at the moment
' each command is built.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP
#Region "Material Daily Stock taking"

    ''' <summary>
    ''' Builds the material export command for a date range and optional filters. The two date
    ''' strings go through CDate here, so a string that is not a date throws InvalidCastException
    ''' before any command is returned. CDate parses with the current culture, so a string such as
    ''' "03/04/2024" can mean different days on different machines.
    ''' </summary>
    Public Function RPX_DailyMaterialByTrans4Export(ByVal asTransDateFrom As String _
                   , ByVal asTransDateTo As String _
                   , ByVal asTransTypeCode As String _
                   , ByVal asWHOwnerCode As String _
                   , ByVal asWarehouseCode As String _
                   , ByVal asItemNum As String _
                   , ByVal asItemTypeCode As String _
                   , ByVal abShowIn As Boolean _
                   , ByVal abShowOut As Boolean _
                   , ByVal abHideTransfer As Boolean _
                  ) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            ' The command has no Connection set here; the caller attaches one, and the procedure
            ' name must match the database exactly.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_DailyMaterialByTrans4Export"
            With .Parameters
                .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
                .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
                ' Each optional text filter is sent as SQL NULL only when the argument is Nothing.
                ' An empty string is not mapped. For example, asItemNum = Nothing sends @ItemNum
                ' as DBNull, while asItemNum = "" sends an empty VarChar, which the procedure
                ' receives as a value.
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = _
                       IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
                ' IIf returns a boxed Integer 1 or 0, which the Bit parameter sends as true or
                ' false. For example, abShowIn = True sends @ShowIn = 1.
                .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
                .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
                .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
                ' Read from the current login each time the command is built, so the command
                ' carries whatever language sequence is active then.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        ' The returned command is new on every call, so a caller that runs it several times reuses
        ' the same parameter values unless it changes them.
        Return loCmd
    End Function

    ''' <summary>
    ''' Same filter set as the material export, plus the two weight flags.
    ''' </summary>
    Public Function RPX_DailyCustPaperByTrans4Export(ByVal asTransDateFrom As String _
                   , ByVal asTransDateTo As String _
                   , ByVal asTransTypeCode As String _
                   , ByVal asWHOwnerCode As String _
                   , ByVal asWarehouseCode As String _
                   , ByVal asItemNum As String _
                   , ByVal asItemTypeCode As String _
                   , ByVal abShowIn As Boolean _
                   , ByVal abShowOut As Boolean _
                   , ByVal abHideTransfer As Boolean _
                   , ByVal abShowNonZeroWeight As Boolean _
                   , ByVal abShowZeroWeight As Boolean _
                  ) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_DailyCustPaperByTrans4Export"
            With .Parameters
                ' Unlike the other export builders, the date strings are assigned without CDate.
                ' The provider converts them to DateTime only when the command executes, so a bad
                ' date fails at execution, not here.
                .Add("@TransDateFrom", SqlDbType.DateTime).Value = asTransDateFrom
                .Add("@TransDateTo", SqlDbType.DateTime).Value = asTransDateTo
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = _
                       IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
                ' The Booleans are assigned directly rather than through IIf. A Bit parameter
                ' accepts either form, so the procedure sees the same true or false either way.
                .Add("@ShowIn", SqlDbType.Bit).Value = abShowIn
                .Add("@ShowOut", SqlDbType.Bit).Value = abShowOut
                .Add("@HideTransfer", SqlDbType.Bit).Value = abHideTransfer
                ' The weight flags use IIf(…, 1, 0), which gives a boxed Integer the Bit parameter
                ' sends as 1 or 0.
                .Add("@ShowNonZeroWeight", SqlDbType.Bit).Value = IIf(abShowNonZeroWeight, 1, 0)
                .Add("@ShowZeroWeight", SqlDbType.Bit).Value = IIf(abShowZeroWeight, 1, 0)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Parameter for parameter it matches RPX_DailyMaterialByTrans4Export, including the CDate
    ''' conversion of both dates and the Nothing-to-DBNull mapping. Only the procedure name differs.
    ''' </summary>
    Public Function RPX_DailyCustMaterialByTrans4Export(ByVal asTransDateFrom As String _
                   , ByVal asTransDateTo As String _
                   , ByVal asTransTypeCode As String _
                   , ByVal asWHOwnerCode As String _
                   , ByVal asWarehouseCode As String _
                   , ByVal asItemNum As String _
                   , ByVal asItemTypeCode As String _
                   , ByVal abShowIn As Boolean _
                   , ByVal abShowOut As Boolean _
                   , ByVal abHideTransfer As Boolean _
                  ) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RPX_DailyCustMaterialByTrans4Export"
            With .Parameters
                .Add("@TransDateFrom", SqlDbType.DateTime).Value = CDate(asTransDateFrom)
                .Add("@TransDateTo", SqlDbType.DateTime).Value = CDate(asTransDateTo)
                .Add("@TransTypeCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asTransTypeCode), DBNull.Value, asTransTypeCode)
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asWHOwnerCode), DBNull.Value, asWHOwnerCode)
                .Add("@WarehouseCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asWarehouseCode), DBNull.Value, asWarehouseCode)
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = _
                       IIf(IsNothing(asItemNum), DBNull.Value, asItemNum)
                .Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = _
                       IIf(IsNothing(asItemTypeCode), DBNull.Value, asItemTypeCode)
                .Add("@ShowIn", SqlDbType.Bit).Value = IIf(abShowIn, 1, 0)
                .Add("@ShowOut", SqlDbType.Bit).Value = IIf(abShowOut, 1, 0)
                .Add("@HideTransfer", SqlDbType.Bit).Value = IIf(abHideTransfer, 1, 0)
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Material"

    ''' <summary>
    ''' Builds the re-open command for one material allocation row. The row must expose MA_MANum and
    ''' MA_RowVersion columns, or the Item lookup throws when the command is built.
    ''' </summary>
    Public Function MatAlloReOpen(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MatAlloReOpen"
            With .Parameters
                ' Item returns an Object, which is sent as-is. A DBNull in the row goes through
                ' unchanged as SQL NULL.
                .Add("@MANum", SqlDbType.VarChar, 15).Value = aoDRV.Item("MA_MANum")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version stamp is passed exactly as it was loaded with the row, so the
                ' procedure receives the version the user saw.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("MA_RowVersion")
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Paper Allocation Re-Open"

    ''' <summary>
    ''' Builds the same shape of command as MatAlloReOpen, but for paper allocations. It reads
    ''' PA_-prefixed columns, so a material allocation row would throw here.
    ''' </summary>
    Public Function PapAlloReOpen(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PapAlloReOpen"
            With .Parameters
                .Add("@PANum", SqlDbType.VarChar, 15).Value = aoDRV.Item("PA_PANum")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row version stamp comes from the row as loaded and is sent as a Timestamp
                ' parameter alongside the acting user's ID.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("PA_RowVersion")
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Paper Requisition"

    ''' <summary>
    ''' Void and delete for a paper requisition both take the PR number, the current user ID and the
    ''' row's version stamp. They differ only in the procedure called, so a caller picks the action
    ''' by choosing the function.
    ''' </summary>
    Public Function PRVoid(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRVoid"
            With .Parameters
                .Add("@PRNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("PR_PRNum")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("PR_RowVersion")
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same parameter set as PRVoid, so the same PR_PRNum and PR_RowVersion columns must be present
    ''' in the row.
    ''' </summary>
    Public Function PRDel(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRDel"
            With .Parameters
                .Add("@PRNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("PR_PRNum")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("PR_RowVersion")
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Alert Message"

    ''' <summary>
    ''' Takes no parameters at all. The procedure returns the alert message type list on its own
    ''' terms.
    ''' </summary>
    Public Function AlertMsgTypeListCombo() As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgTypeListCombo"
        End With

        Return loCmd

    End Function

    Public Function AlertMsgTemplateGetOne(ByVal asCode As String _
                        , ByVal asField As String _
                        , Optional ByVal asSub01 As String = Nothing _
                        , Optional ByVal asSub02 As String = Nothing _
                        , Optional ByVal asSub03 As String = Nothing _
                        , Optional ByVal asSub04 As String = Nothing _
                        , Optional ByVal asSub05 As String = Nothing _
                        , Optional ByVal asSub06 As String = Nothing _
                        , Optional ByVal asSub07 As String = Nothing _
                        , Optional ByVal asSub08 As String = Nothing _
                        , Optional ByVal asSub09 As String = Nothing _
                        , Optional ByVal asSub10 As String = Nothing _
                       ) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgTemplateGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@Field", SqlDbType.VarChar, 10).Value = asField
                ' An omitted substitution becomes an empty string, not NULL, unlike the export
                ' filters. For example, a call passing only asSub01 = "PR001" sends @Sub01 =
                ' "PR001" and @Sub02 through @Sub10 as "". Each value is declared NVarChar 50.
                .Add("@Sub01", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub01), "", asSub01)
                .Add("@Sub02", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub02), "", asSub02)
                .Add("@Sub03", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub03), "", asSub03)
                .Add("@Sub04", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub04), "", asSub04)
                .Add("@Sub05", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub05), "", asSub05)
                .Add("@Sub06", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub06), "", asSub06)
                .Add("@Sub07", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub07), "", asSub07)
                .Add("@Sub08", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub08), "", asSub08)
                .Add("@Sub09", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub09), "", asSub09)
                .Add("@Sub10", SqlDbType.NVarChar, 50).Value = IIf(IsNothing(asSub10), "", asSub10)
            End With
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' The two flags go to the procedure, which chooses the source list from them.
    ''' </summary>
    Public Function AlertMsgSourceListCombo(ByVal abShowIn As Boolean, ByVal abShowOut As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgSourceListCombo"
            With .Parameters
                .Add("@ShowIn", SqlDbType.Bit).Value = abShowIn
                .Add("@ShowOut", SqlDbType.Bit).Value = abShowOut
            End With
        End With

        Return loCmd
    End Function

#Region "Alert Message In Tray"

    ''' <summary>
    ''' Builds the inbox search. The receiver is fixed to the logged-in employee, so the list always
    ''' belongs to the current user, and only sender, type, source, status, dates and text come from
    ''' the caller.
    ''' </summary>
    Public Function AlertMsgInList(ByVal asStatusCode As String _
                        , ByVal asType As String _
                        , ByVal asSource As String _
                        , ByVal asDateFrom As String _
                        , ByVal asDateTo As String _
                        , ByVal asSender As String _
                        , ByVal asSubject As String _
                        , ByVal asContent As String _
                       ) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgInList"
            With .Parameters
                ' The text filters are assigned as given, with no Nothing-to-DBNull mapping,
                ' unlike the export builders.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@Type", SqlDbType.VarChar, 10).Value = asType
                .Add("@Source", SqlDbType.VarChar, 10).Value = asSource
                ' CDate throws InvalidCastException for an empty or non-date string, so callers
                ' must always pass both dates.
                .Add("@DateFrom", SqlDbType.DateTime).Value = CDate(asDateFrom)
                .Add("@DateTo", SqlDbType.DateTime).Value = CDate(asDateTo)
                .Add("@Sender", SqlDbType.VarChar, 10).Value = asSender
                ' Login.EmplCode is used here, not Login.UserID, which the allocation and
                ' requisition commands send as ActionBy.
                .Add("@Receiver", SqlDbType.VarChar, 10).Value = Login.EmplCode
                .Add("@Subject", SqlDbType.NVarChar, 100).Value = asSubject
                .Add("@Content", SqlDbType.NVarChar, 500).Value = asContent
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one inbox message by ID, given as text.
    ''' </summary>
    Public Function AlertMsgInGetOne(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgInGetOne"
            With .Parameters
                ' CDbl parses the ID text and throws InvalidCastException if it is not numeric.
                ' For example, "125" becomes 125.0 and is sent on the Decimal parameter.
                .Add("@ID", SqlDbType.Decimal, 9).Value = CDbl(asID)
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Unlike AlertMsgOutDel, this takes the whole row and reads its ID column, which must exist in
    ''' the view.
    ''' </summary>
    Public Function AlertMsgInDel(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgInDel"
            With .Parameters
                .Add("@ID", SqlDbType.Decimal, 9).Value = aoDRV.Item("ID")
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' All IDs travel in one VarChar parameter, so marking several messages read is a single call.
    ''' The procedure itself parses the list format, and the parameter is declared with size 8000.
    ''' </summary>
    Public Function AlertMsgInMarkRead(ByVal asAMIDList As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgInMarkRead"
            With .Parameters
                .Add("@IDList", SqlDbType.VarChar, 8000).Value = asAMIDList
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Alert Message Out Tray"

    ''' <summary>
    ''' Every value comes from the row's columns by name: Type, Source, Receiver, Sender, Subject,
    ''' Content and IsKeepRecord. A missing column throws at build time.
    ''' </summary>
    Public Function AlertMsgOutAdd(ByVal aoDRV As DataRowView) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgOutAdd"
            With .Parameters
                .Add("@Type", SqlDbType.VarChar, 10).Value = aoDRV.Item("Type")
                .Add("@Source", SqlDbType.VarChar, 10).Value = aoDRV.Item("Source")
                .Add("@Receiver", SqlDbType.VarChar, 10).Value = aoDRV.Item("Receiver")
                .Add("@Sender", SqlDbType.VarChar, 10).Value = aoDRV.Item("Sender")
                .Add("@Subject", SqlDbType.NVarChar, 100).Value = aoDRV.Item("Subject")
                .Add("@Content", SqlDbType.NVarChar, 500).Value = aoDRV.Item("Content")
                ' IsKeepRecord is sent as a Bit straight from the row, so a DBNull there goes as
                ' SQL NULL.
                .Add("@IsKeepRecord", SqlDbType.Bit, 2).Value = aoDRV.Item("IsKeepRecord")
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The mirror of AlertMsgInList for sent messages. The sender is fixed to the logged-in
    ''' employee, and the caller supplies the receiver filter.
    ''' </summary>
    Public Function AlertMsgOutList(ByVal asStatusCode As String _
                        , ByVal asType As String _
                        , ByVal asSource As String _
                        , ByVal asDateFrom As String _
                        , ByVal asDateTo As String _
                        , ByVal asReceiver As String _
                        , ByVal asSubject As String _
                        , ByVal asContent As String _
                       ) As SqlCommand

        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgOutList"
            With .Parameters
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@Type", SqlDbType.VarChar, 10).Value = asType
                .Add("@Source", SqlDbType.VarChar, 10).Value = asSource
                ' The same CDate rule applies as in the inbox list: both dates must be parseable
                ' strings, or building the command throws.
                .Add("@DateFrom", SqlDbType.DateTime).Value = CDate(asDateFrom)
                .Add("@DateTo", SqlDbType.DateTime).Value = CDate(asDateTo)
                .Add("@Sender", SqlDbType.VarChar, 10).Value = Login.EmplCode
                .Add("@Receiver", SqlDbType.VarChar, 10).Value = asReceiver
                .Add("@Subject", SqlDbType.NVarChar, 100).Value = asSubject
                .Add("@Content", SqlDbType.NVarChar, 500).Value = asContent
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Parses the ID with CDbl at build time, exactly as AlertMsgInGetOne does.
    ''' </summary>
    Public Function AlertMsgOutGetOne(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgOutGetOne"
            With .Parameters
                .Add("@ID", SqlDbType.Decimal, 9).Value = CDbl(asID)
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes the ID as a string, unlike AlertMsgInDel, which reads it from a row.
    ''' </summary>
    Public Function AlertMsgOutDel(ByVal asID As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AlertMsgOutDel"
            With .Parameters
                ' The string is assigned without CDbl, so conversion to Decimal happens only when
                ' the command executes, and a non-numeric ID fails there.
                .Add("@ID", SqlDbType.Decimal, 9).Value = asID
            End With
        End With

        Return loCmd
    End Function

#End Region

#End Region

#Region "PR Consolidation"

    ''' <summary>
    ''' Looks up purchase orders that match a purchase owner, a purchase type and the PR numbers
    ''' packed into one string. The procedure parses that list, and the parameter is declared
    ''' VarChar 8000.
    ''' </summary>
    Public Function POMasterList4PR(ByVal asPurchaseOwnerCode As String, _
                                    ByVal asPurchaseTypeCode As String, _
                                    ByVal asPRNumList As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "POMasterList4PR"
            With .Parameters
                .Add("@PurchaseOwnerCode", SqlDbType.VarChar, 10).Value = asPurchaseOwnerCode
                .Add("@PurchaseTypeCode", SqlDbType.VarChar, 10).Value = asPurchaseTypeCode
                .Add("@PRNumList", SqlDbType.VarChar, 8000).Value = asPRNumList
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the consolidation command that joins the listed PRs with a purchase order. The caller
    ''' passes the PR list and a separate count of PRs.
    ''' </summary>
    Public Function PRConsolWithPO(ByVal asPRNumList As String, ByVal aiNumOfPR As Integer, _
                                   ByVal asPurchaseType As String, ByVal asPurchaseOwnerCode As String, _
                                   ByVal asSuppCode As String, ByVal asPONum As String) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRConsolWithPO"
            With .Parameters
                ' These use the name-and-value overload of Add, so each SQL type is inferred from
                ' the .NET value rather than declared. Strings become NVarChar with a size taken
                ' from the value.
                .Add("@PRNumList", asPRNumList)
                .Add("@CompanyCode", Login.CompanyCode)
                ' CObj forces the call onto the Add(String, Object) overload, so the integer is
                ' taken as the parameter value, not read as a SqlDbType.
                .Add("@NumOfPR", CObj(aiNumOfPR))
                .Add("@PurchaseType", asPurchaseType)
                .Add("@SuppCode", asSuppCode)
                .Add("@PurchaseOwnerCode", asPurchaseOwnerCode)
                .Add("@PONum", asPONum)
                ' The company code and the acting user both come from Login when the command is
                ' built, not from the arguments.
                .Add("@ActionBy", Login.UserID)
            End With
        End With
        Return loCmd
    End Function

#End Region

End Module
End Namespace
