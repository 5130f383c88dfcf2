' Builds ready-to-run SqlCommand objects, one function per stored procedure, for finished-product
' stand-by records, handwork procedure reports and their detail lines, outsourcing order lines and
' prices, and several lookups. Each function only creates the command, sets the procedure name and
' adds typed parameters. None of them opens a connection, sets Connection or Transaction, or
' executes, so the caller must do all three and then dispose the command. Several functions read
' the current user's identity or language from Login when the function is called, not when the
' command runs. Functions with Output or InputOutput parameters expect the caller to read those
' parameters back after execution.
Imports System.Data.SqlClient
Namespace Library
Partial Public Module SP_Tmp02


    ''' <summary>
    ''' Returns a command for SIFile4WordList with a single varchar(30) key. The parameter size
    ''' limits what is sent, so a longer SINum is cut to 30 characters.
    ''' </summary>
    Public Function SIFile4WordList(ByVal SINum As String) As SqlCommand
        Dim LoSqlCmd As New SqlCommand
        With LoSqlCmd
            ' With CommandType.StoredProcedure, CommandText is a procedure name and parameters are
            ' matched by name, so the order of the Add calls in these functions does not matter.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIFile4WordList"
            With .Parameters
                .Add("@SIW_SIID", SqlDbType.VarChar, 30).Value = SINum
            End With
        End With
        Return LoSqlCmd
    End Function
    ''' <summary>
    ''' The delivery number, path and URL all go as nvarchar, so non-ASCII characters in the path
    ''' are kept; the path and URL are limited to 150 characters and the delivery number to 20.
    ''' </summary>
    Public Function HongKongSignInUpdate(ByVal DeliveryNum As String, ByVal JOFilePath As String, ByVal JOFileURL As String) As SqlCommand
        Dim LoSqlCmd As New SqlCommand
        With LoSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HongKongSignInUpdate"
            With .Parameters
                .Add("@HK_DeliveryNum", SqlDbType.NVarChar, 20).Value = DeliveryNum
                .Add("@HK_FilePath", SqlDbType.NVarChar, 150).Value = JOFilePath
                .Add("@HK_FileURL", SqlDbType.NVarChar, 150).Value = JOFileURL

            End With
        End With
        Return LoSqlCmd
    End Function

    ''' <summary>
    ''' The acting user is taken from Login.UserID here, whereas the stand-by functions below use
    ''' Login.EmplCode; the procedure receives whichever identifier this function reads at build
    ''' time.
    ''' </summary>
    Public Function PotentialCustProfileRollBack(ByVal asPCUSTCode As String) As SqlCommand
        Dim loSqlCmd As New SqlCommand
        With loSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileRollBack"
            With .Parameters
                .Add("@PCUST_Code", SqlDbType.VarChar, 30).Value = asPCUSTCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loSqlCmd

    End Function
    Public Function FinishedProductStandByList(ByVal PrintNum As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByList"
            With .Parameters
                .Add("@FPSB_PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
            End With
        End With
        Return LosqlCommand
    End Function
    Public Function FinishedProductStandByGetOne(ByVal PrintNum As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByGetOne"
            With .Parameters
                .Add("@FPSB_PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
            End With
        End With
        Return LosqlCommand
    End Function
    ''' <summary>
    ''' Pairs the record number with Login.EmplCode as the deleting employee. The code is read when
    ''' this function runs, so a command built before a user switch and executed after it still
    ''' sends the first employee.
    ''' </summary>
    Public Function FinishedProductStandByDelete(ByVal PrintNum As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByDelete"
            With .Parameters
                .Add("@FPSB_Num", SqlDbType.NVarChar, 50).Value = PrintNum
                .Add("@FPSB_DeleteBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
            End With
        End With
        Return LosqlCommand
    End Function
    ''' <summary>
    ''' Same shape as the delete command, with the employee code recorded as the poster.
    ''' </summary>
    Public Function FinishedProductStandByPost(ByVal PrintNum As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByPost"
            With .Parameters
                .Add("@FPSB_Num", SqlDbType.NVarChar, 50).Value = PrintNum
                .Add("@FPSB_PostBy", SqlDbType.VarChar, 10).Value = Login.EmplCode

            End With
        End With
        Return LosqlCommand
    End Function
    Public Function FinishedProductStandByGetDelete(ByVal PrintNum As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByGetDelete"
            With .Parameters
                .Add("@FPSB_Num", SqlDbType.NVarChar, 50).Value = PrintNum
                .Add("@FPSB_PostBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
            End With
        End With
        Return LosqlCommand
    End Function
    ''' <summary>
    ''' Reopen counterpart of the post command, sending Login.EmplCode as the employee who reopened
    ''' the record.
    ''' </summary>
    Public Function FinishedProductStandByReopen(ByVal PrintNum As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByReopen"
            With .Parameters
                .Add("@FPSB_Num", SqlDbType.NVarChar, 50).Value = PrintNum
                .Add("@FPSB_ReopenedBy", SqlDbType.VarChar, 10).Value = Login.EmplCode

            End With
        End With
        Return LosqlCommand
    End Function
    Public Function FinishedProductStandByDetGetOne(ByVal PrintNum As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByDetGetOne"
            With .Parameters
                .Add("@FPSBD_PrintNum", SqlDbType.VarChar, 15).Value = PrintNum
            End With
        End With
        Return LosqlCommand
    End Function

    '-check book
    Public Function JOOther4Book(ByVal PrintNum As String) As SqlCommand
        ' The print number may be up to 100 nvarchar characters here, wider than the other
        ' print-number parameters in this module.
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOOther4Book"
            With .Parameters
                .Add("@JOO_PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            End With
        End With
        Return LosqlCommand
    End Function
    ''' <summary>
    ''' Takes no argument; the only parameter is the current employee code, so the result depends on
    ''' who is logged in when the command is built.
    ''' </summary>
    Public Function JOMasterEmail4Declaration() As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterEmail4Declaration"
            With .Parameters
                .Add("@JME_EmpCode", SqlDbType.VarChar, 10).Value = Login.EmplCode
            End With
        End With
        Return LosqlCommand
    End Function

    ''' <summary>
    ''' The start and end of the period are passed as four separate integers. For months 1 to 3 of
    ''' the same year Y, the caller passes Y, 1, Y, 3. Nothing here checks that a month lies in 1 to
    ''' 12 or that the end follows the start.
    ''' </summary>
    Public Function GoodsOfLogbookCountList(ByVal Year As Integer, ByVal Month As Integer, ByVal EndYear As Integer, ByVal EndMonth As Integer) As SqlCommand
        Dim MsSqlCmd As New SqlCommand
        With MsSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GoodsOfLogbookCountList"
            With .Parameters
                .Add("@YEAR", SqlDbType.Int).Value = Year
                .Add("@MONTH", SqlDbType.Int).Value = Month
                .Add("@ENDYEAR", SqlDbType.Int).Value = EndYear
                .Add("@ENDMONTH", SqlDbType.Int).Value = EndMonth
            End With
        End With
        Return MsSqlCmd
    End Function

    ''' <summary>
    ''' The work-centre and shift filters are typed Object so a caller can pass Nothing. The status,
    ''' time range, supervisor and Login.LangSeqNum are sent exactly as given.
    ''' </summary>
    Public Function HandworkProcedureList(ByVal HP_Status As String, ByVal HP_WorkerCenterCode As Object, ByVal HP_ShiftCode As Object, ByVal HP_ReportTimeFrom As Date, ByVal HP_ReportTimeTo As Date, ByVal HP_Supervisor As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedureList"
            With .Parameters
                .Add("@HP_Status", SqlDbType.NVarChar, 10).Value = HP_Status
                ' IIf evaluates both branches and returns Object. Nothing is replaced by an empty
                ' string so the procedure always receives a value; for example, an unset work
                ' centre arrives as ''.
                .Add("@HP_WorkerCenterCode", SqlDbType.VarChar, 10).Value = IIf(HP_WorkerCenterCode Is Nothing, "", HP_WorkerCenterCode)
                .Add("@HP_ShiftCode", SqlDbType.VarChar, 10).Value = IIf(HP_ShiftCode Is Nothing, "", HP_ShiftCode)
                .Add("@HP_ReportTimeFrom", SqlDbType.DateTime).Value = HP_ReportTimeFrom
                .Add("@HP_ReportTimeTo", SqlDbType.DateTime).Value = HP_ReportTimeTo
                .Add("@HP_Supervisor", SqlDbType.NVarChar, 50).Value = HP_Supervisor
                ' TinyInt holds 0 to 255, so Login.LangSeqNum must fit that range or execution
                ' fails.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            End With
        End With
        Return LosqlCommand
    End Function
    ''' <summary>
    ''' Delete and post each take only the record code. Unlike the stand-by delete and post, no
    ''' acting user is sent with them.
    ''' </summary>
    Public Function HandworkProcedureDelete(ByVal HP_Code As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedureDelete"
            With .Parameters
                .Add("@HP_Code", SqlDbType.VarChar, 10).Value = HP_Code
            End With
        End With
        Return LosqlCommand
    End Function
    Public Function HandworkProcedurePost(ByVal HP_Code As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedurePost"
            With .Parameters
                .Add("@HP_Code", SqlDbType.VarChar, 10).Value = HP_Code
            End With
        End With
        Return LosqlCommand
    End Function
    ''' <summary>
    ''' The Parameters block is empty, so the command is sent with no arguments at all.
    ''' </summary>
    Public Function WorkCentreListbyTypeCombo1() As SqlCommand
        Dim LoSqlCmd As New SqlCommand
        With LoSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WorkCentreListbyTypeCombo1"
            With .Parameters

            End With
        End With
        Return LoSqlCmd
    End Function
    ''' <summary>
    ''' Maps one master row of a handwork report, taken from the PRDP_ columns of the DataRowView,
    ''' onto the save procedure, with asSaveMode passed through unchanged. Column values are
    ''' Objects, so a DBNull in the row is sent as SQL NULL.
    ''' </summary>
    Public Function HandworkProcedureSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim LoSqlCmd As New SqlCommand
        With LoSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedureSave"
            With .Parameters
                .Add("@PRDPNum", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_PRDPNum")
                ' Because this parameter is InputOutput, after execution
                ' Parameters("@PRDPNum").Value holds whatever number the procedure returns, which
                ' can differ from the one sent.
                .Item("@PRDPNum").Direction = ParameterDirection.InputOutput
                .Add("@WorkCentreCode", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_WorkCentreCode")
                .Add("@ShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_ShiftCode")
                .Add("@TimeShiftCode", SqlDbType.VarChar, 10).Value = aoDRV("PRDP_TimeShiftCode")
                .Add("@MachineCode", SqlDbType.NVarChar, 50).Value = aoDRV("PRDP_MachineCode")
                .Add("@ActionBy", SqlDbType.VarChar, 0).Value = Login.EmplCode
                .Add("@ReportDate", SqlDbType.DateTime).Value = aoDRV("PRDP_ReportDate")
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                .Add("@Supervisor", SqlDbType.NVarChar, 50).Value = aoDRV("PRDP_Supervisor")
                .Add("@WorkingTime", SqlDbType.Decimal).Value = aoDRV("PRDP_WorkingTime")
                .Add("@TotalTime", SqlDbType.Decimal).Value = aoDRV("PRDP_TotalTime")

            End With
        End With
        Return (LoSqlCmd)
    End Function
    ''' <summary>
    ''' Saves one detail line. Most values come from the HPD_ and PHD_ columns of the row, but the
    ''' line number, procedure text, print name and print quantity come from separate arguments, so
    ''' the caller must keep them consistent with the row.
    ''' </summary>
    Public Function HandworkProcedureDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String, ByVal IntLineNumber As Integer, ByVal asProcedure As String, ByVal asPrintname As String, ByVal IntPrintQTY As Integer) As SqlCommand
        Dim LoSqlCmd As New SqlCommand
        With LoSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedureDetSave"
            With .Parameters
                .Add("@HPD_PrintNum", SqlDbType.VarChar, 10).Value = aoDRV("HPD_PrintNum")
                ' As with @PRDPNum in the master save, the print number is read back from this
                ' parameter after execution.
                .Item("@HPD_PrintNum").Direction = ParameterDirection.InputOutput
                .Add("@HPD_OutputTaget", SqlDbType.Decimal).Value = aoDRV("HPD_OutputTaget")
                .Add("@HPD_FinishedProduceNO", SqlDbType.Decimal).Value = aoDRV("HPD_FinishedProduceNO")
                .Add("@HPD_WasteNO", SqlDbType.Decimal).Value = aoDRV("HPD_WasteNO")
                .Add("@HPD_AmountCount", SqlDbType.Decimal).Value = aoDRV("HPD_AmountCount")
                .Add("@HPD_WorkingHours", SqlDbType.Decimal).Value = aoDRV("HPD_WorkingHours")
                .Add("@HPD_Code", SqlDbType.VarChar, 10).Value = aoDRV("HPD_Code")
                .Add("@PHD_PrintName", SqlDbType.NVarChar, 50).Value = asPrintname
                .Add("@PHD_PrintQty", SqlDbType.Int).Value = IntPrintQTY
                .Add("@PHD_Procedure", SqlDbType.NVarChar, 200).Value = asProcedure
                .Add("@PHD_Worker", SqlDbType.Int).Value = aoDRV("PHD_Worker")
                .Add("@PHD_ModifiTime", SqlDbType.Decimal).Value = aoDRV("PHD_ModifiTime")
                .Add("@PHD_WaitGoodsTime", SqlDbType.Decimal).Value = aoDRV("PHD_WaitGoodsTime")
                .Add("@PHD_WaitCommdTime", SqlDbType.Decimal).Value = aoDRV("PHD_WaitCommdTime")
                .Add("@PHD_MachineTroubleTime", SqlDbType.Decimal).Value = aoDRV("PHD_MachineTroubleTime")
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
                .Add("@PHD_LineNo", SqlDbType.Int).Value = IntLineNumber
                .Add("@PHD_IsReturnDep", SqlDbType.Bit).Value = aoDRV("PHD_IsReturnDep")
                .Add("@PHD_SubPrintNum", SqlDbType.NVarChar, 5).Value = aoDRV("PHD_SubPrintNum")
                .Add("@PHD_BookPart", SqlDbType.NVarChar, 50).Value = aoDRV("PHD_BookPart")

            End With

        End With

        Return LoSqlCmd
    End Function
    Public Function HandworkProcedureGetOne(ByVal PRDPNum As String) As SqlCommand
        Dim LoSqlCmd As New SqlCommand
        With LoSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedureGetOne"
            With .Parameters
                .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = PRDPNum
            End With
        End With
        Return LoSqlCmd
    End Function
    Public Function PrdHandworkProcedure(ByVal PRDPNum As String) As SqlCommand

        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdHandworkProcedure"
            With .Parameters
                .Add("@PRDPNum", SqlDbType.VarChar, 30).Value = PRDPNum
            End With
        End With
        Return LosqlCommand
    End Function
    ''' <summary>
    ''' Lists the detail lines for one code. HandworkProcedureDetGetOne narrows this to one print
    ''' number, while the GetOne1 variant and PrnHandlworkProcedureDet take the code alone.
    ''' </summary>
    Public Function HandworkProcedureDetList(ByVal HPD_Code As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedureDetList"
            With .Parameters
                .Add("@HPD_Code", SqlDbType.VarChar, 10).Value = HPD_Code
            End With
        End With
        Return LosqlCommand
    End Function
    Public Function HandworkProcedureDetGetOne(ByVal HPD_Code As String, ByVal HPD_PrintNum As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedureDetGetOne"
            With .Parameters
                .Add("@HPD_Code", SqlDbType.VarChar, 10).Value = HPD_Code
                .Add("@HPD_PrintNum", SqlDbType.VarChar, 10).Value = HPD_PrintNum
            End With
        End With
        Return LosqlCommand
    End Function
    Public Function HandworkProcedureDetGetOne1(ByVal HPD_Code As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkProcedureDetGetOne1"
            With .Parameters

                .Add("@HPD_Code", SqlDbType.VarChar, 10).Value = HPD_Code
            End With
        End With
        Return LosqlCommand
    End Function
    Public Function PrnHandlworkProcedureDet(ByVal HPD_Code As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrnHandlworkProcedureDet"
            With .Parameters
                .Add("@HPD_Code", SqlDbType.VarChar, 10).Value = HPD_Code
            End With
        End With
        Return LosqlCommand
    End Function

    Public Function PotentalCustPro4InsuranceCo(ByVal PCUST_Code As String) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentalCustPro4InsuranceCo"
            With .Parameters
                .Add("@PCUST_Code", SqlDbType.VarChar, 10).Value = PCUST_Code
            End With
        End With
        Return LosqlCommand
    End Function

    ''' <summary>
    ''' Only the routing code, supplier code and number reach the procedure as inputs. The Price,
    ''' Sum and Flag arguments are assigned to Output parameters, whose values ADO.NET does not
    ''' send; the results are read from those parameters after execution.
    ''' </summary>
    Public Function AmendPriceInRoutingPrice(ByVal RoutingCode As String, ByVal SupportCode As String, ByVal Num As Integer, ByVal Price As Decimal, ByVal Sum As Decimal, ByVal Flag As Integer) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AmendPriceInRoutingPrice"
            With .Parameters
                .Add("@Price", SqlDbType.Decimal).Value = Price
                .Item("@Price").Direction = ParameterDirection.Output
                ' An output decimal left at scale 0 loses its fraction, so 12.34 would not come
                ' back intact. Precision 18 with scale 2 keeps two decimal places.
                LosqlCommand.Parameters("@Price").Precision = 18
                LosqlCommand.Parameters("@Price").Scale = 2
                ' The 100 passed here is the parameter size. Precision and scale are set as for
                ' @Price.
                .Add("@Sum", SqlDbType.Decimal, 100).Value = Sum
                LosqlCommand.Parameters("@Sum").Precision = 18
                LosqlCommand.Parameters("@Sum").Scale = 2
                .Item("@Sum").Direction = ParameterDirection.Output
                .Add("@RP_RoutingCode", SqlDbType.VarChar, 10).Value = RoutingCode
                .Add("@RP_SuppCode", SqlDbType.VarChar, 10).Value = SupportCode
                ' Num is an Integer widened to bigint, so any argument value fits.
                .Add("@RP_Number", SqlDbType.BigInt).Value = Num

                .Add("@Flag", SqlDbType.Int).Value = Flag
                .Item("@Flag").Direction = ParameterDirection.Output
            End With
        End With
        Return LosqlCommand
    End Function

    ''' <summary>
    ''' Maps one outsourcing-order line. The line fields come from OSOD_ columns, while the status,
    ''' row version, supplier and print number come from OSOM_ columns of the same row, so the view
    ''' must carry both sets. The acting user is Login.UserID.
    ''' </summary>
    Public Function OSODetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim LoSqlCmd As New SqlCommand
        With LoSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODetSave"
            With .Parameters
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = aoDRV("OSOD_OSONum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("OSOD_LineNum")
                ' InputOutput lets the procedure return a line number, which the caller reads from
                ' this parameter after execution.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@JORLineNum", SqlDbType.Int).Value = aoDRV("OSOD_JORLineNum")
                .Add("@OSRTNum", SqlDbType.VarChar, 30).Value = aoDRV("OSOD_OSRTNum")
                .Add("@OSOQty", SqlDbType.Decimal, 9).Value = aoDRV("OSOD_OSOQty")
                .Add("@UnitPrice", SqlDbType.Decimal, 9).Value = aoDRV("OSOD_UnitPrice")
                .Add("@OtherCharges", SqlDbType.Decimal, 9).Value = aoDRV("OSOD_OtherCharges")
                .Add("@NoticeDate", SqlDbType.DateTime).Value = aoDRV("OSOD_NoticeDate")
                .Add("@ExpReturnDate", SqlDbType.DateTime).Value = aoDRV("OSOD_ExpReturnDate")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The Timestamp value read with the row is sent in. After execution the parameter
                ' holds whatever value the procedure sets, and the caller can copy it back into
                ' the row before the next save.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OSOM_RowVersion")
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@OSRT_SuppCode", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_SuppCode")
                .Add("@PrintNum", SqlDbType.VarChar, 10).Value = aoDRV("OSOM_PrintNum")
                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With
        End With
        Return LoSqlCmd
    End Function
    ''' <summary>
    ''' Sends the order number, supplier code and Login.LangSeqNum. The size argument of 0 on the
    ''' TinyInt has no effect because that type has a fixed size.
    ''' </summary>
    Public Function OSODetGetAllOfPrice(ByVal asOSONum As String, ByVal asSuppCode As String) As SqlCommand
        Dim LoSqlCmd As New SqlCommand

        With LoSqlCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODetGetAllOfPrice"
            With .Parameters

                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
                .Add("@SuppCode", SqlDbType.VarChar, 10).Value = asSuppCode
            End With
        End With

        Return LoSqlCmd
    End Function
    Public Function GetIsApprove(ByVal asOSONum As String, ByVal asFlag As String, ByVal asStatusCode As String, ByVal asTime As DateTime) As SqlCommand

        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetIsApprove"
            With .Parameters
                .Add("@OSOM_OSONum", SqlDbType.VarChar, 10).Value = asOSONum
                .Add("@Flag", SqlDbType.NVarChar, 10).Value = asFlag
                .Item("@Flag").Direction = ParameterDirection.Output
                .Add("@StatusCode", SqlDbType.NVarChar, 10).Value = asStatusCode
                .Add("@Time", SqlDbType.DateTime).Value = asTime
            End With
        End With
        Return LosqlCommand
    End Function
    ''' <summary>
    ''' Sends the unit price and other charges alongside their "Fact" counterparts for one order
    ''' line identified by order number and line number, together with the quantity.
    ''' </summary>
    Public Function PrdOSOMasterOfPriceEditSerial(ByVal OSONum As String, ByVal LineNum As Integer, ByVal UnitPrice As Decimal, ByVal OtherCharges As Decimal, ByVal FactUnitPrice As Decimal, ByVal FactOtherCharges As Decimal, ByVal OSOQty As Decimal) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrdOSOMasterOfPriceEditSerial"
            With .Parameters
                .Add("@OSOD_OSONum", SqlDbType.VarChar, 30).Value = OSONum
                .Add("@OSOD_LineNum", SqlDbType.Int).Value = LineNum
                .Add("@OSOD_UnitPrice", SqlDbType.Decimal).Value = UnitPrice
                .Add("@OSOD_OtherCharges", SqlDbType.Decimal).Value = OtherCharges
                .Add("@OSOD_FactUnitPrice", SqlDbType.Decimal).Value = FactUnitPrice
                .Add("@OSOD_FactOtherCharges", SqlDbType.Decimal).Value = FactOtherCharges
                .Add("@OSOD_OSOQty", SqlDbType.Decimal).Value = OSOQty
            End With
        End With
        Return LosqlCommand
    End Function
    Public Function IsNullUnitPrice(ByVal asRoutingCode As String, ByVal asSuppCode As String, ByVal asIsValid As String, ByVal asQty As Decimal) As SqlCommand
        Dim LosqlCommand As New SqlCommand
        With LosqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "IsNullUnitPrice"
            With .Parameters
                .Add("@JOR_RoutingCode", SqlDbType.VarChar, 30).Value = asRoutingCode
                .Add("@SuppCode", SqlDbType.NVarChar, 50).Value = asSuppCode
                .Add("@IsValid", SqlDbType.VarChar, 10).Value = asIsValid
                .Item("@IsValid").Direction = ParameterDirection.InputOutput
                .Add("@OSOD_OSOQty", SqlDbType.Decimal).Value = asQty
            End With
        End With
        Return LosqlCommand
    End Function


End Module
End Namespace
