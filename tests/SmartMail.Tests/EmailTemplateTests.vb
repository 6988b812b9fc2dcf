Public Class EmailTemplateTests

    Private Shared Function SaveAs(ByVal name As String, ByVal html As String) As List(Of String)
        Using answerer As New DialogAnswerer, mail As New frmMailForm, saveForm As New frmSaveAs
            mail.Show()
            P_MailForm = mail
            mail.txtHTMLCode.Text = html
            mail.txtPlainText.Text = "Hello [firstname]"
            saveForm.Show()
            saveForm.TextBox1.Text = name
            saveForm.btnSave.PerformClick()
            Return answerer.Texts
        End Using
    End Function

    <Fact>
    Public Sub SaveAsRefusesAnEmptyNameOrANameInUse()
        TestHelpers.FreshDatabase()
        Assert.Equal("Please enter a name for this email template!", SaveAs("", "<p>x</p>").Single())
        Assert.Equal("Mail Template Saved!", SaveAs("News", "<p>Hello [firstname]</p>").Single())
        Assert.Equal("This name already exists!", SaveAs("News", "<p>x</p>").Single())
        Assert.Equal(1, TestHelpers.Rows("SELECT * FROM tbl_Templates;").Count)
    End Sub

    <Fact>
    Public Sub TemplateListsPreviewsSavesEditsAndDeletes()
        TestHelpers.FreshDatabase()
        SaveAs("News", "<p>Hello [firstname]</p>")
        Dim id As Long = getLongValue(returnSingleRecord("SELECT template_id FROM tbl_Templates;", conStr))
        Using answerer As New DialogAnswerer(DialogResult.Yes), main As New frmMain
            main.Show()
            main.TabControl1.SelectedIndex = 2
            Assert.Equal("News", main.ListView3.Items(0).Text)
            main.ListView3.Items(0).Selected = True
            Assert.Contains("<p>Hello [firstname]</p>", File.ReadAllText(main.AxWebBrowser1.LocationURL))

            Using mail As New frmMailForm
                mail.templateId = id
                mail.Show()
                Assert.Equal("<p>Hello [firstname]</p>", mail.txtHTMLCode.Text)
                mail.txtHTMLCode.Text = "<p>Changed</p>"
                mail.RadioText.Checked = True
                mail.btnSave.PerformClick()
            End Using
            Dim dv As DataView = TestHelpers.Rows("SELECT HTML, templateType FROM tbl_Templates;")
            Assert.Equal("<p>Changed</p>", ByteArrayToString(dv(0)(0)))
            Assert.Equal(0L, CLng(dv(0)(1)))

            main.MenuItem16.PerformClick()
            Assert.Empty(main.ListView3.Items)
        End Using
        Assert.Equal("Mail Template Saved!", SaveAs("News", "<p>again</p>").Single())
    End Sub

End Class
