' Builds ADO.NET stored-procedure commands for sales-order extra costs, book parts and
' settlements, plus the print data sets behind their reports. Every function creates a fresh
' SqlCommand, sets its procedure name, adds parameters and returns it unexecuted with no
' connection, so the caller must attach a connection (and any transaction) and run it. The only
' state they share is the Login module: most commands read the current language sequence, user ID
' or company code from it at the moment they are built. Save functions take a DataRowView and send
' its columns by fixed column names. Any output values are read back from the returned command's
' parameters after it runs.
Namespace Library
Partial Public Module SP

#Region "SODetBookPart"

    ''' <summary>
    ''' Builds the lookup for one book-part line of a sales order at a given amendment version. The
    ''' order, line and book-line numbers together with the version pick the row.
    ''' </summary>
    Public Function SODetBookPart4AmendGetOne(ByVal asSONum As String, ByVal aiLineNum As Integer, ByVal aiBookLineNum As Integer _
                                               , ByVal asBookPartCode As String, ByVal asBookPartNum As String, ByVal miVersionNum As Short) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookPart4AmendGetOne"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
                ' IIf turns a Nothing code or number into an empty string, so the parameter never
                ' carries a null reference. For example, Nothing becomes "" while "BP01" passes
                ' through unchanged. Both IIf branches are evaluated, which is harmless here
                ' because neither has side effects.
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asBookPartCode), "", asBookPartCode)
                .Add("@BookPartNum", SqlDbType.VarChar, 10).Value = IIf(IsNothing(asBookPartNum), "", asBookPartNum)
                ' The Short version number widens to Int without loss; for example, 3 is sent as
                ' 3.
                .Add("@VersionNum", SqlDbType.Int).Value = miVersionNum
                ' The language sequence is read now, not when the command runs, so a command built
                ' before the login changes keeps the old value.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        ' The command has no Connection set, so executing it before the caller assigns one fails.
        Return loCmd
    End Function
#End Region

