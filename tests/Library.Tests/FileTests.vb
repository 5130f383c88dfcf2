Imports System.Text.RegularExpressions

''' <summary>
''' Runs the file helpers of FileOperation, App and LogEx against real files, and checks the message
''' boxes they open through Dialogs. Each instance gets its own Guid-named folder.
''' </summary>
Public Class FileTests
    Implements IDisposable

    ' Every file a test writes goes under this folder, which Dispose removes.
    Private ReadOnly msDir As String = Path.Combine(Path.GetTempPath(), "erp-files-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Dialogs.Reset starts the dialog watcher and clears boxes recorded earlier, so the
    ''' Dialogs.All counts in these tests start from zero.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(msDir)
        Dialogs.Reset()
    End Sub

    ''' <summary>
    ''' The recursive delete also removes the nested "out", "x\y" and copied files that the tests
    ''' leave behind.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(msDir, True)
    End Sub

    ''' <summary>The folder as the front end writes it: Windows separators, ending in one.</summary>
    Private ReadOnly Property WinDir As String
        Get
            ' For example, "/tmp/d" becomes "\tmp\d\". With the trailing separator, a test can
            ' append a file name directly.
            Return msDir.Replace("/", "\") & "\"
        End Get
    End Property

    <Fact>
    Public Sub CopyFileOverwritesOnlyWhenAsked()
        Dim lsSource = Path.Combine(msDir, "a.txt"), lsTarget = Path.Combine(msDir, "b.txt")
        File.WriteAllText(lsSource, "new")
        File.WriteAllText(lsTarget, "old")
        Dim lsMsg As String = ""

        ' Without the overwrite flag, copying onto an existing file must fail, fill the message
        ' and leave "old" in the target.
        Assert.False(FileOperation.CopyFile(lsSource, lsTarget, lsMsg))
        Assert.NotEqual("", lsMsg)
        Assert.Equal("old", File.ReadAllText(lsTarget))
        Assert.True(FileOperation.CopyFile(lsSource, lsTarget, lsMsg, True))
        Assert.Equal("new", File.ReadAllText(lsTarget))

        Assert.True(FileOperation.IsFileExit(lsTarget))
        Assert.False(FileOperation.IsFileExit(Path.Combine(msDir, "none.txt")))
        ' An empty path reports False rather than throwing.
        Assert.False(FileOperation.IsFileExit(""))

        Dim lsNested = Path.Combine(msDir, "x", "y")
        Assert.False(FileOperation.IsDirectoryExist(lsNested, lsMsg))
        ' Both missing levels, x and y, are created in one call.
        Assert.True(FileOperation.CreateDirectory(lsNested, lsMsg))
        Assert.True(FileOperation.IsDirectoryExist(lsNested, lsMsg))
        ' Creating a folder that already exists still reports success.
        Assert.True(FileOperation.CreateDirectory(lsNested, lsMsg))
    End Sub

    <Fact>
    Public Sub DownloadCopiesIntoTheFolderOrTheServerTempPath()
        File.WriteAllText(Path.Combine(msDir, "si.pdf"), "pdf")
        Dim lsSource = WinDir & "si.pdf"
        Dim lsOut = Path.Combine(msDir, "out")
        Directory.CreateDirectory(lsOut)

        ' The result is the target folder followed by the source's name, taken after its last
        ' backslash.
        Dim lsSaved = App.DownLoadSIFileToDefaultFilePath(lsSource, WinDir & "out\")
        Assert.Equal(WinDir & "out\si.pdf", lsSaved)
        Assert.Equal("pdf", File.ReadAllText(Path.Combine(lsOut, "si.pdf")))

        ' A missing folder falls back to the server's temp folder, a system parameter.
        TestServer.EnsureStarted()
        ' A connection is needed because the fallback folder is the SystemPar value FileTempPath.
        Assert.True(App.GetConnection())
        ' The unique name keeps this copy apart from other files in the server's shared temp
        ' folder. Finally deletes it.
        Dim lsName = "si-" & Guid.NewGuid().ToString("N") & ".pdf"
        File.Copy(Path.Combine(msDir, "si.pdf"), Path.Combine(msDir, lsName))
        Dim lsTemp = CStr(TestServer.Query("SELECT SYSP_Value FROM SystemPar WHERE SYSP_Code = 'FileTempPath'").Rows(0)(0))
        Try
            ' The expected path joins the parameter and the name with no separator, so the stored
            ' value must end in one.
            Assert.Equal(lsTemp & lsName, App.DownLoadSIFileToDefaultFilePath(WinDir & lsName, WinDir & "missing\"))
            Assert.Equal("pdf", File.ReadAllText(lsTemp & lsName))
        Finally
            File.Delete(lsTemp & lsName)
        End Try
        ' Both downloads, including the fallback, succeed without a message box.
        Assert.Empty(Dialogs.All())

        ' An empty source and a failed copy each tell the user.
        Assert.Null(App.DownLoadSIFileToDefaultFilePath("", WinDir))
        ' An empty source returns Nothing, but a failed copy returns "". Each shows one box, in
        ' that order.
        Assert.Equal("", App.DownLoadSIFileToDefaultFilePath(WinDir & "none.pdf", WinDir & "out\"))
        Dim laSeen = Dialogs.All()
        Assert.Equal(2, laSeen.Count)
        Assert.Equal("File Not Found", laSeen(0).Text)
        Assert.Contains("none.pdf", laSeen(1).Text)
    End Sub

    <Fact>
    Public Sub NamesComeFromThePath()
        Assert.Equal("b.pdf", App.getfilename("C:\a\b.pdf"))
        Assert.Equal("b.pdf", App.getfilename("b.pdf"))
        Assert.Equal("", App.getfilename("C:\a\"))

        ' A timestamp, shaped like the regex, is inserted between the name and its extension.
        Assert.Matches("^C:\\a\\b\d{4}-\d{2}-\d{2} \d{2} \d{2} \d{2}\.pdf$", App.getSourceFilePath("C:\a\b.pdf"))
        ' A name that is only an extension gives Nothing.
        Assert.Null(App.getSourceFilePath(".pdf"))

        Assert.Matches("^DeleteMe\d{8}\d+[\dtn]+$", App._TempFile())
        Assert.StartsWith("DeleteMe", App.ZFileName())
    End Sub

    <Fact>
    Public Sub LogEntriesAreSeparatedByNewLines()
        Dim lsLog = Path.Combine(msDir, "log.txt")
        ' The first entry has no leading newline. Later entries are preceded by
        ' Environment.NewLine, and nothing trails the last.
        LogEx.AppendInfoFile(lsLog, "first")
        Assert.Equal("first", File.ReadAllText(lsLog))
        LogEx.AppendInfoFile(lsLog, "second")
        Assert.Equal("first" & Environment.NewLine & "second", File.ReadAllText(lsLog))
    End Sub

    <Fact>
    Public Sub OpeningAPdfWithoutTheReaderShowsTheError()
        ' Nothing starts a reader here. The box text must equal the message of Win32Exception 2,
        ' which is the exception OpenPFDFile reports.
        App.OpenPFDFile(WinDir & "si.pdf")
        Dim loBox = Dialogs.All().Single()
        Assert.Equal(New ComponentModel.Win32Exception(2).Message, loBox.Text)
    End Sub

End Class
