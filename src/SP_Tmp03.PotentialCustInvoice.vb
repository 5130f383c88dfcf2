' Builds SqlCommand objects for named stored procedures. Each one is set to
' CommandType.StoredProcedure and given typed parameters, and only RunProcedure executes anything;
' callers attach a connection and run the rest. Several builders copy session values from
' Library.Login (LangSeqNum, LoginID) into parameters at build time.
' PotentialCustProfileInvoiceMasterAdd and PotentialCustProfileInvoiceMasterInSatead mark one
' parameter InputOutput, so the caller reads the value the procedure writes back after execution.
' RunProcedure splits a semicolon-separated list of print numbers and runs the two Pre_ commands
' for each one through App.RunSQL_no_trans, returning False if anything throws.
Namespace Library
Partial Public Module SP_Tmp03

    ''' <summary>
    ''' Binds year, month and amount as Int parameters in that order. Values outside the Int range
    ''' cannot reach here because the arguments are already Integer.
    ''' </summary>
    Public Function SalesAmt_SH_past_Edit(ByVal Year As Integer, ByVal Month As Integer, ByVal amt As Integer) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "SalesAmt_SH_past_Edit"
        oPars = oCmd.Parameters
        oPars.Add("@Year", SqlDbType.Int).Value = Year
        oPars.Add("@Month", SqlDbType.Int).Value = Month
        oPars.Add("@Amt", SqlDbType.Int).Value = amt
        Return oCmd

    End Function
    Public Function Binding_past_Edit(ByVal Month As Integer, ByVal HB As Integer, ByVal LB As Integer, ByVal Other As Integer, ByVal SS As Integer)
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "Binding_past_Edit"
        oPars = oCmd.Parameters
        oPars.Add("@BP_Month", SqlDbType.Int).Value = Month
        oPars.Add("@HB", SqlDbType.Int).Value = HB
        oPars.Add("@LB", SqlDbType.Int).Value = LB
        oPars.Add("@Other", SqlDbType.Int).Value = Other
        oPars.Add("@SS", SqlDbType.Int).Value = SS
        Return oCmd
    End Function
    Public Function MU_Past_Edit(ByVal Month As Integer, ByVal Over40 As Integer, ByVal to40 As Integer, ByVal to20 As Integer, ByVal to10 As Integer, ByVal Over10 As Integer)
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "MU_Past_Edit"
        oPars = oCmd.Parameters
        oPars.Add("@MUP_Month", SqlDbType.Int).Value = Month
        oPars.Add("@Over40", SqlDbType.Int).Value = Over40
        oPars.Add("@21to40", SqlDbType.Int).Value = to40
        oPars.Add("@0to20", SqlDbType.Int).Value = to20
        oPars.Add("@1to10", SqlDbType.Int).Value = to10
        oPars.Add("@Over10", SqlDbType.Int).Value = Over10
        Return oCmd
    End Function

