Public Class SendEmailTests

    ''' <summary>
    ''' SMARTMAIL_MAILDIR sets the maildir the local SMTP server writes into, and
    ''' /tmp/smartmail-mail is used when it is unset.
    ''' </summary>
    Private Shared ReadOnly MailDir As String = If(Environment.GetEnvironmentVariable("SMARTMAIL_MAILDIR"), "/tmp/smartmail-mail")

    ''' <summary>
    ''' A list of two entries at example.test (the local SMTP server), one at fallback.test (whose
    ''' first mail host refuses connections, the second is the local server) and one at
    ''' unreachable.test, and an HTML template with placeholders.
    ''' </summary>
    Private Shared Sub MakeListAndTemplate()
        TestHelpers.FreshDatabase()
        executeQuery("INSERT INTO tbl_lists (ListName) VALUES ('Customers');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, email, City) VALUES (1, 'Ann', 'ann@example.test', 'Paris');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, email, City) VALUES (1, 'Bob', 'bob@example.test', 'Rome');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, email, City) VALUES (1, 'Cy', 'cy@unreachable.test', 'Oslo');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, email, City) VALUES (1, 'Dan', 'dan@fallback.test', 'Lima');", conStr)
        ' InsertMail binds the HTML bytes and then the plain text bytes to the two ? parameters in
        ' order. Both parts use the [firstname] and [city] placeholders filled per recipient.
        InsertMail("INSERT INTO tbl_Templates (templateName, templateType, HTML, PlainText, deleted) VALUES ('Offer', 1, ?, ?, 0);", conStr, ConvertStringToByteArray("<p>Dear [firstname] of [city]</p>"), ConvertStringToByteArray("Dear [firstname] of [city]"))
    End Sub

    ''' <summary>
    ''' Sends the campaign from the Send Email tab and waits for its record; returns the texts of
    ''' the messages kept by the local SMTP server for this subject. A control touched from another
    ''' thread than its own throws meanwhile.
    ''' </summary>
    Private Shared Function SendCampaign(ByVal main As frmMain, ByVal relay As Boolean, ByVal subject As String) As List(Of String)
        ' Turned on for the send so that any cross-thread control access throws, and turned off
        ' again once the send completes.
        Control.CheckForIllegalCrossThreadCalls = True
        main.TabControl1.SelectedIndex = 4
        main.txtCampaignName.Text = subject
        main.cmbTemplates.SelectedIndex = 1
        main.cmbMailingList.SelectedIndex = 1
        main.txtCompanyName.Text = "Shop"
        main.txtFromEmail.Text = "shop@example.test"
        ' relay checks rbtMethod2 and its opposite checks rbtMethod1, so exactly one method is on.
        main.rbtMethod2.Checked = relay
        main.rbtMethod1.Checked = Not relay
        main.txtMailServer.Text = "localhost"
        main.txtIP.Text = "example.test"
        main.btnSendAll.PerformClick()
        Dim until As Date = Date.Now.AddSeconds(60)
        ' SendEmailsComplete hides GroupBox4 once the campaign is recorded, then turns the tabs back on.
        While (main.GroupBox4.Visible Or TestHelpers.Rows("SELECT * FROM tbl_campaigns;").Count = 0) And Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Control.CheckForIllegalCrossThreadCalls = False
        ' The extra second gives the SMTP server time to write the last messages into the maildir.
        Threading.Thread.Sleep(1000)
        Dim texts As New List(Of String)
        Dim file As String
        ' Messages are matched by subject, so files from other runs in new are skipped.
        For Each file In Directory.GetFiles(Path.Combine(MailDir, "new"))
            Dim text As String = IO.File.ReadAllText(file)
            If text.Contains(subject) Then texts.Add(text)
        Next
        ' Sorted so the returned order does not depend on the order of the directory listing.
        texts.Sort()
        Return texts
    End Function

    <Fact>
    Public Sub RelayCampaignReachesEachRecipientWithPlaceholdersFilled()
        MakeListAndTemplate()
        Dim subject As String = "Relay " & Guid.NewGuid().ToString("N")
        Using answerer As New DialogAnswerer, main As New frmMain
            main.Show()
            Dim texts As List(Of String) = SendCampaign(main, True, subject)
            Assert.Equal(4, texts.Count)
            Assert.Contains(texts, Function(t) t.Contains("Dear Ann of Paris"))
            Assert.Contains(texts, Function(t) t.Contains("Dear Bob of Rome"))
            Assert.Contains("Operation Completed!", answerer.Texts)
        End Using
        Dim dv As DataView = TestHelpers.Rows("SELECT campaignname, totalsent, good, bad FROM tbl_campaigns;")
        Assert.Equal(subject & "|4|4|0", String.Join("|", dv(0).Row.ItemArray))
    End Sub

    <Fact>
    Public Sub DirectCampaignSendsMultipartMailAndListsTheUnreachableAddress()
        MakeListAndTemplate()
        Dim subject As String = "Direct " & Guid.NewGuid().ToString("N")
        ' Sent in a zone where it is 18:xx now, so a 12-hour Date header would show 06.
        Dim offset As Integer = 18 - Date.UtcNow.Hour
        ' At 09 UTC the offset is 9, so TZ is Etc/GMT-9, which is UTC+9 and puts local time at 18.
        ' At 02 UTC, 16 is over 14 and becomes -8, giving Etc/GMT+8, local 18 on the previous day.
        If offset > 14 Then offset -= 24
        Environment.SetEnvironmentVariable("TZ", "Etc/GMT" & (-offset).ToString("+0;-0;#"))
        ' Clearing the cache makes TimeZoneInfo reread TZ for the local zone.
        TimeZoneInfo.ClearCachedData()
        Try
            Using answerer As New DialogAnswerer, main As New frmMain
                main.Show()
                Dim texts As List(Of String) = SendCampaign(main, False, subject)
                ' Three messages arrive. unreachable.test has no reachable host, while
                ' fallback.test gets through on its second host.
                Assert.Equal(3, texts.Count)
                Dim name As String
                For Each name In New String() {"Ann of Paris", "Bob of Rome", "Dan of Lima"}
                    Dim text As String = texts.Single(Function(t) t.Contains("Dear " & name))
                    ' The headers end at the first blank line, and the body starts at that blank
                    ' line.
                    Dim header As String = text.Substring(0, text.IndexOf(vbCrLf & vbCrLf))
                    Dim body As String = text.Substring(header.Length)
                    Assert.Contains("Content-Type: multipart/alternative", header)
                    ' Allows 18 or 19 in case the send crosses into the next hour. A 12-hour clock
                    ' would give 06 or 07 and fail.
                    Assert.Matches("Date: .* 1[89]:\d\d:\d\d ", header)
                    Dim plain As Integer = body.IndexOf("Content-Type: text/plain")
                    Dim html As Integer = body.IndexOf("Content-Type: text/html")
                    ' The plain part is the text between the two content types, so the plain part
                    ' is expected to come before the HTML part.
                    Assert.Contains("Dear " & name, body.Substring(plain, html - plain))
                    Assert.Contains("<p>Dear " & name & "</p>", body.Substring(html))
                Next
                ' The unreachable address is the only one listed as failed. Deleting it removes
                ' its entry from tbl_ListEntries, which is checked below.
                Assert.Equal("cy@unreachable.test", main.ListView5.Items.Cast(Of ListViewItem)().Single().Text)
                main.ListView5.Items(0).Selected = True
                main.btnDeleteSelected.PerformClick()
            End Using
        Finally
            ' Reset in Finally so later tests run in the machine's own zone even when an assertion
            ' fails.
            Environment.SetEnvironmentVariable("TZ", Nothing)
            TimeZoneInfo.ClearCachedData()
        End Try
        ' 4 attempted, 3 delivered, 1 failed.
        Assert.Equal("4|3|1", String.Join("|", TestHelpers.Rows("SELECT totalsent, good, bad FROM tbl_campaigns;")(0).Row.ItemArray))
        Assert.Equal(0, TestHelpers.Rows("SELECT * FROM tbl_ListEntries WHERE email='cy@unreachable.test';").Count)
        Assert.Equal(3, TestHelpers.Rows("SELECT * FROM tbl_ListEntries;").Count)
    End Sub

    ''' <summary>
    ''' Answers one SMTP session as scripted.test's first mail host (127.0.0.3:25): the greeting
    ''' in two packets, 354 to DATA, "554" to the command named in reject ("MAIL", or "." for the
    ''' message) and "250" to the others. Ends with what it was sent.
    ''' </summary>
    Private Shared Function ScriptedHost(ByVal reject As String) As Threading.Tasks.Task(Of String)
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Parse("127.0.0.3"), 25)
        ' The listener starts before the task so the socket is bound before the client can
        ' connect.
        listener.Start()
        Return Threading.Tasks.Task.Run(Function()
                                             Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                                                 ' Stops listening after the one connection, which
                                                 ' frees the port for the next ScriptedHost call.
                                                 listener.Stop()
                                                 Dim reader As New StreamReader(client.GetStream())
                                                 Dim writer As New StreamWriter(client.GetStream()) With {.NewLine = vbCrLf, .AutoFlush = True}
                                                 writer.WriteLine("220-scripted.test")
                                                 Threading.Thread.Sleep(300)
                                                 writer.WriteLine("220 ready")
                                                 Dim seen As New Text.StringBuilder
                                                 Dim line As String = reader.ReadLine()
                                                 While line IsNot Nothing And line <> "QUIT"
                                                     seen.AppendLine(line)
                                                     If line = "DATA" Then
                                                         writer.WriteLine("354 go ahead")
                                                         ' Reads the message up to the lone dot line.
                                                         ' Afterwards line is ".", so a reject of "." refuses
                                                         ' the whole message.
                                                         While line <> "."
                                                             line = reader.ReadLine()
                                                             seen.AppendLine(line)
                                                         End While
                                                     End If
                                                     ' Any command starting with reject gets 554, so
                                                     ' "MAIL" refuses MAIL FROM. All other commands get
                                                     ' 250.
                                                     writer.WriteLine(If(line.StartsWith(reject), "554 rejected", "250 ok"))
                                                     line = reader.ReadLine()
                                                 End While
                                                 writer.WriteLine("221 bye")
                                                 Return seen.ToString()
                                             End Using
                                         End Function)
    End Function

    <Fact>
    Public Sub TestMessageTakesTheNextHostAfterARefusalAndFailsWhenTheMessageIsRefused()
        MakeListAndTemplate()
        Using answerer As New DialogAnswerer, main As New frmMain
            main.Show()
            main.TabControl1.SelectedIndex = 4
            main.txtCampaignName.Text = "Scripted"
            main.cmbTemplates.SelectedIndex = 1
            main.txtCompanyName.Text = "Shop"
            main.txtFromEmail.Text = "shop@example.test"
            main.txtIP.Text = "example.test"
            main.txtTestEmail.Text = "eve@scripted.test"
            ' The first host refuses the sender; the local server, the next host, takes the message.
            Dim host As Threading.Tasks.Task(Of String) = ScriptedHost("MAIL")
            main.btnSendTest.PerformClick()
            ' Wait returns False if the scripted session did not end within 10 seconds.
            Assert.True(host.Wait(10000))
            ' The first host reads the whole message and refuses it.
            host = ScriptedHost(".")
            main.btnSendTest.PerformClick()
            Assert.True(host.Wait(10000))
            ' A test message has no list entry behind it, so both placeholders are filled with
            ' empty text, leaving two spaces.
            Assert.Contains("Dear  of ", host.Result)
            ' The first send got through on the next host, and the second failed because the
            ' message itself was refused.
            Assert.Equal(New String() {"The test message was sent to eve@scripted.test.", "The test message could not be sent to eve@scripted.test."}, answerer.Texts.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SendChecksItsFieldsAndRot13TurnsLettersOnly()
        TestHelpers.FreshDatabase()
        Using answerer As New DialogAnswerer, main As New frmMain
            main.Show()
            main.TabControl1.SelectedIndex = 4
            ' With every field empty, both buttons stop at the subject check and show the same
            ' message.
            main.btnSendAll.PerformClick()
            main.btnSendTest.PerformClick()
            Assert.Equal(New String() {"Please enter the campaign subject!", "Please enter the campaign subject!"}, answerer.Texts.ToArray())
            ' Ctrl+X in a field cuts; it is not the shortcut of File > Exit.
            main.txtCampaignName.Focus()
            Dim processCmdKey As Reflection.MethodInfo = GetType(TextBox).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' Sends a key-down message (&H100) for Ctrl+X to the text box's ProcessCmdKey. False
            ' means the box did not handle it as a command key, and the window staying visible
            ' shows Exit did not run.
            Assert.False(processCmdKey.Invoke(main.txtCampaignName, New Object() {New Message() With {.Msg = &H100, .WParam = New IntPtr(Keys.X)}, Keys.Control Or Keys.X}))
            Assert.True(main.Visible)
            ' ROT13 shifts each letter 13 places and leaves other characters alone: H becomes U, W
            ' becomes J, and 42 and the punctuation stay.
            Assert.Equal("Uryyb, Jbeyq 42!", main.rot13("Hello, World 42!"))
        End Using
    End Sub

End Class
