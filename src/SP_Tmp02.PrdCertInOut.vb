' Builds SqlCommand objects that call named stored procedures for shifts, production certificate
' in/out tracking, job-order and pre-press routing, material reservation, supplier search,
' packing, large vehicles and several print reports. Each function creates a new command, sets
' CommandType.StoredProcedure and a procedure name, adds typed parameters from its arguments, and
' returns it without a connection, transaction or execution, so the caller must attach a
' connection and run it. Several functions also read session values from Login (UserID for
' @ActionBy, LangSeqNum for @LangSeqNum, CompanyCode for @CompanyCode) when the command is built,
' not when it runs. The functions share no state and need no call order.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp02


#Region " Shift "

    ''' <summary>
    ''' Maps one edited row onto ShiftSave. The DataRowView must have the columns Code, Desc_1,
    ''' Desc_2, Desc_3, IsSuspend and RowVersion, otherwise the item lookup throws before any
    ''' command is returned. The declared return type is Object even though a SqlCommand is
    ''' returned, so callers must cast the result before setting a connection or executing it.
    ''' </summary>
    Public Function ShiftSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As Object
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShiftSave"
            With .Parameters
                ' Row values are passed as stored, so a DBNull cell is sent as SQL NULL. Column
                ' and parameter names differ slightly: Desc_1 feeds @Desc1, and likewise for the
                ' other two descriptions.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV.Item("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV.Item("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV.Item("IsSuspend")
                ' RowVersion is sent as an 8-byte Timestamp value taken unchanged from the row, so
                ' the version the row was loaded with reaches the procedure alongside the edited
                ' values.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' asSaveMode is passed through without any check; which modes are accepted is
                ' decided by the procedure, not here.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-key lookup: the shift code is the only parameter, and no language number or user is
    ''' attached.
    ''' </summary>
    Public Function ShiftGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShiftGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

    Public Function MachineGroupListCombo(ByVal asRoutingType As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineGroupListCombo"
            With .Parameters
                If asRoutingType <> "ALL" Then
                    .Add("@Type", SqlDbType.VarChar, 10).Value = asRoutingType
                    .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
                End If
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region "PRDCertList4InOut"

    Public Function PRDCertList4InOut(ByVal asPrdCertGroupCode As String, ByVal asInOutLocation As String, ByVal asPCNum As String, ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRDCertList4InOut"
            With .Parameters
                .Add("@PrdCertGroupCode", SqlDbType.VarChar, 10).Value = asPrdCertGroupCode
                .Add("@InOutLocation", SqlDbType.NVarChar, 100).Value = asInOutLocation
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PRDCertUpdInLocation"
    ''' <summary>
    ''' Sends the certificate number, the new in-location and the acting user taken from
    ''' Login.UserID at build time.
    ''' </summary>
    Public Function PRDCertUpdInLocation(ByVal asPCNum As String, ByVal asInLocation As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRDCertUpdInLocation"
            With .Parameters
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
                .Add("@InLocation", SqlDbType.NVarChar, 100).Value = asInLocation
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PRDCertUpdOutLocation"
    ''' <summary>
    ''' Unlike PRDCertUpdInLocation, no location is sent: the only inputs are the certificate number
    ''' and the acting user.
    ''' </summary>
    Public Function PRDCertUpdOutLocation(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRDCertUpdOutLocation"
            With .Parameters
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PRDCertCheckIsIn"
    Public Function PRDCertCheckIsIn(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRDCertCheckIsIN"
            With .Parameters
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PRDCertCheckIsOut"
    ''' <summary>
    ''' Same single-parameter shape as PRDCertCheckIsIn, calling the out-check procedure instead.
    ''' </summary>
    Public Function PRDCertCheckIsOut(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRDCertCheckIsOut"
            With .Parameters
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PRDCertCheckIsValid"
    ''' <summary>
    ''' Same single-parameter shape as the in and out checks, calling the validity-check procedure.
    ''' </summary>
    Public Function PRDCertCheckIsValid(ByVal asPCNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRDCertCheckIsValid"
            With .Parameters
                .Add("@PCNum", SqlDbType.VarChar, 30).Value = asPCNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PRN_JO_SubSubPrintNum"
    Public Function PRN_JO_SubSubPrintNum(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_JO_SubSubPrintNum"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "JORoutingClone"
    ''' <summary>
    ''' asLineNum arrives as a String but is bound to an Int parameter. SqlClient converts it when
    ''' the command is sent, so "3" becomes 3 then, and a non-numeric text such as "x" fails at
    ''' execution rather than when the command is built.
    ''' </summary>
    Public Function JORoutingClone(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingClone"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PrePressRoutingSummDetClone"
    Public Function PrePressRoutingSummDetClone(ByVal asPPRSNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummDetClone"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PrePressRoutingSummDetChangeValue"
    Public Function PrePressRoutingSummDetChangeValue(ByVal asPPRSNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummDetChangeValue"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PrePressRoutingSummDetUpdateFormeReceivedValue"
    ''' <summary>
    ''' Same two-key shape as PrePressRoutingSummDetChangeValue, with the same deferred
    ''' string-to-integer conversion of the line number and no user attached.
    ''' </summary>
    Public Function PrePressRoutingSummDetUpdateFormeReceivedValue(ByVal asPPRSNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressRoutingSummDetUpdateFormeReceivedValue"
            With .Parameters
                .Add("@PPRSNum", SqlDbType.VarChar, 30).Value = asPPRSNum
                .Add("@LineNum", SqlDbType.Int).Value = asLineNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "JORoutingOutsource"
    ''' <summary>
    ''' Here the line number is already an Integer, so no conversion is left for execution time;
    ''' neither a user nor a language number is sent.
    ''' </summary>
    Public Function JORoutingOutsource(ByVal asPrintNum As String, _
                                ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingOutsource"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "JOMasterClone4OtherTab"
    Public Function JOMasterClone4OtherTab(ByVal asSourcePrintNum As String, ByVal asTargetPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterClone4OtherTab"
            With .Parameters
                .Add("@PrintNum_Source", SqlDbType.VarChar, 15).Value = asSourcePrintNum
                .Add("@PrintNum_Target", SqlDbType.VarChar, 15).Value = asTargetPrintNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "OSOGRNDetAndRoutingList4JO"
    ''' <summary>
    ''' Sends the print number and the current language number only.
    ''' </summary>
    Public Function OSOGRNDetAndRoutingList4JO(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNDetAndRoutingList4JO"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "Prn_ProductionProgress"
    ''' <summary>
    ''' Both keys are sent as text, with no language number or user attached.
    ''' </summary>
    Public Function Prn_ProductionProgress(ByVal asPRDPNum As String, ByVal asStatusCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_ProductionProgress"
            With .Parameters
                .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = asPRDPNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "RoutingProgressListByDate"
    ''' <summary>
    ''' asDate is a String bound to a DateTime parameter, so it is converted only when the command
    ''' executes; a text that cannot be read as a date fails then, not here.
    ''' </summary>
    Public Function RoutingProgressListByDate(ByVal asDate As String, ByVal asPrintNum As String, ByVal asRouting As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingProgressListByDate"
            With .Parameters
                .Add("@Date", SqlDbType.DateTime).Value = asDate
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@Routing", SqlDbType.NVarChar, 50).Value = asRouting
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

    ''' <summary>
    ''' Year and month are converted with CInt while the command is built, so non-numeric input
    ''' throws here, before any connection is used. CInt rounds a fractional text to the nearest
    ''' even integer: "7.5" becomes 8 and "6.5" becomes 6.
    ''' </summary>
    Public Function WorkCentreProducedQtyListByMonth(ByVal asYear As String, ByVal asMonth As String, ByVal aSWorkCentre As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WorkCentreProducedQtyListByMonth"
            With .Parameters
                .Add("@Year", SqlDbType.Int).Value = CInt(asYear)
                .Add("@Month", SqlDbType.Int).Value = CInt(asMonth)
                ' The work-centre code is passed as text without conversion; only year and month
                ' are converted early.
                .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = aSWorkCentre
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function


#Region "RoutingAssignedMachTypeList"
    ''' <summary>
    ''' Sends the routing code and the current language number; RoutingAssignedMachTypeGetAll below
    ''' takes the same two inputs and differs only in the procedure it calls.
    ''' </summary>
    Public Function RoutingAssignedMachTypeList(ByVal asRoutingCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingAssignedMachTypeList"
            With .Parameters
                .Add("@RoutingCode", SqlDbType.VarChar, 10).Value = asRoutingCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "RoutingAssignedMachTypeGetAll"
    ''' <summary>
    ''' Same inputs as RoutingAssignedMachTypeList, calling a different procedure.
    ''' </summary>
    Public Function RoutingAssignedMachTypeGetAll(ByVal asRoutingCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingAssignedMachTypeGetAll"
            With .Parameters
                .Add("@RoutingCode", SqlDbType.VarChar, 10).Value = asRoutingCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "RoutingAssignedMachTypeSave"
    ''' <summary>
    ''' The save and delete builders take the same routing code and machine-type code pair and
    ''' attach no user or language number, so that pair is their only input.
    ''' </summary>
    Public Function RoutingAssignedMachTypeSave(ByVal asRoutingCode As String, ByVal asJORMTCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingAssignedMachTypeSave"
            With .Parameters
                .Add("@RoutingCode", SqlDbType.VarChar, 10).Value = asRoutingCode
                .Add("@JORMTCode", SqlDbType.VarChar, 10).Value = asJORMTCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "RoutingAssignedMachTypeDel"
    ''' <summary>
    ''' Same two codes as RoutingAssignedMachTypeSave, calling the delete procedure.
    ''' </summary>
    Public Function RoutingAssignedMachTypeDel(ByVal asRoutingCode As String, ByVal asJORMTCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "RoutingAssignedMachTypeDel"
            With .Parameters
                .Add("@RoutingCode", SqlDbType.VarChar, 10).Value = asRoutingCode
                .Add("@JORMTCode", SqlDbType.VarChar, 10).Value = asJORMTCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "MaterialSearchOne4Reserve"
    ''' <summary>
    ''' The company comes from Login.CompanyCode, so the caller never passes it; the value Login
    ''' holds when the command is built is the one sent. The item number is declared 20 characters
    ''' wide.
    ''' </summary>
    Public Function MaterialSearchOne4Reserve(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MaterialSearchOne4Reserve"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "MaterialSearch4Reserve"
    ''' <summary>
    ''' The unfiltered search sends only the company and the language number, both taken from Login.
    ''' </summary>
    Public Function MaterialSearch4Reserve() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MaterialSearch4Reserve"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "MaterialSearchLot4Reserve"
    ''' <summary>
    ''' Same inputs as MaterialSearchOne4Reserve, calling the lot-level search procedure.
    ''' </summary>
    Public Function MaterialSearchLot4Reserve(ByVal asItemNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MaterialSearchLot4Reserve"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "SuppProfileSearch4OS"
    Public Function SuppProfileSearch4OS(ByVal asCode As String, _
                                         ByVal asName As String, _
                                         ByVal asCurrCode As String, _
                                         ByVal asPayTermCode As String, _
                                         ByVal asPurchaseOwnerCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SuppProfileSearch4OS"
            With .Parameters
                ' IIf maps an empty owner code to DBNull so the procedure receives NULL; in Visual
                ' Basic Nothing also compares equal to "", so a Nothing argument becomes NULL too.
                ' Any other value, including a single space, is sent as text.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = IIf(asPurchaseOwnerCode = "", DBNull.Value, asPurchaseOwnerCode)
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@Name", SqlDbType.NVarChar, 60).Value = asName
                .Add("@CurrCode", SqlDbType.VarChar, 10).Value = asCurrCode
                .Add("@PayTermCode", SqlDbType.VarChar, 10).Value = asPayTermCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PRN_SOMasterReport"
    Public Function PRN_SOMasterReport(ByVal sSONum As String, ByVal sSPName As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = sSPName
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = sSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "Prn_PMGetPPInfor"
    Public Function Prn_PMGetPPInfor(ByVal printNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PMGetPPInfor"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = printNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PackMasterRemarkListCombo"
    ''' <summary>
    ''' Takes no arguments; only the current language number is sent.
    ''' </summary>
    Public Function PackMasterRemarkListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterRemarkListCombo"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PMDetGetAllForPrint"
    Public Function PMDetGetAllForPrint(ByVal printNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMDetGetAllForPrint"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = printNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "Prn_PrintDet"
    ''' <summary>
    ''' Same single-parameter shape as PMDetGetAllForPrint, calling the print-detail report
    ''' procedure.
    ''' </summary>
    Public Function Prn_PrintDet(ByVal printNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintDet"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = printNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "Prn_GetPrintNumByOrderNum"
    ''' <summary>
    ''' OrderNum has no declared type, so it is an Object and any value is stored as-is; it is
    ''' converted to text only when the command executes.
    ''' </summary>
    Public Function Prn_GetPrintNumByOrderNum(ByVal OrderNum) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_GetPrintNumByOrderNum"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = OrderNum
            End With
        End With
        Return loCmd
    End Function
#End Region
#Region "Prn_SalesForecast"
    ''' <summary>
    ''' PrintNum is an untyped Object parameter as well, stored unchanged and converted to text only
    ''' at execution.
    ''' </summary>
    Public Function Prn_SalesForecast(ByVal PrintNum) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_SalesForecast"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "Prn_Test"
    ''' <summary>
    ''' No parameters are added; the procedure is called by name only.
    ''' </summary>
    Public Function Prn_TestReport() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_Test"
        End With
        Return loCmd
    End Function
#End Region

#Region "LargeVehicle4JODetList"
    Public Function LargeVehicle4JODetList(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicle4JODetList"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 22).Value = asPKNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PackMasterDet4SubPrintSave"
    Public Function PackMasterDet4SubPrintSave(ByVal asPKNum As String, _
                                          ByVal aoDRV As System.Data.DataRowView, _
                                          ByVal asSaveMode As String, _
                                          Optional ByVal aiBooksetQty As Integer = 0) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterDet4SubPrintSave"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
                .Add("@DetPrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("DetPrintNum")
                .Add("@DetLineNum", SqlDbType.Int).Value = aoDRV.Item("DetLineNum")
                .Add("@DetPrdQty", SqlDbType.Int).Value = aoDRV.Item("DetPrintQty")
                .Add("@ActQty", SqlDbType.Int).Value = aoDRV.Item("DetActQty")
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PackMasterDet4SubPrintDelete"
    ''' <summary>
    ''' Sends only the packing number, with no user attached.
    ''' </summary>
    Public Function PackMasterDet4SubPrintDelete(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterDet4SubPrintDelete"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PackMasterDet4SubPrintList"
    ''' <summary>
    ''' Same single-parameter shape as PackMasterDet4SubPrintDelete, calling the list procedure.
    ''' </summary>
    Public Function PackMasterDet4SubPrintList(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterDet4SubPrintList"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "PackMasterLargeVehicleList"
    Public Function PackMasterLargeVehicleList(ByVal asPKNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterLargeVehicleList"
            With .Parameters
                .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "ContainerStandardListCombo"
    ''' <summary>
    ''' Takes no arguments and adds no parameters.
    ''' </summary>
    Public Function ContainerStandardListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ContainerStandardListCombo"
        End With
        Return loCmd
    End Function
#End Region

#Region "TransportCompanyListCombo"
    ''' <summary>
    ''' Takes no arguments and adds no parameters, like ContainerStandardListCombo.
    ''' </summary>
    Public Function TransportCompanyListCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "TransportCompanyListCombo"
        End With
        Return loCmd
    End Function
#End Region

    Public Function LargeVehicleList(ByVal asStatusCode As String, _
                                     ByVal asLVNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleList"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' The size 0 given here has no effect, since TinyInt is a fixed one-byte type.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

End Module
End Namespace