#Region "Report"
    Public Function EnclosureNoteRollBack(ByVal ENH_Num As String) As System.Data.SqlClient.SqlCommand
        Dim oPars As System.Data.SqlClient.SqlParameterCollection
        Dim oCmd As New System.Data.SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "EnclosureNoteRollBack"

        oCmd.Parameters.Add("@ENH_RefNo", SqlDbType.VarChar, 12).Value = ENH_Num
        Return oCmd
    End Function

    ''' <summary>
    ''' LangSeqNum is read from Library.Login when the command is built, not when it runs. A command
    ''' built before a language change keeps the old value unless it is rebuilt.
    ''' </summary>
    Public Function EnclosureNoteSenderBind(ByVal IsAbroad As Boolean, ByVal IsInterNal As Boolean) As System.Data.SqlClient.SqlCommand
        Dim oPars As System.Data.SqlClient.SqlParameterCollection
        Dim oCmd As New System.Data.SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "EnclosureNoteSenderBind"
        oPars = oCmd.Parameters
        oPars.Add("@IsAbroad", SqlDbType.Bit).Value = IsAbroad
        oPars.Add("@IsInterNal", SqlDbType.Bit).Value = IsInterNal
        oPars.Add("@LangSeqNum", SqlDbType.Int).Value = Library.Login.LangSeqNum
        Return oCmd
    End Function

    ''' <summary>
    ''' SDate, EDate, IsAbroad and Flag arrive as strings but are bound to DateTime, Bit and Int
    ''' parameters. Conversion happens only when the command executes, so a string that will not
    ''' convert fails at that point, not here. For example, Flag "2" goes out as the integer 2.
    ''' ReValue is typed Object, so callers can pass DBNull.Value.
    ''' </summary>
    Public Function EnclosureGroupByFlag(ByVal SDate As String, ByVal EDate As String, ByVal IsAbroad As String, ByVal ReValue As Object, ByVal Flag As String) As System.Data.SqlClient.SqlCommand
        Dim oCmd As New System.Data.SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "EnclosureGroupByFlag"
        Dim oPars As System.Data.SqlClient.SqlParameterCollection
        oPars = oCmd.Parameters

        oPars.Add("@SDate", SqlDbType.DateTime).Value = SDate
        oPars.Add("@EDate", SqlDbType.DateTime).Value = EDate
        oPars.Add("@IsAbroad", SqlDbType.Bit).Value = IsAbroad
        oPars.Add("@ReValue", SqlDbType.VarChar, 10).Value = ReValue
        oPars.Add("@LangSeqNum", SqlDbType.Int).Value = Library.Login.LangSeqNum
        oPars.Add("@Flag", SqlDbType.Int).Value = Flag
        Return oCmd
    End Function

    ''' <summary>
    ''' Same parameter layout as EnclosureGroupByFlag, but with the internal flag instead of the
    ''' abroad flag. Here IsInterNal and Flag are already Boolean and Integer, so only the two date
    ''' strings are converted at execution.
    ''' </summary>
    Public Function EnclosureGroupByFlag4InterNal(ByVal SDate As String, ByVal EDate As String, ByVal IsInterNal As Boolean, ByVal ReValue As Object, ByVal Flag As Integer) As System.Data.SqlClient.SqlCommand
        Dim oCmd As New System.Data.SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "EnclosureGroupByFlag4InterNal"
        Dim oPars As System.Data.SqlClient.SqlParameterCollection
        oPars = oCmd.Parameters

        oPars.Add("@SDate", SqlDbType.DateTime).Value = SDate
        oPars.Add("@EDate", SqlDbType.DateTime).Value = EDate
        oPars.Add("@IsInterNal", SqlDbType.Bit).Value = IsInterNal
        oPars.Add("@ReValue", SqlDbType.VarChar, 10).Value = ReValue
        oPars.Add("@LangSeqNum", SqlDbType.Int).Value = Library.Login.LangSeqNum
        oPars.Add("@Flag", SqlDbType.Int).Value = Flag
        Return oCmd
    End Function

#End Region

#Region "CTM"
    Public Function PotentialCustProfileInvoiceMasterGetAll4List(ByVal PCUST_Code As String, ByVal PCIM_InvCode As String, ByVal BeginBillingOn As String, ByVal EndBillingOn As String, ByVal Status As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialCustProfileInvoiceMasterGetAll4List"
        oPars = oCmd.Parameters

        oPars.Add("@PCUST_Code", SqlDbType.VarChar, 50).Value = PCUST_Code
        oPars.Add("@PCIM_InvCode", SqlDbType.VarChar, 10).Value = PCIM_InvCode
        oPars.Add("@BeginBillingOn", SqlDbType.DateTime).Value = BeginBillingOn
        oPars.Add("@EndBillingOn", SqlDbType.DateTime).Value = EndBillingOn
        oPars.Add("@Statue", SqlDbType.VarChar, 10).Value = Status
        Return oCmd
    End Function

    ''' <summary>
    ''' Runs PotentialCustProfileInvoiceMasterChangeStatus even though the function is named for
    ''' posting and approving. Flag chooses the action inside the procedure, and the acting user
    ''' comes from Library.Login.LoginID.
    ''' </summary>
    Public Function CustProfileInvoiceMasterPostAndApprove(ByVal InvCode As String, ByVal Flag As Integer) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialCustProfileInvoiceMasterChangeStatus"
        oPars = oCmd.Parameters
        oPars.Add("@InvCode", SqlDbType.VarChar, 10).Value = InvCode
        oPars.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.LoginID
        oPars.Add("@Flag", SqlDbType.Int).Value = Flag
        Return oCmd
    End Function

    ''' <summary>
    ''' PCIM_Type is an Int16 but is bound as TinyInt, whose range is 0 to 255. A negative value or
    ''' one above 255 therefore fails when the command runs. The customer code is NVarChar of size
    ''' 10 here, unlike the VarChar of size 50 used by the list query.
    ''' </summary>
    Public Function PotentialCustProfileMasterList4Search(ByVal PCUST_Code As String, ByVal PCUST_Name As String, ByVal PCUST_SalesmanCode As Object, ByVal PCIM_Type As Int16) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialCustProfileMasterList4Search"
        oPars = oCmd.Parameters
        oPars.Add("@PCUST_Code", SqlDbType.NVarChar, 10).Value = PCUST_Code
        oPars.Add("@PCUST_Name", SqlDbType.NVarChar, 100).Value = PCUST_Name
        oPars.Add("@PCUST_SalesmanCode", SqlDbType.VarChar, 10).Value = PCUST_SalesmanCode
        oPars.Add("@PCIM_Type", SqlDbType.TinyInt).Value = PCIM_Type
        Return oCmd
    End Function

    Public Function PotentialCustProfileInvoiceMasterAdd(ByVal PCIM_InvCode As String, ByVal asPCUSTCode As String, ByVal PCIM_BillingOn As String, ByVal PCIM_BillingEnd As String, ByVal PCIM_StatusCode As String, ByVal PCIM_Remark As String, ByVal PCIM_Type As Integer, ByVal PotentialRateNum As Decimal, ByVal Curr_Code As Object) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialCustProfileInvoiceMasterAdd"
        oPars = oCmd.Parameters
        oPars.Add("@PCIM_InvCode", SqlDbType.VarChar, 30).Value = PCIM_InvCode
        ' InputOutput lets the procedure replace the code sent in. After execution, callers read
        ' oCmd.Parameters("@PCIM_InvCode").Value, and the size of 30 bounds what can come back.
        oPars("@PCIM_InvCode").Direction = ParameterDirection.InputOutput
        oPars.Add("@PCIM_PotentialCustCode", SqlDbType.VarChar, 30).Value = asPCUSTCode

        oPars.Add("@PCIM_BillingOn", SqlDbType.DateTime).Value = PCIM_BillingOn
        oPars.Add("@PCIM_BillingEnd", SqlDbType.DateTime).Value = PCIM_BillingEnd

        oPars.Add("@PCIM_StatusCode", SqlDbType.VarChar, 10).Value = PCIM_StatusCode
        oPars.Add("@PCIM_Remark", SqlDbType.NVarChar, 200).Value = PCIM_Remark
        oPars.Add("@PCIM_Type", SqlDbType.Int).Value = PCIM_Type
        oPars.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.LoginID
        oPars.Add("@PotentialRateNum", SqlDbType.Decimal).Value = PotentialRateNum
        oPars.Add("@Curr_Code", SqlDbType.VarChar, 3).Value = Curr_Code


        Return oCmd
    End Function


    ''' <summary>
    ''' Single lookup by customer code, sent as VarChar of size 10.
    ''' </summary>
    Public Function GetCustBackbyCode(ByVal CUST_Code As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "GetCustBackbyCode"
        oCmd.Parameters.Add("@CUST_Code", SqlDbType.VarChar, 10).Value = CUST_Code
        Return oCmd
    End Function
    ''' <summary>
    ''' Takes no parameters; the caller only needs to execute it and bind the result set.
    ''' </summary>
    Public Function PotentialRateCombo() As SqlClient.SqlCommand
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialRateCombo"
        Return oCmd
    End Function

    ''' <summary>
    ''' Fetches one invoice master by code. The code is sized 10 here, while the Add command allows
    ''' 30.
    ''' </summary>
    Public Function PotentialCustProfileInvoiceMasterGetOne(ByVal PCIM_InvCode As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialCustProfileInvoiceMasterGetOne"
        oCmd.Parameters.Add("@PCIM_InvCode", SqlDbType.VarChar, 10).Value = PCIM_InvCode
        Return oCmd
    End Function

    Public Function PotentialCustProfileInvoiceMasterInSatead(ByVal PCIM_InvCode As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialCustProfileInvoiceMasterInSatead"
        oPars = oCmd.Parameters

        oPars.Add("@PCIM_InvCode", SqlDbType.VarChar, 10).Value = PCIM_InvCode
        ' The seeded value only gives the InputOutput parameter something to send. Callers read
        ' @NewPCIM_InvCode after execution, and the result is limited to 10 characters.
        oPars.Add("@NewPCIM_InvCode", SqlDbType.VarChar, 10).Value = ""
        oPars("@NewPCIM_InvCode").Direction = ParameterDirection.InputOutput
        oPars.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Library.Login.LoginID

        Return oCmd
    End Function

    ''' <summary>
    ''' Writes a remark against one invoice code. The remark is NVarChar, so text outside the code
    ''' page survives, up to the declared size of 200.
    ''' </summary>
    Public Function PotentialCustProfileInvoiceMasterReasonToRemark(ByVal PCIM_InvCode As String, ByVal PCIM_Remark As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "PotentialCustProfileInvoiceMasterReasonToRemark"
        oPars = oCmd.Parameters
        oPars.Add("@PCIM_InvCode", SqlDbType.VarChar, 10).Value = PCIM_InvCode
        oPars.Add("@PCIM_Remark", SqlDbType.NVarChar, 200).Value = PCIM_Remark
        Return oCmd
    End Function

#End Region
#Region "ITEM SEARCH PKDET"
    ''' <summary>
    ''' LangSeqNum is bound as TinyInt here, whereas the other builders use Int. The login value
    ''' must therefore stay within 0 to 255 for this command.
    ''' </summary>
    Public Function JodetListCombo4PKDet(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "JoDetListCombo4PKDet"
        oPars = oCmd.Parameters
        oPars.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        oPars.Add("@LangSeqNum", SqlDbType.TinyInt).Value = Library.Login.LangSeqNum
        Return oCmd

    End Function
#End Region
    Public Function EnclosureGroupByDept(ByVal SDate As String, ByVal EDate As String, ByVal dept As Object, ByVal IsAbroad As Boolean, ByVal IsInterNal As Boolean)
        Dim oCmd As New System.Data.SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "EnclosureGroupByDept"
        Dim oPars As System.Data.SqlClient.SqlParameterCollection
        oPars = oCmd.Parameters
        oPars.Add("@SDate", SqlDbType.DateTime).Value = SDate
        oPars.Add("@EDate", SqlDbType.DateTime).Value = EDate
        oPars.Add("@ReValue", SqlDbType.VarChar, 10).Value = dept
        oPars.Add("@LangSeqNum", SqlDbType.Int).Value = Library.Login.LangSeqNum
        oPars.Add("@IsAbroad", SqlDbType.Bit).Value = IsAbroad
        oPars.Add("@IsInterNal", SqlDbType.Bit).Value = IsInterNal
        Return oCmd
    End Function

#Region "Inventory Planning"

    Public Function Pre_InSertObjectDate(ByVal PrintNum As String) As System.Data.SqlClient.SqlCommand
        Dim oPars As System.Data.SqlClient.SqlParameterCollection
        Dim oCmd As New System.Data.SqlClient.SqlCommand

        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "Pre_InSertObjectDate"
        oCmd.Parameters.Add("@pn", SqlDbType.NVarChar, 15).Value = PrintNum
        Return oCmd
    End Function
    Public Function Pre_InsertMachine_Count(ByVal PrintNum As String) As System.Data.SqlClient.SqlCommand
        Dim oPars As System.Data.SqlClient.SqlParameterCollection
        Dim oCmd As New System.Data.SqlClient.SqlCommand

        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "pre_insertmachine_count"
        oCmd.Parameters.Add("@pn", SqlDbType.NVarChar, 15).Value = PrintNum
        Return oCmd
    End Function
    ''' <summary>
    ''' Runs the two Pre_ commands for one or more print numbers. For "A;B" the order is date A,
    ''' count A, date B, count B. Empty pieces from "A;;B" or a trailing semicolon are sent as empty
    ''' print numbers. The first exception skips all remaining runs and returns False, and nothing
    ''' here undoes commands that already ran. A Nothing argument throws inside the Try, so it also
    ''' returns False.
    ''' </summary>
    Public Function RunProcedure(ByVal PrintNum As String) As Boolean
        Try
            Dim a As String
            ' Without a semicolon, the Else branch does the same work as a single pass of the
            ' loop.
            If PrintNum.IndexOf(";") > -1 Then
                Dim cc() As String = PrintNum.Split(";")
                For i As Integer = 0 To cc.Length - 1
                    a = cc(i)
                    ' Fresh command objects are built on every pass, so no parameter values carry
                    ' over between print numbers.
                    App.RunSQL_no_trans(Pre_InSertObjectDate(a), Nothing, True)
                    App.RunSQL_no_trans(Pre_InsertMachine_Count(a), Nothing, True)
                Next
            Else
                App.RunSQL_no_trans(Pre_InSertObjectDate(PrintNum), Nothing, True)
                App.RunSQL_no_trans(Pre_InsertMachine_Count(PrintNum), Nothing, True)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    'Inventory Planning
    Public Function GetPrintBasicList4Forecastt(ByVal PrintNum As String, ByVal PrintName As String, ByVal SalesmanCode As Object, ByVal CSCode As Object)
        ' Returns Object. SalesmanCode and CSCode are typed Object, so callers can pass
        ' DBNull.Value as well as a code. The print number is VarChar here, but NVarChar in the
        ' Pre_ commands.
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "GetPrintBasicList4Forecastt"
        oPars = oCmd.Parameters

        oPars.Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
        oPars.Add("@PrintName", SqlDbType.NVarChar, 100).Value = PrintName
        oPars.Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = SalesmanCode
        oPars.Add("@CSCode", SqlDbType.VarChar, 10).Value = CSCode

        Return oCmd

    End Function

    ''' <summary>
    ''' Looks up by print number, VarChar of size 15, matching the two machine lookups below.
    ''' </summary>
    Public Function GetPrintColorByPrintNum(ByVal PrintNum As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "GetPrintColorByPrintNum"
        oPars = oCmd.Parameters
        oPars.Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
        Return oCmd
    End Function
    ''' <summary>
    ''' Same single-key shape as GetPrintColorByPrintNum. Only the procedure name differs.
    ''' </summary>
    Public Function GetMachineCountByPrintNum(ByVal PrintNum As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "GetMachineCountByPrintNum"

        oCmd.Parameters.Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum

        Return oCmd
    End Function
    Public Function GetMachineColorByPrintNum(ByVal PrintNum As String) As SqlClient.SqlCommand
        Dim oPars As SqlClient.SqlParameterCollection
        Dim oCmd As New SqlClient.SqlCommand
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.CommandText = "GetMachineColorByPrintNum"

        oCmd.Parameters.Add("@PrintNum", SqlDbType.VarChar, 15).Value = PrintNum

        Return oCmd
    End Function
#End Region
End Module
End Namespace
