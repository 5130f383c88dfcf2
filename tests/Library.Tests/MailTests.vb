''' <summary>J17: mail reaches aiosmtpd on 127.0.0.1 port 25 (ERPSP.ini [Mail] Server), addressed from the look-ups.</summary>
Public Class MailTests
    Implements IDisposable

    ''' <summary>
    ''' Body mixes non-ASCII characters with HTML tags, so the exact comparisons after delivery show
    ''' that the HTML body comes through the UTF-8 encoding unchanged.
    ''' </summary>
    Private Const Body As String = "<p>年報 <b>ready</b></p>"
    ''' <summary>
    ''' The file name is fixed. The constructor writes it, Dispose deletes it, and Sent recognises
    ''' an attachment by this name and by its encoded contents.
    ''' </summary>
    Private ReadOnly msFile As String = Path.Combine(Path.GetTempPath(), "PL001.txt")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts signed in, with no recorded
    ''' dialogs and with a fresh PL001.txt.
    ''' </summary>
    Public Sub New()
        TestServer.SignIn()
        Dialogs.Reset()
        File.WriteAllText(msFile, "packing list PL001")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(msFile)
    End Sub

    ''' <summary>Each message as "subject: sender > sorted recipients", with " +file" when it carries msFile.</summary>
    Private Function Sent(ByVal aoServer As MailServer) As String()
        ' The file's bytes are Base64-encoded. A message only earns " +file" when its body names
        ' PL001.txt and also contains those exact encoded bytes, so a renamed or altered
        ' attachment fails the comparison.
        Dim lsContent = Convert.ToBase64String(File.ReadAllBytes(msFile))
        ' The ordinal sort makes the result independent of delivery order. Recipients keep the
        ' order in which the server reports them.
        Return aoServer.Messages().Select(Function(m) m.Headers("Subject") & ": " & m.Sender & " > " & String.Join(", ", m.Recipients) &
            If(m.Body.Contains("filename=""PL001.txt""") AndAlso m.Body.Contains(lsContent), " +file", "")).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub SendMailDeliversSenderRecipientsSubjectAndHtmlBody()
        Using loServer As New MailServer()
            ' The look-up returns a semicolon-separated list with a trailing separator, and the
            ' send below yields exactly two recipients from it, so the empty entry after the last
            ' separator is dropped.
            Dim lsTo = App.ffnGetAlertEmail("frmJobOrder")
            Assert.Equal("carol.cs@example.test;dave.sales@example.test;", lsTo)
            Assert.True(App.sendMail(lsTo, "Job J0001 ready", Body))

            Dim loMail = loServer.Messages().Single()
            ' The three-argument overload always sends from the ERPSupport2 address.
            Assert.Equal("ERPSupport2@mail.example", loMail.Sender)
            Assert.Equal({"carol.cs@example.test", "dave.sales@example.test"}, loMail.Recipients)
            Assert.Equal("Job J0001 ready", loMail.Headers("Subject"))
            Assert.Equal("text/html; charset=""utf-8""", loMail.Headers("Content-Type"))
            ' Trim allows for line breaks around the delivered body. Everything between them must
            ' match exactly.
            Assert.Equal(Body, loMail.Body.Trim())

            ' A list of only separators and spaces sends nothing.
            Assert.False(App.sendMail(" ; ;  ", "Nothing", Body))
            ' The refused send added no message and, as the next check shows, raised no dialog.
            Assert.Single(loServer.Messages())
            Assert.Empty(Dialogs.All())
        End Using
    End Sub

    <Fact>
    Public Sub OverloadsSetTheirSenderCopyAndAttachment()
        Using loServer As New MailServer()
            Dim lsTo = CStr(App.ffnGetEmployEmail("E2002"))
            Assert.True(App.sendMail(lsTo, "A", Body, msFile))
            ' With an empty sender, this six-argument overload falls back to the SoftWare.Support
            ' address. Its third argument is added as a recipient, and an empty attachment path
            ' attaches nothing.
            Assert.True(App.sendMail("", lsTo, "carol.cs@example.test", "B", Body, ""))
            ' A sender that is given is used as-is, and an empty copy address adds no recipient.
            Assert.True(App.sendMail("erin.creator@example.test", lsTo, "", "C", Body, msFile))
            Assert.True(App.sendMail4MailFrom(lsTo, "erin.creator@example.test", "D", Body))
            ' The two sendMail overloads that take a copy but no sender use the ERPSupport address
            ' instead of ERPSupport2, with or without a file.
            Assert.True(App.sendMailNoAttachment(lsTo, "carol.cs@example.test", "E", Body))
            Assert.True(App.sendMail(lsTo, "carol.cs@example.test", "F", Body, msFile))

            ' Expected lines are in ordinal order, so subjects A to F line up with the calls
            ' above.
            Assert.Equal({
                "A: ERPSupport2@mail.example > dave.sales@example.test +file",
                "B: SoftWare.Support@mail.example > carol.cs@example.test, dave.sales@example.test",
                "C: erin.creator@example.test > dave.sales@example.test +file",
                "D: erin.creator@example.test > dave.sales@example.test",
                "E: ERPSupport@mail.example > carol.cs@example.test, dave.sales@example.test",
                "F: ERPSupport@mail.example > carol.cs@example.test, dave.sales@example.test +file"}, Sent(loServer))
            Assert.Empty(Dialogs.All())
        End Using
    End Sub

    <Fact>
    Public Sub GroupSendOffSendsOneMessagePerAddress()
        Using loServer As New MailServer()
            ' With the last argument False, each address in the list gets its own message, which
            ' carries the copy and the file. The separator followed by a space still splits into
            ' two addresses.
            App.sendMail("dave.sales@example.test; mona.manager@example.test;", "carol.cs@example.test", "Each", Body, msFile, False)
            ' The overload with an explicit sender splits the same way when grouping is off.
            App.sendMail("erin.creator@example.test", "dave.sales@example.test;mona.manager@example.test", "", "From", Body, "", False)
            ' With True, one message goes to every address plus the copy.
            App.sendMail("dave.sales@example.test;mona.manager@example.test", "carol.cs@example.test", "Group", Body, msFile, True)

            Assert.Equal({
                "Each: ERPSupport@mail.example > carol.cs@example.test, dave.sales@example.test +file",
                "Each: ERPSupport@mail.example > carol.cs@example.test, mona.manager@example.test +file",
                "From: erin.creator@example.test > dave.sales@example.test",
                "From: erin.creator@example.test > mona.manager@example.test",
                "Group: ERPSupport@mail.example > carol.cs@example.test, dave.sales@example.test, mona.manager@example.test +file"}, Sent(loServer))
            Assert.Empty(Dialogs.All())
        End Using
    End Sub

    <Fact>
    Public Sub PackingListSubsSendToTheCsSalesCreatorAndOffices()
        Assert.Equal("erin.creator@example.test", App.ffnGetCreatorEmail4PoatAndUpLoad("PL001"))
        Assert.Equal("C002", App.ffnGetCustCode("J0002"))
        ' An unknown job gives an empty string rather than Nothing.
        Assert.Equal("", App.ffnGetCustCode("J9999"))
        Using loServer As New MailServer()
            ' Each call produces two messages, both to carol.cs and the creator erin. One adds
            ' dave.sales and the other mona.manager.
            App.ffuSendEmailToSalesAndCs4PoatAndUpLoad("PL001", "Packed", Body)
            App.ffuSendEmailToSalesAndCs4PoatAndUpLoad("PL001", "Packed_file", Body, msFile)
            ' The overseas subs send a separate message to each office address.
            App.ffuSendEmailToOverseaOfficeEmail4PoatAndUpLoad("PL001", "Shipped", Body)
            App.ffuSendEmailToOverseaOfficeEmail4PoatAndUpLoad("PL001", "Shipped_file", Body, msFile)

            ' Every packing-list sub sends from the ERPSupport2 address.
            Dim lsFrom = ": ERPSupport2@mail.example > "
            Assert.Equal({
                "Packed" & lsFrom & "carol.cs@example.test, dave.sales@example.test, erin.creator@example.test",
                "Packed" & lsFrom & "carol.cs@example.test, erin.creator@example.test, mona.manager@example.test",
                "Packed_file" & lsFrom & "carol.cs@example.test, dave.sales@example.test, erin.creator@example.test +file",
                "Packed_file" & lsFrom & "carol.cs@example.test, erin.creator@example.test, mona.manager@example.test +file",
                "Shipped" & lsFrom & "uk.office@example.test",
                "Shipped" & lsFrom & "us.office@example.test",
                "Shipped_file" & lsFrom & "uk.office@example.test +file",
                "Shipped_file" & lsFrom & "us.office@example.test +file"}, Sent(loServer))
            Assert.Empty(Dialogs.All())
        End Using
    End Sub

    <Fact>
    Public Sub SettlementSubsSendToCreatorFinanceManagersAndOperator()
        Using loServer As New MailServer()
            ' olivia.operator appears on every settlement message. The A variant adds both finance
            ' addresses to the creator.
            App.ffuSendEmailToCreatedByAndFinancing("ST001", "A", Body, msFile)
            App.ffuSendEmailToCreatedBy("ST001", "B", Body, msFile)
            ' The manager variant adds dave.sales and mona.manager instead of the finance
            ' addresses.
            App.ffuSendEmailToCreatedByAndManager("ST001", "C", Body, msFile)
            App.ffuSendEmailToCreatedByForPost("ST001", "D", Body)
            ' ffuSendEmailToFinancing takes no document number and no file.
            App.ffuSendEmailToFinancing("E", Body)

            Dim lsFrom = ": ERPSupport2@mail.example > "
            Assert.Equal({
                "A" & lsFrom & "erin.creator@example.test, frank.finance@example.test, gina.finance@example.test, olivia.operator@example.test +file",
                "B" & lsFrom & "erin.creator@example.test, olivia.operator@example.test +file",
                "C" & lsFrom & "dave.sales@example.test, erin.creator@example.test, mona.manager@example.test, olivia.operator@example.test +file",
                "D" & lsFrom & "erin.creator@example.test, olivia.operator@example.test",
                "E" & lsFrom & "frank.finance@example.test, gina.finance@example.test, olivia.operator@example.test"}, Sent(loServer))
            Assert.Empty(Dialogs.All())
        End Using
    End Sub

    <Fact>
    Public Sub JobInforBuildsOneHtmlLinePerJob()
        ' The separator between fields is "&nbsp " repeated five times, and each job line starts
        ' with <br>.
        Dim lsSpace = "&nbsp &nbsp &nbsp &nbsp &nbsp "
        Assert.Equal(
            "<br>Job Num:J0001" & lsSpace & "Job Name:年報" & lsSpace & "Job English Name:Annual Report" &
            "<br>Job Num:J0002" & lsSpace & "Job Name:目錄" & lsSpace & "Job English Name:Catalogue",
            App.ffnGetJobInforByPakingList4PoatAndUpLoad("PL001"))
    End Sub

    <Fact>
    Public Sub StoppedServerShowsTheErrorAndLogsTheInnerError()
        ' No MailServer is started here, so nothing accepts the connection on port 25 and the send
        ' returns False.
        Assert.False(App.sendMail("carol.cs@example.test", "Server stopped", Body))

        ' Two dialogs are raised: first the error message, then the inner exception's text.
        Dim laTexts = Dialogs.All().Select(Function(d) d.Text).ToArray()
        Assert.Equal(2, laTexts.Length)
        Assert.StartsWith("The following InnerException reported: System.Net.Sockets.SocketException", laTexts(1))
        ' The failure is written to EmailErrorLog, found by subject, with the recipient, the body
        ' and the exception text.
        Dim loLog = TestServer.Query("SELECT EE_ErrorMessage, EE_Body, EE_To FROM EmailErrorLog WHERE EE_Subject = 'Server stopped'").Rows.Cast(Of DataRow).Single()
        Assert.StartsWith("System.Net.Sockets.SocketException", CStr(loLog("EE_ErrorMessage")))
        ' The first dialog's text appears inside the logged error message.
        Assert.Contains(laTexts(0), CStr(loLog("EE_ErrorMessage")))
        Assert.Equal(Body, loLog("EE_Body"))
        Assert.Equal("carol.cs@example.test", loLog("EE_To"))
    End Sub

End Class
