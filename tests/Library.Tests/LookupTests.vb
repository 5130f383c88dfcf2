''' <summary>
''' Checks how the library's lookup caches get parameters, message texts, control captions, grid
''' layouts and user names from the test database. Some of them go through XML files written beside
''' the program. It also checks how signing in with a language changes what the lookups return. Most
''' tests sign in through TestServer, call a Load, then compare lookups with the database rows.
''' Tests that change rows or files put them back in Finally blocks. Dialogs.Reset lets tests assert
''' that no message box appeared.
''' </summary>
Public Class LookupTests

    Public Sub New()
        Dialogs.Reset()
    End Sub

    ''' <summary>
    ''' The XML cache files are expected in Application.StartupPath.
    ''' </summary>
    Private Shared Function Beside(ByVal asFile As String) As String
        Return Path.Combine(Application.StartupPath, asFile)
    End Function

    ' ----- J6 -----

    <Fact>
    Public Sub ParametersComeFromTheTables()
        TestServer.SignIn()
        SystemPar.Load()
        Assert.Equal("FIQC", SystemPar.GetValue(SystemPar.FailIQCCode))
        ' An unknown code comes back as the code itself, not as empty or Nothing.
        Assert.Equal("NOSUCHPAR", SystemPar.GetValue("NOSUCHPAR"))
        Assert.Equal("5", App.GetSystemPar(SystemPar.OverShipPct))

        CompanyPar.Load()
        ' Called with no argument and with False, the function returns two different parameter
        ' values, here 30 and 600.
        Assert.Equal("30", App.ffnSQLCommandTimeout())
        Assert.Equal("600", App.ffnSQLCommandTimeout(False))
        Assert.Equal("NOSUCHPAR", CompanyPar.GetValue("NOSUCHPAR"))
        ' The value and effective date are saved so Finally can restore them. The date is rendered
        ' as text, which is how Update takes it.
        Dim lsOldValue = CompanyPar.GetValue(CompanyPar.MaxMDIChild)
        Dim lsOldDate = CDate(CompanyPar.GetEffectiveDate(CompanyPar.MaxMDIChild)).ToString("yyyy-MM-dd HH:mm:ss")
        Try
            CompanyPar.Update(CompanyPar.MaxMDIChild, "2026-01-31", "9")
            ' Update writes to the database but not to the cache. The old value stays until the
            ' next Load.
            Assert.Equal(lsOldValue, CompanyPar.GetValue(CompanyPar.MaxMDIChild))
            CompanyPar.Load()
            Assert.Equal("9", CompanyPar.GetValue(CompanyPar.MaxMDIChild))
            Assert.Equal(New Date(2026, 1, 31), CDate(CompanyPar.GetEffectiveDate(CompanyPar.MaxMDIChild)))
            ' The update lands in the row for company HK.
            Assert.Equal("9", TestServer.Query("SELECT COPA_Value FROM CompanyPar WHERE COPA_CompanyCode = 'HK' AND COPA_Code = 'MAXMDICHILD'").Rows(0)(0))
        Finally
            CompanyPar.Update(CompanyPar.MaxMDIChild, lsOldDate, lsOldValue)
            CompanyPar.Load()
        End Try
        Assert.Empty(Dialogs.All())
    End Sub

    ' ----- J7 -----

    <Fact>
    Public Sub MessageTextsAreCachedBesideTheProgramAndSubstituted()
        TestServer.SignIn(EnumLangSeq.ENG)
        ' Deleting the file forces Load to write it again.
        File.Delete(Beside("MsgText.xml"))
        MsgText.Load()
        Assert.True(File.Exists(Beside("MsgText.xml")))
        Assert.Equal("Quantity 12 exceeds the limit 10.", MsgText.GetText("QTYOVER", "12", "10"))
        ' A missing argument leaves its placeholder in the text.
        Assert.Equal("Quantity 12 exceeds the limit ~.", MsgText.GetText("QTYOVER", "12"))
        Assert.Equal("NOSUCHMSG", MsgText.GetText("NOSUCHMSG"))
        TestServer.SignIn(EnumLangSeq.CHT)
        ' The text switches without another Load, so the loaded data covers more than one
        ' language.
        Assert.Equal("數量 12 超過上限 10。", MsgText.GetText("QTYOVER", "12", "10"))

        ' A row added later is read only once the file is written again.
        TestServer.Query("INSERT INTO MsgText VALUES ('LATEMSG', 'I', 'Late `', '遲 `', '迟 `')")
        Try
            ' Load reads the XML file, not the table. The new row stays unknown, so the code comes
            ' back, until XMLLoader.Write rewrites the file.
            MsgText.Load()
            Assert.Equal("LATEMSG", MsgText.GetText("LATEMSG", "A"))
            XMLLoader.Write("MsgText")
            MsgText.Load()
            Assert.Equal("遲 A", MsgText.GetText("LATEMSG", "A"))
        Finally
            ' Removes the row and rewrites the file, so other tests see the original texts in
            ' English.
            TestServer.Query("DELETE FROM MsgText WHERE MSGT_Code = 'LATEMSG'")
            XMLLoader.Write("MsgText")
            MsgText.Load()
            TestServer.SignIn(EnumLangSeq.ENG)
        End Try
    End Sub

    <Fact>
    Public Sub MessageBoxCaptionFollowsTheCategory()
        TestServer.SignIn(EnumLangSeq.ENG)
        ' Rewriting first makes the file match the table, even if an earlier test changed it.
        XMLLoader.Write("MsgText")
        MsgText.Load()
        App.ShowMsgBox("QTYOVER", "12", "10")
        App.ShowMsgBox("SAVEOK", "J001")
        App.ShowMsgBox("DELETEQ", "J001")
        App.ShowMsgBox("NOSUCHMSG")
        Dim laBoxes = Dialogs.All()
        ' The caption follows each message's category. An unknown code shows itself with the
        ' caption "Attention".
        Assert.Equal({"Error", "Information", "Question", "Attention"}, laBoxes.Select(Function(b) b.Caption).ToArray())
        Assert.Equal({"Quantity 12 exceeds the limit 10.", "Record J001 saved.", "Delete J001 ?", "NOSUCHMSG"}, laBoxes.Select(Function(b) b.Text).ToArray())
    End Sub

    ' ----- J8 -----

    <Fact>
    Public Sub CaptionsComeFromTheCachedLabels()
        TestServer.SignIn(EnumLangSeq.ENG)
        File.Delete(Beside("CtrlLbl.xml"))
        CtrlLbl.Load()
        Assert.True(File.Exists(Beside("CtrlLbl.xml")))
        ' Nothing gives the plain caption and "PCP" gives its own variant. A missing control gives
        ' its name, or "" with EmptyString.
        Assert.Equal("Customer", CtrlLbl.GetCaption("frmJobOrder", Nothing, "lblCustomer"))
        Assert.Equal("Customer (PCP)", CtrlLbl.GetCaption("frmJobOrder", "PCP", "lblCustomer"))
        Assert.Equal("btnGone", CtrlLbl.GetCaption("frmJobOrder", "", "btnGone"))
        Assert.Equal("", CtrlLbl.GetCaption("frmJobOrder", "", "btnGone", EnumEmptyCaptionBehaviour.EmptyString))
        ' The row version keeps its type through the XML schema.
        Assert.Equal(1001L, App.ConvertRowVersionToInt64(CtrlLbl.GetTimeStamp("frmJobOrder", "", "btnSave")))
        Assert.Null(CtrlLbl.GetTimeStamp("frmJobOrder", "", "btnGone"))
        TestServer.SignIn(EnumLangSeq.CHS)
        Assert.Equal("保存", CtrlLbl.GetCaption("frmJobOrder", "", "btnSave"))
        TestServer.SignIn(EnumLangSeq.ENG)

        ' The array holds exactly the parts; the empty marker gives none.
        Assert.Equal({"a", "b"}, CtrlLbl.ConvertCaptionList2Array1("a|b"))
        Assert.Empty(CtrlLbl.ConvertCaptionList2Array1("<EMPTY>"))
    End Sub

    <Fact>
    Public Sub GridLayoutsAndListsAreWrittenAndReadBack()
        TestServer.SignIn()
        CtrlGridSeq.Load()
        ' Each GridTemplateType selects one stored text per list and user. An unknown user gives
        ' "".
        Assert.Equal("PrintNum|CustCode|Qty", CtrlGridSeq.GetString("JOMasterList", "U001", GridTemplateType.Sequence))
        Assert.Equal("CustCode", CtrlGridSeq.GetString("JOMasterList", "U001", GridTemplateType.Group))
        Assert.Equal("PrintNum DESC", CtrlGridSeq.GetString("JOMasterList", "U001", GridTemplateType.Sort))
        Assert.Equal("CustCode", CtrlGridSeq.GetGrpString("JOMasterList", "U001"))
        Assert.Equal(2002L, App.ConvertRowVersionToInt64(CtrlGridSeq.GetTimeStamp("JOMasterList", "U002")))
        Assert.Equal("", CtrlGridSeq.GetString("JOMasterList", "U999", GridTemplateType.Sequence))

        ' Grid layouts are read afresh from the database on every load.
        TestServer.Query("UPDATE CtrlGridSeq SET GSEQ_Text_3 = 'Qty DESC' WHERE GSEQ_SPName = 'JOMasterList' AND GSEQ_UserID = 'U002'")
        Try
            CtrlGridSeq.Load()
            Assert.Equal("Qty DESC", CtrlGridSeq.GetString("JOMasterList", "U002", GridTemplateType.Sort))
        Finally
            TestServer.Query("UPDATE CtrlGridSeq SET GSEQ_Text_3 = 'Qty' WHERE GSEQ_SPName = 'JOMasterList' AND GSEQ_UserID = 'U002'")
        End Try

        File.Delete(Beside("Company.xml"))
        File.Delete(Beside("Language.xml"))
        ' Load writes the missing file and returns a DataSet. An unknown type gives Nothing.
        Dim loCompanies = XMLLoader.Load("Company").Tables(0)
        Assert.True(File.Exists(Beside("Company.xml")))
        Assert.Equal({"GD", "HK", "SZ"}, loCompanies.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("COMP_Code"))).ToArray())
        Dim loLanguages = XMLLoader.Load("Language").Tables(0)
        Assert.Equal("繁體中文", loLanguages.Select("LANG_SeqNum = 2")(0)("LANG_Desc"))
        Assert.Null(XMLLoader.Load("NoSuchType"))
        Assert.Empty(Dialogs.All())
    End Sub

    ' ----- J9 -----

    <Fact>
    Public Sub UserNamesLoadOnFirstUseInTheSignedInLanguage()
        TestServer.SignIn(EnumLangSeq.CHT)
        ' After Unload, the first Get call loads the names, which sets Loaded.
        UserName.Unload()
        Try
            Assert.Equal("陳寶", UserName.GetUserName("U002"))
            Assert.True(UserName.Loaded)
            ' For an unknown user, GetUserName returns the code while GetEmployeeName returns "".
            Assert.Equal("U999", UserName.GetUserName("U999"))
            Assert.Equal("黃愛麗", UserName.GetEmployeeName("U001"))
            Assert.Equal("", UserName.GetEmployeeName("U999"))
            ' The names keep the language they were loaded in until Unload.
            TestServer.SignIn(EnumLangSeq.ENG)
            Assert.Equal("陳寶", UserName.GetUserName("U002"))
            UserName.Unload()
            Assert.Equal("Chan Po", UserName.GetEmployeeName("U002"))
        Finally
            UserName.Unload()
        End Try
    End Sub

    ' ----- J10 -----

    <Fact>
    Public Sub ApplicationFactsComeFromTheDatabaseAndTheMachine()
        TestServer.SignIn()
        Assert.Equal("3.1.4.15", App.GetApplicationVersion())
        ' The alert count is returned as text, and an unknown employee gives "0".
        Assert.Equal("2", App.GetAlertMsg(Login.EmplCode))
        Assert.Equal("0", App.GetAlertMsg("E9999"))
        ' GetPlatformID mirrors Environment.OSVersion.Platform.
        Assert.Equal(Environment.OSVersion.Platform, App.GetPlatformID())
        Assert.Empty(Dialogs.All())
    End Sub

End Class
