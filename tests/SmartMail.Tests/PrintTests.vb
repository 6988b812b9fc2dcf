''' <summary>
''' Covers the print side: the mail template editor and its page setup round trip, the print mail
''' tab, rich text printing, the label layout editor and the envelope preview. The editor asks for a
''' template name in a modal dialog, so NameDialog must be queued before each Save, and
''' P_frmEditTemplates is pointed at the editor under test before it is shown. PressOK and the Color
''' handler answer dialogs by clicking their OK button, and reflection reaches the color swatch, the
''' preview pages and the envelope text, none of which are public. The rich text test waits for a
''' new PDF in the Personal PDF folder and reads it with pdftotext.
''' </summary>
Public Class PrintTests

    Private Shared Function SaveTemplate(ByVal templateId As Long, ByVal name As String, ByVal text As String, Optional ByVal answer As DialogResult = DialogResult.OK) As List(Of String)
        Using answerer As New DialogAnswerer(answer), editor As New frmEditTemplates
            ' Set before Show so the shared field refers to the editor this helper drives.
            P_frmEditTemplates = editor
            editor.templateId = templateId
            editor.Show()
            editor.TextControl1.Text = text
            ' The margins 50, 60, 70, 80 and a 1100 by 850 page, wider than tall, are the values
            ' the round trip expects to come back unchanged.
            editor.TextControl1.PageMargins = New TXTextControl.PageMargins(50, 60, 70, 80)
            editor.TextControl1.PageSize = New Size(1100, 850)
            editor.btnSave.PerformClick()
            Return answerer.Texts
        End Using
    End Function

    ''' <summary>
    ''' The dialog frmEditTemplates opens with ShowDialog is answered by filling in the name.
    ''' </summary>
    Private Shared Sub NameDialog(ByVal name As String)
        ' Matches the shared P_frmNewMailName instance by reference, so the handler fires only for
        ' that dialog.
        TestHelpers.WhenShown(Function(f) f Is P_frmNewMailName,
                              Sub(f)
                                  P_frmNewMailName.txtName.Text = name
                                  P_frmNewMailName.Button1.PerformClick()
                              End Sub)
    End Sub

    Private Shared Sub PressOK(ByVal title As String)
        ' Finds the form by its caption and clicks the first button captioned OK. First throws if
        ' no such button exists.
        TestHelpers.WhenShown(Function(f) f.Text = title, Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
    End Sub

    Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Shared Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        ' Recursive, depth first: each child is followed by all of its own descendants, so deeply
        ' nested swatches are reached.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) New Control() {c}.Concat(Descendants(c)))
    End Function

    Private Shared Function Margins(ByVal tx As TXTextControl.TextControl) As Integer()
        ' Returns left, top, right, bottom, the order compared against 50, 60, 70, 80.
        Return New Integer() {tx.PageMargins.Left, tx.PageMargins.Top, tx.PageMargins.Right, tx.PageMargins.Bottom}
    End Function

    <Fact>
    Public Sub TemplateSavesListsComesBackAndOverwritesByName()
        TestHelpers.FreshDatabase()
        NameDialog("Letter")
        SaveTemplate(0, "Letter", "Dear <firstname_1>")
        ' This is the only row after a fresh database, so its id belongs to the saved template.
        Dim id As Long = getLongValue(returnSingleRecord("SELECT template_id FROM tbl_templatesMail;", conStr))
        ' Loaded, put through Page Setup and OK without a change, and saved, twice: the text, the
        ' landscape page and the margins stay as they were.
        Dim round As Integer
        ' Rounds 1 and 2 load, pass through Page Setup and save, and round 3 only loads. This
        ' checks that two successive saves keep the values.
        For round = 1 To 3
            Using answerer As New DialogAnswerer, editor As New frmEditTemplates
                P_frmEditTemplates = editor
                editor.templateId = id
                editor.Show()
                Assert.Equal("Dear <firstname_1>", editor.TextControl1.Text)
                Assert.Equal(New Integer() {50, 60, 70, 80}, Margins(editor.TextControl1))
                Assert.Equal(New Size(1100, 850), editor.TextControl1.PageSize)
                ' Exit For leaves the Using block, which still disposes the answerer and the
                ' editor.
                If round = 3 Then Exit For
                ' Queued before the click, because Page Setup is shown from within it.
                PressOK("Page Setup")
                editor.btnPageSetup.PerformClick()
                ' Save asks for a name again. With templateId set, the same name brings no
                ' overwrite question, as the empty Texts check shows.
                NameDialog("Letter")
                editor.btnSave.PerformClick()
                Assert.Empty(answerer.Texts)
            End Using
        Next
        ' Outside en-US the page stays landscape too.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The invariant culture is used instead of en-US to check that PageSetup keeps the
        ' landscape size. The original culture is restored before the assertion.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Using tx As New TXTextControl.TextControl
            tx.PageSize = New Size(1100, 850)
            PressOK("Page Setup")
            ' Call New is VB's way of invoking a method on a new instance that is not kept.
            Call New PageSetup().ShowDialog(tx)
            Threading.Thread.CurrentThread.CurrentCulture = culture
            Assert.Equal(New Size(1100, 850), tx.PageSize)
        End Using
        NameDialog("Letter")
        ' With templateId 0 and an existing name, the editor asks whether to overwrite. Yes
        ' replaces the row, leaving one Letter that contains Second.
        Assert.Equal("This template already exists! Do you want to overwrite it?", SaveTemplate(0, "Letter", "Second", DialogResult.Yes).Single())
        Dim dv As DataView = TestHelpers.Rows("SELECT templateCode FROM tbl_templatesMail WHERE templatename='Letter';")
        Assert.Equal(1, dv.Count)
        Assert.Contains("Second", ByteArrayToString(dv(0)(0)))

        Using answerer As New DialogAnswerer(DialogResult.Yes), main As New frmMain
            main.Show()
            main.TabControl1.SelectedIndex = 5
            ' Single fails unless exactly one template is listed, which confirms the overwrite
            ' added no row.
            Assert.Equal("Letter", main.ListView6.Items.Cast(Of ListViewItem)().Single().Text)
            main.ListView6.Items(0).Selected = True
            ' Yes confirms deleting the template.
            main.MenuItem15.PerformClick()
            Assert.Empty(main.ListView6.Items)
        End Using
    End Sub

    <Fact>
    Public Sub RichTextPrinterMarksEveryPageDemo()
        Dim printer As New RichTextPrinter
        Dim box As New RichTextBox
        ' Two hundred lines run past one page, which the currentPage check relies on.
        box.Text = String.Join(vbLf, Enumerable.Range(1, 200).Select(Function(i) "Line " & i))
        printer.setContentToPrint(box.Rtf)
        Dim pdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        Directory.CreateDirectory(pdfFolder)
        ' The current file count lets the loop below wait for a file this job adds.
        Dim before As Integer = Directory.GetFiles(pdfFolder).Length
        printer.PrintRichTextContents()
        Assert.True(printer.currentPage > 1)
        ' The cups-pdf printer stand-in writes the job as a PDF; each page carries DEMO twice.
        Dim until As Date = Date.Now.AddSeconds(30)
        ' Polls every 200 ms for up to 30 seconds. The extra 500 ms afterwards gives the writer
        ' time to finish the newest file.
        While Directory.GetFiles(pdfFolder).Length = before And Date.Now < until
            Threading.Thread.Sleep(200)
        End While
        Threading.Thread.Sleep(500)
        ' The newest file by write time is taken as this job's output.
        Dim pdf As String = New DirectoryInfo(pdfFolder).GetFiles().OrderBy(Function(f) f.LastWriteTime).Last().FullName
        ' pdftotext with "-" writes the extracted text to standard output, which is read here in
        ' full.
        Dim text As String = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Assert.Equal(printer.currentPage * 2, System.Text.RegularExpressions.Regex.Matches(text, "DEMO").Count)
    End Sub

    <Fact>
    Public Sub PrintMailTabListsEntriesAndStopsAtTheDemo()
        TestHelpers.FreshDatabase()
        executeQuery("INSERT INTO tbl_lists (ListName) VALUES ('Customers');", conStr)
        ' The first entry fills every column the view shows, and the second has only an address,
        ' with no first name.
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, LastName, Company, City, Zip, email, Phone, Fax) VALUES (1, 'Ann', 'Lee', 'Acme', 'Paris', '75001', 'ann@example.test', '555-1', '555-2');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, email) VALUES (1, 'nameless@example.test');", conStr)
        ' InsertMailM binds the template bytes to the ? parameter. ls holds the page size as two
        ' numbers separated by a bar.
        InsertMailM("INSERT INTO tbl_templatesMail (templatename, mt, mb, ml, mr, ls, templateCode) VALUES ('Letter', 100, 100, 100, 100, '850|1100', ?);", conStr, ConvertStringToByteArray("x"))
        Using answerer As New DialogAnswerer, main As New frmMain
            main.Show()
            main.TabControl1.SelectedIndex = 6
            ' The print button starts out disabled.
            Assert.False(main.ButtonP.Enabled)
            ' Choosing both a list and a template fills ListView7 with that list's entries.
            main.cmbListsP.SelectedIndex = 1
            main.cmbTemplatesP.SelectedIndex = 1
            ' An entry without a first name is listed too.
            Assert.Equal(2, main.ListView7.Items.Count)
            Dim item As ListViewItem = main.ListView7.Items(0)
            ' The columns run first, last, company, two address lines, city, state, zip, email,
            ' phone and fax. The missing address lines and state show as empty columns.
            Assert.Equal("Ann|Lee|Acme|||Paris||75001|ann@example.test|555-1|555-2", String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
            item.Selected = True
            main.ButtonP.PerformClick()
            ' StartsWith allows the demo message to carry more text after this sentence.
            Assert.StartsWith("Function not allowed in the demo version!", answerer.Texts.Single())
        End Using
    End Sub

    <Fact>
    Public Sub LabelLayoutSavedInTheEditorIsUsedByTheLabelPrinter()
        TestHelpers.FreshDatabase()
        Using answerer As New DialogAnswerer, edit As New frmLabelPrinterEdit
            edit.Show()
            edit.txtName.Text = "Mine"
            edit.txtRows.Text = "5"
            edit.txtColumns.Text = "2"
            edit.txtVs.Text = "10"
            ' Saves a layout named Mine with 5 rows, 2 columns and txtVs 10. Add shows no message.
            edit.btnAdd.PerformClick()
            Assert.Empty(answerer.Texts)
        End Using
        Using answerer As New DialogAnswerer, printer As New frmLabelPrinter
            printer.Show()
            printer.cmbLblType.SelectedIndex = printer.cmbLblType.Items.IndexOf("Mine")
            ' Choosing Mine copies its columns and rows into the printer's combos.
            Assert.Equal("2", printer.cmbColums.Text)
            Assert.Equal("5", printer.cmbRows.Text)
            ' SetVariables returns ok while the layout fits. A top value of 300 leaves too little
            ' label height, so it returns an empty string and shows the message.
            Assert.Equal("ok", printer.SetVariables())
            printer.txtTop.Text = "300"
            Assert.Equal("", printer.SetVariables())
            Assert.Equal("The Label height is too small or padding values are too big!", answerer.Texts.Single())
        End Using
    End Sub

    <Fact>
    Public Sub EnvelopePreviewLaysOutTheFirstAddress()
        TestHelpers.FreshDatabase()
        executeQuery("INSERT INTO tbl_ListEntries (list_id, FirstName, LastName, Company, Address1, City, State, Zip) VALUES (1, 'Ann', 'Lee', 'Acme', '1 Main St', 'Paris', 'TX', '75460');", conStr)
        Using env As New frmEnvPrinter
            ' dvQ is set before Show so the preview has one address to lay out.
            env.dvQ = TestHelpers.Rows("SELECT entry_id, FirstName, LastName, Company, Address1, Address2, City, State, Zip FROM tbl_ListEntries;")
            env.Show()
            ' Color: the dialog's red swatch, then OK.
            TestHelpers.WhenShown(Function(f) f.Text = "Color",
                                  Sub(f)
                                      ' The swatch type is not public, so it is found by its type
                                      ' name and its InternalColor property is read by reflection.
                                      Dim swatch As Control = Descendants(f).First(Function(c) c.GetType().Name = "SmallColorControl" AndAlso CType(c.GetType().GetProperty("InternalColor").GetValue(c), Color).ToArgb() = Color.Red.ToArgb())
                                      ' OnClick is protected and is invoked through Flags,
                                      ' selecting red just as a click would.
                                      swatch.GetType().GetMethod("OnClick", Flags).Invoke(swatch, New Object() {EventArgs.Empty})
                                      PressOK("Color")
                                  End Sub)
            env.btnColor.PerformClick()
            Dim page As Bitmap = Nothing
            ' page_infos is the private page array of PrintPreviewControl. The handler waits until
            ' it is filled, then copies the first page before closing the dialog.
            Dim pages As Reflection.FieldInfo = GetType(PrintPreviewControl).GetField("page_infos", Flags)
            TestHelpers.WhenShown(Function(f) TypeOf f Is PrintPreviewDialog AndAlso pages.GetValue(CType(f, PrintPreviewDialog).PrintPreviewControl) IsNot Nothing,
                                  Sub(f)
                                      page = New Bitmap(CType(pages.GetValue(CType(f, PrintPreviewDialog).PrintPreviewControl), Printing.PreviewPageInfo())(0).Image)
                                      f.Close()
                                  End Sub)
            env.btnPreview.PerformClick()
            ' strTo is private. Reading it checks the address block: company, name, street, then
            ' city, state and zip on one line.
            Dim strTo = GetType(frmEnvPrinter).GetField("strTo", Flags).GetValue(env)
            Assert.Equal("Acme" & vbCrLf & "Ann Lee" & vbCrLf & "1 Main St" & vbCrLf & "Paris, TX 75460", strTo)
            Dim drawn As New List(Of Color)
            Dim x, y As Integer
            For x = 0 To page.Width - 1
                For y = 0 To page.Height - 1
                    ' Pixels with brightness under 0.9 count as drawn. Each must have R more than
                    ' 40 above G, with G equal to B, showing everything was drawn in the chosen
                    ' red.
                    If page.GetPixel(x, y).GetBrightness() < 0.9 Then drawn.Add(page.GetPixel(x, y))
                Next
            Next
            Assert.NotEmpty(drawn)
            Assert.All(drawn, Sub(c) Assert.True(c.R > c.G + 40 And c.G = c.B))
        End Using
    End Sub

End Class
