Imports System.Data.SqlClient

''' <summary>
''' J16: the stored-procedure command builders of SP, SP04, SP05, SP06, SP_Nel, SP_Tmp02, SP_Tmp03 and
''' AuditSP. Each module's test signs in, checks the commands of a builder that reads a DataRowView,
''' one that sends an output parameter and one that branches on its input, then runs one builder
''' against its stand-in procedure.
''' </summary>
Public Class BuilderTests

    ''' <summary>
    ''' Short names for the three directions keep the expected tuples readable. A builder that sets
    ''' Direction to anything other than these shows up as a mismatch in Expect.
    ''' </summary>
    Private Const Inp As ParameterDirection = ParameterDirection.Input, InOut As ParameterDirection = ParameterDirection.InputOutput,
        Out As ParameterDirection = ParameterDirection.Output

    Public Sub New()
        TestServer.SignIn(EnumLangSeq.CHT)
        Dialogs.Reset()
    End Sub

    ''' <summary>Compares a command with its procedure name and its (name, type, direction, value) list.</summary>
    Private Shared Sub Expect(ByVal aoCmd As SqlCommand, ByVal asProc As String, ParamArray aExpected() As (String, SqlDbType, ParameterDirection, Object))
        ' The parameters are compared as one ordered array of (name, type, direction, value)
        ' tuples. A builder that adds, drops or reorders a parameter fails here, just as a wrong
        ' value or type does. Values compare by equality of the boxed objects, so each expected
        ' value must match both the value and the runtime type the builder stores.
        Assert.Equal(CommandType.StoredProcedure, aoCmd.CommandType)
        Assert.Equal(asProc, aoCmd.CommandText)
        Assert.Equal(aExpected, aoCmd.Parameters.Cast(Of SqlParameter)().Select(Function(p) (p.ParameterName, p.SqlDbType, p.Direction, p.Value)).ToArray())
    End Sub

    ''' <summary>A one-row DataRowView from name, value pairs.</summary>
    Private Shared Function Drv(ParamArray aNameValues() As Object) As DataRowView
        ' Arguments come as name, value pairs, so an odd count would fail on the missing value.
        Dim ldt As New DataTable()
        For i = 0 To aNameValues.Length - 1 Step 2
            ' Each column takes the type of its value. A DBNull value gets an Object column
            ' instead, because a column typed DBNull could hold nothing else. For example,
            ' Drv("A", 1, "B", DBNull.Value) gives an Int32 column A and an Object column B.
            ldt.Columns.Add(CStr(aNameValues(i)), If(TypeOf aNameValues(i + 1) Is DBNull, GetType(Object), aNameValues(i + 1).GetType()))
        Next
        ' Column k takes its value from index 2k+1, so the single row holds the values in the
        ' order the pairs were given.
        ldt.Rows.Add(Enumerable.Range(0, ldt.Columns.Count).Select(Function(k) aNameValues(2 * k + 1)).ToArray())
        ' Builders under test read a DataRowView, so the first row's view of the default view is
        ' returned instead of the DataRow.
        Return ldt.DefaultView(0)
    End Function

    ''' <summary>Each row as its values joined by "|" (dates to the minute, numbers invariant, NULL empty).</summary>
    Private Shared Function Rows(ByVal aoTable As DataTable) As String()
        ' Dates are cut to the minute so the server's seconds and fractions don't matter. Other
        ' values go through invariant Convert.ToString, so DBNull becomes an empty slot between
        ' bars. Decimals keep the scale the server returned: a money value of 80000.25 reads back
        ' as "80000.2500".
        Return aoTable.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) If(TypeOf v Is Date, CDate(v).ToString("yyyy-MM-dd HH:mm"), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))))).ToArray()
    End Function

    <Fact>
    Public Sub SP_BuildersAndTheMaterialHistoryReachTheServer()
        ' Data row, output parameter and branch in one builder: a DBNull validity date goes as it is.
        Dim lsToday = Today.ToShortDateString()
        ' The builder runs once with a DBNull validity date and once with a real date. DBNull goes
        ' through unchanged, while the date must arrive as its current-culture short date text in
        ' a VarChar parameter. Status is always DRAFT, the created and updated fields carry
        ' today's short date and the signed-in user, and the output code parameter starts with no
        ' value.
        For Each loValidate In {CObj(DBNull.Value), CObj(New Date(2025, 12, 31))}
            Expect(SP.PassportInvoicesSaveInfo(Drv("PIO_Code", "PI-01", "PIO_Name", "Chan Tai Man", "PIO_Validate", loValidate, "PIO_PassCode", "K123", "PIO_Remark", "new"), "ADD"),
                   "PassportInvoicesSaveInfo",
                   ("@PIO_Code", SqlDbType.VarChar, Inp, "PI-01"), ("@PIO_Name", SqlDbType.VarChar, Inp, "Chan Tai Man"),
                   ("@PIO_Validate", SqlDbType.VarChar, Inp, If(TypeOf loValidate Is DBNull, loValidate, New Date(2025, 12, 31).ToShortDateString())),
                   ("@PIO_PassCode", SqlDbType.VarChar, Inp, "K123"), ("@PIO_Status", SqlDbType.VarChar, Inp, "DRAFT"),
                   ("@PIO_Remark", SqlDbType.VarChar, Inp, "new"), ("@PIO_CreateOn", SqlDbType.VarChar, Inp, lsToday),
                   ("@PIO_CreateBy", SqlDbType.VarChar, Inp, "U001"), ("@PIO_LastUpdOn", SqlDbType.VarChar, Inp, lsToday),
                   ("@PIO_LastUpdBy", SqlDbType.VarChar, Inp, "U001"), ("@Mode", SqlDbType.VarChar, Inp, "ADD"),
                   ("@PIO_Code_Out", SqlDbType.VarChar, Out, Nothing))
        Next
        ' The button group maps to a lead time; an unknown group (matching is case-sensitive) sends -1.
        Expect(SP.ReOrderList4Paper("1WEEK"), "ReOrderList4Paper",
               ("@CompanyCode", SqlDbType.VarChar, Inp, "HK"), ("@LeadTime", SqlDbType.SmallInt, Inp, 1), ("@LangSeqNum", SqlDbType.TinyInt, Inp, 2))
        ' "1week" differs from "1WEEK" only in case, yet it falls through to the -1 lead time. The
        ' mapping is therefore case-sensitive, and an unmatched group still yields a command
        ' instead of an error.
        Assert.Equal(-1, SP.ReOrderList4Paper("1week").Parameters("@LeadTime").Value)

        ' @MatTypeCode is sent once, from the argument, and the server answers in the signed-in language.
        Dim loCmd = SP.InOutHistoryList4Mat("P100", "PAP", "80G")
        ' The language sequence comes first, ahead of the three arguments. @ModelNum is NVarChar
        ' while the other texts are VarChar, so the order and types must stay in step with the
        ' procedure.
        Expect(loCmd, "InOutHistoryList4Mat",
               ("@LangSeqNum", SqlDbType.TinyInt, Inp, 2), ("@ItemNum", SqlDbType.VarChar, Inp, "P100"),
               ("@MatTypeCode", SqlDbType.VarChar, Inp, "PAP"), ("@ModelNum", SqlDbType.NVarChar, Inp, "80G"))
        ' GetDataSet runs the command against the test server. The empty Dialogs record afterwards
        ' shows that nothing was reported to the user on the way.
        Dim loData = App.GetDataSet(loCmd)
        Assert.Empty(Dialogs.All())
        ' The material type comes back as text in the signed-in language. The two decimal columns
        ' keep the two-place scale the server returns.
        Assert.Equal({"2024-01-05 00:00|紙張|80G|500.00|0.00", "2024-02-01 00:00|紙張|80G|0.00|120.00"}, Rows(loData.Tables(0)))
        ' The makeup text list and the paper price look-up run their own procedures.
        Assert.Equal("MakeupTextListCombo", SP.MakeupTextListCombo().CommandText)
        Assert.Equal("PaperByVendorGetPrice", SP.PaperByVendorGetPrice("PO-01", "P100").CommandText)

        ' A sales order keeps the alternate print name entered; one left empty takes the print name.
        Dim laOrder = ("OrderNum OrderDate IsPotentialOrder BookTypeCode SalesmanCode CSCode SalesOfficeCode SalesGroupCode ProductCode QTNum CustPONum ContractNum " &
                       "CustCode CustContactPerson CustContactEmail IsSendEmail QTCoef PriceTermCode PaymentTermCode PaymentTermDetail SettlementCurrency " &
                       "IsTaxIncluded TaxRate PaperCostPercent TransportCostPercent WorkerPricePercent Remark StatusCode CustType PapSource QuotExchRate RowVersion").Split(" "c)
        ' The loop covers an alternate print name that was entered and one left as DBNull.
        For Each loAlt In {CObj("年報"), CObj(DBNull.Value)}
            ' Every order column is given as a DBNull pair, which Drv turns into Object columns,
            ' then the two print names are appended. SelectMany flattens the names into the
            ' alternating name, value list that Drv expects.
            Dim loOrder = Drv(laOrder.SelectMany(Function(n) New Object() {"SOM_" & n, DBNull.Value}).Concat({"SOM_PrintName", "Annual Report", "SOM_AltPrintName", loAlt}).ToArray())
            Dim loExpected = If(TypeOf loAlt Is DBNull, "Annual Report", loAlt)
            ' With DBNull the parameter takes SOM_PrintName, giving "Annual Report". With a value,
            ' the value itself goes through.
            Assert.Equal(loExpected, SP.SOMasterSave(loOrder, "ADD").Parameters("@AltPrintName").Value)
            ' The row itself must now hold the same value. SOMasterSave writes the fallback back
            ' into the DataRowView, and the caller sees that change.
            Assert.Equal(loExpected, loOrder("SOM_AltPrintName"))
        Next
    End Sub

    <Fact>
    Public Sub SP_LoginAndErrorLogSendTheVersions()
        ' Application.ProductVersion: with no entry assembly (the test host) it is the library's own version.
        Dim laVersion = GetType(SP).Assembly.GetName().Version.ToString().Split("."c)
        Expect(SP.UserProfileLogin("alice", "HK", "pw1"), "UserProfileLogin",
               ("@UserName", SqlDbType.VarChar, Inp, "alice"), ("@CompanyCode", SqlDbType.VarChar, Inp, "HK"), ("@Password", SqlDbType.VarChar, Inp, "pw1"),
               ("@VersionMajor", SqlDbType.TinyInt, Inp, laVersion(0)), ("@VersionMinor", SqlDbType.TinyInt, Inp, laVersion(1)),
               ("@VersionRevision", SqlDbType.TinyInt, Inp, laVersion(2)))
        ' The error log carries the latest released version of the AppVersion table.
        Expect(SP.ErrorLogAdd("SqlClient", "Save", "Timeout expired", "at Save()"), "ErrorLogAdd",
               ("@UserCode", SqlDbType.VarChar, Inp, "U001"), ("@AppVersion", SqlDbType.VarChar, Inp, "3.1.4.15"),
               ("@Provider", SqlDbType.NVarChar, Inp, "SqlClient"), ("@Procedure", SqlDbType.NVarChar, Inp, "Save"),
               ("@Message", SqlDbType.NVarChar, Inp, "Timeout expired"), ("@StackTrace", SqlDbType.NVarChar, Inp, "at Save()"))
    End Sub

    <Fact>
    Public Sub SP_CtrlLblUpdAppendsItsReplayScript()
        Dim lsFile = Path.Combine(Application.StartupPath, "NonListCtrl.txt")
        ' The file may already exist from earlier runs, so its old text is kept to separate what
        ' this call adds.
        Dim lsBefore = If(File.Exists(lsFile), File.ReadAllText(lsFile), Nothing)

        ' The command is only built here and never run. Building CtrlLblUpd alone must append the
        ' replay script to the file.
        Expect(SP.CtrlLblUpd("frmPack", "Main", "btnSave", "Don't Save", "不要儲存", "不要保存"), "CtrlLblUpd",
               ("@FormName", SqlDbType.VarChar, Inp, "frmPack"), ("@InstanceName", SqlDbType.VarChar, Inp, "Main"),
               ("@CtrlName", SqlDbType.VarChar, Inp, "btnSave"), ("@Text1", SqlDbType.NVarChar, Inp, "Don't Save"),
               ("@Text2", SqlDbType.NVarChar, Inp, "不要儲存"), ("@Text3", SqlDbType.NVarChar, Inp, "不要保存"))

        ' Only the text past the old length is compared, so earlier content in the file doesn't
        ' matter.
        Dim lsAdded = File.ReadAllText(lsFile).Substring(If(lsBefore Is Nothing, 0, lsBefore.Length))
        ' A newline separates the new script from existing text but is left out when the file was
        ' new. The script deletes the label row and then inserts it again. Quotes inside a text
        ' are doubled, so "Don't Save" becomes 'Don''t Save'. The three texts get the N prefix so
        ' the Chinese texts survive, and the row version is inserted as null.
        Assert.Equal(If(lsBefore Is Nothing, "", Environment.NewLine) &
                     "delete from [CtrlLbl] where [CTLB_FormName]='frmPack' and [CTLB_InstanceName]='Main' and CTLB_CtrlName='btnSave';" & Environment.NewLine &
                     "insert into [CtrlLbl]([CTLB_FormName],[CTLB_InstanceName],[CTLB_CtrlName],[CTLB_Text_1],[CTLB_Text_2],[CTLB_Text_3],[CTLB_RowVersion]) select 'frmPack','Main','btnSave',N'Don''t Save',N'不要儲存',N'不要保存',null;",
                     lsAdded)
    End Sub

    <Fact>
    Public Sub SP04_BuildersAndTheBookPartLookUp()
        ' The parameter names keep the builder's own casing (@year, @target). The Decimal value
        ' must stay a Decimal to compare equal.
        Expect(SP04.SalesTargetOfYearQuarterSave(Drv("Ta_Year", 2024, "Ta_Quarter", 2, "Ta_Target", 150000.5D), "ADD"), "SalesTargetOfYearQuarterSave",
               ("@year", SqlDbType.Int, Inp, 2024), ("@Quarter", SqlDbType.Int, Inp, 2), ("@target", SqlDbType.Decimal, Inp, 150000.5D),
               ("@SaveMode", SqlDbType.NVarChar, Inp, "ADD"))
        ' A quantity of zero or less is sent as 0.
        For Each liQty In {-5, 12}
            ' With Math.Max, a quantity of -5 is expected as 0 and 12 as 12. The expense arguments
            ' are Doubles and must stay Doubles in parameters typed Decimal.
            Expect(SP04.SaleInvoiceARSave("J24001", "INV-1", liQty, "PCS", 1.5, 2.25, 0.0, "FRT"), "SaleInvoiceARSave",
                   ("@PrintNo", SqlDbType.NVarChar, Inp, "J24001"), ("@InvNo", SqlDbType.NVarChar, Inp, "INV-1"),
                   ("@QTY", SqlDbType.Int, Inp, Math.Max(liQty, 0)), ("@Unit", SqlDbType.NVarChar, Inp, "PCS"),
                   ("@PaperExpenses", SqlDbType.Decimal, Inp, 1.5), ("@PrintExpenses", SqlDbType.Decimal, Inp, 2.25),
                   ("@FASI_Ohters", SqlDbType.Decimal, Inp, 0.0), ("@Expenses", SqlDbType.NVarChar, Inp, "FRT"))
        Next

        Dim loCmd = SP04.GetBookPartInfo("G01", "01", "SO1001", 1, 1, "")
        ' @BookPartCode is InputOutput and starts as the empty string passed first. The procedure
        ' fills it on return.
        Expect(loCmd, "GetBookPartInfo",
               ("@BookPartCode", SqlDbType.NVarChar, InOut, ""), ("@G_No", SqlDbType.NVarChar, Inp, "G01"), ("@Version", SqlDbType.NVarChar, Inp, "01"),
               ("@SO", SqlDbType.NVarChar, Inp, "SO1001"), ("@SODLineNum", SqlDbType.Int, Inp, 1), ("@SODBLineNum", SqlDbType.Int, Inp, 1))
        Assert.True(App.RunSQL(loCmd))
        Assert.Equal("COVER", loCmd.Parameters("@BookPartCode").Value)
    End Sub

    <Fact>
    Public Sub SP04_GetsqlcommandTakesTheParameterListFromTheServer()
        ' Rows come by position; UDT_ names are VarChar except UDT_LINENUM (Int); flagged rows are InputOutput.
        Dim loCmd = SP04.Getsqlcommand("GetBookPartInfo", "", "G01", "01", "SO1001", 1, 2)
        ' The same procedure is built from the server's parameter list, with values matched by
        ' position. Here @G_No and @SO come out VarChar, whereas the hand-written builder above
        ' sends them as NVarChar.
        Expect(loCmd, "GetBookPartInfo",
               ("@BookPartCode", SqlDbType.NVarChar, InOut, ""), ("@G_No", SqlDbType.VarChar, Inp, "G01"), ("@Version", SqlDbType.NVarChar, Inp, "01"),
               ("@SO", SqlDbType.VarChar, Inp, "SO1001"), ("@SODLineNum", SqlDbType.Int, Inp, 1), ("@SODBLineNum", SqlDbType.Int, Inp, 2))
        ' The InputOutput parameter gets a size of 255 so the server's answer is not cut off.
        Assert.Equal(255, loCmd.Parameters("@BookPartCode").Size)
        Assert.True(App.RunSQL(loCmd))
        Assert.Equal("TEXT", loCmd.Parameters("@BookPartCode").Value)
        ' An empty procedure name yields Nothing instead of a command.
        Assert.Null(SP04.Getsqlcommand(""))
    End Sub

    <Fact>
    Public Sub SP05_NoteFileSaveAddsAndEditsByRowVersion()
        ' For ADD, the line number goes as DBNull in an InputOutput parameter so the server can
        ' assign it. The row version also goes as DBNull.
        Dim loAdd = SP05.DebitCreaditNoteFileSave(Drv("DNF_RefNo", "DN-0001", "DNF_LineNo", DBNull.Value, "DNF_Desc", "Copy for customer", "DNF_RowVersion", DBNull.Value), "ADD")
        Expect(loAdd, "DebitCreaditNoteFileSave",
               ("@RefNo", SqlDbType.NVarChar, Inp, "DN-0001"), ("@LineNo", SqlDbType.Int, InOut, DBNull.Value),
               ("@Desc", SqlDbType.NVarChar, Inp, "Copy for customer"), ("@ActionBy", SqlDbType.VarChar, Inp, "U001"),
               ("@SaveMode", SqlDbType.Char, Inp, "ADD"), ("@RowVersion", SqlDbType.Timestamp, Inp, DBNull.Value))
        ' An empty reference number is sent as NULL.
        Expect(SP05.DebitCreaditNoteFilePathUpdate("", 2, "\\files\dn.pdf", "http://files/dn.pdf"), "DebitCreaditNoteFilePathUpdate",
               ("@RefNo", SqlDbType.NVarChar, Inp, DBNull.Value), ("@LineNo", SqlDbType.Int, Inp, 2),
               ("@FilePath", SqlDbType.NVarChar, Inp, "\\files\dn.pdf"), ("@FileURL", SqlDbType.NVarChar, Inp, "http://files/dn.pdf"))

        Assert.True(App.RunSQL(loAdd))
        Assert.Equal(2, loAdd.Parameters("@LineNo").Value)
        ' Line 1 changes with its current row version; the same, now stale, version changes nothing.
        Dim laVersion = CType(TestServer.Query("SELECT DNF_RowVersion FROM DebitNoteFile WHERE DNF_RefNo = 'DN-0001' AND DNF_LineNo = 1").Rows(0)(0), Byte())
        ' The first EDIT uses the current version and succeeds. The second reuses the same bytes,
        ' which the first edit made stale. RunSQL still returns True for it, so True does not mean
        ' that a row changed.
        For Each lsDesc In {"Countersigned copy", "Stale edit"}
            Assert.True(App.RunSQL(SP05.DebitCreaditNoteFileSave(Drv("DNF_RefNo", "DN-0001", "DNF_LineNo", 1, "DNF_Desc", lsDesc, "DNF_RowVersion", laVersion), "EDIT")))
        Next
        Assert.Equal({"1|Countersigned copy|U001", "2|Copy for customer|U001"},
                     Rows(TestServer.Query("SELECT DNF_LineNo, DNF_Desc, DNF_ActionBy FROM DebitNoteFile WHERE DNF_RefNo = 'DN-0001' ORDER BY DNF_LineNo")))
        Assert.Empty(Dialogs.All())
    End Sub

    <Fact>
    Public Sub SP06_BuildersAndTheReceivableSave()
        ' Every JONM_ column goes to the parameter of its name (JONM_Date to @OrderDate).
        Dim laNames = ("PrintNum Date PONum QTNum Qty PrintName Version Format TrimmedSize PPQty PrepPap PrepMat CustPap Delivery Description BindStyle " &
                       String.Join(" ", Enumerable.Range(1, 15).Select(Function(i) "BindRouting" & i)) & " " & String.Join(" ", Enumerable.Range(1, 7).Select(Function(i) "BindDesc" & i)) &
                       " Other BindNTransport SampleInfo MatInDate ColorPressDate OzalidDate OKPressDate PaperArrivalDate ExFacDate").Split(" "c)
        ' Date gets a real date and the Prep columns get True. Every other column gets its own
        ' name in lower case, so a value sent to the wrong parameter would show.
        Dim loRow = Drv(laNames.SelectMany(Function(n) {"JONM_" & n, If(n = "Date", CObj(New Date(2024, 5, 6)), If(n.StartsWith("Prep"), CObj(True), n.ToLower()))}).ToArray())
        Dim loCmd = SP06.JONotificationMasterSave(loRow, "ADD")
        ' The expected list is built from the same names. Date maps to @OrderDate, PrintNum is
        ' VarChar, Date is DateTime, Prep* is Bit and the rest are NVarChar. @ActionBy and
        ' @SaveMode follow, with CObj keeping the tuple type the same as the rest.
        Expect(loCmd, "JONotificationMasterSave", laNames.Select(Function(n) ("@" & If(n = "Date", "OrderDate", n),
                    If(n = "PrintNum", SqlDbType.VarChar, If(n = "Date", SqlDbType.DateTime, If(n.StartsWith("Prep"), SqlDbType.Bit, SqlDbType.NVarChar))), Inp, loRow("JONM_" & n))).
               Concat({("@ActionBy", SqlDbType.VarChar, Inp, CObj("U001")), ("@SaveMode", SqlDbType.Char, Inp, CObj("ADD"))}).ToArray())
        ' The new print number is InputOutput, so the server may return a different number than
        ' the one proposed.
        Expect(SP06.JONotificationClone("J24001", "J24009"), "JONotificationClone",
               ("@PrintNum_Ori", SqlDbType.VarChar, Inp, "J24001"), ("@PrintNum_New", SqlDbType.VarChar, InOut, "J24009"), ("@ActionBy", SqlDbType.VarChar, Inp, "U001"))
        ' Only Nothing falls back to ledger OP1.
        Assert.Equal("OP1", SP06.CustARList(Nothing).Parameters("@Ledger").Value)
        ' An empty ledger is sent as is. Only Nothing takes the OP1 fallback.
        Assert.Equal("", SP06.CustARList("").Parameters("@Ledger").Value)

        ' Texts are cut to their lengths and an empty due date goes as NULL; the amounts reach the table.
        loCmd = SP06.CustARSave("INV-2024-000123", "SALES", "2024-03-01", "", "C001", "2024-03-31", "V0001", "HKD", 7.8, 1234.5, 234.5, "NET30", "First invoice")
        ' The invoice number is cut to 11 characters, so "INV-2024-000123" becomes "INV-2024-00".
        ' The fiscal month keeps the first seven characters of "2024-03-31". The invoice date
        ' stays text in a DateTime parameter, and the empty due date becomes DBNull.
        Expect(loCmd, "CustARSave",
               ("@InvNo", SqlDbType.VarChar, Inp, "INV-2024-00"), ("@InvType", SqlDbType.VarChar, Inp, "SALES"),
               ("@InvDate", SqlDbType.DateTime, Inp, "2024-03-01"), ("@DueDate", SqlDbType.DateTime, Inp, DBNull.Value),
               ("@CUSTCode", SqlDbType.VarChar, Inp, "C001"), ("@FiscalMonth", SqlDbType.VarChar, Inp, "2024-03"),
               ("@Voucher", SqlDbType.VarChar, Inp, "V0001"), ("@CurrCode", SqlDbType.VarChar, Inp, "HKD"),
               ("@ExchRate", SqlDbType.Decimal, Inp, 7.8), ("@Amount", SqlDbType.Decimal, Inp, 1234.5), ("@UnpaidAmt", SqlDbType.Decimal, Inp, 234.5),
               ("@PaytermCode", SqlDbType.VarChar, Inp, "NET30"), ("@Remarks", SqlDbType.NVarChar, Inp, "First invoice"))
        Assert.True(App.RunSQL(loCmd))
        ' The server stored the exchange rate with four decimals and the amounts with two, and
        ' left the due date NULL.
        Assert.Equal({"INV-2024-00|2024-03-01 00:00||2024-03|7.8000|1234.50|234.50"},
                     Rows(TestServer.Query("SELECT CUAR_InvNo, CUAR_InvDate, CUAR_DueDate, CUAR_FiscalMonth, CUAR_ExchRate, CUAR_Amount, CUAR_UnpaidAmt FROM CustAR")))
    End Sub

    <Fact>
    Public Sub SP_Nel_BuildersAndTheCreditReleaseSave()
        Dim loRow = Drv("CCR_CUST_Code", "C001", "CCR_LineNo", 0, "CCR_Expiry", New Date(2024, 12, 31), "CCR_Account", 80000.25D,
                        "CCR_ExpirySaleManager", New Date(2024, 9, 30), "CCR_AccountSaleManager", 60000D,
                        "CCR_ExpiryFinancialManager", DBNull.Value, "CCR_AccountFinancialManager", DBNull.Value, "CCR_RowVersion", DBNull.Value)
        Dim loCmd = SP_Nel.CustCreditReleaseSavve(loRow, "ADD", "SM")
        ' @LineNum is InputOutput starting at 0 for the server to assign. The two empty financial
        ' manager fields go as DBNull, and the last argument becomes @Key.
        Expect(loCmd, "CustCreditReleaseSavve",
               ("@CCR_CUST_Code", SqlDbType.VarChar, Inp, "C001"), ("@LineNum", SqlDbType.Int, InOut, 0),
               ("@CCR_Expiry", SqlDbType.DateTime, Inp, New Date(2024, 12, 31)), ("@CCR_Account", SqlDbType.Money, Inp, 80000.25D),
               ("@ExpirySaleManager", SqlDbType.DateTime, Inp, New Date(2024, 9, 30)), ("@AccountSaleManager", SqlDbType.Money, Inp, 60000D),
               ("@ExpiryFinancialManager", SqlDbType.DateTime, Inp, DBNull.Value), ("@AccountFinancialManager", SqlDbType.Money, Inp, DBNull.Value),
               ("@ActionBy", SqlDbType.VarChar, Inp, "U001"), ("@RowVersion", SqlDbType.Timestamp, Inp, DBNull.Value),
               ("@SaveMode", SqlDbType.Char, Inp, "ADD"), ("@Key", SqlDbType.Char, Inp, "SM"))
        ' An empty customer code is sent as NULL.
        Expect(SP_Nel.CustDAndBFileGetOne("", 3), "CustDAndBFileGetOne", ("@CUST_Code", SqlDbType.VarChar, Inp, DBNull.Value), ("@LineNum", SqlDbType.Int, Inp, 3))
        ' A non-empty customer code goes through as given.
        Assert.Equal("C001", SP_Nel.CustDAndBFileGetOne("C001", 3).Parameters("@CUST_Code").Value)

        Assert.True(App.RunSQL(loCmd))
        Assert.Equal(2, loCmd.Parameters("@LineNum").Value)
        Assert.Equal({"2|2024-12-31 00:00|80000.2500|2024-09-30 00:00|60000.0000||U001"},
                     Rows(TestServer.Query("SELECT CCR_LineNo, CCR_Expiry, CCR_Account, CCR_ExpirySaleManager, CCR_AccountSaleManager, CCR_ExpiryFinancialManager, CCR_ActionBy FROM CustCreditRelease WHERE CCR_LineNo = 2")))
    End Sub

    <Fact>
    Public Sub SP_Tmp02_BuildersAndTheShiftSave()
        ' The result is cast because Expect takes a SqlCommand. Columns without a prefix map to
        ' @Desc1 to @Desc3, and @SaveMode is NVarChar here rather than Char.
        Dim loCmd = CType(SP_Tmp02.ShiftSave(Drv("Code", "NIGHT", "Desc_1", "Night shift", "Desc_2", "夜班", "Desc_3", "夜班", "IsSuspend", True, "RowVersion", DBNull.Value), "ADD"), SqlCommand)
        Expect(loCmd, "ShiftSave",
               ("@Code", SqlDbType.VarChar, Inp, "NIGHT"), ("@Desc1", SqlDbType.NVarChar, Inp, "Night shift"), ("@Desc2", SqlDbType.NVarChar, Inp, "夜班"),
               ("@Desc3", SqlDbType.NVarChar, Inp, "夜班"), ("@IsSuspend", SqlDbType.Bit, Inp, True), ("@RowVersion", SqlDbType.Timestamp, Inp, DBNull.Value),
               ("@ActionBy", SqlDbType.VarChar, Inp, "U001"), ("@SaveMode", SqlDbType.NVarChar, Inp, "ADD"))
        Dim laVersion As Byte() = {0, 0, 0, 0, 0, 0, 0, 9}
        ' The row version byte array goes into @RowVersion, and the vehicle number is InputOutput.
        Expect(SP_Tmp02.LargeVehiclePost("LV-01", laVersion), "LargeVehiclePost",
               ("@LVNum", SqlDbType.VarChar, InOut, "LV-01"), ("@ActionBy", SqlDbType.VarChar, Inp, "U001"), ("@RowVersion", SqlDbType.Timestamp, Inp, laVersion))
        ' "ALL" leaves type and language out, so the procedure's defaults apply.
        Expect(SP_Tmp02.MachineGroupListCombo("ALL"), "MachineGroupListCombo")
        ' Any group other than "ALL" sends the type and the signed-in language.
        Expect(SP_Tmp02.MachineGroupListCombo("PRINT"), "MachineGroupListCombo", ("@Type", SqlDbType.VarChar, Inp, "PRINT"), ("@LangSeqNum", SqlDbType.TinyInt, Inp, 2))

        Assert.True(App.RunSQL(loCmd))
        ' The stored row shows the suspend flag as True and the signed-in user as the one who
        ' acted.
        Assert.Equal({"Night shift|夜班|True|U001"}, Rows(TestServer.Query("SELECT SHFT_Desc_1, SHFT_Desc_2, SHFT_IsSuspend, SHFT_ActionBy FROM Shift WHERE SHFT_Code = 'NIGHT'")))
    End Sub

    <Fact>
    Public Sub SP_Tmp03_BuildersAndTheSuspendOfASubPrint()
        Dim loRow = Drv("LC_RefNo", DBNull.Value, "LC_AskDept", "PRD", "LC_AskCode", "E1001", "LC_AskCost", 320.5D, "LC_AskCurrency", "HKD", "LC_Disposer", "E1002", "LC_Remark", "late paper")
        ' The reference number goes as DBNull in an InputOutput parameter so the server can assign
        ' it. The mode argument becomes @LC_StatusCode. @ActionBy here is not the U001 code that
        ' the other builders send.
        Expect(SP_Tmp03.LateComeSave(loRow, "DRAFT"), "LateComeSave",
               ("@LC_RefNo", SqlDbType.VarChar, InOut, DBNull.Value), ("@LC_AskDept", SqlDbType.VarChar, Inp, "PRD"), ("@LC_AskCode", SqlDbType.VarChar, Inp, "E1001"),
               ("@LC_AskCost", SqlDbType.Decimal, Inp, 320.5D), ("@LC_AskCurrency", SqlDbType.VarChar, Inp, "HKD"), ("@LC_Disposer", SqlDbType.VarChar, Inp, "E1002"),
               ("@LC_Remark", SqlDbType.NVarChar, Inp, "late paper"), ("@LC_StatusCode", SqlDbType.VarChar, Inp, "DRAFT"), ("@ActionBy", SqlDbType.VarChar, Inp, "alice"))
        ' A DBNull reason is sent as an empty string.
        Expect(SP_Tmp03.JOSubPrintNumSetSuspend(Drv("JOS_PrintNum", "J24001", "JOS_SubPrintNum", "A", "JOS_SuspendReason", DBNull.Value)), "JOSubPrintNumSetSuspend",
               ("@PrintNum", SqlDbType.VarChar, Inp, "J24001"), ("@SubPrintNum", SqlDbType.VarChar, Inp, "A"), ("@Reason", SqlDbType.NVarChar, Inp, ""), ("@ActionBy", SqlDbType.VarChar, Inp, "U001"))

        ' Sub-print B is suspended with a reason, while A stays as the server had it.
        Assert.True(App.RunSQL(SP_Tmp03.JOSubPrintNumSetSuspend(Drv("JOS_PrintNum", "J24001", "JOS_SubPrintNum", "B", "JOS_SuspendReason", "客戶暫停"))))
        ' A keeps its unsuspended state with an empty reason and no user. B records the reason and
        ' the signed-in user.
        Assert.Equal({"A|False||", "B|True|客戶暫停|U001"},
                     Rows(TestServer.Query("SELECT JOS_SubPrintNum, JOS_IsSuspend, JOS_SuspendReason, JOS_SuspendBy FROM JOSubPrintNum WHERE JOS_PrintNum = 'J24001' ORDER BY 1")))

        ' A time-capture entry is deleted with its own end time.
        Dim loEntry = Drv("PreTCNum", "TC1", "StartTime", #2024-03-01 08:00#, "EndTime", #2024-03-01 10:00#, "TCNum", "TC2", "NextTCNum", "TC3",
                          "TC_ShiftCode", "A", "TC_RowVersion", DBNull.Value, "PreRowVersion", DBNull.Value, "NextRowVersion", DBNull.Value)
        ' The end time is taken from the entry's own EndTime column, not from StartTime or the
        ' neighbouring entries.
        Assert.Equal(#2024-03-01 10:00#, SP_Tmp03.TimeCaptureDelete(loEntry).Parameters("@EndTime").Value)
    End Sub

    <Fact>
    Public Sub SP_Tmp03_RunProcedurePlansEachPrintNumber()
        ' "J24101;J24102;" runs both steps for each item, the empty last one included (it finds no routing).
        Assert.True(SP_Tmp03.RunProcedure("J24101;J24102;"))
        ' A single number with no separator is also planned.
        Assert.True(SP_Tmp03.RunProcedure("J24103"))
        ' Nothing gives False without planning anything.
        Assert.False(SP_Tmp03.RunProcedure(Nothing))
        ' One plan row exists for each of the three numbers. The trailing empty item added none.
        Assert.Equal({"J24101|2024-05-20 00:00|2", "J24102|2024-06-01 00:00|1", "J24103|2024-07-16 00:00|2"},
                     Rows(TestServer.Query("SELECT PP_PrintNum, PP_ObjectDate, PP_MachineCount FROM PrintPlan ORDER BY 1")))
        Assert.Empty(Dialogs.All())
    End Sub

    Private Shared Function Table(ByVal aiColumns As Integer, ParamArray aValues() As Object) As DataSet
        Dim loSet As New DataSet()
        Dim ldt = loSet.Tables.Add()
        For i = 0 To aiColumns - 1
            ' Column types come from the first row's values, and the columns are named c0, c1 and
            ' so on.
            ldt.Columns.Add("c" & i, aValues(i).GetType())
        Next
        ' The flat values are cut into rows of aiColumns each. For example, Table(3, a, b, c, d,
        ' e, f) gives two rows.
        For i = 0 To aValues.Length - 1 Step aiColumns
            ldt.Rows.Add(aValues.Skip(i).Take(aiColumns).ToArray())
        Next
        Return loSet
    End Function

    <Fact>
    Public Sub SP_Tmp03_UnittbJoinsCapacityAndProduction()
        ' Capacity (name, max, maxsl, FOR_PRO, type no) joined with production (name, counts, colours);
        ' after the fifth capacity row comes the sheet-fed subtotal; production-only names come last.
        Dim loCapacity = Table(5, "P1", 4L, 2L, "S", "T1", "P2", 0L, 0L, "S", "T2", "P3", 10L, 5L, "S", "T3", "P4", 2L, 1L, "S", "T4", "P5", 4L, 2L, "S", "T5", "W1", 8L, 4L, "W", "T6")
        ' "P1 " carries a trailing space yet joins P1, so the names are matched after trimming.
        Dim loProduced = Table(3, "P1 ", 3L, 8L, "P2", 1L, 4L, "P3", 5L, 10L, "X9", 2L, 6L)
        ' The subtotal adds the first five capacity rows: capacity 20 and 10, produced 3+1+5=9,
        ' giving 45% of 20, and colours 8+4+10=22. W1 follows the subtotal, and X9, which exists
        ' only in production, comes last with its capacity slots empty.
        Assert.Equal({"P1|4|2|3|75%|8|S|T1", "P2|0|0|1|N/A|4|S|T2", "P3|10|5|5|50%|10|S|T3", "P4|2|1||||S|T4", "P5|4|2||||S|T5",
                      "平張印刷機匯總|20|10|9|45%|22|S|T3", "W1|8|4||||W|T6", "X9|||2||6||"},
                     Rows(SP_Tmp03.unittb(loCapacity, loProduced).Tables(0)))

        ' unittb2: the longer table leads and shared names are summed; d1's 對開底面機 is folded into 單雙色機.
        Dim loD1 = Table(3, "單雙色機", 5L, 10L, "對開底面機", 2L, 3L, "四色機", 1L, 4L)
        ' The trailing space again still matches the first name in d1.
        Dim loD2 = Table(3, "單雙色機 ", 1L, 2L, "輪轉機", 4L, 8L)
        ' d1 has more rows and leads. Its second machine name is added into the first, and d2's
        ' matching row is added as well: 5+2+1=8 and 10+3+2=15.
        Assert.Equal({"單雙色機|8|15", "四色機|1|4", "輪轉機|4|8"}, Rows(SP_Tmp03.unittb2(loD1, loD2).Tables(0)))
        ' With the arguments swapped, the folding does not happen: 5+1=6 and 10+2=12, and the
        ' second name keeps its own row. d1 still sets the order as the longer table, and names
        ' found only in d2 follow.
        Assert.Equal({"單雙色機|6|12", "對開底面機|2|3", "四色機|1|4", "輪轉機|4|8"}, Rows(SP_Tmp03.unittb2(loD2, loD1).Tables(0)))
    End Sub

    <Fact>
    Public Sub AuditSP_AuditDataOfAGuideLine()
        ' AuditSP has no builder that reads a row, sends an output or branches; its two-argument Add
        ' types each key from its value.
        Dim loCmd = AuditSP.JOGuideDetGetAuditData("JG-001", 1)
        ' The string key became NVarChar and the Integer became Int, typed from the values alone.
        Expect(loCmd, "JOGuideDetGetAuditData", ("@JOGNum", SqlDbType.NVarChar, Inp, "JG-001"), ("@LineNum", SqlDbType.Int, Inp, 1))
        ' The audit row gives who created and who last changed the line, each with its time.
        Assert.Equal({"U001|2024-04-01 09:30|U002|2024-04-03 16:00"}, Rows(App.GetDataSet(loCmd).Tables(0)))
    End Sub

End Class
