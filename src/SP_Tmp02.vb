' Builds ready-to-run SqlCommand objects for stored procedures, one function per procedure, each
' setting CommandType to StoredProcedure, CommandText to a procedure name identical to the
' function's own name, and typed, sized parameters filled from arguments, a DataRowView or Login
' values. No function sets a connection, transaction or timeout, and none executes anything. The
' caller must attach an open SqlConnection, run the command, then read any InputOutput parameter
' back from the same command object. Every call returns a new command, so the only state the
' functions share is what they read from Login.EmplCode and Login.LangSeqNum at call time. Several
' names form parallel families, such as the BackUp4Billing, Get4Report and Update4Billing commands
' for four areas, but nothing here ties them to a calling order.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp02

#Region "PMPR"
    ''' <summary>
    ''' The seven arguments map one to one onto procedure parameters. With
    ''' CommandType.StoredProcedure, SqlClient sends parameters by name, so the order of the Add
    ''' calls need not match the procedure's declared order.
    ''' </summary>
    Function PMPRDetailLoad_CHN(ByVal asPrintNum As String _
                               , ByVal asItemNum As String _
                               , ByVal asDateStart As DateTime _
                               , ByVal asDateEnd As DateTime _
                               , ByVal asPMNum As String _
                               , ByVal asPONum As String _
                               , ByVal asFlag As String) As SqlCommand

        ' Assigning to the function name sets the return value. The With block then configures
        ' that same object, which is returned at End Function; every other function in this module
        ' uses the same pattern.
        PMPRDetailLoad_CHN = New SqlCommand
        With PMPRDetailLoad_CHN
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PMPRDetailLoad_CHN"
            With .Parameters
                ' With an explicit size, SqlClient sends at most that many characters for a
                ' variable-length string, so a print number longer than 15 goes out as its first
                ' 15 characters.
                .Add("@PMM_Printnum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@PA_ItemNum", SqlDbType.VarChar, 20).Value = asItemNum
                ' Both dates must lie within the SQL DateTime range, which starts in 1753. An
                ' unset DateTime (year 1) therefore fails when the command is executed, not when
                ' it is built here.
                .Add("@LastGRNDateStart", SqlDbType.DateTime).Value = asDateStart
                .Add("@LastGRNDateEnd", SqlDbType.DateTime).Value = asDateEnd
                .Add("@PMD_PMNum", SqlDbType.VarChar, 15).Value = asPMNum
                .Add("@PONum", SqlDbType.NVarChar, 100).Value = asPONum
                .Add("@Flag", SqlDbType.NVarChar, 8).Value = asFlag
            End With
        End With
    End Function
#End Region

    ''' <summary>
    ''' Copies LBDR_ columns from the given row by column name. The row view must expose every one
    ''' of them, or the DataRowView indexer throws before any command is returned. A DBNull cell is
    ''' passed on unchanged and reaches the server as SQL NULL.
    ''' </summary>
    Function LogBookDoneReleaseSave(ByVal moDRV As DataRowView _
                              , ByVal asStatusCode As String) As SqlCommand
        LogBookDoneReleaseSave = New SqlCommand
        With LogBookDoneReleaseSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LogBookDoneReleaseSave"
            With .Parameters
                .Add("@LBDR_PrintNum", SqlDbType.VarChar, 15).Value = moDRV("LBDR_PrintNum")
                ' InputOutput lets the procedure send a value back in @LBDR_PrintNum. After
                ' execution the caller reads it from Parameters("@LBDR_PrintNum").Value on this
                ' same command; a new command from another call will not hold it.
                .Item("@LBDR_PrintNum").Direction = ParameterDirection.InputOutput
                .Add("@LBDR_PrintName", SqlDbType.NVarChar, 50).Value = moDRV("LBDR_PrintName")
                .Add("@LBDR_Company", SqlDbType.NVarChar, 12).Value = moDRV("LBDR_Company")
                .Add("@LBDR_Date", SqlDbType.DateTime).Value = moDRV("LBDR_Date")
                .Add("@LBDR_FINDate", SqlDbType.NVarChar, 10).Value = moDRV("LBDR_FINDate")
                .Add("@LBDR_SuppCode", SqlDbType.NVarChar, 30).Value = moDRV("LBDR_SuppCode")
                .Add("@LBDR_SuppName", SqlDbType.NVarChar, 50).Value = moDRV("LBDR_SuppName")
                .Add("@LBDR_SuppInvoiceCode", SqlDbType.NVarChar, 30).Value = moDRV("LBDR_SuppInvoiceCode")
                .Add("@LBDR_RKCode", SqlDbType.NVarChar, 30).Value = moDRV("LBDR_RKCode")
                .Add("@LBDR_RoutingTypeCode", SqlDbType.NVarChar, 30).Value = moDRV("LBDR_RoutingTypeCode")
                .Add("@LBDR_Remark", SqlDbType.NVarChar, 50).Value = moDRV("LBDR_Remark")
                ' The three Decimal parameters are added without Precision or Scale, so SqlClient
                ' takes them from each value it sends.
                .Add("@LBDR_Count", SqlDbType.Decimal).Value = moDRV("LBDR_Count")
                .Add("@LBDR_Price", SqlDbType.Decimal).Value = moDRV("LBDR_Price")
                .Add("@LBDR_Sum", SqlDbType.Decimal).Value = moDRV("LBDR_Sum")
                
                ' The status comes from the argument rather than the row, so the same row can be
                ' saved under whichever code the caller passes. @ActionBy is read from
                ' Login.EmplCode now, when the command is built, not later when it executes.
                .Add("@StatusCode", SqlDbType.NVarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
            End With
        End With
    End Function
    Function SOContractFileSave(ByVal moDRV As DataRowView _
       , ByVal asSaveMode As String) As SqlCommand
        SOContractFileSave = New SqlCommand
        With SOContractFileSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOContractFileSave"
            With .Parameters
                .Add("@SOC_SONum", SqlDbType.NVarChar, 50).Value = moDRV("SOC_SONum")
                .Item("@SOC_SONum").Direction = ParameterDirection.InputOutput
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                .Add("@SOC_UploadRemark", SqlDbType.NVarChar, 50).Value = moDRV("SOC_UploadRemark")
            End With
        End With
    End Function

    ''' <summary>
    ''' VB string equality treats Nothing like "", so both an empty SOCNum and Nothing become
    ''' DBNull.Value, that is SQL NULL. The file path gets no such conversion and is sent as given,
    ''' at most 50 characters.
    ''' </summary>
    Function SOContractFilePathUpdate(ByVal SOCNum As String, ByVal PLF_FilePath As String) As SqlCommand
        SOContractFilePathUpdate = New SqlCommand
        With SOContractFilePathUpdate
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOContractFilePathUpdate"
            With .Parameters
                .Add("@SOC_SONum", SqlDbType.NVarChar, 50).Value = IIf(SOCNum = "", DBNull.Value, SOCNum)
                .Add("@SOC_FilePath", SqlDbType.NVarChar, 50).Value = PLF_FilePath
            End With
        End With
    End Function

    ''' <summary>
    ''' Uses the same empty-to-NULL rule as SOContractFilePathUpdate: SOCNum of "" or Nothing is
    ''' sent as NULL, and any other value as at most 50 characters.
    ''' </summary>
    Function SOContractUploadGetOne(ByVal SOCNum As String) As SqlCommand
        SOContractUploadGetOne = New SqlCommand
        With SOContractUploadGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOContractUploadGetOne"
            With .Parameters
                .Add("@SOC_SONum", SqlDbType.NVarChar, 50).Value = IIf(SOCNum = "", DBNull.Value, SOCNum)
            End With
        End With
    End Function

    Function SendEmail4JOMaster(ByVal asPrintNum As String, ByVal asFlag As String) As SqlCommand
        SendEmail4JOMaster = New SqlCommand
        With SendEmail4JOMaster
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SendEmail4JOMaster"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = IIf(asPrintNum = "", DBNull.Value, asPrintNum)
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
            End With
        End With
    End Function

    Function LogBookDoneReleaseUploadSave(ByVal asPrintNum As String _
                              , ByVal asCompanyCode As String _
                              , ByVal asDate As DateTime _
                              , ByVal asFINMonth As String _
                              , ByVal asSuppCode As String _
                              , ByVal asSuppInvoiceCode As String _
                              , ByVal asRKCode As String _
                              , ByVal asRoutingCode As String _
                              , ByVal asRemark As String _
                              , ByVal asCount As Decimal _
                              , ByVal asPrice As Decimal _
                              , ByVal asSum As Decimal _
                              ) As SqlCommand
        LogBookDoneReleaseUploadSave = New SqlCommand
        With LogBookDoneReleaseUploadSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LogBookDoneReleaseUploadSave"
            With .Parameters
                .Add("@LBDR_PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LBDR_Company", SqlDbType.NVarChar, 12).Value = asCompanyCode
                .Add("@LBDR_Date", SqlDbType.DateTime).Value = asDate
                .Add("@LBDR_FINDate", SqlDbType.NVarChar, 10).Value = asFINMonth
                .Add("@LBDR_SuppCode", SqlDbType.NVarChar, 30).Value = asSuppCode
                .Add("@LBDR_SuppInvoiceCode", SqlDbType.NVarChar, 30).Value = asSuppInvoiceCode
                .Add("@LBDR_RKCode", SqlDbType.NVarChar, 30).Value = asRKCode
                .Add("@LBDR_RoutingTypeCode", SqlDbType.NVarChar, 30).Value = asRoutingCode
                .Add("@LBDR_Remark", SqlDbType.NVarChar, 50).Value = asRemark
                .Add("@LBDR_Count", SqlDbType.Decimal).Value = asCount
                .Add("@LBDR_Price", SqlDbType.Decimal).Value = asPrice
                .Add("@LBDR_Sum", SqlDbType.Decimal).Value = asSum

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
            End With
        End With
    End Function
    ''' <summary>
    ''' The Parameters block has no Add, so the procedure is called with no arguments. The same
    ''' holds for SettementSDI4List4Combo, CompanyListComb and each BackUp4Billing and report
    ''' command below.
    ''' </summary>
    Function LogBookDoneReleaseUploadList() As SqlCommand
        LogBookDoneReleaseUploadList = New SqlCommand
        With LogBookDoneReleaseUploadList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LogBookDoneReleaseUploadList"
            With .Parameters
            End With
        End With
    End Function

    ''' <summary>
    ''' No empty-to-NULL conversion is applied here, unlike SOContractUploadGetOne, so an empty
    ''' aoSCONum reaches the procedure as an empty string rather than NULL.
    ''' </summary>
    Function SOContractFileGetOne(ByVal aoSCONum As String) As SqlCommand
        SOContractFileGetOne = New SqlCommand
        With SOContractFileGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOContractFileGetOne"
            With .Parameters
                .Add("@SOC_SONum", SqlDbType.NVarChar, 50).Value = aoSCONum
            End With
        End With
    End Function

    ' For New FIN report on Shipping Fee and Subsidy
    Function SettementSDI4ListList(ByVal asCode As Integer) As SqlCommand
        SettementSDI4ListList = New SqlCommand
        With SettementSDI4ListList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettementSDI4ListList"
            With .Parameters
                .Add("@Code", SqlDbType.Int).Value = asCode
            End With
        End With
    End Function

    Function SettementSDI4List4Combo() As SqlCommand
        SettementSDI4List4Combo = New SqlCommand
        With SettementSDI4List4Combo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettementSDI4List4Combo"
            With .Parameters
            End With
        End With
    End Function

    Function CompanyListComb() As SqlCommand

        CompanyListComb = New SqlCommand
        With CompanyListComb
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CompanyListComb"
            With .Parameters
            End With
        End With

    End Function
    ''' <summary>
    ''' The status goes out as fixed-length Char(10), the same typing LogBookDoneReleaseSearch uses,
    ''' whereas LogBookDoneReleaseSave sends its status as NVarChar(10).
    ''' </summary>
    Function LogBookDoneReleaseList(ByVal asStatusCode As String) As SqlCommand
        LogBookDoneReleaseList = New SqlCommand
        With LogBookDoneReleaseList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LogBookDoneReleaseList"
            With .Parameters
                .Add("@LBDR_StatusCode", SqlDbType.Char, 10).Value = asStatusCode
            End With
        End With
    End Function
    Function LogBookDoneReleaseSearch(ByVal asStatusCode As String, ByVal asPrintNum As String, ByVal asRoutingTypeCode As String, ByVal asSuppName As String, ByVal asRKName As String) As SqlCommand
        LogBookDoneReleaseSearch = New SqlCommand
        With LogBookDoneReleaseSearch
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LogBookDoneReleaseSearch"
            With .Parameters
                .Add("@LBDR_StatusCode", SqlDbType.Char, 10).Value = asStatusCode
                .Add("@LBDR_PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@LBDR_RoutingTypeCode", SqlDbType.NVarChar, 30).Value = asRoutingTypeCode
                .Add("@LBDR_SuppName", SqlDbType.NVarChar, 50).Value = asSuppName
                .Add("@LBDR_RKCode", SqlDbType.NVarChar, 30).Value = asRKName
            End With
        End With
    End Function

    ''' <summary>
    ''' Identifies the record only by print number, using the same VarChar(15) typing as
    ''' LogBookDoneReleaseGetOne and LogBookDoneReleaseSave, so a number accepted by one is sent the
    ''' same way by the others.
    ''' </summary>
    Function LogBookDoneReleaseDelete(ByVal asPrintNum As String) As SqlCommand
        LogBookDoneReleaseDelete = New SqlCommand
        With LogBookDoneReleaseDelete
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LogBookDoneReleaseDelete"
            With .Parameters
                .Add("@LBDR_PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
    End Function

    Function LogBookDoneReleaseGetOne(ByVal asPrintNum As String) As SqlCommand
        LogBookDoneReleaseGetOne = New SqlCommand
        With LogBookDoneReleaseGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LogBookDoneReleaseGetOne"
            With .Parameters
                .Add("@LBDR_PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            End With
        End With
    End Function
    ''' <summary>
    ''' Keyed on RK code rather than print number, and stamped with Login.EmplCode read at call
    ''' time.
    ''' </summary>
    Function LogBookDoneReleasePost(ByVal asRKCode As String) As SqlCommand
        LogBookDoneReleasePost = New SqlCommand
        With LogBookDoneReleasePost
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LogBookDoneReleasePost"
            With .Parameters
                .Add("@LBDR_RKCode", SqlDbType.NVarChar, 30).Value = asRKCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
            End With
        End With
    End Function
    ''' <summary>
    ''' First of four parameterless BackUp4Billing commands. Each one pairs by name with a billing
    ''' report command and an Update4Billing command for the same area further down.
    ''' </summary>
    Function PackingOSOMasterBackUp4Billing() As SqlCommand
        PackingOSOMasterBackUp4Billing = New SqlCommand
        With PackingOSOMasterBackUp4Billing
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingOSOMasterBackUp4Billing"
            With .Parameters
            End With
        End With
    End Function
    Function Deliver4MainlandBackUp4Billing() As SqlCommand
        Deliver4MainlandBackUp4Billing = New SqlCommand
        With Deliver4MainlandBackUp4Billing
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4MainlandBackUp4Billing"
            With .Parameters
            End With
        End With
    End Function
    Function LargeVehicleBackUp4Billing() As SqlCommand
        LargeVehicleBackUp4Billing = New SqlCommand
        With LargeVehicleBackUp4Billing
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleBackUp4Billing"
            With .Parameters
            End With
        End With
    End Function
    Function Deliver4HKMasterBackUp4Billing() As SqlCommand
        Deliver4HKMasterBackUp4Billing = New SqlCommand
        With Deliver4HKMasterBackUp4Billing
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterBackUp4Billing"
            With .Parameters
            End With
        End With
    End Function
    Function PackingOSOMasterBillingGet4Report() As SqlCommand
        PackingOSOMasterBillingGet4Report = New SqlCommand
        With PackingOSOMasterBillingGet4Report
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingOSOMasterBillingGet4Report"
            With .Parameters
            End With
        End With
    End Function
    ''' <summary>
    ''' Because CommandText repeats the function name, the ds prefix is part of the procedure name
    ''' the server must have.
    ''' </summary>
    Function dsDeliver4MainlandBillingGetReport() As SqlCommand
        dsDeliver4MainlandBillingGetReport = New SqlCommand
        With dsDeliver4MainlandBillingGetReport
            .CommandType = CommandType.StoredProcedure
            .CommandText = "dsDeliver4MainlandBillingGetReport"
            With .Parameters
            End With
        End With
    End Function
    Function dsLargeVehicleBillingGetReport() As SqlCommand
        dsLargeVehicleBillingGetReport = New SqlCommand
        With dsLargeVehicleBillingGetReport
            .CommandType = CommandType.StoredProcedure
            .CommandText = "dsLargeVehicleBillingGetReport"
            With .Parameters
            End With
        End With
    End Function
    Function dsDeliver4HKMasterBillingGetReport() As SqlCommand
        dsDeliver4HKMasterBillingGetReport = New SqlCommand
        With dsDeliver4HKMasterBillingGetReport
            .CommandType = CommandType.StoredProcedure
            .CommandText = "dsDeliver4HKMasterBillingGetReport"
            With .Parameters
            End With
        End With
    End Function

    ''' <summary>
    ''' Each Update4Billing command takes one record key as VarChar(30). Only
    ''' Deliver4MainlandUpdate4Billing also needs a print number.
    ''' </summary>
    Function PackingOSOMasterUpdate4Billing(ByVal POSOMNum As String) As SqlCommand
        PackingOSOMasterUpdate4Billing = New SqlCommand
        With PackingOSOMasterUpdate4Billing
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingOSOMasterUpdate4Billing"
            With .Parameters
                .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum
            End With
        End With
    End Function
    Function Deliver4MainlandUpdate4Billing(ByVal asDMNum As String, ByVal asPrintNum As String) As SqlCommand
        Deliver4MainlandUpdate4Billing = New SqlCommand
        With Deliver4MainlandUpdate4Billing
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4MainlandUpdate4Billing"
            With .Parameters
                .Add("@DMNum", SqlDbType.VarChar, 30).Value = asDMNum
                .Add("@DMPrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
            End With
        End With
    End Function
    Function LargeVehicleUpdate4Billing(ByVal LvNum As String) As SqlCommand
        LargeVehicleUpdate4Billing = New SqlCommand
        With LargeVehicleUpdate4Billing
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LargeVehicleUpdate4Billing"
            With .Parameters
                .Add("@LV_Num", SqlDbType.VarChar, 30).Value = LvNum
            End With
        End With
    End Function
    Function Deliver4HKMasterUpdate4Billing(ByVal asDHKNum As String) As SqlCommand
        Deliver4HKMasterUpdate4Billing = New SqlCommand
        With Deliver4HKMasterUpdate4Billing
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterUpdate4Billing"
            With .Parameters
                .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = asDHKNum
            End With
        End With
    End Function

    ''' <summary>
    ''' The arguments are added in a different order from the signature, with the line number before
    ''' the print number. Because stored procedure parameters bind by name, that order does not
    ''' matter. An empty or Nothing FDNum is sent as NULL, while PrintNum is sent as given.
    ''' </summary>
    Function Deliver4HKNumDel(ByVal FDNum As String, ByVal PrintNum As String, ByVal DHKDLineNum As Integer) As SqlCommand
        Deliver4HKNumDel = New SqlCommand
        With Deliver4HKNumDel
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKNumDel"
            With .Parameters
                .Add("@DHDD_FDNum", SqlDbType.VarChar, 30).Value = IIf(FDNum = "", DBNull.Value, FDNum)
                .Add("@DHDD_JODLineNum", SqlDbType.Int).Value = DHKDLineNum
                .Add("@DHDD_Printnum", SqlDbType.VarChar, 15).Value = PrintNum
            End With
        End With
    End Function

    ''' <summary>
    ''' The two null rules here differ, and both test only Is Nothing. A Nothing customer name
    ''' becomes an empty string, but a Nothing transaction becomes NULL. An empty string passes
    ''' unchanged in either case. For example, asCustName = Nothing and asTransaction = Nothing send
    ''' '' and NULL.
    ''' </summary>
    Function ECICSearchList(ByVal asCustName As String, ByVal asECICRef As String, ByVal asTransactionDateFrom As DateTime, ByVal asTrasactionDateTo As DateTime, ByVal asFlag As Integer, ByVal asTransaction As String) As SqlCommand
        ECICSearchList = New SqlCommand
        With ECICSearchList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ECICSearchList"
            With .Parameters
                .Add("@CUST_Name_1", SqlDbType.NVarChar, 100).Value = IIf(asCustName Is Nothing, "", asCustName)
                .Add("@CCE_ECICRef", SqlDbType.NVarChar, 80).Value = asECICRef
                .Add("@CCE_TransactionDateFrom", SqlDbType.DateTime).Value = asTransactionDateFrom
                .Add("@CCE_TransactionDateTo", SqlDbType.DateTime).Value = asTrasactionDateTo
                .Add("@Flag", SqlDbType.Int).Value = asFlag
                .Add("@Transactiong", SqlDbType.NVarChar, 20).Value = IIf(asTransaction Is Nothing, DBNull.Value, asTransaction)
                ' This procedure receives the employee code as @LoginBy, where the other commands
                ' in this module use @ActionBy.
                .Add("@LoginBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
            End With
        End With
    End Function

    ''' <summary>
    ''' Takes the same DHKMNum key, typed VarChar(30), as Deliver4HKMasterUpdate4Billing.
    ''' </summary>
    Function JODetGetDeliveryNum(ByVal asDHKMNum As String) As SqlCommand
        JODetGetDeliveryNum = New SqlCommand
        With JODetGetDeliveryNum
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JODetGetDeliveryNum"
            With .Parameters
                .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = asDHKMNum
            End With
        End With
    End Function

    Function SDIInvoiceList4Forecast(ByVal InvNo As String) As SqlCommand
        SDIInvoiceList4Forecast = New SqlCommand
        With SDIInvoiceList4Forecast
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SDIInvoiceList4Forecast"
            With .Parameters
                .Add("@SIB_InvNo", SqlDbType.VarChar, 30).Value = InvNo
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
    End Function

    ''' <summary>
    ''' The print number is added first even though DHKMNum comes first in the signature. Named
    ''' binding makes that order irrelevant.
    ''' </summary>
    Function Deliver4HKDetDeliGetOne(ByVal DHKMNum As String, ByVal PrintNum As String, ByVal LineNum As Integer) As SqlCommand
        Deliver4HKDetDeliGetOne = New SqlCommand
        With Deliver4HKDetDeliGetOne
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKDetDeliGetOne"
            With .Parameters
                .Add("@DHKMPrintNum", SqlDbType.VarChar, 15).Value = PrintNum
                .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = DHKMNum
                .Add("@DHDD_JODLineNum", SqlDbType.Int).Value = LineNum
            End With
        End With
    End Function

    Function GetLineNum4Combo(ByVal PrintNum As String) As SqlCommand
        GetLineNum4Combo = New SqlCommand
        With GetLineNum4Combo
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetLineNum4Combo"
            With .Parameters
                .Add("@SOD_PrintNum", SqlDbType.VarChar, 30).Value = PrintNum

            End With
        End With
    End Function

    Function GetLineNumByPrintNum(ByVal PrintNum As String) As SqlCommand
        GetLineNumByPrintNum = New SqlCommand
        With GetLineNumByPrintNum
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetLineNumByPrintNum"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
            End With
        End With
    End Function

    ''' <summary>
    ''' LineNum is a String bound to an Int parameter, so it is converted only when the command
    ''' executes, and text that is not a whole number fails then. An empty or Nothing CUSTCode goes
    ''' out as NULL. The path and URL are sent as given, at most 100 characters each.
    ''' </summary>
    Function Freight4UploadFilePathUpdate(ByVal CUSTCode As String, ByVal LineNum As String, ByVal JOFilePath As String, ByVal JOFileURL As String) As SqlCommand
        Freight4UploadFilePathUpdate = New SqlCommand
        With Freight4UploadFilePathUpdate
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Freight4UploadFilePathUpdate"
            With .Parameters
                .Add("@FU_Code", SqlDbType.VarChar, 10).Value = IIf(CUSTCode = "", DBNull.Value, CUSTCode)
                .Add("@FU_LineNum", SqlDbType.Int).Value = LineNum
                .Add("@FU_FilePath", SqlDbType.NVarChar, 100).Value = JOFilePath
                .Add("@FU_FileURL", SqlDbType.NVarChar, 100).Value = JOFileURL
            End With
        End With
    End Function

    ''' <summary>
    ''' The only argument is the language number from Login.LangSeqNum, with the same 0 to 255
    ''' TinyInt range as in SDIInvoiceList4Forecast.
    ''' </summary>
    Function FNGList() As SqlCommand
        FNGList = New SqlCommand
        With FNGList
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FNGList"
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
    End Function

    ''' <summary>
    ''' Reads FU_Code, FU_LineNum, FU_Desc and FU_RowVersion from the row by name, so the row view
    ''' must have all four columns. asSaveMode and Login.EmplCode are added alongside them.
    ''' </summary>
    Function Freight4UploadSave(ByVal aoDRV As DataRowView _
                              , ByVal asSaveMode As String) As SqlCommand
        Freight4UploadSave = New SqlCommand
        With Freight4UploadSave
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Freight4UploadSave"
            With .Parameters
                .Add("@FU_Code", SqlDbType.VarChar, 10).Value = aoDRV("FU_Code")
                .Add("@FU_LineNum", SqlDbType.Int).Value = aoDRV("FU_LineNum")
                ' InputOutput on @FU_LineNum means the line number the procedure returns can be
                ' read from this command after execution. Copying it back into the row is left to
                ' the caller.
                .Item("@FU_LineNum").Direction = ParameterDirection.InputOutput
                .Add("@FU_Desc", SqlDbType.NVarChar, 100).Value = aoDRV("FU_Desc")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
                ' Timestamp is the SQL rowversion type. The row's FU_RowVersion value, as held by
                ' the client, is passed to the procedure unchanged, and a DBNull cell is sent as
                ' NULL.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("FU_RowVersion")
            End With
        End With
    End Function

End Module
End Namespace