#Region "SOXCost"

    ''' <summary>
    ''' Reads one extra-cost row by its ID, order number and charge code. The Long ID is sent as an
    ''' Int parameter.
    ''' </summary>
    Public Function SOXCostGetOne(ByVal asID As Long, ByVal asSONum As String, ByVal asCHGCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOXCostGetOne"
            With .Parameters
                ' The ID is typed Int on the wire, so the Long must fit the Int32 range by the
                ' time the command executes.
                .Add("@ID", SqlDbType.Int).Value = asID
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@CHGCode", SqlDbType.VarChar, 10).Value = asCHGCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same lookup as SOXCostGetOne but against a specific amendment version. The ID arrives as a
    ''' String.
    ''' </summary>
    Public Function SOXCost4AmendGetOne(ByVal asID As String, ByVal asSONum As String, ByVal asCHGCode As String, ByVal aiVersionNum As Short) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOXCost4AmendGetOne"
            With .Parameters
                ' The string ID is converted to Int only when the command runs, so it must hold an
                ' integer such as "42". A value like "" or "abc" makes execution throw rather than
                ' building fail.
                .Add("@ID", SqlDbType.Int).Value = asID
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@CHGCode", SqlDbType.VarChar, 10).Value = asCHGCode
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends one extra-cost row from a DataRowView to the save procedure. asSaveMode is passed
    ''' through as given. Every value is read from the row by column name, so a row view without one
    ''' of these SOXC_ columns throws here, before any database call. DBNull values pass through as
    ''' SQL NULL.
    ''' </summary>
    Public Function SOXCostSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOXCostSave"
            With .Parameters
                ' @ID is input/output. The caller sends the row's current ID and, after execution,
                ' reads Parameters("@ID").Value for whatever the procedure writes back.
                .Add("@ID", SqlDbType.Int, 9).Value = aoDRV("SOXC_ID")
                .Item("@ID").Direction = ParameterDirection.InputOutput
                .Add("@SONum", SqlDbType.VarChar, 30).Value = aoDRV("SOXC_SOOrderNum")
                .Add("@CHGCode", SqlDbType.VarChar, 10).Value = aoDRV("SOXC_CHGCode")
                .Add("@IsRunOnCharge", SqlDbType.Bit).Value = aoDRV("SOXC_IsRunOnCharge")
                .Add("@Price", SqlDbType.Decimal, 9).Value = aoDRV("SOXC_Price")
                .Add("@XCostDesc", SqlDbType.NVarChar, 200).Value = aoDRV("SOXC_XCostDesc")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The row's stored rowversion is sent back unchanged with the save. Setting it on
                ' the row is the caller's job.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("SOXC_RowVersion")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                ' This reads column "SOXC_isbyqty" in lower case, unlike the other SOXC_ names;
                ' DataRowView lookups fall back to case-insensitive matching when there is no
                ' exact match.
                .Add("@SOXC_IsByQty", SqlDbType.Bit).Value = aoDRV("SOXC_isbyqty")
                .Add("@SOXC_IsTTLQty", SqlDbType.Bit).Value = aoDRV("SOXC_IsTTLQty")
                .Add("@SOXC_IsChange", SqlDbType.Bit).Value = aoDRV("SOXC_IsChange")
                .Add("@SOXC_IsDeduction", SqlDbType.Bit).Value = aoDRV("SOXC_IsDeduction")
                .Add("@SOXC_IsRase", SqlDbType.Bit).Value = aoDRV("SOXC_IsRase")
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "SettlementMaster"

    ''' <summary>
    ''' Lists settlement masters for the logged-in company, filtered by status, customer name and
    ''' print number. Each filter goes in exactly as passed; how empty values filter is up to the
    ''' procedure.
    ''' </summary>
    Public Function SettlementMasterList(ByVal asStatusCode As String, ByVal asCustName As String, ByVal asPrintNum As String) As SqlClient.SqlCommand


        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMasterList"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' @PrintNum is sized 15 here but 30 in SettlementMasterSave. SqlClient truncates
                ' longer input to the parameter size, so a 20-character print number would reach
                ' this procedure as its first 15 characters.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@CustName", SqlDbType.NVarChar, 100).Value = asCustName
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    Public Function SettlementMasterPost(ByVal asOrderNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMasterPost"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    Public Function SettlementMasterDel(ByVal asOrderNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMasterDel"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Voids a settlement by order number. The parameters are identical to the post and delete
    ''' commands.
    ''' </summary>
    Public Function SettlementMasterVoid(ByVal asOrderNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMasterVoid"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Approves a settlement by order number. The acting user again comes from Login at build time.
    ''' </summary>
    Public Function SettlementMasterApprove(ByVal asOrderNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMasterApprove"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "SettlementDet"

    ''' <summary>
    ''' Fetches all detail lines for one settlement order in the current language.
    ''' </summary>
    Public Function SettlementDetGetAll(ByVal asOrderNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementDetGetAll"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "SettlementXCost"

    ''' <summary>
    ''' Fetches all extra-cost rows tied to one settlement order in the current language.
    ''' </summary>
    Public Function SettlementXCostGetAll(ByVal asOrderNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementXCostGetAll"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

#End Region

#Region "Settlement New Design"

    ''' <summary>
    ''' Reads one settlement master by order number. It is the single-row counterpart to
    ''' SettlementMasterList.
    ''' </summary>
    Public Function SettlementMasterGetOne(ByVal asOrderNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMasterGetOne"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends one settlement master row from a DataRowView to the save procedure in the given save
    ''' mode. The company code comes from Login, not from the row, so a row is always saved under
    ''' the logged-in company.
    ''' </summary>
    Public Function SettlementMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMasterSave"
            With .Parameters
                ' @OrderNum is input/output. After execution, Parameters("@OrderNum").Value holds
                ' whatever order number the procedure returns, which the caller can copy back into
                ' the row.
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = aoDRV("STM_OrderNum")
                .Item("@OrderNum").Direction = ParameterDirection.InputOutput
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("STM_OrderDate")
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("STM_CustCode")
                .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV("STM_SalesmanCode")
                .Add("@ContractNum", SqlDbType.NVarChar, 50).Value = aoDRV("STM_ContractNum")
                .Add("@Amount", SqlDbType.Decimal, 9).Value = aoDRV("STM_Amount")
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = aoDRV("STM_PrintNum")
                .Add("@PaymentDeadline", SqlDbType.DateTime).Value = aoDRV("STM_PaymentDeadline")
                .Add("@ActualDeliDate", SqlDbType.DateTime).Value = aoDRV("STM_ActualDeliDate")
                .Add("@DeliQty", SqlDbType.Int).Value = aoDRV("STM_DeliQty")
                .Add("@IsNewCheque", SqlDbType.Bit).Value = aoDRV("STM_IsNewCheque")
                .Add("@IsGeneralCheque", SqlDbType.Bit).Value = aoDRV("STM_IsGeneralCheque")
                .Add("@IsSalesCheque", SqlDbType.Bit).Value = aoDRV("STM_IsSalesCheque")
                .Add("@IsInvoice", SqlDbType.Bit).Value = aoDRV("STM_IsInvoice")
                .Add("@IsOther", SqlDbType.Bit).Value = aoDRV("STM_IsOther")
                .Add("@OtherChequeDesc", SqlDbType.NVarChar, 20).Value = aoDRV("STM_OtherChequeDesc")
                .Add("@ChequeName", SqlDbType.NVarChar, 20).Value = aoDRV("STM_ChequeName")
                .Add("@TaxPayerNum", SqlDbType.NVarChar, 20).Value = aoDRV("STM_TaxPayerNum")
                .Add("@ChequeAddress", SqlDbType.NVarChar, 100).Value = aoDRV("STM_ChequeAddress")
                .Add("@ChequePhoneNum", SqlDbType.NVarChar, 20).Value = aoDRV("STM_ChequePhoneNum")
                .Add("@ChequeBank", SqlDbType.NVarChar, 20).Value = aoDRV("STM_ChequeBank")
                ' The parameter name @ChequeAccount differs from the column it reads,
                ' STM_ChequeAccountNum. Renaming either side must keep this pairing.
                .Add("@ChequeAccount", SqlDbType.NVarChar, 20).Value = aoDRV("STM_ChequeAccountNum")
                .Add("@InvoiceNum", SqlDbType.NVarChar, 30).Value = aoDRV("STM_InvoiceNum")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("STM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The stored rowversion of the master row is passed back with the save, as in
                ' SOXCostSave.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("STM_RowVersion")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Reads one settlement extra cost by order number and charge code. Unlike SOXCostGetOne it
    ''' takes no ID.
    ''' </summary>
    Public Function SettlementXCostGetOne(ByVal asSONum As String, ByVal asCHGCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementXCostGetOne"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@CHGCode", SqlDbType.VarChar, 10).Value = asCHGCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    Public Function SettlementXCostSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementXCostSave"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = aoDRV("SOXC_SOOrderNum")
                .Add("@CHGCode", SqlDbType.VarChar, 10).Value = aoDRV("SOXC_CHGCode")
                .Add("@IsRunOnCharge", SqlDbType.Bit).Value = aoDRV("SOXC_IsRunOnCharge")
                .Add("@Price", SqlDbType.Decimal, 9).Value = aoDRV("SOXC_Price")
                .Add("@XCostDesc", SqlDbType.NVarChar, 200).Value = aoDRV("SOXC_XCostDesc")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("SOXC_RowVersion")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Saves one settlement detail line from scalar arguments rather than a row view, so the caller
    ''' picks each value. The settlement number, print number and line number locate the line.
    ''' asSaveMode is passed through as given.
    ''' </summary>
    Public Function SettlementDetSave(ByVal asSTMNum As String, ByVal asPrintNum As String, ByVal aiDetLineNum As Integer, ByVal asDesc As String _
                                      , ByVal aiQty As Integer, ByVal asUOM As String, ByVal abIsRunOn As Boolean, ByVal aiUnitPrice As Decimal _
                                      , ByVal asSaveMode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementDetSave"
            With .Parameters
                .Add("@STMNum", SqlDbType.VarChar, 30).Value = asSTMNum
                ' The print number is sized 15, so a longer value is cut to its first 15
                ' characters before it is sent.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@DetLineNum", SqlDbType.Int).Value = aiDetLineNum
                .Add("@Description", SqlDbType.NVarChar, 100).Value = asDesc
                .Add("@Qty", SqlDbType.Int).Value = aiQty
                .Add("@UOM", SqlDbType.VarChar, 10).Value = asUOM
                .Add("@IsRunOn", SqlDbType.Bit).Value = abIsRunOn
                ' Despite its prefix, aiUnitPrice is a Decimal and is sent as one. For example,
                ' 12.50 arrives as 12.50, not rounded to an integer.
                .Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aiUnitPrice
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists deliveries available for settlement, filtered by contract and print number within the
    ''' logged-in company.
    ''' </summary>
    Public Function DeliveryList4Settlement(ByVal asContractNum As String, ByVal asPrintNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeliveryList4Settlement"
            With .Parameters
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' Contract number is sized 100 here but 50 in SettlementMasterSave. A contract
                ' value longer than 50 would match here yet be truncated when a master is saved.
                .Add("@ContractNum", SqlDbType.NVarChar, 100).Value = asContractNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one settlement detail line by settlement number and line number, recording the
    ''' acting user.
    ''' </summary>
    Public Function SettlementDetDel(ByVal asSTMNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementDetDel"
            With .Parameters
                .Add("@STMNum", SqlDbType.VarChar, 30).Value = asSTMNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Deletes one settlement extra cost by settlement number and charge code, recording the acting
    ''' user.
    ''' </summary>
    Public Function SettlementXCostDel(ByVal asSTMNum As String, ByVal asCHGCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementXCostDel"
            With .Parameters
                .Add("@STMNum", SqlDbType.VarChar, 30).Value = asSTMNum
                .Add("@CHGCode", SqlDbType.VarChar, 10).Value = asCHGCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Fetches print information for one print number in the current language.
    ''' </summary>
    Public Function Prn_PrintInfo(ByVal asPrintNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_PrintInfo"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = asPrintNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function



    ''' <summary>
    ''' Fetches the sales-order print data for one order. This command and the three PRN_SO4OP1
    ''' variants below send no language sequence.
    ''' </summary>
    Public Function PRN_SO4OP1(ByVal asSONum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_SO4OP1"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Fetches the extra-cost section of the same sales-order printout, keyed only by order number.
    ''' </summary>
    Public Function PRN_SO4OP1_XCost(ByVal asSONum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_SO4OP1_XCost"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches price rows for one line of the sales-order printout. The line number comes from the
    ''' caller, typically while iterating the order's lines.
    ''' </summary>
    Public Function PRN_SO4OP1_Price(ByVal asSONum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_SO4OP1_Price"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches paper rows for one book line within one order line of the printout.
    ''' </summary>
    Public Function PRN_SO4OP1_Paper(ByVal asSONum As String, ByVal aiSODLineNum As Integer, ByVal aiSODBLineNum As Integer) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_SO4OP1_Paper"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                ' The order-line number goes to @SODLineNum while the book-line number goes to
                ' @LineNum. Swapping the two arguments silently queries a different row rather
                ' than failing.
                .Add("@SODLineNum", SqlDbType.Int).Value = aiSODLineNum
                .Add("@LineNum", SqlDbType.Int).Value = aiSODBLineNum
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Fetches print data for one large-vehicle list number in the current language.
    ''' </summary>
    Public Function PRN_LargeVehicleList(ByVal asLVNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_LargeVehicleList"
            With .Parameters
                .Add("@LVNum", SqlDbType.VarChar, 30).Value = asLVNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Fetches print data for one local delivery number in the current language.
    ''' </summary>
    Public Function PRN_LocalDelivery(ByVal asLDNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_LocalDelivery"
            With .Parameters
                .Add("@LDNum", SqlDbType.VarChar, 30).Value = asLDNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches the sub-lines of one delivery line for the local delivery printout. Both the
    ''' delivery number and the line number are required to select them.
    ''' </summary>
    Public Function PRN_LocalDelivery_SubLine(ByVal asLDNum As String, ByVal aiLDDLineNum As Integer) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PRN_LocalDelivery_SubLine"
            With .Parameters
                .Add("@LDNum", SqlDbType.VarChar, 30).Value = asLDNum
                .Add("@LDDLineNum", SqlDbType.Int).Value = aiLDDLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function


    Public Function PRN_Settlement(ByVal asSTNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_Settlement"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asSTNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    Public Function PRN_Settlement_XCost(ByVal asSTNum As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_Settlement_XCost"
            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asSTNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function


#End Region

End Module
End Namespace
