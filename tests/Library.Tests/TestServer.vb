Imports System.Diagnostics

''' <summary>
''' Test helper: starts the SQL Server stand-in once for the test run, on a free port, and writes
''' ERPSP.ini beside the program (Application.StartupPath) so the library connects to it. The
''' stand-in stops when this process ends (its standard input closes).
''' </summary>
Public Module TestServer

    Private mProcess As Process
    Public Port As Integer
    Public ReadOnly IniFile As String = Path.Combine(Application.StartupPath, "ERPSP.ini")

    Public Function RepositoryRoot() As String
        Dim lsFolder = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(lsFolder, "stubs", "SqlServer"))
            lsFolder = Path.GetDirectoryName(lsFolder)
        Loop
        Return lsFolder
    End Function

    Public Sub EnsureStarted()
        If mProcess IsNot Nothing Then Return
        Dim lsProgram = Directory.GetFiles(Path.Combine(RepositoryRoot(), "stubs", "SqlServer", "bin"), "SqlServer.dll", SearchOption.AllDirectories).
            OrderByDescending(Function(f) File.GetLastWriteTimeUtc(f)).First()
        Dim loStart As New ProcessStartInfo("dotnet", """" & lsProgram & """ 0") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        mProcess = Process.Start(loStart)
        Dim lsLine = mProcess.StandardOutput.ReadLine()
        Port = CInt(lsLine.Substring("listening on ".Length))
        WriteIni("erp-secret")
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Cleanup()
    End Sub

    Public Sub WriteIni(ByVal asPassword As String, Optional ByVal asExtra As String = "")
        Dim lsServer = "127.0.0.1," & Port
        File.WriteAllText(IniFile, String.Join(vbCrLf, {
            "[Database]",
            "LocalServer=" & lsServer, "DBName=ERP", "UID=erp", "PWD=" & asPassword,
            "PCPServer=" & lsServer, "PCPDBName=PCP", "PCPUID=erp", "PCPPWD=erp-secret",
            "StatesServer=" & lsServer, "StatesDBName=States", "StatesUID=erp", "StatesPWD=erp-secret",
            asExtra, "[Mail]", "Server=127.0.0.1"}))
    End Sub

    ''' <summary>Connects and signs in as alice of HongKong in the given language.</summary>
    Public Sub SignIn(Optional ByVal aLang As EnumLangSeq = EnumLangSeq.ENG)
        EnsureStarted()
        Assert.True(App.GetConnection())
        Assert.True(Login.Load("alice", "pw1", EnumCompanySeq.HongKong, aLang))
    End Sub

    ''' <summary>Runs SQL on the stand-in's database directly (test set-up and checks).</summary>
    Public Function Query(ByVal asSql As String) As DataTable
        EnsureStarted()
        Using loConnection As New SqlClient.SqlConnection("Data Source=127.0.0.1," & Port & "; User ID=erp; Password=erp-secret")
            Dim loTable As New DataTable()
            Using loAdapter As New SqlClient.SqlDataAdapter(asSql, loConnection)
                loAdapter.Fill(loTable)
            End Using
            Return loTable
        End Using
    End Function

    Private Sub Cleanup()
        For Each lsName In {"ERPSP.ini", "MsgText.xml", "CtrlLbl.xml", "CtrlGridSeq.xml", "Company.xml", "Language.xml", "SqlLog.txt", "NonListCtrl.txt"}
            File.Delete(Path.Combine(Application.StartupPath, lsName))
        Next
        If mProcess IsNot Nothing AndAlso Not mProcess.HasExited Then mProcess.Kill()
    End Sub

End Module
