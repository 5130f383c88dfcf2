' Builds ready-to-run SqlCommand objects for stored procedures that cover order-summary rollback,
' reopen and approval, routing description serials, delivery address and tool lookups, mainland
' and Hong Kong delivery records, and financial control of deliveries. Each function creates a new
' command, sets CommandType.StoredProcedure, names the procedure, adds typed parameters and
' returns the command without executing it or attaching a connection, so the caller must supply
' the connection, any transaction and the execute call. Several functions read the module-level
' UserID and LangSeqNum at the moment the command is built. The save functions copy columns by
' name out of a DataRowView, and two of them mark the record number as InputOutput so a number set
' by the procedure can be read back after execution.
Namespace Library
Partial Public Module SP_Nel

#Region "Purchase Order Summary"

    ''' <summary>
    ''' Identifies the summary line by print number plus JOR line number and sends the caller's row
    ''' version with the change; aoRowVersion is typed Object so it can carry the byte array read
    ''' from a timestamp column unchanged.
    ''' </summary>
    Function OSOSummaryRollback(ByVal asPrintNum As String, ByVal aiJORLineNum As Integer, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryRollback"
            With .Parameters
                ' With a declared size of 15, SqlClient cuts a longer input string to 15
                ' characters rather than raising an error, so the value the procedure sees can
                ' differ from what was passed.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
                ' UserID is read when the command is built, not when it runs, so a command built
                ' under one user and executed later still records that first user.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same key as the rollback command plus the OSRT number (up to 30 characters), which lets the
    ''' procedure link the reopened line to that document.
    ''' </summary>
    Function OSOSummaryReopen(ByVal asPrintNum As String, ByVal aiJORLineNum As Integer, ByVal asOSRTNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryReopen"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@JORLineNum", SqlDbType.Int).Value = aiJORLineNum
                .Add("@OSRTNum", SqlDbType.VarChar, 30).Value = asOSRTNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Approval is keyed by the OSRT number alone, with no print number or line number, so the
    ''' caller must already hold that number and the matching row version.
    ''' </summary>
    Function OSOSummaryApprove(ByVal asOSRTNum As String, ByVal aoRowVersion As Object) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryApprove"
            With .Parameters
                .Add("@OSRTNum", SqlDbType.VarChar, 30).Value = asOSRTNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Filter command for a list; only the sub print number is mapped from empty to SQL NULL, while
    ''' print number, print name, supplier name and status code are sent as given, so an empty
    ''' filter arrives as an empty string.
    ''' </summary>
    Function OSOSummaryAssignList(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asPrintName As String, ByVal asSuppName As String, ByVal asStatusCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryAssignList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' In Visual Basic a Nothing string compares equal to "", so both Nothing and ""
                ' become DBNull here; for example "" sends NULL while "A1" sends "A1". IIf returns
                ' Object, which the parameter Value accepts as either branch.
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SuppName", SqlDbType.NVarChar, 100).Value = asSuppName
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' LangSeqNum is sent as TinyInt, so it must stay within 0 to 255.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Takes exactly the same arguments and parameter layout as OSOSummaryAssignList and differs
    ''' only in the procedure name, so a change to one filter set usually has to be mirrored in the
    ''' other.
    ''' </summary>
    Function OSOSummaryApproveList(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asPrintName As String, ByVal asSuppName As String, ByVal asStatusCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryApproveList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SuppName", SqlDbType.NVarChar, 100).Value = asSuppName
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' The order dates arrive as strings but are bound to DateTime parameters, so they are
    ''' converted only when the command executes; a string that is not a valid date fails at that
    ''' point, not here. Unlike the sub print number, an empty date string is not turned into NULL.
    ''' </summary>
    Function OSOSummaryList(ByVal asPrintNum As String, ByVal asSubPrintNum As String, ByVal asPrintName As String, ByVal asSuppName As String, ByVal abIsOrderCreated As Boolean, ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOSummaryList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                .Add("@SubPrintNum", SqlDbType.VarChar, 10).Value = IIf(asSubPrintNum = "", DBNull.Value, asSubPrintNum)
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
                .Add("@SuppName", SqlDbType.NVarChar, 100).Value = asSuppName
                .Add("@IsOrderCreated", SqlDbType.Bit).Value = abIsOrderCreated
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region "JORoutingDesc"

    ''' <summary>
    ''' aiSeqNum is declared String but bound as Int, so text such as "3" is converted to 3 at
    ''' execution, and text that is not a whole number fails when the command runs.
    ''' </summary>
    Function JORoutingDescEditSerial(ByVal asJORDNum As String, ByVal aiSeqNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingDescEditSerial"
            With .Parameters
                .Add("@JORDNum", SqlDbType.VarChar, 10).Value = asJORDNum
                .Add("@SeqNum", SqlDbType.Int).Value = aiSeqNum
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region "Delevery Addr "

    ''' <summary>
    ''' Takes one print number (up to 15 characters) as its only filter and applies no empty-to-NULL
    ''' mapping.
    ''' </summary>
    Function DeleveryAddrCombo(ByVal printNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeleveryAddrCombo"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = printNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up a single delivery address by its ID of up to 10 characters; an empty ID is sent as
    ''' an empty string.
    ''' </summary>
    Function DeleveryInforGetOne(ByVal AddrID As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeleveryInforGetOne"
            With .Parameters
                .Add("@AddrID", SqlDbType.VarChar, 10).Value = AddrID
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region "Delevery Tool"

    ''' <summary>
    ''' Has no parameters; the returned command's Parameters collection stays empty.
    ''' </summary>
    Function DeleveryToolCombo() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DeleveryToolCombo"
        End With
        Return loCmd
    End Function

#End Region

#Region "Delivery For Mainland"

    ''' <summary>
    ''' An empty or Nothing DMNum is sent as SQL NULL, so the procedure gets NULL rather than ""
    ''' when no delivery number is known yet, for example while a new record is being prepared.
    ''' </summary>
    Function Deliver4MainlandGetOne(ByVal DMNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4MainlandGetOne"
            With .Parameters
                .Add("@DMNum", SqlDbType.VarChar, 30).Value = IIf(DMNum = "", DBNull.Value, DMNum)
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Every filter is sent as passed, with no empty-to-NULL mapping. The date bounds are Date
    ''' values, so callers must pass dates within the SQL DateTime range (from 1753 on); an unset
    ''' Date (year 1) is rejected when the command runs.
    ''' </summary>
    Function Deliver4MainlandList(ByVal DMPrintNum As String, _
                                      ByVal DMNum As String, _
                                      ByVal DMATDFrom As Date, _
                                      ByVal DMATDTo As Date, _
                                      ByVal StatusCode As String, _
                                      ByVal IsChkFactFee As Boolean) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4MainlandList"
            With .Parameters
                .Add("@DMPrintNum", SqlDbType.VarChar, 30).Value = DMPrintNum
                .Add("@DMNum", SqlDbType.VarChar, 30).Value = DMNum
                .Add("@DMATDFrom", SqlDbType.DateTime).Value = DMATDFrom
                .Add("@DMATDTo", SqlDbType.DateTime).Value = DMATDTo
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
                ' The procedure parameter is named @IsFactFee even though the argument is
                ' IsChkFactFee; the parameter name is what binds to the procedure.
                .Add("@IsFactFee", SqlDbType.Bit).Value = IsChkFactFee
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Copies each field out of the row view by column name, so the view must contain every named
    ''' column or Item throws before the command is returned. DBNull values in the row pass straight
    ''' through as SQL NULL. asSaveMode goes to a fixed-length Char(10), so shorter mode text
    ''' arrives padded with spaces to ten characters.
    ''' </summary>
    Function Deliver4MainlandSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4MainlandSave"
            With .Parameters
                .Add("@DMNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("DMNum")
                ' InputOutput lets the procedure send back the delivery number; after execution
                ' the caller reads it from Parameters("@DMNum").Value, which is how a newly saved
                ' record learns the number the procedure assigned.
                .Item("@DMNum").Direction = ParameterDirection.InputOutput
                .Add("@DMPrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("DMPrintNum")
                .Add("@DMRTD", SqlDbType.DateTime).Value = aoDRV.Item("DMRTD")
                .Add("@DMRTA", SqlDbType.DateTime).Value = aoDRV.Item("DMRTA")
                .Add("@DMConveyanceCode", SqlDbType.NVarChar, 10).Value = aoDRV.Item("DMConveyanceCode")
                .Add("@DMDeliverCom", SqlDbType.NVarChar, 50).Value = aoDRV.Item("DMDeliverCom")
                .Add("@DMRequireQty", SqlDbType.Int).Value = aoDRV.Item("DMRequireQty")
                .Add("@DMContactor", SqlDbType.NVarChar, 20).Value = aoDRV.Item("DMContactor")
                .Add("@DMVersionDesc", SqlDbType.NVarChar, 50).Value = aoDRV.Item("DMVersionDesc")
                .Add("@DMReceiceComp", SqlDbType.NVarChar, 100).Value = aoDRV.Item("DMReceiceComp")
                .Add("@DMSalesRemark", SqlDbType.NVarChar, 500).Value = aoDRV.Item("DMSalesRemark")
                .Add("@DMDeliveryMan", SqlDbType.NVarChar, 10).Value = aoDRV.Item("DMDeliveryMan")
                .Add("@DMATD", SqlDbType.DateTime).Value = aoDRV.Item("DMATD")
                .Add("@DMActualQty", SqlDbType.Int).Value = aoDRV.Item("DMActualQty")
                .Add("@DMPerQty", SqlDbType.Int).Value = aoDRV.Item("DMPerQty")
                .Add("@DMPacketQty", SqlDbType.Int).Value = aoDRV.Item("DMPacketQty")
                ' Real is single precision, so weight values carry about seven significant digits.
                .Add("@DMWeight", SqlDbType.Real).Value = aoDRV.Item("DMWeight")
                .Add("@DMPerWeg", SqlDbType.NVarChar, 50).Value = aoDRV.Item("DMPerWeg")
                .Add("@DMPacketRequire", SqlDbType.NVarChar, 100).Value = aoDRV.Item("DMPacketRequire")
                .Add("@DMLogisticsRemark", SqlDbType.NVarChar, 500).Value = aoDRV.Item("DMLogisticsRemark")
                ' Money holds four decimal places; values with more are rounded by the server.
                .Add("@DMTransportCosts", SqlDbType.Money).Value = aoDRV.Item("DMTransportCosts")
                .Add("@DMTransportRemark", SqlDbType.NVarChar, 500).Value = aoDRV.Item("DMTransportRemark")
                .Add("@DMCommissionDate", SqlDbType.DateTime).Value = aoDRV.Item("DMCommissionDate")
                .Add("@DMStatusCode", SqlDbType.NVarChar, 10).Value = aoDRV.Item("DMStatusCode")
                .Add("@DMAddrCode", SqlDbType.NVarChar, 10).Value = aoDRV.Item("DMAddrCode")
                .Add("@DMUOMCode", SqlDbType.NVarChar, 10).Value = aoDRV.Item("DMUOMCode")
                .Add("@Currency", SqlDbType.NVarChar, 100).Value = aoDRV.Item("Currency")
                .Add("@YJDMTransportCosts", SqlDbType.Decimal).Value = aoDRV.Item("YJDMTransportCosts")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                ' The row version comes from the DMCRowVersion column of the same row view, so the
                ' row must have been loaded with that column for the save to carry the version it
                ' was read at.
                .Add("@DMCRowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("DMCRowVersion")
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region "Finincial  Control Delivery"

    Function FinancialControlDeliveryList(ByVal PrintNum As String, _
                                          ByVal DateFrom As Date, _
                                          ByVal DateTo As Date, _
                                          ByVal StatusCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinancialControlDeliveryList"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = PrintNum
                .Add("@CreatedOnFrom", SqlDbType.DateTime).Value = DateFrom
                .Add("@CreatedOnTo", SqlDbType.DateTime).Value = DateTo
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' An empty or Nothing print number is sent as SQL NULL, the same mapping used by the other
    ''' GetOne commands in this module.
    ''' </summary>
    Function FinancialControlDeliveryGetOne(ByVal PrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinancialControlDeliveryGetOne"
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = IIf(PrintNum = "", DBNull.Value, PrintNum)
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Unlike the mainland and Hong Kong saves, no parameter here is InputOutput: the record is
    ''' keyed by FCDPrintNum taken from the row, so nothing is read back from the command after
    ''' execution.
    ''' </summary>
    Function FinancialControlDeliverySave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinancialControlDeliverySave"
            With .Parameters
                .Add("@FCDPrintNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("FCDPrintNum")
                .Add("@FCDIsReceiveBargainNum", SqlDbType.Bit).Value = aoDRV.Item("FCDIsReceiveBargainNum")
                .Add("@FCDBargainNum", SqlDbType.NVarChar, 20).Value = aoDRV.Item("FCDBargainNum")
                .Add("@FCDReceiveBargainDate", SqlDbType.DateTime).Value = aoDRV.Item("FCDReceiveBargainDate")
                .Add("@FCDBargainQty", SqlDbType.Int).Value = aoDRV.Item("FCDBargainQty")
                .Add("@FCDBargainSum", SqlDbType.Money).Value = aoDRV.Item("FCDBargainSum")
                .Add("@FCDAssistantBargainNum", SqlDbType.NVarChar, 20).Value = aoDRV.Item("FCDAssistantBargainNum")
                .Add("@FCDInvoiceDate", SqlDbType.DateTime).Value = aoDRV.Item("FCDInvoiceDate")
                .Add("@FCDAllowMoreDeliverQty", SqlDbType.Int).Value = aoDRV.Item("FCDAllowMoreDeliverQty")
                .Add("@FCDInvoiceSum", SqlDbType.Money).Value = aoDRV.Item("FCDInvoiceSum")
                .Add("@FCDPayment", SqlDbType.NVarChar, 10).Value = aoDRV.Item("FCDPayment")
                .Add("@FCDGatheringDate", SqlDbType.DateTime).Value = aoDRV.Item("FCDGatheringDate")
                .Add("@FCDIsBatchImprest", SqlDbType.Bit).Value = aoDRV.Item("FCDIsBatchImprest")
                .Add("@FCDImprestSum", SqlDbType.Money).Value = aoDRV.Item("FCDImprestSum")
                .Add("@FCDIsGetImprest", SqlDbType.Bit).Value = aoDRV.Item("FCDIsGetImprest")
                .Add("@FCDActualGetImprestSum", SqlDbType.Money).Value = aoDRV.Item("FCDActualGetImprestSum")
                .Add("@FCDIsAllowPrint ", SqlDbType.Bit).Value = aoDRV.Item("FCDIsAllowPrint")
                .Add("@FCDHasImprest", SqlDbType.Bit).Value = aoDRV.Item("FCDHasImprest")
                ' ActionBy again comes from UserID at build time, while SaveMode is padded to ten
                ' characters by the Char type.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                .Add("@FCDRowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("FCDRowVersion")
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region " Delivery For Hong Kong "

    Function Deliver4HKMasterList(ByVal DHKMPrintNum As String, _
                                ByVal StatusCode As String, ByVal asFactFee As Boolean) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterList"
            With .Parameters
                .Add("@DHKMPrintNum", SqlDbType.VarChar, 30).Value = DHKMPrintNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = StatusCode
                .Add("@DHKIsPrint", SqlDbType.Bit).Value = asFactFee
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the Hong Kong master print number (up to 30 characters) as the only parameter.
    ''' </summary>
    Function HongKongSignInGetPrintName(ByVal DHKMPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HongKongSignInGetPrintName"
            With .Parameters
                .Add("@DHKMPrintNum", SqlDbType.VarChar, 30).Value = DHKMPrintNum
            End With
        End With
        Return loCmd
    End Function

    Function MainlandSignInGetPrintName(ByVal DHKMPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MainlandSignInGetPrintName"
            With .Parameters
                .Add("@DMPrintNum", SqlDbType.VarChar, 30).Value = DHKMPrintNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' An empty or Nothing master number becomes SQL NULL before it reaches the procedure.
    ''' </summary>
    Function Deliver4HKMasterGetOne(ByVal DHKMNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterGetOne"
            With .Parameters
                .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = IIf(DHKMNum = "", DBNull.Value, DHKMNum)
            End With
        End With
        Return loCmd
    End Function

    Function Deliver4HKMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKMasterSave"
            With .Parameters

                .Add("@DHKMNum", SqlDbType.VarChar, 30).Value = aoDRV.Item("DHKMNum")
                ' The direction must be set after Add, because the Add call creates the parameter
                ' with the default Input direction.
                .Item("@DHKMNum").Direction = ParameterDirection.InputOutput
                .Add("@DHKMPrintNum", SqlDbType.VarChar, 15).Value = aoDRV.Item("DHKMPrintNum")
                .Add("@DHKMCustAddrCode", SqlDbType.NVarChar, 20).Value = aoDRV.Item("DHKMCustAddrCode")
                .Add("@DHKMIsPrintCust", SqlDbType.Bit).Value = aoDRV.Item("DHKMIsPrintCust")
                .Add("@DHKMIsUseCustForm", SqlDbType.Bit).Value = aoDRV.Item("DHKMIsUseCustForm")
                .Add("@DHKMNotify", SqlDbType.NVarChar, 50).Value = aoDRV.Item("DHKMNotify")
                .Add("@DHKMCustRef", SqlDbType.NVarChar, 50).Value = aoDRV.Item("DHKMCustRef")
                .Add("@DHKMDate", SqlDbType.DateTime, 20).Value = aoDRV.Item("DHKMDate")
                .Add("@DHKMRemark", SqlDbType.NVarChar, 200).Value = aoDRV.Item("DHKMRemark")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                ' The Hong Kong master row version is read from DHKMRowVersion in the same row
                ' view.
                .Add("@DHKMRowVersion", SqlDbType.Timestamp).Value = aoDRV.Item("DHKMRowVersion")
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region "Delivery Det"
    ''' <summary>
    ''' Returns all detail lines for one master number; here an empty master number is sent as an
    ''' empty string, not mapped to NULL as in Deliver4HKDetGetOne.
    ''' </summary>
    Function Deliver4HKDetGetAll(ByVal DHKDMasterNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKDetGetAll"
            With .Parameters
                .Add("@DHKDMasterNum", SqlDbType.VarChar, 30).Value = DHKDMasterNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Identifies one detail line by master number plus line number; an empty master number becomes
    ''' SQL NULL while the line number is always sent as an Int.
    ''' </summary>
    Function Deliver4HKDetGetOne(ByVal DHKDMasterNum As String, ByVal DHKDLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Deliver4HKDetGetOne"
            With .Parameters
                .Add("@DHKDMasterNum", SqlDbType.VarChar, 30).Value = IIf(DHKDMasterNum = "", DBNull.Value, DHKDMasterNum)
                .Add("@DHKDLineNum", SqlDbType.Int).Value = DHKDLineNum
            End With
        End With
        Return loCmd
    End Function

#End Region

End Module
End Namespace
