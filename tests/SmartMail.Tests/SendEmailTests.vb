Public Class SendEmailTests

    Private Shared ReadOnly MailDir As String = If(Environment.GetEnvironmentVariable("SMARTMAIL_MAILDIR"), "/tmp/smartmail-mail")

    ''' <summary>
    ''' A list of two entries at example.test (the local SMTP server) and one at unreachable.test,
    ''' and an HTML template with placeholders.
    ''' </summary>
    Private Shared Sub MakeListAndTemplate()
        TestHelpers.FreshDatabase()
        executeQuery("INSERT INTO tbl_lists (ListName) VALUES ('Customers');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, email, City) VALUES (1, 'Ann', 'ann@example.test', 'Paris');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, email, City) VALUES (1, 'Bob', 'bob@example.test', 'Rome');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, email, City) VALUES (1, 'Cy', 'cy@unreachable.test', 'Oslo');", conStr)
        InsertMail("INSERT INTO tbl_Templates (templateName, templateType, HTML, PlainText, deleted) VALUES ('Offer', 1, ?, ?, 0);", conStr, ConvertStringToByteArray("<p>Dear [firstname] of [city]</p>"), ConvertStringToByteArray("Dear [firstname] of [city]"))
    End Sub

    ''' <summary>
    ''' Sends the campaign from the Send Email tab and waits for its record; returns the texts of
    ''' the messages kept by the local SMTP server for this subject.
    ''' </summary>
    Private Shared Function SendCampaign(ByVal main As frmMain, ByVal relay As Boolean, ByVal subject As String) As List(Of String)
        main.TabControl1.SelectedIndex = 4
        main.txtCampaignName.Text = subject
        main.cmbTemplates.SelectedIndex = 1
        main.cmbMailingList.SelectedIndex = 1
        main.txtCompanyName.Text = "Shop"
        main.txtFromEmail.Text = "shop@example.test"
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
        Threading.Thread.Sleep(1000)
        Dim texts As New List(Of String)
        Dim file As String
        For Each file In Directory.GetFiles(Path.Combine(MailDir, "new"))
            Dim text As String = IO.File.ReadAllText(file)
            If text.Contains(subject) Then texts.Add(text)
        Next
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
            Assert.Equal(3, texts.Count)
            Assert.Contains(texts, Function(t) t.Contains("Dear Ann of Paris"))
            Assert.Contains(texts, Function(t) t.Contains("Dear Bob of Rome"))
            Assert.Contains("Operation Completed!", answerer.Texts)
        End Using
        Dim dv As DataView = TestHelpers.Rows("SELECT campaignname, totalsent, good, bad FROM tbl_campaigns;")
        Assert.Equal(subject & "|3|3|0", String.Join("|", dv(0).Row.ItemArray))
    End Sub

    <Fact>
    Public Sub DirectCampaignSendsMultipartMailAndListsTheUnreachableAddress()
        MakeListAndTemplate()
        Dim subject As String = "Direct " & Guid.NewGuid().ToString("N")
        ' Sent in a zone where it is 18:xx now, so a 12-hour Date header would show 06.
        Dim offset As Integer = 18 - Date.UtcNow.Hour
        If offset > 14 Then offset -= 24
        Environment.SetEnvironmentVariable("TZ", "Etc/GMT" & (-offset).ToString("+0;-0;#"))
        TimeZoneInfo.ClearCachedData()
        Try
            Using answerer As New DialogAnswerer, main As New frmMain
                main.Show()
                Dim texts As List(Of String) = SendCampaign(main, False, subject)
                Assert.Equal(2, texts.Count)
                Dim name As String
                For Each name In New String() {"Ann of Paris", "Bob of Rome"}
                    Dim text As String = texts.Single(Function(t) t.Contains("Dear " & name))
                    Dim header As String = text.Substring(0, text.IndexOf(vbCrLf & vbCrLf))
                    Dim body As String = text.Substring(header.Length)
                    Assert.Contains("Content-Type: multipart/alternative", header)
                    Assert.Matches("Date: .* 1[89]:\d\d:\d\d ", header)
                    Dim plain As Integer = body.IndexOf("Content-Type: text/plain")
                    Dim html As Integer = body.IndexOf("Content-Type: text/html")
                    Assert.Contains("Dear " & name, body.Substring(plain, html - plain))
                    Assert.Contains("<p>Dear " & name & "</p>", body.Substring(html))
                Next
                Assert.Equal("cy@unreachable.test", main.ListView5.Items.Cast(Of ListViewItem)().Single().Text)
                main.ListView5.Items(0).Selected = True
                main.btnDleteS.PerformClick()
            End Using
        Finally
            Environment.SetEnvironmentVariable("TZ", Nothing)
            TimeZoneInfo.ClearCachedData()
        End Try
        Assert.Equal("3|2|1", String.Join("|", TestHelpers.Rows("SELECT totalsent, good, bad FROM tbl_campaigns;")(0).Row.ItemArray))
        Assert.Equal(0, TestHelpers.Rows("SELECT * FROM tbl_ListEntries WHERE email='cy@unreachable.test';").Count)
        Assert.Equal(2, TestHelpers.Rows("SELECT * FROM tbl_ListEntries;").Count)
    End Sub

    <Fact>
    Public Sub SendChecksItsFieldsAndRot13TurnsLettersOnly()
        TestHelpers.FreshDatabase()
        Using answerer As New DialogAnswerer, main As New frmMain
            main.Show()
            main.TabControl1.SelectedIndex = 4
            main.btnSendAll.PerformClick()
            main.btnSendTest.PerformClick()
            Assert.Equal(New String() {"Please enter the campaign subject!", "Please enter the campaign subject!"}, answerer.Texts.ToArray())
            Assert.Equal("Uryyb, Jbeyq 42!", main.rot13("Hello, World 42!"))
        End Using
    End Sub

End Class
