''' <summary>
''' Drives the email template editor from the main window and checks what Save As, the templates
''' tab, editing and deletion do to tbl_Templates. The SaveAs helper queues a handler for the mail
''' form before clicking the File menu item. That handler in turn queues one for the Save As dialog
''' before pressing Save As, so each nested dialog is answered as it opens. DialogAnswerer collects
''' the message boxes shown meanwhile. Each test starts from FreshDatabase, so the row counts and
''' the single template id are exact.
''' </summary>
Public Class EmailTemplateTests

    ''' <summary>
    ''' File > Create New Email Template, html written, Save As with name typed and Save pressed; a
    ''' Save As still open after that is cancelled. Returns the messages shown; editorText is the
    ''' HTML the editor holds if it is still open then (after which it is closed), else Nothing.
    ''' </summary>
    Private Shared Function SaveAs(ByVal name As String, ByVal html As String, Optional ByRef editorText As String = Nothing) As List(Of String)
        ' Collected inside the handler and copied to editorText only after the menu click returns,
        ' because a ByRef parameter cannot be used inside a VB lambda.
        Dim text As String = Nothing
        Using answerer As New DialogAnswerer, main As New frmMain
            main.Show()
            TestHelpers.WhenShown(Function(f) TypeOf f Is frmMailForm,
                                  Sub(f)
                                      Dim mail As frmMailForm = CType(f, frmMailForm)
                                      mail.txtHTMLCode.Text = html
                                      mail.txtPlainText.Text = "Hello [firstname]"
                                      ' Queued before btnSaveAs is clicked, because the Save As
                                      ' dialog is shown from within that click.
                                      TestHelpers.WhenShown(Function(d) TypeOf d Is frmSaveAs,
                                                            Sub(d)
                                                                CType(d, frmSaveAs).TextBox1.Text = name
                                                                CType(d, frmSaveAs).btnSave.PerformClick()
                                                                ' A refused name leaves the dialog up after Save,
                                                                ' and Cancel closes it so the Save As click can
                                                                ' return.
                                                                If d.Visible Then CType(d, frmSaveAs).btnCancel.PerformClick()
                                                            End Sub)
                                      mail.btnSaveAs.PerformClick()
                                      ' The editor is still visible only when the save was
                                      ' refused, so its text is read before closing to show
                                      ' nothing was lost.
                                      If mail.Visible Then
                                          text = mail.txtHTMLCode.Text
                                          mail.btnClose.PerformClick()
                                      End If
                                  End Sub)
            ' The handlers run while the mail form is shown, so every dialog has been answered by
            ' the time this returns.
            main.MenuItem8.PerformClick()
            editorText = text
            Return answerer.Texts
        End Using
    End Function

    <Fact>
    Public Sub SaveAsRefusesAnEmptyNameOrANameInUse()
        TestHelpers.FreshDatabase()
        Dim editorText As String = Nothing
        ' A refused Save As leaves the editor open with its text; a saved one closes it.
        Assert.Equal("Please enter a name for this email template!", SaveAs("", "<p>x</p>", editorText).Single())
        Assert.Equal("<p>x</p>", editorText)
        Assert.Equal("Mail Template Saved!", SaveAs("News", "<p>Hello [firstname]</p>", editorText).Single())
        Assert.Null(editorText)
        ' This is the same name as the saved template, so it is refused and the row count below
        ' stays at 1.
        Assert.Equal("This name already exists!", SaveAs("News", "<p>x</p>", editorText).Single())
        Assert.Equal("<p>x</p>", editorText)
        Assert.Equal(1, TestHelpers.Rows("SELECT * FROM tbl_Templates;").Count)
    End Sub

    <Fact>
    Public Sub TemplateListsPreviewsSavesEditsAndDeletes()
        TestHelpers.FreshDatabase()
        SaveAs("News", "<p>Hello [firstname]</p>")
        ' Only one template exists at this point, so the single record holds its id.
        Dim id As Long = getLongValue(returnSingleRecord("SELECT template_id FROM tbl_Templates;", conStr))
        ' Yes answers the delete confirmation raised by MenuItem16.
        Using answerer As New DialogAnswerer(DialogResult.Yes), main As New frmMain
            main.Show()
            main.TabControl1.SelectedIndex = 2
            Assert.Equal("News", main.ListView3.Items(0).Text)
            main.ListView3.Items(0).Selected = True
            ' Selecting the template writes its preview to a file the browser loads, and reading
            ' that file shows the saved HTML reached the preview.
            Assert.Contains("<p>Hello [firstname]</p>", File.ReadAllText(main.AxWebBrowser1.LocationURL))

            Using mail As New frmMailForm
                mail.templateId = id
                mail.Show()
                Assert.Equal("<p>Hello [firstname]</p>", mail.txtHTMLCode.Text)
                mail.txtHTMLCode.Text = "<p>Changed</p>"
                ' Choosing the text radio before Save is what stores templateType 0, which is
                ' checked below.
                mail.RadioText.Checked = True
                mail.btnSave.PerformClick()
            End Using
            Dim dv As DataView = TestHelpers.Rows("SELECT HTML, templateType FROM tbl_Templates;")
            Assert.Equal("<p>Changed</p>", ByteArrayToString(dv(0)(0)))
            Assert.Equal(0L, CLng(dv(0)(1)))

            main.MenuItem16.PerformClick()
            Assert.Empty(main.ListView3.Items)
        End Using
        ' After the deletion the name is free again, so Save As with it succeeds.
        Assert.Equal("Mail Template Saved!", SaveAs("News", "<p>again</p>").Single())
    End Sub

End Class
