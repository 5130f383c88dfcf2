''' <summary>
''' Checks start-up: the library must open the database named in the ERPSP.ini that TestServer
''' writes, report a failed login through a dialog, and fill the Login profile and Company rows on
''' sign-in. StartupTests only makes sure the server is running, so GetConnection itself is what
''' gets tested. SignInTests signs in within each test. Both constructors clear the recorded
''' dialogs, so each test asserts only its own boxes.
''' </summary>
Public Class StartupTests

    Public Sub New()
        TestServer.EnsureStarted()
        Dialogs.Reset()
    End Sub

    <Fact>
    Public Sub GetConnectionOpensTheServerNamedInTheIniFile()
        Assert.True(App.GetConnection())
        Assert.Equal("ERP", App.DatabaseName)
        Assert.Equal("127.0.0.1," & TestServer.Port, App.InstanceName)
        Assert.Equal(ConnectionState.Open, App.OpenConnection().State)
        Assert.Empty(Dialogs.All())
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheLoginErrorAndReturnsFalse()
        ' The Finally block restores the real password, because later connections through the ini
        ' file depend on it.
        TestServer.WriteIni("wrong")
        Try
            Assert.False(App.GetConnection())
        Finally
            TestServer.WriteIni("erp-secret")
        End Try
        Dim loBox = Dialogs.All().Single()
        ' The dialog's fields carry the server's login message and the exception type name.
        Assert.StartsWith("Login failed for user 'erp'.", loBox.Fields("txtMessage"))
        Assert.Equal("System.Data.SqlClient.SqlException", loBox.Fields("txtExType"))
    End Sub

End Class

Public Class SignInTests

    Public Sub New()
        Dialogs.Reset()
    End Sub

    <Fact>
    Public Sub KnownUserFillsTheProfileFromTheTables()
        TestServer.SignIn(EnumLangSeq.ENG)

        Assert.Equal("U001", Login.UserID)
        Assert.Equal("HK", Login.CompanyCode)
        Assert.Equal("E1001", Login.EmplCode)
        Assert.Equal("ACC", Login.DepartMent)
        Assert.Equal("English", Login.Language)
        Assert.Equal("Hong Kong Printing Ltd", Login.EngCompanyName)
        Assert.Equal("香港印刷有限公司", Login.Big5CompanyName)
        Assert.Equal("HKD", Login.BaseCurrency)
        ' Company keeps the rows in the order GuangDong, HongKong, ShenZhen.
        Assert.Equal("GD", Company.Code(EnumCompanySeq.GuangDong))
        Assert.Equal("SZ", Company.Code(EnumCompanySeq.ShenZhen))
        Assert.Equal(4, Company.FiscalMonStart(EnumCompanySeq.HongKong))
    End Sub

    <Fact>
    Public Sub WrongPasswordReturnsFalseAndKeepsTheProfile()
        TestServer.SignIn(EnumLangSeq.ENG)
        ' A failed Load returns False without a dialog and leaves the earlier profile untouched.
        Assert.False(Login.Load("bob", "nope", EnumCompanySeq.HongKong, EnumLangSeq.CHT))
        Assert.Equal("U001", Login.UserID)
        Assert.Equal("English", Login.Language)
        Assert.Empty(Dialogs.All())
    End Sub

    <Fact>
    Public Sub ChineseLanguagesUseTheirOwnNames()
        TestServer.SignIn(EnumLangSeq.CHS)
        Assert.Equal("简体中文", Login.Language)
        ' The simplified-Chinese choice maps to language sequence number 3.
        Assert.Equal(3, Login.LangSeqNum)
        TestServer.SignIn(EnumLangSeq.CHT)
        Assert.Equal("繁體中文", Login.Language)
    End Sub

End Class
