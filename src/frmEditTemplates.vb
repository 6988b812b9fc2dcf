''' <summary>
''' Edits the print template templateId, or a new one when it is 0. Margins are in hundredths of
''' an inch and the page size is kept as "width|height", as in tbl_templatesMail.
''' </summary>
Public Class frmEditTemplates

    ''' <summary>
    ''' Set by the caller before the form loads; 0, or an id with no row, leaves the default margins
    ''' and page size and an empty editor.
    ''' </summary>
    Public templateId As Long

    Private Sub frmEditTemplates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Defaults are applied first so a new template, or a row that fails to load, still
            ' gets 100 margins on every side and an 850 x 1100 page.
            TextControl1.PageMargins = New TXTextControl.PageMargins(100, 100, 100, 100)
            TextControl1.PageSize = New Size(850, 1100)
            Dim dv As DataView = returnDataView("SELECT templatename, mt, mb, ml, mr, ls, templateCode FROM tbl_templatesMail WHERE template_id=?;", conStr, templateId)
            If dv.Count > 0 Then
                Me.Text = "Print Template - " & dv.Item(0).Item(0).ToString
                ' The columns are passed in the order ml, mt, mr, mb, which is not the SELECT's
                ' order of mt, mb, ml, mr.
                TextControl1.PageMargins = New TXTextControl.PageMargins(getIntegerValue(dv.Item(0).Item(3).ToString), getIntegerValue(dv.Item(0).Item(1).ToString), getIntegerValue(dv.Item(0).Item(4).ToString), getIntegerValue(dv.Item(0).Item(2).ToString))
                Dim size() As String = dv.Item(0).Item(5).ToString.Split("|"c)
                ' A size that does not split into exactly two parts keeps 850 x 1100; "1100|850"
                ' gives a page 1100 wide and 850 tall.
                If size.Length = 2 Then TextControl1.PageSize = New Size(getIntegerValue(size(0)), getIntegerValue(size(1)))
                ' A null templateCode keeps the editor empty but still uses the row's name,
                ' margins and size.
                If Not dv.Item(0).Item(6) Is System.DBNull.Value Then
                    TextControl1.Load(ByteArrayToString(dv.Item(0).Item(6)), TXTextControl.StringStreamType.RichTextFormat)
                End If
            End If
        Catch ex As Exception
            ' On any error the form still opens, showing whatever was set before the failure.
            handleError(Me.Name, "frmEditTemplates_Load", ex.Message)
        End Try
    End Sub

    Private Sub btnPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSetup.Click
        ' Page setup is only shown when at least one printer is installed.
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            MsgBox("This function requires a printer to run!", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        End If
        Dim setup As New PageSetup
        setup.ShowDialog(TextControl1)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' frmNewMailName is created once and reused through P_frmNewMailName, so every value
            ' it needs is set again before each ShowDialog.
            If P_frmNewMailName Is Nothing Then P_frmNewMailName = New frmNewMailName
            P_frmNewMailName.Mtemplate_Id = templateId
            TextControl1.Save(P_frmNewMailName.templateCode, TXTextControl.StringStreamType.RichTextFormat)
            ' The size is written as "width|height", the same form Load splits apart, e.g. 850 x
            ' 1100 becomes "850|1100".
            P_frmNewMailName.ls = TextControl1.PageSize.Width & "|" & TextControl1.PageSize.Height
            P_frmNewMailName.mt = TextControl1.PageMargins.Top
            P_frmNewMailName.mb = TextControl1.PageMargins.Bottom
            P_frmNewMailName.ml = TextControl1.PageMargins.Left
            P_frmNewMailName.mr = TextControl1.PageMargins.Right
            P_frmNewMailName.ShowDialog()
        Catch ex As Exception
            handleError(Me.Name, "btnSave_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the template as it stands; in the demo RichTextPrinter marks every page DEMO.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                MsgBox("This application requires a printer to run", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
            Dim printer As New RichTextPrinter
            ' The printer receives the editor's current RTF, so unsaved changes print too.
            printer.setContentToPrint(TextControl1.Rtf)
            printer.setMarginTop(TextControl1.PageMargins.Top)
            printer.setMarginBottom(TextControl1.PageMargins.Bottom)
            printer.setMarginLeft(TextControl1.PageMargins.Left)
            printer.setMarginRight(TextControl1.PageMargins.Right)
            ' The layout is passed as text: "True" when the page is wider than it is tall,
            ' otherwise "False".
            printer.setLayOut((TextControl1.PageSize.Width > TextControl1.PageSize.Height).ToString)
            printer.PrintRichTextContents()
        Catch ex As Exception
            handleError(Me.Name, "btnPrint_Click", ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmEditTemplates_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clearing the shared reference makes the next caller create a new form.
        P_frmEditTemplates = Nothing
    End Sub

End Class
