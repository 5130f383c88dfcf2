' Builds stored-procedure commands for customer and employee sales-group links, OSD_LAD relations,
' a job-order search, combo lists, and the invoice lines and report of an overseas delivery. Each
' function only creates a SqlCommand, sets its procedure name and parameters, and returns it. None
' opens a connection or executes anything, so the caller supplies the connection and runs the
' command. Add/Save and Del/Delete functions for the same link take the same key arguments. List
' and search commands also send LangSeqNum, and some save commands send UserID as @ActionBy.
Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Builds the delete for one customer–employee pair; both codes are sent as given, with no
    ''' trimming or checks.
    ''' </summary>
    Public Function CustEmployeeDel(ByVal sCustCode As String, ByVal sEmplCode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustEmployeeDel"

            loPrams = .Parameters
            loPrams.Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
            loPrams.Add("@Empl_Code", SqlDbType.VarChar, 10).Value = sEmplCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' LangSeqNum is read when the command is built, not when it runs, so a language change after
    ''' this call does not affect the returned command.
    ''' </summary>
    Public Function CustEmployeeList(ByVal sCustCode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustEmployeeList"

            loPrams = .Parameters
            ' A size of 0 has no effect on a fixed-length TinyInt; LangSeqNum must fit 0 to 255,
            ' or conversion fails at execution.
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            loPrams.Add("@Cust_Code", SqlDbType.VarChar, 22).Value = sCustCode

        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Takes no save mode and no ActionBy; only the customer and sales-group codes reach the
    ''' procedure.
    ''' </summary>
    Public Function CustSalesGroupSave(ByVal sCustCode As String, ByVal sSalesGroupCode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustSalesGroupSave"

            loPrams = .Parameters
            loPrams.Add("@Cust_Code", SqlDbType.VarChar, 10).Value = sCustCode
            loPrams.Add("@SalesGroup_Code", SqlDbType.VarChar, 10).Value = sSalesGroupCode

        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Takes the same pair of codes as CustSalesGroupSave; only the procedure name differs.
    ''' </summary>
    Public Function CustSalesGroupDel(ByVal sCustCode As String, ByVal sSalesGroupCode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustSalesGroupDel"

            loPrams = .Parameters
            loPrams.Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
            loPrams.Add("@SalesGroup_Code", SqlDbType.VarChar, 10).Value = sSalesGroupCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Sends the current LangSeqNum along with the customer code, like CustEmployeeList.
    ''' </summary>
    Public Function CustSalesGroupList(ByVal sCustCode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustSalesGroupList"

            loPrams = .Parameters
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            loPrams.Add("@Cust_Code", SqlDbType.VarChar, 22).Value = sCustCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Employee counterpart of CustSalesGroupSave: two codes in, with no save mode or ActionBy.
    ''' </summary>
    Public Function EmplSalesGroupSave(ByVal sEmplCode As String, ByVal sSalesGroupCode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmplSalesGroupSave"

            loPrams = .Parameters
            loPrams.Add("@Empl_Code", SqlDbType.VarChar, 10).Value = sEmplCode
            loPrams.Add("@SalesGroup_Code", SqlDbType.VarChar, 10).Value = sSalesGroupCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Takes the same pair of codes as EmplSalesGroupSave; only the procedure name differs.
    ''' </summary>
    Public Function EmplSalesGroupDel(ByVal sEmplCode As String, ByVal sSalesGroupCode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmplSalesGroupDel"

            loPrams = .Parameters
            loPrams.Add("@Empl_Code", SqlDbType.VarChar, 30).Value = sEmplCode
            loPrams.Add("@SalesGroup_Code", SqlDbType.VarChar, 10).Value = sSalesGroupCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' LADLine is an Integer bound to a VarChar parameter, so it is converted to text when the
    ''' command runs; for example, 3 is sent as "3".
    ''' </summary>
    Public Function OSD_LAD_RelationAdd(ByVal OSDNUM As String, ByVal LADNUM As String, ByVal LADLine As Integer) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSD_LAD_RelationAdd"

            loPrams = .Parameters
            loPrams.Add("@OLR_OSDNUM", SqlDbType.VarChar, 30).Value = OSDNUM
            loPrams.Add("@OLR_LADNUM", SqlDbType.VarChar, 30).Value = LADNUM
            loPrams.Add("@OLR_LADLine", SqlDbType.VarChar, 15).Value = LADLine
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Same three parameters and conversions as OSD_LAD_RelationAdd; only the procedure name
    ''' differs.
    ''' </summary>
    Public Function OSD_LAD_RelationDelete(ByVal OSDNUM As String, ByVal LADNUM As String, ByVal LADLine As Integer) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSD_LAD_RelationDelete"

            loPrams = .Parameters
            loPrams.Add("@OLR_OSDNUM", SqlDbType.VarChar, 30).Value = OSDNUM
            loPrams.Add("@OLR_LADNUM", SqlDbType.VarChar, 30).Value = LADNUM
            loPrams.Add("@OLR_LADLine", SqlDbType.VarChar, 15).Value = LADLine
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Sends the current LangSeqNum with the employee code, matching the customer list commands.
    ''' </summary>
    Public Function EmplSalesGroupList(ByVal sEmplCode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmplSalesGroupList"

            loPrams = .Parameters
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            loPrams.Add("@Empl_Code", SqlDbType.VarChar, 22).Value = sEmplCode
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Each of the six status flags is sent as its own Bit alongside the text criteria. CompanyCode
    ''' and LangSeqNum come from the current settings, not from the arguments.
    ''' </summary>
    Public Function JOMasterSearch4PackJOMaster(ByVal asPrintNum As String, ByVal asCustCode As String, ByVal asCustName As String, ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsClose As Boolean, ByVal abIsAmend As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterSearch4PackJOMaster"

            loPrams = .Parameters
            loPrams.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loPrams.Add("@CustCode", SqlDbType.VarChar, 22).Value = asCustCode
            loPrams.Add("@CustName", SqlDbType.NVarChar, 60).Value = asCustName
            loPrams.Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
            loPrams.Add("@IsPost", SqlDbType.Bit).Value = abIsPost
            loPrams.Add("@IsClose", SqlDbType.Bit).Value = abIsClose
            loPrams.Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
            loPrams.Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
            loPrams.Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
            loPrams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' No parameters are added, so the procedure runs with no arguments.
    ''' </summary>
    Public Function CartonRoutingListCombo() As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CartonRoutingListCombo"

        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Like CartonRoutingListCombo, this command carries only the procedure name.
    ''' </summary>
    Public Function PackExtraListCombo() As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackExtraListCombo"

        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Declared without a return type, so the SqlCommand reaches callers as Object and must be cast
    ''' where Option Strict is on. The same holds for the other functions below that lack As
    ''' SqlCommand.
    ''' </summary>
    Public Function OverSeaDeliveryInVoiceAdd(ByVal Packing As String)
        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryInVoiceAdd"

            loPrams = .Parameters
            ' The packing number is sent as @PackingNum here, while OverSeaDeliveryInVoiceGetAll
            ' sends the same kind of argument as @OSD_Num.
            loPrams.Add("@PackingNum", SqlDbType.VarChar, 100).Value = Packing
            loPrams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With

        Return loCmd

    End Function

    ''' <summary>
    ''' Reads invoice lines for one delivery; LangSeqNum is fixed at build time, as in the list
    ''' commands.
    ''' </summary>
    Public Function OverSeaDeliveryInVoiceGetAll(ByVal Packing As String)
        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryInVoiceGetAll"

            loPrams = .Parameters
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPrams.Add("@OSD_Num", SqlDbType.VarChar, 100).Value = Packing
        End With

        Return loCmd

    End Function
    Public Function OverSeaDeliveryInVoiceSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As System.Data.SqlClient.SqlCommand

        Dim loCmd As System.Data.SqlClient.SqlCommand
        Dim loPrams As System.Data.SqlClient.SqlParameterCollection

        loCmd = New System.Data.SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryInVoiceSave"
            loPrams = .Parameters

            loPrams.Add("@PackingListNo", SqlDbType.NVarChar, 100).Value = aoDRV("OSDI_PackingListNo")
            loPrams.Add("@OSDI_LineNo", SqlDbType.Int).Value = aoDRV("OSDI_LineNo")
            loPrams.Add("@OSDI_PrintNum", SqlDbType.NVarChar, 100).Value = aoDRV("OSDI_PrintNum")
            loPrams.Add("@OSDI_PrintDetLine", SqlDbType.Int).Value = aoDRV("OSDI_PrintDetLine")
            loPrams.Add("@OSDI_Description", SqlDbType.NVarChar, 200).Value = aoDRV("OSDI_Description")
            loPrams.Add("@OSDI_Quantitty", SqlDbType.Int).Value = aoDRV("OSDI_Quantitty")
            loPrams.Add("@OSDI_Unit", SqlDbType.NVarChar, 100).Value = aoDRV("OSDI_Unit")
            loPrams.Add("@OSDI_Currency", SqlDbType.NVarChar, 100).Value = aoDRV("OSDI_Currency")
            loPrams.Add("@OSDI_Price", SqlDbType.Decimal).Value = aoDRV("OSDI_Price")
            loPrams.Add("@OSDI_Amount", SqlDbType.Decimal).Value = aoDRV("OSDI_Amount")
            loPrams.Add("@OSDI_PrintRequestedByCustomer", SqlDbType.Decimal).Value = aoDRV("OSDI_PrintRequestedByCustomer")
            loPrams.Add("@OSDI_CustomPrice", SqlDbType.Decimal).Value = aoDRV("OSDI_CustomPrice")
            loPrams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            ' The row version is sent as read; DBNull there is passed as NULL.
            loPrams.Add("@OSDI_RowVersion", SqlDbType.Timestamp).Value = aoDRV("OSDI_RowVersion")
            loPrams.Add("@SaveMode", SqlDbType.NVarChar, 100).Value = asSaveMode

        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' asPKNum, asSINum and asPrintNum are trimmed before they are sent, so none of them may be
    ''' Nothing, or Trim throws before the command is returned. For example, " PK01 " is sent as
    ''' "PK01". asUnit and asCurrency fall back to an empty string instead.
    ''' </summary>
    Public Function SIInvoicePriceSave(ByVal asPKNum As String, ByVal asLine As String, ByVal asSINum As String, ByVal asPrintNum As String, ByVal asLineNum As Integer, ByVal asUnit As String, ByVal asPrice As String, ByVal asCurrency As String, ByVal asType As String, ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIInvoicePriceSave"

            loPrams = .Parameters
            ' asLine is a String bound to an Int parameter. Text such as "12" converts when the
            ' command runs, while non-numeric text fails only then.
            loPrams.Add("@lineno", SqlDbType.Int).Value = asLine
            loPrams.Add("@PKNum", SqlDbType.NVarChar, 20).Value = asPKNum.Trim
            loPrams.Add("@SINum", SqlDbType.NVarChar, 100).Value = asSINum.Trim
            loPrams.Add("@LineNum", SqlDbType.Int).Value = asLineNum
            loPrams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = asPrintNum.Trim
            loPrams.Add("@type", SqlDbType.NVarChar, 200).Value = asType
            ' Nothing becomes an empty string, and any other value, such as "PCS", is sent
            ' unchanged. IIf evaluates both branches, which causes no harm here.
            loPrams.Add("@Unit", SqlDbType.NVarChar, 100).Value = IIf(IsNothing(asUnit), "", asUnit)
            loPrams.Add("@Currency", SqlDbType.NVarChar, 100).Value = IIf(IsNothing(asCurrency), "", asCurrency)
            ' asPrice is text bound to a Float parameter and is converted at execution; for
            ' example, "12.50" arrives as 12.5.
            loPrams.Add("@Price", SqlDbType.Float).Value = asPrice
            ' Unlike the other save commands, this one sends no ActionBy.
            loPrams.Add("@SaveMode", SqlDbType.NVarChar, 100).Value = asSaveMode
        End With

        Return loCmd

    End Function
    ''' <summary>
    ''' Also declared without a return type; it sends only PrintNum.
    ''' </summary>
    Public Function JobTitleListCombo(ByVal PrintNum As String)

        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JobTitleListCombo"

            loPrams = .Parameters
            loPrams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
        End With

        Return loCmd

    End Function

    Public Function OverSeaDelivery4Report(ByVal OSDNum As String)
        Dim loCmd As SqlClient.SqlCommand
        Dim loPrams As SqlClient.SqlParameterCollection

        loCmd = New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDelivery4Report"

            loPrams = .Parameters
            loPrams.Add("@PackingNum", SqlDbType.NVarChar, 100).Value = OSDNum
        End With

        Return loCmd
    End Function

End Module
End Namespace
