' Builds SqlCommand objects for stored procedures, one factory function per procedure, each
' returning a new command whose CommandType is StoredProcedure, whose CommandText is the procedure
' name, and whose parameters are typed, sized and filled from the arguments, from columns of a
' DataRowView, or from the module-level values UserID, LoginID, LangSeqNum and CompanyCode. No
' builder sets a Connection or executes the command it returns. The caller attaches a connection
' and runs the command. Where a parameter is Output or InputOutput, the caller reads its Value
' back afterwards. Getsqlcommand, Setsqlcommand, Getsqldbtype and GetProcedure_Column form a
' generic path. Positional values are packed into an array. The target procedure's parameter list
' is fetched through App.GetDataSet. One parameter is then created per returned row, in that
' order.
Namespace Library
''' <summary>
''' Each function uses its own name as the return variable: it assigns a New SqlCommand to that name
''' and configures the command through it, so reaching End Function returns the configured command.
''' Stored-procedure parameters bind by name, so the order of the Add calls does not change which
''' value the procedure receives.
''' </summary>
Public Module SP04

    ''' <summary>
    ''' Both dates travel as SqlDbType.DateTime, which has a narrower range than the .NET Date. An
    ''' unset Date, which holds its minimum value, therefore fails when the command runs.
    ''' </summary>
    Function SATable(ByVal BeginDate As Date _
                     , ByVal EndDate As Date _
                     ) As SqlClient.SqlCommand
        SATable = New SqlClient.SqlCommand
        SATable.CommandType = CommandType.StoredProcedure
        SATable.CommandText = "SATable"
        With SATable.Parameters
            .Add("@BeginDate", SqlDbType.DateTime).Value = BeginDate
            .Add("@DendDate", SqlDbType.DateTime).Value = EndDate
        End With
    End Function
    'check is jo have contract display information
    Function IsHaveContractInfo(ByVal JO As String) As SqlClient.SqlCommand
        ' Only @JO is an input. The other six parameters are InputOutput and are seeded with an
        ' empty string or zero so each has a value before execution. They are read back from the
        ' Parameters collection after the procedure runs.
        IsHaveContractInfo = New SqlClient.SqlCommand
        IsHaveContractInfo.commandtype = Commandtype.storedprocedure
        IsHaveContractInfo.commandtext = "IsHaveContractInfo"
        With IsHaveContractInfo.parameters
            .add("@JO", SqlDbType.nvarchar, 10).value = JO
            .add("@SO", SqlDbType.varchar, 15).value = ""
            .Item("@SO").Direction = ParameterDirection.InputOutput
            ' The sizes declared here cap what comes back: text returned into @TTLPrintNum is cut
            ' to 100 characters, @TTLPrintName and @CC to 300, and @EMPMail to 50.
            .add("@TTLPrintNum", SqlDbType.nvarchar, 100).value = ""
            .Item("@TTLPrintNum").Direction = ParameterDirection.InputOutput
            ' The 9 passed to Add is the parameter's Size; Precision and Scale are not set
            ' anywhere in this builder.
            .add("@TTLSalesFeeHKD", SqlDbType.decimal, 9).value = 0
            .Item("@TTLSalesFeeHKD").Direction = ParameterDirection.InputOutput
            .add("@TTLPrintName", SqlDbType.nvarchar, 300).value = ""
            .Item("@TTLPrintName").Direction = ParameterDirection.InputOutput
            .Add("@CC", SqlDbType.NVarChar, 300).Value = ""
            .Item("@CC").Direction = ParameterDirection.InputOutput
            .Add("@EMPMail", SqlDbType.NVarChar, 50).Value = ""
            .Item("@EMPMail").Direction = ParameterDirection.InputOutput

        End With
    End Function

    'mantis 11029
    Function CutPaperRelease(ByVal sCode As String) As SqlClient.SqlCommand
        ' Sends the code together with the current LoginID as @ReleaseBy. LoginID is read when
        ' this builder runs, not when the command executes, so a command built before a login
        ' change keeps the earlier value.
        CutPaperRelease = New SqlClient.SqlCommand
        CutPaperRelease.commandtype = Commandtype.storedprocedure
        CutPaperRelease.commandtext = "CutPaperRelease"
        With CutPaperRelease.parameters
            .add("@CPNIDCode", SqlDbType.nvarchar, 10).value = sCode
            .add("@ReleaseBy", SqlDbType.nvarchar, 10).value = LoginID
        End With
    End Function

    'mantis 13436
    Function HandWorkGroupCombo() As SqlClient.SqlCommand
        ' No parameters are added; only the procedure name and command type are set.
        HandWorkGroupCombo = New SqlClient.SqlCommand
        HandWorkGroupCombo.commandtype = CommandType.StoredProcedure
        HandWorkGroupCombo.commandtext = "HandWorkGroupCombo"
    End Function

    '20110712 for ITS2666 要求地址加上authority
    Function CustProfileARDTRec(ByVal CustCode As String, ByVal CreatedOn As Date) As SqlClient.SqlCommand

        ' The CreatedOn argument is sent under the name @CreateOn. The customer code is nvarchar
        ' limited to 10 characters, and longer input is cut to that size.
        CustProfileARDTRec = New SqlClient.SqlCommand
        CustProfileARDTRec.commandtype = Commandtype.storedprocedure
        CustProfileARDTRec.commandtext = "CustProfileARDTRec"
        With CustProfileARDTRec.parameters
            .add("@CustCode", SqlDbType.nvarchar, 10).value = CustCode
            .add("@CreateOn", SqlDbType.datetime).value = CreatedOn
        End With

    End Function

    ''' <summary>
    ''' Same parameter shape as CustProfileARDTRec (customer code and creation time) but aimed at
    ''' the CustProfileARHDRec procedure.
    ''' </summary>
    Function CustProfileARHDRec(ByVal CustCode As String, ByVal CreatedOn As Date) As SqlClient.SqlCommand

        CustProfileARHDRec = New SqlClient.SqlCommand
        CustProfileARHDRec.commandtype = Commandtype.storedprocedure
        CustProfileARHDRec.commandtext = "CustProfileARHDRec"
        With CustProfileARHDRec.parameters
            .add("@CustCode", SqlDbType.nvarchar, 10).value = CustCode
            .add("@CreateOn", SqlDbType.datetime).value = CreatedOn
        End With

    End Function


    'mantis 12631
    Function MonthlySatementList(ByVal sCode As String, ByVal FromDate As Date, ByVal Todate As Date) _
                           As SqlClient.SqlCommand

        ' Sends the customer code with the search range as two DateTime values. Any time of day in
        ' FromDate or Todate is passed as is, so a Todate at midnight marks the very start of that
        ' day.
        MonthlySatementList = New SqlClient.SqlCommand
        MonthlySatementList.commandtype = Commandtype.storedprocedure
        MonthlySatementList.commandtext = "MonthlySatementList"
        With MonthlySatementList.parameters
            .add("@CustCode", SqlDbType.nvarchar, 10).value = sCode
            .add("@SearchDateFrom", SqlDbType.datetime).value = FromDate
            .add("@SearchDateTo", SqlDbType.datetime).value = Todate
        End With

    End Function


    '20110609 for ITS2527

    Function CustProfileARReport(ByVal CustCode As String) As SqlClient.SqlCommand

        ' @CreatedBy is filled from UserID rather than from LoginID, which other builders here use
        ' for similar audit fields.
        CustProfileARReport = New SqlClient.SqlCommand
        CustProfileARReport.commandtype = Commandtype.storedprocedure
        CustProfileARReport.commandtext = "CustProfileARReport"
        With CustProfileARReport.parameters
            .add("@CustCode", SqlDbType.nvarchar, 10).value = CustCode
            .add("@CreatedBy", SqlDbType.nvarchar, 10).value = UserID
        End With
    End Function

    '7072010 itsi2007
    Function GetBookPartInfo(ByVal asG_No As String _
                             , ByVal asVersion As String _
                             , ByVal asSO As String _
                             , ByVal SODLineNum As Integer _
                             , ByVal SODBLineNum As Integer _
                             , ByVal BookPartCode As String _
                             ) As SqlClient.SqlCommand

        ' @BookPartCode is both input and output. The caller's code goes in, and after execution
        ' Parameters("@BookPartCode").Value holds what the procedure wrote back, up to 10
        ' characters. The other five values are plain inputs; @Version allows only 2 characters,
        ' so a longer version string is truncated.
        GetBookPartInfo = New SqlClient.SqlCommand
        GetBookPartInfo.commandtype = Commandtype.storedprocedure
        GetBookPartInfo.commandtext = "GetBookPartInfo"
        With GetBookPartInfo.parameters
            .add("@BookPartCode", SqlDbType.nvarchar, 10).value = BookPartCode
            .Item("@BookPartCode").Direction = ParameterDirection.InputOutput
            .add("@G_No", SqlDbType.nvarchar, 10).value = asG_No
            .add("@Version", SqlDbType.nvarchar, 2).value = asVersion
            .add("@SO", SqlDbType.nvarchar, 10).value = asSO
            .add("@SODLineNum", SqlDbType.int).value = SODLineNum
            .add("@SODBLineNum", SqlDbType.int).value = SODBLineNum
        End With
    End Function
    '2010/03/26

    function GetHPCodeLineNumber(ByVal sCode As String) As SqlClient.SqlCommand
        ' @LineNumber is an InputOutput int seeded with 0. Read it after execution to get the
        ' value the procedure leaves in it for the given code.
        GetHPCodeLineNumber = New SqlClient.SqlCommand
        GetHPCodeLineNumber.commandtype = commandtype.storedprocedure
        GetHPCodeLineNumber.commandtext = "GetHPCodeLineNumber"
        With GetHPCodeLineNumber.parameters
            .add("@HP_Code", SqlDbType.nvarchar, 10).value = sCode
            .add("@LineNumber", SqlDbType.int).value = 0
            .Item("@LineNumber").Direction = ParameterDirection.InputOutput
        End With
    End Function

    Function GetHandProcedureGroupDesc(ByVal sCode As String, ByVal sPrintNum As String) As SqlClient.SqlCommand
        GetHandProcedureGroupDesc = New SqlClient.SqlCommand
        GetHandProcedureGroupDesc.commandtype = commandtype.storedprocedure
        GetHandProcedureGroupDesc.commandtext = "GetHandProcedureGroupDesc"
        With GetHandProcedureGroupDesc.parameters
            .add("@HP_Code", SqlDbType.nvarchar, 10).value = sCode
            .add("@PrintNum", SqlDbType.nvarchar, 10).value = sPrintNum
            .add("@HPGroupList", SqlDbType.nvarchar, 1000).value = ""
            .Item("@HPGroupList").Direction = ParameterDirection.InputOutput
        End With
    End Function

    Function ProcedureGroupDel(ByVal sCode As String, ByVal sGroupCode As Integer) As SqlClient.SqlCommand
        ProcedureGroupDel = New SqlClient.SqlCommand
        ProcedureGroupDel.commandtype = commandtype.storedprocedure
        ProcedureGroupDel.commandtext = "ProcedureGroupDel"
        With ProcedureGroupDel.parameters
            .add("@HP_Code", SqlDbType.nvarchar, 10).value = sCode
            .add("@HP_SN", SqlDbType.int).value = sGroupCode
        End With
    End Function
    Function HandProcedureGroupList(ByVal sCode As String, ByVal sPrintNum As String) As SqlClient.SqlCommand
        HandProcedureGroupList = New SqlClient.SqlCommand
        HandProcedureGroupList.commandtype = Commandtype.StoredProcedure
        HandProcedureGroupList.commandtext = "HandProcedureGroupList"
        With HandProcedureGroupList.parameters
            .add("@HPCode", SqlDbType.NVarChar, 10).value = sCode
            .add("@PrintNum", SqlDbType.NVarChar, 10).value = sPrintNum
        End With
    End Function

    ''' <summary>
    ''' sGroupCode is a String assigned to an int parameter. SqlClient converts it when the command
    ''' executes, so it must hold a whole number such as "3"; text like "A3" makes execution fail.
    ''' </summary>
    Function HandProcedureGroupSave(ByVal sCode As String, ByVal sGroupCode As String, ByVal aPrintNum As String) As SqlClient.SqlCommand
        HandProcedureGroupSave = New SqlClient.SqlCommand
        HandProcedureGroupSave.commandtype = commandtype.storedprocedure
        HandProcedureGroupSave.commandtext = "HandProcedureGroupSave"
        With HandProcedureGroupSave.parameters
            .add("@HPCode", SqlDbType.nvarchar, 10).value = sCode
            .add("@HPSN", SqlDbType.int).value = sGroupCode
            .add("@PrintNum", SqlDbType.NVarChar, 10).value = aPrintNum
        End With
    End Function

    ''' <summary>
    ''' No parameters are added; only the procedure name is set.
    ''' </summary>
    Function HandProcedureList() As SqlClient.SqlCommand
        HandProcedureList = New SqlClient.SqlCommand
        HandProcedureList.commandtype = CommandType.StoredProcedure
        HandProcedureList.commandtext = "HandProcedureList"

    End Function
    '20103025 for ITSI4326
    Function GetBookPartCombo(ByVal asPrintNum As String) As SqlClient.SqlCommand
        ' Takes a print number limited to 10 characters as nvarchar. GetPrintInfoCombo below has
        ' the same single-parameter shape.
        GetBookPartCombo = New SqlClient.SqlCommand
        GetBookPartCombo.commandtype = Commandtype.storedprocedure
        GetBookPartCombo.commandtext = "GetBookPartCombo"
        With GetBookPartCombo.parameters
            .add("@PrintNum", SqlDbType.nvarchar, 10).value = asPrintNum
        End With
    End Function


    ''' <summary>
    ''' Same shape as GetBookPartCombo, differing only in the procedure name.
    ''' </summary>
    Function GetPrintInfoCombo(ByVal asPrintNum As String) As SqlClient.SqlCommand
        GetPrintInfoCombo = New SqlClient.SqlCommand
        GetPrintInfoCombo.commandtype = Commandtype.storedprocedure
        GetPrintInfoCombo.commandtext = "GetPrintInfoCombo"
        With GetPrintInfoCombo.parameters
            .add("@PrintNum", SqlDbType.nvarchar, 10).value = asPrintNum
        End With
    End Function


    '20103013
    Function EnclosureNoteDTGetPrintNum(ByVal ENH_RefNo As String) As SqlClient.SqlCommand
        ' ENH_RefNo is sent as the varchar parameter @END_RefNo of 12 characters. Being varchar,
        ' it does not keep characters outside the server's code page, unlike the nvarchar
        ' parameters elsewhere in this module.
        EnclosureNoteDTGetPrintNum = New sqlClient.sqlCommand
        EnclosureNoteDTGetPrintNum.commandtype = commandtype.storedprocedure
        EnclosureNoteDTGetPrintNum.commandtext = "EnclosureNoteDTGetPrintNum"

        With EnclosureNoteDTGetPrintNum.parameters
            .add("@END_RefNo", SqlDbType.Varchar, 12).value = ENH_RefNo

            ' @AllPrintNumInfo returns up to 200 characters in one string. It is seeded empty so
            ' the InputOutput parameter has an initial value.
            .add("@AllPrintNumInfo", SqlDbType.nvarchar, 200).value = ""
            .item("@AllPrintNumInfo").direction = ParameterDirection.InputOutput
        End With
    End Function

    ''' <summary>
    ''' No parameters are added; only the procedure name is set.
    ''' </summary>
    Function BranchListCombo() As SqlClient.SqlCommand
        BranchListCombo = New SqlClient.SqlCommand
        BranchListCombo.commandtype = Commandtype.storedprocedure
        BranchListCombo.commandtext = "BranchListCombo"
    End Function

    '20090202 for TASKID:15 命令說明:帶出Complement+Bound Together.
    Function IsCOMPLEMENTStatus(ByVal asPKNum As String, ByVal IsComplement As Boolean) As SqlClient.SqlCommand
        '20090102 for TaskID=41 命令說明:checkpakingMaster 的狀態是否需要Complement.
        IsCOMPLEMENTStatus = New SqlClient.SqlCommand
        ' The Boolean flag is sent as a bit, so True becomes 1 and False becomes 0. It goes
        ' alongside the packing number, which is varchar of up to 30 characters.
        IsCOMPLEMENTStatus.commandtype = Commandtype.storedprocedure
        IsCOMPLEMENTStatus.commandtext = "IsCOMPLEMENTStatus"
        With IsCOMPLEMENTStatus.parameters
            .add("@PKJOM_PKNum", SqlDbType.varchar, 30).value = asPKNum
            .add("@IsComplement", SqlDbType.Bit).value = IsComplement
        End With
    End Function

    Public Function SpecialPackMasterApprove(ByVal asPKNum As String _
                                             , ByVal aoRowVersion As Object _
                                             , ByVal SApproReaCode As String _
                                             ) As SqlClient.SqlCommand

        SpecialPackMasterApprove = New SqlClient.SqlCommand

        SpecialPackMasterApprove.CommandType = CommandType.StoredProcedure
        SpecialPackMasterApprove.CommandText = "SpecialPackMasterApprove"
        With SpecialPackMasterApprove.Parameters
            .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            .Add("@SApproReaCode", SqlDbType.NVarChar, 100).Value = SApproReaCode
        End With
    End Function
    '20090601 特殊包裝大類別
    Public Function PKSApproveReasonseCombo() As SqlClient.SqlCommand
        ' No parameters are added; only the procedure name is set.
        PKSApproveReasonseCombo = New SqlClient.SqlCommand
        PKSApproveReasonseCombo.CommandType = CommandType.StoredProcedure
        PKSApproveReasonseCombo.CommandText = "PKSApproveReasonseCombo"

    End Function

    ''Cost Accounting physical document 20091006
    Public Function CostsAccounting4Transportation(ByVal PrintNum As String) As SqlClient.SqlCommand
        ' This builder, the five CostsAccounting4 builders after it and CostsAccountingPrintNum
        ' share one shape: a single print number sent as @printNum, nvarchar of up to 20
        ' characters. Only the procedure name differs.
        CostsAccounting4Transportation = New sqlClient.sqlCommand
        CostsAccounting4Transportation.CommandType = CommandType.StoredProcedure
        CostsAccounting4Transportation.Commandtext = "CostsAccounting4Transportation"
        With CostsAccounting4Transportation.Parameters
            .Add("@printNum", SqlDbType.NVarChar, 20).Value = PrintNum
        End With
    End Function

    ''' <summary>
    ''' Same single-parameter shape as CostsAccounting4Transportation, naming the
    ''' CostsAccounting4OSO procedure.
    ''' </summary>
    Public Function CostsAccounting4OSO(ByVal PrintNum As String) As SqlClient.SqlCommand
        CostsAccounting4OSO = New sqlClient.sqlCommand
        CostsAccounting4OSO.CommandType = CommandType.StoredProcedure
        CostsAccounting4OSO.Commandtext = "CostsAccounting4OSO"
        With CostsAccounting4OSO.Parameters
            .Add("@printNum", SqlDbType.NVarChar, 20).Value = PrintNum
        End With
    End Function
    ''' <summary>
    ''' Same single-parameter shape, naming the CostsAccounting4WorkShop procedure.
    ''' </summary>
    Public Function CostsAccounting4WorkShop(ByVal PrintNum As String) As SqlClient.SqlCommand
        CostsAccounting4WorkShop = New sqlClient.sqlCommand
        CostsAccounting4WorkShop.CommandType = CommandType.StoredProcedure
        CostsAccounting4WorkShop.Commandtext = "CostsAccounting4WorkShop"
        With CostsAccounting4WorkShop.Parameters
            .Add("@printNum", SqlDbType.NVarChar, 20).Value = PrintNum
        End With
    End Function
    ''' <summary>
    ''' Same single-parameter shape, naming the CostsAccounting4PS procedure.
    ''' </summary>
    Public Function CostsAccounting4PS(ByVal PrintNum As String) As SqlClient.SqlCommand
        CostsAccounting4PS = New sqlClient.sqlCommand
        CostsAccounting4PS.CommandType = CommandType.StoredProcedure
        CostsAccounting4PS.Commandtext = "CostsAccounting4PS"
        With CostsAccounting4PS.Parameters
            .Add("@printNum", SqlDbType.NVarChar, 20).Value = PrintNum
        End With
    End Function
    ''' <summary>
    ''' Same single-parameter shape, naming the CostsAccounting4Papers procedure.
    ''' </summary>
    Public Function CostsAccounting4Papers(ByVal PrintNum As String) As SqlClient.SqlCommand
        CostsAccounting4Papers = New sqlClient.sqlCommand
        CostsAccounting4Papers.CommandType = CommandType.StoredProcedure
        CostsAccounting4Papers.Commandtext = "CostsAccounting4Papers"
        With CostsAccounting4Papers.Parameters
            .Add("@printNum", SqlDbType.NVarChar, 20).Value = PrintNum
        End With
    End Function

    ''' <summary>
    ''' Same single-parameter shape, naming the CostsAccounting4Sales procedure.
    ''' </summary>
    Public Function CostsAccounting4Sales(ByVal PrintNum As String) As SqlClient.SqlCommand
        CostsAccounting4Sales = New sqlClient.sqlCommand
        CostsAccounting4Sales.CommandType = CommandType.StoredProcedure
        CostsAccounting4Sales.Commandtext = "CostsAccounting4Sales"
        With CostsAccounting4Sales.Parameters
            .Add("@printNum", SqlDbType.NVarChar, 20).Value = PrintNum
        End With
    End Function

    '解釋:Getprintnum Cost Accounting 2009/09/10
    Function GetCostsAccounting4PrintNum() As SqlClient.SqlCommand
        ' No parameters are added. Unlike CostsAccountingPrintNum, this builder sends no print
        ' number.
        GetCostsAccounting4PrintNum = New sqlClient.sqlCommand
        GetCostsAccounting4PrintNum.commandtype = commandtype.storedprocedure
        GetCostsAccounting4PrintNum.commandtext = "GetCostsAccounting4PrintNum"
    End Function

    Public Function CostsAccountingPrintNum(ByVal PrintNum As String) As SqlClient.SqlCommand
        CostsAccountingPrintNum = New sqlClient.sqlCommand
        CostsAccountingPrintNum.CommandType = CommandType.StoredProcedure
        CostsAccountingPrintNum.Commandtext = "CostsAccountingPrintNum"
        With CostsAccountingPrintNum.Parameters
            .Add("@printNum", SqlDbType.NVarChar, 20).Value = PrintNum
        End With
    End Function
    ''' <summary>
    ''' No parameters are added. MonthlySaleInvoiceList below is the variant that takes a month
    ''' range.
    ''' </summary>
    Function MonthSaleInvoiceList() As sqlClient.sqlCommand
        MonthSaleInvoiceList = New sqlClient.sqlCommand
        MonthSaleInvoiceList.commandtype = commandtype.storedprocedure
        MonthSaleInvoiceList.commandtext = "MonthSaleInvoiceList"
    End Function
    ''' <summary>
    ''' The month bounds are full DateTime values, so the procedure receives whatever day and time
    ''' the caller's Date carries, not just the year and month.
    ''' </summary>
    Function MonthlySaleInvoiceList(ByVal FromMonth As Date, ByVal ToMonth As Date) _
                           As SqlClient.SqlCommand

        MonthlySaleInvoiceList = New SqlClient.SqlCommand
        MonthlySaleInvoiceList.commandtype = Commandtype.storedprocedure
        MonthlySaleInvoiceList.commandtext = "MonthlySaleInvoiceList"
        With MonthlySaleInvoiceList.parameters
            .add("@FromYearMonth", SqlDbType.datetime).value = FromMonth
            .add("@ToYearMonth", SqlDbType.datetime).value = ToMonth
        End With


    End Function

    ''' <summary>
    ''' Normalises three inputs before sending them. A quantity of zero or less becomes 0, and a
    ''' Nothing unit or expenses code becomes an empty string, so those parameters never carry a
    ''' null.
    ''' </summary>
    Public Function SaleInvoiceARSave(ByVal asPrintNo As String _
                                      , ByVal asInvNo As String _
                                      , ByVal IntQTY As Integer _
                                      , ByVal asUnit As String _
                                      , ByVal adPaperExpenses As Double _
                                      , ByVal adPrintExpenses As Double _
                                      , ByVal adFASI_Ohters As Double _
                                      , ByVal asExpenses As String _
                                      ) As SqlClient.SqlCommand

        SaleInvoiceARSave = New SqlClient.SqlCommand
        SaleInvoiceARSave.CommandType = CommandType.StoredProcedure
        SaleInvoiceARSave.CommandText = "SaleInvoiceARSave"
        With SaleInvoiceARSave.Parameters
            .Add("@PrintNo", SqlDbType.NVarChar, 10).Value = asPrintNo
            .Add("@InvNo", SqlDbType.NVarChar, 30).Value = asInvNo
            ' IIf evaluates both branches and returns Object. For example, IntQTY = -3 gives 0 and
            ' IntQTY = 5 gives 5.
            .Add("@QTY", SqlDbType.Int).Value = IIf(IntQTY > 0, IntQTY, 0)
            ' Only Nothing is replaced; an empty string already passes through. Text longer than 5
            ' characters is cut to the declared size.
            .Add("@Unit", SqlDbType.NVarChar, 5).Value = IIf(asUnit Is Nothing, "", asUnit)
            ' The Double amounts are converted to decimal when the command executes. The 9 is the
            ' parameter Size, not its precision.
            .Add("@PaperExpenses", SqlDbType.Decimal, 9).Value = adPaperExpenses
            .Add("@PrintExpenses", SqlDbType.Decimal, 9).Value = adPrintExpenses
            .Add("@FASI_Ohters", SqlDbType.Decimal, 9).Value = adFASI_Ohters
            .Add("@Expenses", SqlDbType.NVarChar, 5).Value = IIf(asExpenses Is Nothing, "", asExpenses)
        End With
    End Function

    Public Function SOMasterIsVoid(ByVal asSONum As String) As SqlClient.SqlCommand
        SOMasterIsVoid = New SqlClient.SqlCommand
        SOMasterIsVoid.CommandType = CommandType.StoredProcedure
        SOMasterIsVoid.CommandText = "SOMasterIsVoid"
        With SOMasterIsVoid.Parameters
            .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            .Add("@ISVoid", SqlDbType.Bit).Direction = ParameterDirection.Output
        End With
    End Function

    Public Function SODetVoid(ByVal JOVoidReason As String _
                              , ByVal PrintNum As String _
                              , ByVal SalesOrder As String _
                              ) As SqlClient.SqlCommand
        SODetVoid = New SqlClient.SqlCommand
        SODetVoid.CommandType = CommandType.StoredProcedure
        SODetVoid.CommandText = "SODetVoid"
        With SODetVoid.Parameters
            .Add("@VoidReason", SqlDbType.NVarChar, 100).Value = JOVoidReason
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@PrintNum", SqlDbType.NVarChar, 10).Value = PrintNum
            .Add("@SalesOrder", SqlDbType.NVarChar, 10).Value = SalesOrder
        End With
    End Function
    Function GetJOMasterIsPost(ByVal asJO As String) As SqlClient.SqlCommand
        GetJOMasterIsPost = New SqlClient.SqlCommand
        GetJOMasterIsPost.commandtype = Commandtype.storedprocedure
        GetJOMasterIsPost.commandtext = "GetJOMasterIsPost"
        With GetJOMasterIsPost.parameters
            .add("@PrintNum", SqlDbType.nvarchar, 10).value = asJO
            .add("@IsPost", SqlDbType.Bit).Direction = ParameterDirection.Output
        End With

    End Function
    ''' <summary>
    ''' The order number is sent as varchar of up to 22 characters.
    ''' </summary>
    Function SalesOrderPrintNumGetAll(ByVal asSO As String) As SqlClient.SqlCommand
        SalesOrderPrintNumGetAll = New SqlClient.SqlCommand
        SalesOrderPrintNumGetAll.commandtype = Commandtype.storedprocedure
        SalesOrderPrintNumGetAll.commandtext = "SalesOrderPrintNumGetAll"
        With SalesOrderPrintNumGetAll.parameters
            .add("@OrderNum", SqlDbType.varchar, 22).value = asSO
        End With

    End Function
    Function STMCopy(ByVal sSTMOrderNum As String, ByVal PrintNum As String) As SqlClient.SqlCommand
        STMCopy = New SqlClient.SqlCommand
        STMCopy.commandtype = Commandtype.storedprocedure
        STMCopy.commandtext = "STMCopy"
        With STMCopy.parameters
            .add("@STM_OrderNum", SqlDbType.nvarchar, 30).value = sSTMOrderNum
            .Item("@STM_OrderNum").Direction = ParameterDirection.InputOutput
            .add("@LoginEmpl_Code", SqlDbType.varchar, 22).value = UserID
            .add("@PrintNum", SqlDbType.nvarchar, 10).value = PrintNum
        End With
    End Function

    ''' <summary>
    ''' An empty order number is sent as DBNull instead of an empty string. In VB a Nothing string
    ''' compares equal to "", so Nothing also becomes DBNull. For example, "" gives NULL and "ST01"
    ''' gives "ST01".
    ''' </summary>
    Function SettlementDetCopy(ByVal STMOrderNum As String, ByVal LineNum As Integer) As SqlClient.SqlCommand
        SettlementDetCopy = New SqlClient.SqlCommand
        SettlementDetCopy.commandtype = Commandtype.storedprocedure
        SettlementDetCopy.commandtext = "SettlementDetCopy"
        With SettlementDetCopy.parameters
            .add("@STMOrderNum", SqlDbType.varchar, 30).value = IIf(STMOrderNum = "", DBNull.Value, STMOrderNum)
            .add("@LineNum", SqlDbType.int).value = LineNum
        End With
    End Function

    Function CartonPalletSummary(ByVal PKNum As String) As SqlClient.SqlCommand
        CartonPalletSummary = New SqlClient.SqlCommand
        CartonPalletSummary.commandtype = Commandtype.storedprocedure
        CartonPalletSummary.commandtext = "CartonPalletSummary"
        With CartonPalletSummary.parameters
            .add("@PallNum", SqlDbType.nvarchar, 10).value = PKNum
        End With
    End Function
    '20090401 for TaskID=18 討論:fallet显示问题 命令說明:Add @Qty GetPallet detail
    Function GetPalletDetail(ByVal PKNum As String _
                             , ByVal PalFormatLayer As Integer _
                             , ByVal PalFormatBottom As Integer _
                             , ByVal PalGW As Double _
                             ) As SqlClient.SqlCommand
        ' The layer and bottom counts are ints. The gross weight arrives as a Double and is
        ' converted to decimal when the command runs.
        GetPalletDetail = New SqlClient.SqlCommand
        GetPalletDetail.commandtype = Commandtype.storedprocedure
        GetPalletDetail.commandtext = "GetPalletDetail"
        With GetPalletDetail.parameters
            .add("@PKNum", SqlDbType.NVarChar, 30).value = PKNum
            .Add("@PalFormatLayer", SqlDbType.int).value = PalFormatLayer
            .Add("@PalFormatBottom", SqlDbType.int).value = PalFormatBottom
            .Add("@PalGW", SqlDbType.decimal, 9).value = PalGW
        End With
    End Function

    ''' <summary>
    ''' Deletion is keyed by quarter and year, both sent as ints.
    ''' </summary>
    Function SalesTargetOfYearQuarterDel(ByVal QuarterInt As Integer _
                                         , ByVal Yearint As Integer _
                                         ) As SqlClient.SqlCommand
        SalesTargetOfYearQuarterDel = New SqlClient.SqlCommand
        SalesTargetOfYearQuarterDel.commandtype = Commandtype.storedprocedure
        SalesTargetOfYearQuarterDel.commandtext = "SalesTargetOfYearQuarterDel"
        With SalesTargetOfYearQuarterDel.parameters
            .add("@Quarter", SqlDbType.int).value = QuarterInt
            .add("@Year", SqlDbType.int).value = Yearint
        End With
    End Function
    ''' <summary>
    ''' sPKNum has no declared type, so it is an Object, and whatever the caller passes is assigned
    ''' directly to the nvarchar parameter.
    ''' </summary>
    Function CompareDeliQTY(ByVal sPKNum) As SqlClient.SqlCommand
        CompareDeliQTY = New SqlClient.SqlCommand
        CompareDeliQTY.commandtype = CommandType.StoredProcedure
        CompareDeliQTY.commandtext = "CompareDeliQTY"
        With CompareDeliQTY.parameters
            .add("@PKNum", SqlDbType.NVarChar, 30).value = sPKNum

        End With
    End Function

    ''' <summary>
    ''' Declared without a return type, so the caller receives the command as Object. Year, quarter
    ''' and target are read from the columns Ta_Year, Ta_Quarter and Ta_Target of the given row
    ''' view, so each must exist there. A DBNull in a column is passed through as NULL.
    ''' </summary>
    Function SalesTargetOfYearQuarterSave(ByVal aoDRV As System.Data.DataRowView _
                                          , ByVal asSaveMode As String _
                                          )
        SalesTargetOfYearQuarterSave = New SqlClient.SqlCommand
        SalesTargetOfYearQuarterSave.commandtype = Commandtype.storedprocedure
        SalesTargetOfYearQuarterSave.commandtext = "SalesTargetOfYearQuarterSave"
        With SalesTargetOfYearQuarterSave.parameters
            .add("@year", SqlDbType.int).value = aoDRV("Ta_Year")
            .add("@Quarter", SqlDbType.int).value = aoDRV("Ta_Quarter")
            .add("@target", SqlDbType.decimal, 9).value = aoDRV("Ta_Target")
            ' asSaveMode is passed through unchanged, up to 10 characters.
            .add("@SaveMode", SqlDbType.nvarchar, 10).value = asSaveMode
        End With
    End Function
    Function SalesTargetOfYearQuarterList(ByVal asQuarter As Integer _
                                          , ByVal NumYear As Integer _
                                          ) As SqlClient.SqlCommand
        SalesTargetOfYearQuarterList = New SqlClient.SqlCommand
        SalesTargetOfYearQuarterList.commandtype = Commandtype.storedprocedure
        SalesTargetOfYearQuarterList.commandtext = "SalesTargetOfYearQuarterList"
        With SalesTargetOfYearQuarterList.parameters
            .add("@Quarter", SqlDbType.int).value = asQuarter
            .add("@Year", SqlDbType.int).value = NumYear
        End With
    End Function

    ''' <summary>
    ''' No parameters are added; only the procedure name is set.
    ''' </summary>
    Function SalesTargetOfYearQuarter() As SqlClient.SqlCommand
        SalesTargetOfYearQuarter = New SqlClient.SqlCommand
        SalesTargetOfYearQuarter.commandtype = Commandtype.storedprocedure
        SalesTargetOfYearQuarter.commandtext = "SalesTargetOfYearQuarter"
    End Function

    ''' <summary>
    ''' The department code travels here as nvarchar of up to 15 characters.
    ''' SalesTargetOfDepartmentsList sends the same parameter name as varchar.
    ''' </summary>
    Function SalesTargetOfDepartmentsDel(ByVal asCode As String _
                                         , ByVal Yearint As Integer _
                                         ) As SqlClient.SqlCommand
        SalesTargetOfDepartmentsDel = New SqlClient.SqlCommand
        SalesTargetOfDepartmentsDel.commandtype = Commandtype.storedprocedure
        SalesTargetOfDepartmentsDel.commandtext = "SalesTargetOfDepartmentsDel"
        With SalesTargetOfDepartmentsDel.parameters
            .add("@Department", SqlDbType.nvarchar, 15).value = asCode
            .add("@Year", SqlDbType.int).value = Yearint
        End With
    End Function

    ''' <summary>
    ''' Like SalesTargetOfYearQuarterSave, this is declared without a return type and so returns
    ''' Object. Its values come from the TAD_year, TAD_Dept and TAD_target columns. The department
    ''' parameter here allows 50 characters, wider than the 15 used by the delete and list builders.
    ''' </summary>
    Function SalesTargetOfDepartmentsSave(ByVal aoDRV As System.Data.DataRowView _
                                          , ByVal asSaveMode As String _
                                          )
        SalesTargetOfDepartmentsSave = New SqlClient.SqlCommand
        SalesTargetOfDepartmentsSave.commandtype = Commandtype.storedprocedure
        SalesTargetOfDepartmentsSave.commandtext = "SalesTargetOfDepartmentsSave"
        With SalesTargetOfDepartmentsSave.parameters
            .add("@year", SqlDbType.int).value = aoDRV("TAD_year")
            .add("@Dept", SqlDbType.nvarchar, 50).value = aoDRV("TAD_Dept")
            .add("@target", SqlDbType.decimal, 9).value = aoDRV("TAD_target")
            .add("@SaveMode", SqlDbType.nvarchar, 10).value = asSaveMode
        End With
    End Function
    Function SalesTargetOfDepartmentsList(ByVal asCode As String _
                                          , ByVal NumYear As Integer _
                                          ) As SqlClient.SqlCommand
        SalesTargetOfDepartmentsList = New SqlClient.SqlCommand
        SalesTargetOfDepartmentsList.commandtype = Commandtype.storedprocedure
        SalesTargetOfDepartmentsList.commandtext = "SalesTargetOfDepartmentsList"
        With SalesTargetOfDepartmentsList.parameters
            .add("@Department", SqlDbType.varchar, 15).value = asCode
            .add("@Year", SqlDbType.int).value = NumYear
        End With

    End Function

    ''' <summary>
    ''' No parameters are added; only the procedure name is set.
    ''' </summary>
    Function SalesTargetOfDepartments() As SqlClient.SqlCommand
        SalesTargetOfDepartments = New SqlClient.SqlCommand
        SalesTargetOfDepartments.commandtype = Commandtype.storedprocedure
        SalesTargetOfDepartments.commandtext = "SalesTargetOfDepartments"
    End Function
    Function GetUserBoxAndCardKPIInfo(ByVal FromDate As Date _
                                      , ByVal ToDate As Date _
                                      )
        GetUserBoxAndCardKPIInfo = New SqlClient.SqlCommand
        GetUserBoxAndCardKPIInfo.commandtype = Commandtype.storedprocedure
        GetUserBoxAndCardKPIInfo.commandtext = "GetUserBoxAndCardKPIInfo"

        With GetUserBoxAndCardKPIInfo.parameters

            .add("@StartDate", SqlDbType.datetime).value = FromDate
            .add("@EndDate", SqlDbType.datetime).value = ToDate
        End With

    End Function

    ''' <summary>
    ''' Same range shape and Object return as GetUserBoxAndCardKPIInfo, naming a different
    ''' procedure.
    ''' </summary>
    Function GetCardNum4DestinationInfo(ByVal FromDate As Date _
                                        , ByVal ToDate As Date _
                                        )
        GetCardNum4DestinationInfo = New SqlClient.SqlCommand
        GetCardNum4DestinationInfo.commandtype = Commandtype.storedprocedure
        GetCardNum4DestinationInfo.commandtext = "GetCardNum4DestinationInfo"

        With GetCardNum4DestinationInfo.parameters

            .add("@StartDate", SqlDbType.datetime).value = FromDate
            .add("@EndDate", SqlDbType.datetime).value = ToDate
        End With

    End Function

    '20090430 for TASKID:26 命令說明:SI,TP,MI特殊情況需要post的時候自動更新SD update post by.
    Public Function SIPost(ByVal asSINum As String _
                           , ByVal aoRowVersion As Object _
                           ) As SqlClient.SqlCommand
        ' Sends the SI number, the current UserID as @ActionBy, and the caller's row version as a
        ' timestamp. aoRowVersion is Object so the byte array from the loaded row passes through
        ' unchanged.
        SIPost = New SqlClient.SqlCommand

        SIPost.CommandType = CommandType.StoredProcedure
        SIPost.CommandText = "SIPost"
        With SIPost.Parameters
            .Add("@SINum", SqlDbType.VarChar, 30).Value = asSINum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
        End With
    End Function

    Function InvoiceDel(ByVal asID As Integer _
                        , ByVal asPKNum As String _
                        , ByVal asShipNum As String _
                        ) As SqlClient.SqlCommand
        InvoiceDel = New SqlClient.SqlCommand
        InvoiceDel.commandtype = CommandType.StoredProcedure
        InvoiceDel.commandtext = "InvoiceDel"
        With InvoiceDel.parameters
            .Add("@Line", SqlDbType.Int, 9).Value = asID
            .Add("@PKNum", SqlDbType.VarChar, 30).Value = asPKNum
            .Add("@ShipInstNum", SqlDbType.VarChar, 30).Value = asShipNum
        End With
    End Function

    Function PackingBoxAndCardReceivePrint(ByVal Pur_Num As String) As SqlClient.SqlCommand

        PackingBoxAndCardReceivePrint = New SqlClient.SqlCommand
        PackingBoxAndCardReceivePrint.commandtype = Commandtype.storedprocedure
        PackingBoxAndCardReceivePrint.commandtext = "PackingBoxAndCardReceivePrint"

        With PackingBoxAndCardReceivePrint.parameters

            .add("@BCP_PurNo", SqlDbType.nvarchar, 20).value = Pur_Num
        End With

    End Function
    Function VehicleNumDel(ByVal asCode As String) As SqlClient.SqlCommand
        VehicleNumDel = New SqlClient.SqlCommand
        VehicleNumDel.CommandType = CommandType.StoredProcedure
        VehicleNumDel.CommandText = "VehicleNumDel"
        With VehicleNumDel.Parameters
            .Add("@Code", SqlDbType.NChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
    End Function

    ''' <summary>
    ''' The supplier code goes as nvarchar of up to 20 characters.
    ''' </summary>
    Function GETDeliveryCompany(ByVal SuppCode As String) As SqlClient.SqlCommand
        GETDeliveryCompany = New SqlClient.SqlCommand

        GETDeliveryCompany.commandtype = Commandtype.storedprocedure
        GETDeliveryCompany.commandtext = "GETDeliveryCompany"

        With GETDeliveryCompany.parameters
            .add("@Supp_code", SqlDbType.NVarChar, 20).value = SuppCode
        End With
    End Function

    Function DeliveryCompanyGetAll(ByVal DeliComCode As String, ByVal DeliveryCompanyName As String) As SqlClient.SqlCommand
        DeliveryCompanyGetAll = New SqlClient.SqlCommand
        DeliveryCompanyGetAll.commandtype = Commandtype.storedprocedure
        DeliveryCompanyGetAll.commandtext = "DeliveryCompanyGetAll"
        With DeliveryCompanyGetAll.parameters
            .add("@Code", SqlDbType.NVarChar, 20).value = DeliComCode
            .add("@LangSeqNum", SqlDbType.TinyInt).value = LangSeqNum
            .add("@DeliveryCompanyName", SqlDbType.NVarChar, 100).value = DeliveryCompanyName
        End With

    End Function
    '20100127 車單需要揀配組別,選空倉
    Function WHManListCombo() As SqlClient.SqlCommand
        ' No parameters are added; only the procedure name is set.
        WHManListCombo = New SqlClient.SqlCommand
        WHManListCombo.commandtype = commandtype.storedprocedure
        WHManListCombo.commandtext = "WHManListCombo"

    End Function
    ''' <summary>
    ''' No size is given for the NChar parameter, so for this input SqlClient takes the length from
    ''' the value itself.
    ''' </summary>
    Function VehicleNumGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        VehicleNumGetOne = New SqlClient.SqlCommand
        VehicleNumGetOne.CommandType = CommandType.StoredProcedure
        VehicleNumGetOne.CommandText = "VehicleNumGetOne"
        With VehicleNumGetOne.Parameters
            .Add("@Code", SqlDbType.NChar).Value = asCode
        End With

    End Function

    Public Function FGHVehicleSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String)
        FGHVehicleSave = New SqlClient.SqlCommand
        FGHVehicleSave.CommandType = CommandType.StoredProcedure
        FGHVehicleSave.CommandText = "FGHVehicleSave"
        With FGHVehicleSave.Parameters
            .Add("@FGV_VehicleNum", SqlDbType.NChar, 10).Value = aoDRV("FGV_VehicleNum")
            .Add("@FGV_VehicleNum_2", SqlDbType.NChar, 10).Value = aoDRV("FGV_VehicleNum_2")
            .Add("@FGV_Supp_Code", SqlDbType.NChar, 10).Value = aoDRV("FGV_Supp_Code")
            .Add("@FGV_IsSuspend", SqlDbType.Bit).Value = aoDRV("FGV_IsSuspend")
            .add("@FGV_CreatedBy", sqldbtype.char, 10).value = LoginID
            .add("@ActionBy", sqldbtype.char, 10).value = LoginID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            ''20100831 for ITSI3256
            .Add("@FGV_20Fare", SqlDbType.Decimal).Value = aoDRV("FGV_20Fare")
            ' The two fare values are decimal with no explicit size, precision or scale, and the
            ' two currency codes allow 10 characters each. All four columns must exist in the row
            ' view.
            .Add("@FGV_40Fare", SqlDbType.Decimal).Value = aoDRV("FGV_40Fare")
            .Add("@FGV_20Currency", SqlDbType.VarChar, 10).Value = aoDRV("FGV_20Currency")
            .Add("@FGV_40Currency", SqlDbType.VarChar, 10).Value = aoDRV("FGV_40Currency")
        End With
    End Function
    ''' <summary>
    ''' OperaterType is sent as nvarchar of up to 10 characters.
    ''' </summary>
    Function OperaterTypeCombo(ByVal OperaterType As String) As SqlClient.SqlCommand
        OperaterTypeCombo = New SqlClient.SqlCommand
        OperaterTypeCombo.CommandType = CommandType.StoredProcedure
        OperaterTypeCombo.CommandText = "OperaterTypeCombo"
        With OperaterTypeCombo.Parameters
            .add("@OperaterType", SqlDbType.nvarchar, 10).Value = OperaterType
        End With
    End Function


    '20090721 for ITS-3057 新增討論 帶出Board ID
    Function JOMasterSearch4Packing() As SqlClient.SqlCommand
        ' Takes no arguments. Company and language come from the module-level CompanyCode and
        ' LangSeqNum, and the print number and print name filters are always sent as empty
        ' strings.
        JOMasterSearch4Packing = New sqlClient.sqlCommand
        JOMasterSearch4Packing.commandtype = commandtype.storedprocedure
        JOMasterSearch4Packing.commandtext = "JOMasterSearch4Packing"
        With JOMasterSearch4Packing.parameters
            .add("@CompanyCode", SqlDbType.varchar, 10).value = CompanyCode
            .add("@LangSeqNum", SqlDbType.tinyint).value = LangSeqNum
            .add("@PrintNum", SqlDbType.nvarchar, 10).value = ""
            .add("@PrintName", SqlDbType.nvarchar, 100).value = ""
        End With

    End Function

    '20090521 added for TASKID:45 (要求開發一個VOID按鈕)命令說明:VOID
    Function BoxAndCardPurchaseVOID(ByVal Pur_Num As String) As SqlClient.SqlCommand

        ' @BCP_VoidedByCode is stamped with UserID; only the purchase number comes from the
        ' caller.
        BoxAndCardPurchaseVOID = New SqlClient.SqlCommand
        BoxAndCardPurchaseVOID.commandtype = Commandtype.storedprocedure
        BoxAndCardPurchaseVOID.commandtext = "BoxAndCardPurchaseVOID"

        With BoxAndCardPurchaseVOID.parameters

            .add("@PurNo", SqlDbType.nvarchar, 20).value = Pur_Num
            .add("@BCP_VoidedByCode", SqlDbType.NVarChar, 10).value = UserID
        End With

    End Function
    '20090521 added for TASKID:45 (要求開發一個Post按鈕)
    Function BoxAndCardPurchasePost(ByVal Pur_Num As String) As SqlClient.SqlCommand

        ' Two identity values are sent: LoginID as @ActionBy and UserID as @BCP_PostedByCode.
        BoxAndCardPurchasePost = New SqlClient.SqlCommand
        BoxAndCardPurchasePost.commandtype = Commandtype.storedprocedure
        BoxAndCardPurchasePost.commandtext = "BoxAndCardPurchasePost"

        With BoxAndCardPurchasePost.parameters

            .add("@PurNo", SqlDbType.nvarchar, 20).value = Pur_Num
            .add("@ActionBy", SqlDbType.VarChar, 10).value = LoginID
            .Add("@BCP_PostedByCode", SqlDbType.VarChar, 10).Value = UserID
        End With

    End Function

    '20090525 added for TASKID:45 (要求開發一個Post按鈕)
    Function BoxAndCardPurchaseReturn(ByVal Pur_Num As String) As SqlClient.SqlCommand

        ' Same pattern as BoxAndCardPurchasePost: LoginID goes as @ActionBy and UserID as
        ' @BCP_ReOpenedCode.
        BoxAndCardPurchaseReturn = New SqlClient.SqlCommand
        BoxAndCardPurchaseReturn.commandtype = Commandtype.storedprocedure
        BoxAndCardPurchaseReturn.commandtext = "BoxAndCardPurchaseReturn"

        With BoxAndCardPurchaseReturn.parameters

            .add("@PurNo", SqlDbType.nvarchar, 20).value = Pur_Num
            .add("@ActionBy", SqlDbType.VarChar, 10).Value = LoginID
            .Add("@BCP_ReOpenedCode", SqlDbType.VarChar, 10).Value = UserID
        End With

    End Function

    '20090512 Added Task ID=7 (採購流程暨系統開發) 命令:刪除對應數據(前提是採購單的狀態不是Post&Void的時候允許刪除)
    Function BoxAndCardPurchaseDel(ByVal Pur_Num As String) As SqlClient.SqlCommand

        ' Sends the purchase number and UserID as @DeleteBy. No status is checked in this builder.
        BoxAndCardPurchaseDel = New SqlClient.SqlCommand
        BoxAndCardPurchaseDel.commandtype = Commandtype.storedprocedure
        BoxAndCardPurchaseDel.commandtext = "BoxAndCardPurchaseDel"

        With BoxAndCardPurchaseDel.parameters

            .add("@PurNo", SqlDbType.nvarchar, 20).value = Pur_Num
            .add("@DeleteBy", SqlDbType.nvarchar, 10).value = UserID
        End With
    End Function


    '20090512 Added Task ID=7 (採購流程暨系統開發) 命令:查找對應數據,並帶出列表
    Function BoxAndCardPurchaseList(ByVal StatusCode As String, ByVal PurNo As String, ByVal PrintNo As String, ByVal LangNum As String, ByVal NoticeDate As Date, ByVal DeadLine As Date) As SqlClient.SqlCommand

        ' Sends six filters. LangNum is a String sent as nvarchar of 2 characters, not the tinyint
        ' other builders use for @LangSeqNum. Both dates are DateTime values and must fall inside
        ' the SQL DateTime range.
        BoxAndCardPurchaseList = New SqlClient.SqlCommand
        BoxAndCardPurchaseList.commandtype = Commandtype.storedprocedure
        BoxAndCardPurchaseList.commandtext = "BoxAndCardPurchaseList"

        With BoxAndCardPurchaseList.parameters

            .add("@StatusCode", SqlDbType.nvarchar, 10).value = StatusCode
            .add("@PurNo", SqlDbType.nvarchar, 20).value = PurNo
            .add("@LangSeqNum", SqlDbType.nvarchar, 2).value = LangNum
            .add("@PrintNo", SqlDbType.nvarchar, 20).value = PrintNo
            .add("@Date", SqlDbType.DateTime).value = NoticeDate
            .add("@DeadLine", SqlDbType.DateTime).value = DeadLine
        End With
    End Function

    ''' <summary>
    ''' Sends a single purchase number of up to 20 characters.
    ''' </summary>
    Function BoxAndCardPurchaseReport(ByVal PurNum As String) As SqlClient.SqlCommand

        BoxAndCardPurchaseReport = New SqlClient.SqlCommand
        BoxAndCardPurchaseReport.commandtype = Commandtype.storedprocedure
        BoxAndCardPurchaseReport.commandtext = "BoxAndCardPurchaseReport"

        With BoxAndCardPurchaseReport.parameters

            .add("@PurNo", SqlDbType.nvarchar, 20).value = PurNum
        End With
    End Function

    ''' <summary>
    ''' No parameters are added; only the procedure name is set.
    ''' </summary>
    Function PackingPurTypeCombo() As SqlClient.SqlCommand

        PackingPurTypeCombo = New SqlClient.SqlCommand
        PackingPurTypeCombo.commandtype = Commandtype.storedprocedure
        PackingPurTypeCombo.commandtext = "PackingPurTypeCombo"

    End Function

    ''' <summary>
    ''' No parameters are added; only the procedure name is set.
    ''' </summary>
    Function DefaultUsersCombo() As SqlClient.SqlCommand

        DefaultUsersCombo = New SqlClient.SqlCommand
        DefaultUsersCombo.commandtype = Commandtype.storedprocedure
        DefaultUsersCombo.commandtext = "DefaultUsersCombo"

    End Function
    '20090511 為'讀取出採購資料,帶出列表=
    Function BoxAndCardPruInfoGetOne(ByVal PurNo As String) As SqlClient.SqlCommand
        ' An empty or Nothing purchase number becomes DBNull, since a Nothing string equals "" in
        ' VB; otherwise the number is sent as given.
        BoxAndCardPruInfoGetOne = New SqlClient.SqlCommand
        BoxAndCardPruInfoGetOne.commandtype = Commandtype.storedprocedure
        BoxAndCardPruInfoGetOne.commandtext = "BoxAndCardPruInfoGetOne"
        With BoxAndCardPruInfoGetOne.parameters
            .add("@PurNo", SqlDbType.nvarchar, 20).value = IIf(PurNo = "", DBNull.Value, PurNo)
        End With

    End Function

    Function SupplierCombo(ByVal printNum As String, ByVal PurType As String) As SqlClient.SqlCommand
        SupplierCombo = New SqlClient.SqlCommand
        SupplierCombo.commandtype = Commandtype.storedprocedure
        SupplierCombo.commandtext = "SupplierCombo"
        With SupplierCombo.parameters
            .add("@PrintNum", SQLDbtype.VarChar, 15).value = printNum
            .Add("@IsBox", SqldbType.NVarChar, 15).value = PurType

        End With
    End Function
    Function PackingBoxAndCardSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        PackingBoxAndCardSave = New SqlClient.SqlCommand
        PackingBoxAndCardSave.commandtype = Commandtype.storedprocedure
        PackingBoxAndCardSave.commandtext = "PackingBoxAndCardSave"
        With PackingBoxAndCardSave.parameters

            .add("@BCP_PurNo", SqlDbType.nvarchar, 20).value = aoDRV("BCP_PurNo")
            .item("@BCP_PurNo").direction = ParameterDirection.InputOutput

            .add("@BCP_PrintNo", SqlDbType.varchar, 15).value = aoDRV("BCP_PrintNo")
            .add("@BCP_PurchaseQty", SqlDbType.Int).value = aoDRV("BCP_PurchaseQty")
            .add("@BCP_Supplier", SqlDbType.NVarChar, 50).value = aoDRV("BCP_Supplier")
            .add("@BCP_Contractor", SqlDbType.NVarChar, 10).value = aoDRV("BCP_Contractor")
            .add("@BCP_Date", SqlDbType.DateTime).value = aoDRV("BCP_Date")
            .add("@BCP_DeadLine", SqlDbType.DateTime).value = aoDRV("BCP_DeadLine")
            .add("@BCP_Detail", SqlDbType.nvarchar, 600).value = aoDRV("BCP_Detail")
            .add("@BCP_CreatBy", SqlDbType.nvarchar, 10).value = aoDRV("BCP_CreatBy")
            .add("@BCP_DeliveryAddr", SqlDbType.nvarchar, 30).value = aoDRV("BCP_DeliveryAddr")
            .add("@BCP_StatusCode", SqlDbType.nvarchar, 10).value = aoDRV("BCP_StatusCode")
            .add("@BCP_Type", SqlDbType.nvarchar, 20).value = aoDRV("BCP_Type")
            ' The row's BCP_RowVersion value is sent unchanged as a timestamp.
            .add("@BCP_RowVersion", SqlDbType.timestamp).value = aoDRV("BCP_RowVersion")
            .add("@BCP_IsPackNum", SqlDbType.bit).value = aoDRV("BCP_IsPackNum")
            ' @BCP_PKNumForBox allows up to 1000 characters, the widest input in this builder.
            .add("@BCP_PKNumForBox", SqlDbType.NVarChar, 1000).value = aoDRV("BCP_PKNumForBox")
            .Add("@BCP_ApplyPerson", SqlDbType.VarChar, 10).Value = aoDRV("BCP_ApplyPerson")
            .Add("@BCP_ApplyDep", SqlDbType.VarChar, 10).Value = aoDRV("BCP_ApplyDep")
            '20090521 Added (要求開發一個VOID按鈕)
            .Add("@BCP_CreatedByCode", SqlDbType.NVarChar, 10).Value = UserID
            ' SaveMode is char of 10 here, unlike the nvarchar used for the other SaveMode
            ' parameters in this module.
            .add("@SaveMode", SqlDbType.Char, 10).value = asSaveMode

        End With
    End Function

    Function PackingBoxAndCardReceiveSave(ByVal PruId As String, ByVal Receiver As String, ByVal RcChecker As String) As SqlClient.SqlCommand
        PackingBoxAndCardReceiveSave = New SqlClient.SqlCommand

        PackingBoxAndCardReceiveSave.commandtype = Commandtype.storedprocedure
        PackingBoxAndCardReceiveSave.commandtext = "PackingBoxAndCardReceiveSave"

        With PackingBoxAndCardReceiveSave.parameters

            .add("@BCP_PurNo", SqlDbType.NVarChar, 20).value = PruId
            .Add("@BCP_ReChecker", SqlDbType.NVarChar, 10).Value = RcChecker
            .Add("@BCP_Receiver", SqlDbType.NVarChar, 10).Value = Receiver
            '20090521 Added (要求開發一個VOID按鈕)
            .Add("@BCP_ReceiverByCode", SqlDbType.NVarChar, 10).Value = UserID
        End With

    End Function

    '149 add
    Function ListSalestarget(ByVal type As Int16) As SqlClient.SqlCommand
        ' The Int16 argument widens to the int parameter, so any value the caller can pass fits.
        ListSalestarget = New SqlClient.SqlCommand
        ListSalestarget.commandtype = Commandtype.storedprocedure
        ListSalestarget.commandtext = "ListSalestarget"
        With ListSalestarget.parameters
            .add("@type", SqlDbType.int).value = type
        End With
    End Function
    ''' <summary>
    ''' No size is set for the nvarchar, so for this input the length is taken from the value.
    ''' </summary>
    Function OfficeanddepartSelect(ByVal DeptorOffice As String) As SqlClient.SqlCommand
        OfficeanddepartSelect = New SqlClient.SqlCommand
        OfficeanddepartSelect.commandtype = Commandtype.storedprocedure
        OfficeanddepartSelect.commandtext = "OfficeanddepartSelect"
        With OfficeanddepartSelect.parameters
            .add("@DeptorOffice", SqlDbType.nvarchar).value = DeptorOffice
        End With
    End Function
    '20091006
    Function GetProcedure_Column(ByVal Pro_Name As String) As SqlClient.SqlCommand
        ' Setsqlcommand uses this builder to fetch a procedure's parameter metadata. The name goes
        ' as nvarchar with its length taken from the value. Setsqlcommand reads columns 1, 2 and 3
        ' of each returned row as the parameter name, type name and output flag.
        GetProcedure_Column = New SqlClient.SqlCommand
        GetProcedure_Column.commandtype = Commandtype.storedprocedure
        GetProcedure_Column.commandtext = "GetProcedure_Column"
        With GetProcedure_Column.parameters
            .add("@Pro_Name", SqlDbType.nvarchar).value = Pro_Name
        End With
    End Function
    '20091006 Set sqlcommand
    '20100803 for ITSI3610
    Function Setsqlcommand(ByVal cmdtext As String, ByVal Arrayval() As Object) As SqlClient.SqlCommand
        ' Empty or Nothing command text exits before any command is created, so the function
        ' returns Nothing. Otherwise it runs GetProcedure_Column through App.GetDataSet, which
        ' makes building this command a database round trip. It then adds one parameter per
        ' metadata row, in the order the rows are returned.
        If cmdtext = "" Then Exit Function
        Setsqlcommand = New SqlClient.SqlCommand
        Setsqlcommand.commandtype = commandtype.storedprocedure
        Setsqlcommand.commandtext = cmdtext
        Dim ds As DataSet = App.GetDataSet(GetProcedure_Column(cmdtext))
        Dim row As DataRow
        ' k starts at 1, so Arrayval(0) is never read: the first metadata row takes Arrayval(1),
        ' the second takes Arrayval(2), and so on. A procedure with more rows than the array has
        ' slots beyond index 0 raises IndexOutOfRangeException; with the 61-slot array from
        ' Getsqlcommand, that limit is 60 parameters.
        Dim k As Integer = 1
        For Each row In ds.Tables(0).Rows
            ' No size is passed here, so for input values the length is inferred from each value.
            ' The type comes from Getsqldbtype, applied to the type name in column 2.
            Setsqlcommand.parameters.add(row.Item(1), Getsqldbtype(row(2))).value = Arrayval((k))
            ' A flag of 1 in column 3 makes the parameter InputOutput with Size 255, so text the
            ' procedure writes back is cut to 255 characters. Any other flag leaves it as a plain
            ' input.
            If row(3) = 1 Then
                Setsqlcommand.parameters.Item(row.Item(1)).direction = ParameterDirection.InputOutput
                Setsqlcommand.parameters.Item(row.Item(1)).size = 255
            End If
            k += 1
        Next
        Return Setsqlcommand
    End Function
    '20090929 Get sqldbtype
    '20100803 for ITSI3610
    Function Getsqldbtype(ByVal Type_Name As String) As SqlDbType

        ' Every comparison uses UCase, so matching is case-insensitive. Any type name starting
        ' with UDT, other than the four handled in the Select, maps to VarChar. For example,
        ' "udt_CustCode" gives VarChar, while "udt_LangID" skips this test and reaches the TinyInt
        ' case.
        If Left(UCase(Type_Name), 3) = "UDT" And UCase(Type_Name) <> "UDT_ACTIONON" And UCase(Type_Name) <> "UDT_COMPANYID" And UCase(Type_Name) <> "UDT_LANGID" And UCase(Type_Name) <> "UDT_LINENUM" Then
            Return SqlDbType.VarChar
        End If
        ' The four UDT cases below must match the exclusions in the If above; otherwise those
        ' names would already have returned VarChar before reaching here.
        Select Case UCase(Type_Name)
            Case "BIT"
                Return SqlDbType.Bit
            Case "CHAR"
                Return SqlDbType.Char
            Case "DATETIME"
                Return SqlDbType.DateTime
            Case "DECIMAL"
                Return SqlDbType.Decimal
            Case "FLOAT"
                Return SqlDbType.Float
            Case "INT"
                Return SqlDbType.Int
            Case "MONEY"
                Return SqlDbType.Money
            Case "NCHAR"
                Return SqlDbType.NChar
            Case "NTEXT"
                Return SqlDbType.NText
            Case "NVARCHAR"
                Return SqlDbType.NVarChar
            Case "REAL"
                Return SqlDbType.Real
            Case "SMALLDATETIME"
                Return SqlDbType.SmallDateTime
            Case "SMALLINT"
                Return SqlDbType.SmallInt
            Case "SMALLMONEY"
                Return SqlDbType.SmallMoney
            Case "TIMESTAMP"
                Return SqlDbType.Timestamp
            Case "VARCHAR"
                Return SqlDbType.VarChar
            Case "UDT_ACTIONON" '20100803 for ITSI3610 add UDT_ACTIONON,UDT_COMPANYID,UDT_LANGID,UDT_LINENUM
                Return SqlDbType.DateTime
            Case "UDT_COMPANYID"
                Return SqlDbType.TinyInt
            Case "UDT_LANGID"
                Return SqlDbType.TinyInt
            Case "UDT_LINENUM"
                Return SqlDbType.Int
            ' Unlisted names return 0, which is the numeric value of SqlDbType.BigInt. For
            ' example, "uniqueidentifier" becomes BigInt.
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Positional front end to Setsqlcommand for up to 60 values. Each vN lands in array slot N,
    ''' and slot 0 stays Nothing because Setsqlcommand starts reading at 1. Values must follow the
    ''' order of the procedure's metadata rows. Each omitted value defaults to an empty string,
    ''' which is sent for that remaining parameter. For example, Getsqlcommand("P", "A01", 5)
    ''' against a three-parameter procedure sends "A01", 5 and "".
    ''' </summary>
    Function Getsqlcommand(ByVal cmdtext As String _
                           , Optional ByVal v1 As Object = "" _
                           , Optional ByVal v2 As Object = "" _
                           , Optional ByVal v3 As Object = "" _
                           , Optional ByVal v4 As Object = "" _
                           , Optional ByVal v5 As Object = "" _
                           , Optional ByVal v6 As Object = "" _
                           , Optional ByVal v7 As Object = "" _
                           , Optional ByVal v8 As Object = "" _
                           , Optional ByVal v9 As Object = "" _
                           , Optional ByVal v10 As Object = "" _
                           , Optional ByVal v11 As Object = "" _
                           , Optional ByVal v12 As Object = "" _
                           , Optional ByVal v13 As Object = "" _
                           , Optional ByVal v14 As Object = "" _
                           , Optional ByVal v15 As Object = "" _
                           , Optional ByVal v16 As Object = "" _
                           , Optional ByVal v17 As Object = "" _
                           , Optional ByVal v18 As Object = "" _
                           , Optional ByVal v19 As Object = "" _
                           , Optional ByVal v20 As Object = "" _
                           , Optional ByVal v21 As Object = "" _
                           , Optional ByVal v22 As Object = "" _
                           , Optional ByVal v23 As Object = "" _
                           , Optional ByVal v24 As Object = "" _
                           , Optional ByVal v25 As Object = "" _
                           , Optional ByVal v26 As Object = "" _
                           , Optional ByVal v27 As Object = "" _
                           , Optional ByVal v28 As Object = "" _
                           , Optional ByVal v29 As Object = "" _
                           , Optional ByVal v30 As Object = "" _
                           , Optional ByVal v31 As Object = "" _
                           , Optional ByVal v32 As Object = "" _
                           , Optional ByVal v33 As Object = "" _
                           , Optional ByVal v34 As Object = "" _
                           , Optional ByVal v35 As Object = "" _
                           , Optional ByVal v36 As Object = "" _
                           , Optional ByVal v37 As Object = "" _
                           , Optional ByVal v38 As Object = "" _
                           , Optional ByVal v39 As Object = "" _
                           , Optional ByVal v40 As Object = "" _
                           , Optional ByVal v41 As Object = "" _
                           , Optional ByVal v42 As Object = "" _
                           , Optional ByVal v43 As Object = "" _
                           , Optional ByVal v44 As Object = "" _
                           , Optional ByVal v45 As Object = "" _
                           , Optional ByVal v46 As Object = "" _
                           , Optional ByVal v47 As Object = "" _
                           , Optional ByVal v48 As Object = "" _
                           , Optional ByVal v49 As Object = "" _
                           , Optional ByVal v50 As Object = "" _
                           , Optional ByVal v51 As Object = "" _
                           , Optional ByVal v52 As Object = "" _
                           , Optional ByVal v53 As Object = "" _
                           , Optional ByVal v54 As Object = "" _
                           , Optional ByVal v55 As Object = "" _
                           , Optional ByVal v56 As Object = "" _
                           , Optional ByVal v57 As Object = "" _
                           , Optional ByVal v58 As Object = "" _
                           , Optional ByVal v59 As Object = "" _
                           , Optional ByVal v60 As Object = "" _
                           ) As sqlclient.sqlcommand
        ' Dim Array(60) creates 61 slots, indices 0 to 60, so v60 fits in the last one.
        Dim Array(60) As Object
        Array(1) = v1
        Array(2) = v2
        Array(3) = v3
        Array(4) = v4
        Array(5) = v5
        Array(6) = v6
        Array(7) = v7
        Array(8) = v8
        Array(9) = v9
        Array(10) = v10
        Array(11) = v11
        Array(12) = v12
        Array(13) = v13
        Array(14) = v14
        Array(15) = v15
        Array(16) = v16
        Array(17) = v17
        Array(18) = v18
        Array(19) = v19
        Array(20) = v20
        Array(21) = v21
        Array(22) = v22
        Array(23) = v23
        Array(24) = v24
        Array(25) = v25
        Array(26) = v26
        Array(27) = v27
        Array(28) = v28
        Array(29) = v29
        Array(30) = v30
        Array(31) = v31
        Array(32) = v32
        Array(33) = v33
        Array(34) = v34
        Array(35) = v35
        Array(36) = v36
        Array(37) = v37
        Array(38) = v38
        Array(39) = v39
        Array(40) = v40
        Array(41) = v41
        Array(42) = v42
        Array(43) = v43
        Array(44) = v44
        Array(45) = v45
        Array(46) = v46
        Array(47) = v47
        Array(48) = v48
        Array(49) = v49
        Array(50) = v50
        Array(51) = v51
        Array(52) = v52
        Array(53) = v53
        Array(54) = v54
        Array(55) = v55
        Array(56) = v56
        Array(57) = v57
        Array(58) = v58
        Array(59) = v59
        Array(60) = v60
        ' The empty-text check happens inside Setsqlcommand, so an empty cmdtext makes this
        ' function return Nothing as well.
        Return Setsqlcommand(cmdtext, Array)
    End Function


End Module
End Namespace
