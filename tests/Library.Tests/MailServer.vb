Imports System.Diagnostics
Imports System.Net.Sockets

''' <summary>
''' Test helper: runs Debian's aiosmtpd on 127.0.0.1 port 25 (where System.Web.Mail sends) with its
''' Mailbox handler, which writes each message it receives as a file of a maildir that the tests
''' read. Start fails at once when something else already listens on port 25.
''' </summary>
Public Class MailServer
    Implements IDisposable

    Private ReadOnly mProcess As Process
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "erp-mail-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        If Listening() Then Throw New InvalidOperationException("Port 25 of 127.0.0.1 is already taken.")
        mProcess = Process.Start(New ProcessStartInfo("/usr/bin/python3",
            "-m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox """ & Folder & """") With {
            .UseShellExecute = False, .RedirectStandardError = True})
        Dim ldUntil = Date.UtcNow.AddSeconds(20)
        Do Until Listening()
            If mProcess.HasExited Then Throw New InvalidOperationException("aiosmtpd stopped: " & mProcess.StandardError.ReadToEnd())
            If Date.UtcNow > ldUntil Then Dispose() : Throw New TimeoutException("aiosmtpd did not listen on port 25.")
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Private Shared Function Listening() As Boolean
        Try
            Using loClient As New TcpClient("127.0.0.1", 25)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ''' <summary>The messages received so far (the maildir's files).</summary>
    Public Function Messages() As List(Of Mail)
        Dim lsNew = Path.Combine(Folder, "new")
        If Not Directory.Exists(lsNew) Then Return New List(Of Mail)
        Return Directory.GetFiles(lsNew).Select(Function(f) New Mail(File.ReadAllText(f))).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not mProcess.HasExited Then mProcess.Kill()
        mProcess.WaitForExit()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

End Class

''' <summary>One received message: its envelope (aiosmtpd adds X-MailFrom and X-RcptTo), headers and body.</summary>
Public Class Mail
    Public ReadOnly Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Body As String

    Public Sub New(ByVal asRaw As String)
        Dim laParts = asRaw.Replace(vbCrLf, vbLf).Split({vbLf & vbLf}, 2, StringSplitOptions.None)
        Dim lsName As String = Nothing
        For Each lsLine In laParts(0).Split(CChar(vbLf))
            If lsLine.StartsWith(" ") OrElse lsLine.StartsWith(vbTab) Then
                Headers(lsName) &= " " & lsLine.Trim()
            Else
                lsName = lsLine.Substring(0, lsLine.IndexOf(":"c))
                Headers(lsName) = lsLine.Substring(lsName.Length + 1).Trim()
            End If
        Next
        Body = laParts(1)
    End Sub

    Public ReadOnly Property Sender As String
        Get
            Return Headers("X-MailFrom")
        End Get
    End Property

    ''' <summary>The envelope recipients (To and Cc), sorted.</summary>
    Public ReadOnly Property Recipients As String()
        Get
            Return Headers("X-RcptTo").Split(","c).Select(Function(r) r.Trim()).OrderBy(Function(r) r).ToArray()
        End Get
    End Property
End Class
