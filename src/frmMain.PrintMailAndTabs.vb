' Main window of a mailing program, with tabs for campaigns, mailing lists and their entries,
' email templates, print templates, sending and printed mailings. Each tab is refilled from the
' database, mostly through returnDataView and FillListView, only when its PubReload flag is set.
' Dialogs opened from menus, the toolbar or buttons are kept in shared P_ fields, and when one
' closes ReloadSelectedTab refreshes the tab in view. A print run goes SetPrinting, then printMail
' (started on a pool thread and moved to the form's thread), then printMailComplete; disableG and
' enableG bracket it, and the Cancel button stops it through stopPrinting. A bulk send runs
' SendEmails through SendEmailsDelegate on a pool thread, while a test send calls it directly and
' waits.
Imports System.Web
Imports System.Web.Mail
Imports System.Drawing.Printing
Imports TXTextControl
Imports System.IO
Imports System.Management

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds every designer control through InitializeComponent; the fields below only exist as
    ''' objects after that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose (disposing = True) releases the designer components; a
        ' finalizer call skips them and goes straight to the base class.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer-created controls; WithEvents lets the Handles clauses in this class attach to their
    ''' events.
    ''' </summary>
    Friend WithEvents AxWebBrowser1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenu4 As System.Windows.Forms.ContextMenu
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupM1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupM2 As System.Windows.Forms.GroupBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    Friend WithEvents ListView6 As System.Windows.Forms.ListView
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuBtnEditMail As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TextControl1 As TXTextControl.TextControl
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnAddRecord As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDeleteAll As System.Windows.Forms.Button
    Friend WithEvents btnDeleteRecord As System.Windows.Forms.Button
    Friend WithEvents btnDeleteSelected As System.Windows.Forms.Button
    Friend WithEvents btnEditRecord As System.Windows.Forms.Button
    Friend WithEvents btnGetIp As System.Windows.Forms.Button
    Friend WithEvents btnSendAll As System.Windows.Forms.Button
    Friend WithEvents btnSendTest As System.Windows.Forms.Button
    Friend WithEvents cmbMailingList As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTemplates As System.Windows.Forms.ComboBox
    Friend WithEvents lblListName As System.Windows.Forms.Label
    Friend WithEvents rbPTp0 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtMethod1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtMethod2 As System.Windows.Forms.RadioButton
    Friend WithEvents toolbarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolbarImageList As System.Windows.Forms.ImageList
    Friend WithEvents txtCampaignName As System.Windows.Forms.TextBox
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents txtDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtFromEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtIP As System.Windows.Forms.TextBox
    Friend WithEvents txtMailServer As System.Windows.Forms.TextBox
    Friend WithEvents txtTestEmail As System.Windows.Forms.TextBox

#End Region

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents ListView7 As System.Windows.Forms.ListView
    Friend WithEvents btnEnvelopes As System.Windows.Forms.Button
    Friend WithEvents btnLabels As System.Windows.Forms.Button
    Friend WithEvents ButtonP As System.Windows.Forms.Button
    Friend WithEvents cmbListsP As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTemplatesP As System.Windows.Forms.ComboBox
    Friend WithEvents btnPrintFull As System.Windows.Forms.Button
    Friend WithEvents btnCancelP As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents rbPTp2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextControl2 As TXTextControl.TextControl
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents rbPTp4 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Shared between btnCancelP_Click, which sets it, and printMail, which polls it between rows;
    ''' both run on the form's thread, and the Application.DoEvents call in printMail is what lets
    ''' the click run during a print.
    ''' </summary>
    Dim stopPrinting As Boolean

    ''' <summary>
    ''' Only ButtonP and btnPrintFull are turned off here; the label and envelope buttons have their
    ''' own pair of methods below.
    ''' </summary>
    Public Sub DisableButtonsPrint()
        ButtonP.Enabled = False
        btnPrintFull.Enabled = False
    End Sub

    Public Sub EnableButtonsPrintL()
        btnLabels.Enabled = True
        btnEnvelopes.Enabled = True
    End Sub

    Public Sub DisableButtonsPrintL()
        btnLabels.Enabled = False
        btnEnvelopes.Enabled = False
    End Sub

    ''' <summary>
    ''' Looks up the list chosen in cmbListsP and hands its addresses to the label printer dialog.
    ''' </summary>
    Private Sub btnLabels_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLabels.Click
        Dim k As Long
        Dim strQuery As String
        Dim dv As DataView

        ' Single quotes in the list name are doubled so the name stays one SQL string literal; for
        ' example O'Brien becomes O''Brien.
        k = getLongValue(returnSingleRecord("SELECT list_id from tbl_lists where ListName='" & Replace(cmbListsP.Text, "'", "''") & "';", conStr))
        strQuery = "SELECT entry_id,  FirstName, LastName,  Company, Address1, Address2, City, State, Zip FROM tbl_ListEntries " & _
        " WHERE list_id=" & k & ";"

        ' When no list has that name, k holds whatever getLongValue returns for the empty lookup,
        ' the entry query finds no rows and the message below is shown.
        dv = returnDataView(strQuery, conStr)
        If dv.Count < 1 Then
            MsgBox("There are no addresses on this list!", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        End If

        ' The dialog instance is kept in P_frmLabelPrinter and reused, so dvQ must be set again
        ' before every ShowDialog to show the current list.
        If P_frmLabelPrinter Is Nothing Then
            P_frmLabelPrinter = New frmLabelPrinter
            P_frmLabelPrinter.dvQ = dv
            P_frmLabelPrinter.ShowDialog()
        Else
            P_frmLabelPrinter.dvQ = dv
            P_frmLabelPrinter.ShowDialog()
        End If


    End Sub

    ''' <summary>
    ''' Same flow as btnLabels_Click, but the addresses go to the envelope printer dialog.
    ''' </summary>
    Private Sub btnEnvelopes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnvelopes.Click
        Dim k As Long
        Dim strQuery As String
        Dim dv As DataView

        k = getLongValue(returnSingleRecord("SELECT list_id from tbl_lists where ListName='" & Replace(cmbListsP.Text, "'", "''") & "';", conStr))
        strQuery = "SELECT entry_id,  FirstName, LastName,  Company, Address1, Address2, City, State, Zip FROM tbl_ListEntries " & _
        " WHERE list_id=" & k & ";"

        dv = returnDataView(strQuery, conStr)
        If dv.Count < 1 Then
            MsgBox("There are no addresses on this list!", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        End If

        ' The envelope dialog is likewise reused; dvQ is reassigned on every open.
        If P_frmEnvPrinter Is Nothing Then
            P_frmEnvPrinter = New frmEnvPrinter
            P_frmEnvPrinter.dvQ = dv
            P_frmEnvPrinter.ShowDialog()
        Else
            P_frmEnvPrinter.dvQ = dv
            P_frmEnvPrinter.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Menu entries and the matching toolbar buttons share the Load... methods, so both paths
    ''' refresh the tab in view in the same way.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        LoadNewListForm()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        LoadListForm()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        ' 0 is the id passed here, as from the toolbar; editing from ListView3 passes the selected
        ' template's id instead.
        LoadMailForm(0)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Application.Exit()
    End Sub
    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Try
            ' Opens the help page in the default browser; a failure to start it is passed to
            ' handleError rather than thrown.
            System.Diagnostics.Process.Start("http://www.vendor.example/software/smartmailer/help/")
        Catch ex As Exception
            handleError(Me.Name, "MenuItem4_Click", ex.Message)
        End Try

    End Sub
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ' The About dialog is created once and then reused for later opens.
        If P_frmAbout Is Nothing Then
            P_frmAbout = New frmAbout
            P_frmAbout.ShowDialog()
        Else
            P_frmAbout.ShowDialog()
        End If
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        LoadMailEditor(0)
    End Sub

    ''' <summary>
    ''' Prints only the rows the user has already selected in ListView7.
    ''' </summary>
    Private Sub ButtonP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonP.Click
        SetPrinting()
    End Sub
    Private Sub btnPrintFull_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintFull.Click
        Dim lvi As ListViewItem

        ' An empty ListView7 does nothing at all; otherwise every row is selected first, so
        ' printMail, which prints only selected rows, prints the whole list.
        If ListView7.Items.Count > 0 Then
            For Each lvi In ListView7.Items
                lvi.Selected = True
            Next
            ' Focus moves to ListView7 so the selection just made is shown as active while the
            ' print dialog is up.
            ListView7.Focus()

            SetPrinting()
        End If
    End Sub

#Region "Print"

    ''' <summary>
    ''' Starts a print run from a background thread after the user picks a printer. o_MyDelegateP and
    ''' o_MyCallbackP must already be assigned, since BeginInvoke is called on them.
    ''' </summary>
    Public Sub SetPrinting()
        ' Cleared before anything else, so a Cancel left over from an earlier run cannot stop this
        ' one.
        stopPrinting = False


        If boolDemo = True Then
            MsgBox("Function not allowed in the demo version!  Please purchase a license from http://www.vendor.example.", MsgBoxStyle.Information, P_ApplicationName)
            Exit Sub
        End If

        Dim j As Integer
        'getting list of local printers 
        j = PrinterSettings.InstalledPrinters.Count
        ' InstalledPrinters.Count is 0 when no printer is installed; the print dialog is then
        ' never shown.
        If j = 0 Then
            MsgBox("This application requires a printer to run", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        End If

        Dim oPrintDialog As New PrintDialog()
        ' The dialog writes the chosen printer into PrintDocument2's PrinterSettings, and that is
        ' the document TextControl2.Print uses later in printMail.
        oPrintDialog.Document = PrintDocument2

        If oPrintDialog.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        ' Keeps the name of the printer the user picked.
        prName = oPrintDialog.PrinterSettings.PrinterName


        ' printMail starts on a pool thread and at once Invokes itself onto this form's thread.
        ' That thread is busy in this method until it returns, so disableG below always runs
        ' before the first page is filled.
        o_MyDelegateP.BeginInvoke(o_MyCallbackP, Nothing)

        ' Locks the print controls and tabs for the run; printMailComplete calls enableG to undo
        ' this.
        disableG()

    End Sub

    ''' <summary>
    ''' Set by SetPrinting from the print dialog's chosen printer.
    ''' </summary>
    Private prName As String
    ''' <summary>
    ''' Created with the form; SetPrinting starts it with BeginInvoke, and printMail passes it to
    ''' Me.Invoke to run again on the form's thread.
    ''' </summary>
    Private o_MyDelegateP As New printMailDelegate(AddressOf printMail)
    Private o_MyCallbackP As New System.AsyncCallback(AddressOf printMailComplete)
    ''' <summary>
    ''' Matches SendEmails; good and bad are ByRef, so a direct call, as in btnSendTest_Click,
    ''' returns the counts in the caller's variables.
    ''' </summary>
    Public Delegate Function SendEmailsDelegate(ByVal dv As DataView, ByVal fromName As String, ByVal fromEmail As String, ByVal subject As String, ByVal mailType As Integer, ByVal altText As String, ByVal html As String, ByVal server As String, ByRef good As Integer, ByRef bad As Integer) As Boolean
    ''' <summary>
    ''' Takes no arguments, because printMail reads everything it needs from the form's controls.
    ''' </summary>
    Delegate Function printMailDelegate() As Boolean

    ''' <summary>
    ''' Only raises the flag; printMail checks it before each row and clears it when it stops.
    ''' </summary>
    Private Sub btnCancelP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelP.Click
        'tell the poor baby to stop printing
        stopPrinting = True

    End Sub
    ''' <summary>
    ''' Fills the mail template with the selected ListView7 rows and prints perPage contacts per page.
    ''' Each contact goes into numbered placeholders such as &lt;firstname_1&gt; and
    ''' &lt;firstname_2&gt;. A page prints once all perPage slots are filled, and then the template is
    ''' restored from templateText for the next page. Example: with perPage = 2, four selected rows
    ''' print two pages, one after the second row and one after the fourth; a last page that is not
    ''' full prints after the last selected row, with its empty slots blank. Started on a pool
    ''' thread, it runs itself on the form's thread, which owns ListView7, ProgressBar1 and
    ''' TextControl2, and lets that thread handle its messages (Cancel) between rows.
    ''' </summary>
    Public Function printMail() As Boolean
        ' On a pool thread this re-enters printMail on the form's thread and blocks until it
        ' finishes; the Object that Invoke returns is converted to the Boolean result.
        If Me.InvokeRequired Then Return Me.Invoke(o_MyDelegateP)
        Try
            Dim i, p As Integer
            Dim firstName, company, address1, address2, lastName, city, state, phone, fax, Email, zip As String
            Dim count As Integer
            Dim ds As DataSet
            Dim strQuery As String
            Dim rows As Integer

            Dim sizeParts() As String
            Dim slot, page_length, page_width, msgTop, msgBot, msgLeft, msgRight, printedRows, selectedRows, perPage As Integer
            Dim printSettings As PageSettings
            Dim ssc As System.Drawing.Printing.StandardPrintController
            Dim setup As PageSetup
            Dim pageText, sizeText, templateText As String
            Dim strStreamType As TXTextControl.StringStreamType
            Dim pageSize As Size
            Dim printHeight, printWidth As Double


            ' count covers every row; the loops below look at all of them and act only on the
            ' selected ones.
            count = ListView7.Items.Count

            pageText = ""
            If count > 0 Then

                'checking how many are selected
                For i = 0 To count - 1
                    If ListView7.Items(i).Selected = True Then
                        selectedRows += 1
                    End If
                Next

                ' selectedRows sets both the progress bar's range and when the last, possibly
                ' part-filled, page is printed.
                If selectedRows > 0 Then

                    ProgressBar1.Minimum = 0
                    ProgressBar1.Maximum = selectedRows
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = True

                    ' The template is looked up by its name in cmbTemplatesP; the columns come
                    ' back as item 1 to 4 for the top, bottom, left and right margins, item 5 for
                    ' the size text and item 6 for the template bytes.
                    strQuery = "SELECT templatename,mt, mb, ml, mr, ls, templateCode FROM tbl_templatesMail where templatename='" & Replace(cmbTemplatesP.Text, "'", "''") & "';"
                    ds = returnDataSet(strQuery, conStr)


                    ' With no table or no row, pageText stays "" and nothing is printed, but the
                    ' progress bar is still reset below.
                    If ds.Tables.Count = 1 Then
                        rows = ds.Tables(0).Rows.Count
                        If rows > 0 Then
                            msgTop = getIntegerValue(ds.Tables(0).Rows(0).Item(1).ToString)
                            msgBot = getIntegerValue(ds.Tables(0).Rows(0).Item(2).ToString)
                            msgLeft = getIntegerValue(ds.Tables(0).Rows(0).Item(3).ToString)
                            msgRight = getIntegerValue(ds.Tables(0).Rows(0).Item(4).ToString)
                            ' The size text has the form width|height; "850|1100" gives page_width
                            ' 850 and page_length 1100.
                            sizeText = ds.Tables(0).Rows(0).Item(5).ToString
                            ' A NULL templateCode leaves pageText empty, which skips the print
                            ' loop below.
                            If ds.Tables(0).Rows(0).Item(6) IsNot System.DBNull.Value Then
                                Dim bytes() As Byte = CType(ds.Tables(0).Rows(0).Item(6), Byte())
                                If bytes IsNot Nothing Then
                                    If bytes.Length > 0 Then
                                        pageText = ByteArrayToString(bytes) & ""
                                    End If
                                End If
                            End If
                            ' Blank size text, or text without exactly one bar (for example
                            ' "850"), falls back to 850 by 1100.
                            If sizeText.Length = 0 Then
                                page_width = 850
                                page_length = 1100

                            Else
                                sizeParts = sizeText.Split("|"c)
                                If sizeParts.Length = 2 Then
                                    page_width = getIntegerValue(sizeParts(0))
                                    page_length = getIntegerValue(sizeParts(1))
                                Else
                                    page_width = 850
                                    page_length = 1100
                                End If
                            End If

                            ' Each part falls back on its own when it reads as 0, so "0|1400"
                            ' gives 850 by 1400.
                            If page_width = 0 Then
                                page_width = 850
                            End If
                            If page_length = 0 Then
                                page_length = 1100
                            End If

                        End If
                    End If

                    ' templateText keeps the unfilled template, and each page starts again from
                    ' it.
                    If pageText <> "" Then
                        templateText = pageText
                        'start of the table row
                        slot = 1
                        ' One contact per page unless the two- or four-per-page radio button is
                        ' checked; if both were checked, four wins because it is tested last.
                        perPage = 1
                        If rbPTp2.Checked = True Then
                            perPage = 2
                        End If
                        If rbPTp4.Checked = True Then
                            perPage = 4
                        End If
                        For p = 0 To count - 1
                            ' The loop runs on the form's thread, so this pumps its messages;
                            ' without it the Cancel click could not be handled until printing
                            ' ended.
                            Application.DoEvents()
                            If stopPrinting = True Then 'hey baby, yes, trying to stop
                                Me.ProgressBar1.Value = 0
                                stopPrinting = False
                                Exit Function
                            End If
                            If ListView7.Items(p).Selected = True Then
                                ' printedRows counts selected rows handled so far and is compared
                                ' with selectedRows to detect the last one.
                                printedRows += 1
                                ' Each ListView7 row must carry at least 11 subitems in this
                                ' order: first name, last name, company, address 1, address 2,
                                ' city, state, zip, email, phone, fax (as reloadPrintEntries fills them).
                                firstName = ListView7.Items(p).SubItems(0).Text
                                ' SubItems(0) is the item's own text, so the first name is the
                                ' row's main column and the other fields follow in column order.
                                lastName = ListView7.Items(p).SubItems(1).Text
                                company = ListView7.Items(p).SubItems(2).Text
                                address1 = ListView7.Items(p).SubItems(3).Text
                                address2 = ListView7.Items(p).SubItems(4).Text
                                city = ListView7.Items(p).SubItems(5).Text
                                state = ListView7.Items(p).SubItems(6).Text
                                zip = ListView7.Items(p).SubItems(7).Text
                                phone = ListView7.Items(p).SubItems(9).Text
                                fax = ListView7.Items(p).SubItems(10).Text
                                Email = ListView7.Items(p).SubItems(8).Text

                                ' Only this slot's numbered placeholders are filled; with perPage
                                ' = 2, the second contact on a page fills <firstname_2> and so on.
                                pageText = pageText.Replace("<firstname_" & slot & ">", firstName)
                                pageText = pageText.Replace("<lastname_" & slot & ">", lastName)
                                pageText = pageText.Replace("<company_" & slot & ">", company)
                                pageText = pageText.Replace("<address1_" & slot & ">", address1)
                                ' An empty second address also removes the RTF \line before its
                                ' placeholder, so the address block has no blank line.
                                If address2 = "" Then
                                    pageText = pageText.Replace("\line <address2_" & slot & ">", address2)
                                    pageText = pageText.Replace("<address2_" & slot & ">", address2)
                                End If
                                pageText = pageText.Replace("<address2_" & slot & ">", address2)
                                pageText = pageText.Replace("<city_" & slot & ">", city)
                                pageText = pageText.Replace("<state_" & slot & ">", state)
                                pageText = pageText.Replace("<zip_" & slot & ">", zip)
                                ' These placeholders carry no slot number, so the first contact on
                                ' a page fills all of them and later contacts on that page find
                                ' none left.
                                pageText = pageText.Replace("<phone>", phone)
                                pageText = pageText.Replace("<fax>", fax)
                                pageText = pageText.Replace("<email>", Email)

                                slot = slot + 1

                                ' Example with perPage = 4: slots 1 to 4 are filled, slot reaches 5,
                                ' and the page prints; so does the last selected row's page.
                                If slot > perPage Or printedRows = selectedRows Then
                                    ' Blanks the slots no contact filled. With perPage = 4 and
                                    ' three contacts left, slot is 4 and the pattern is <…_[4-4]>;
                                    ' with perPage = 2 and one contact, it is <…_[2-2]>. The
                                    ' bracket range works because slot and perPage are single
                                    ' digits.
                                    If slot <= perPage Then pageText = System.Text.RegularExpressions.Regex.Replace(pageText, "<(firstname|lastname|company|address1|address2|city|state|zip)_[" & slot & "-" & perPage & "]>", "")
                                    'load page here
                                    strStreamType = StringStreamType.RichTextFormat
                                    ' The filled template is loaded into TextControl2 as RTF, so
                                    ' templateCode must hold RTF text.
                                    TextControl2.Load(pageText, strStreamType)

                                    ' The size and margins from the template row are applied to
                                    ' TextControl2 before each page, and its settings then drive
                                    ' the printer settings below.
                                    pageSize.Width = page_width
                                    pageSize.Height = page_length
                                    TextControl2.PageMargins.Top = msgTop
                                    TextControl2.PageMargins.Bottom = msgBot
                                    TextControl2.PageMargins.Left = msgLeft
                                    TextControl2.PageMargins.Right = msgRight
                                    TextControl2.PageSize = pageSize
                                    ' create the controller that the print engine will use 
                                    ' [a simple high-quality controller]
                                    ssc = New System.Drawing.Printing.StandardPrintController()
                                    ' assign the controller to the printer document
                                    PrintDocument2.PrintController = ssc
                                    ' setup the pages to the page size and
                                    ' margins like in the WYSIWYG presentation
                                    printWidth = TextControl2.PageSize.Width
                                    ' Read back from TextControl2 after it was set, so the
                                    ' orientation test uses the page size the control actually
                                    ' holds.
                                    printHeight = TextControl2.PageSize.Height
                                    ' printSettings is the document's own DefaultPageSettings object. The
                                    ' orientation, margins and paper size set below therefore stay
                                    ' on PrintDocument2 for the following pages too.
                                    printSettings = PrintDocument2.DefaultPageSettings
                                    ' A page wider than it is tall prints landscape, any other
                                    ' portrait.
                                    If printWidth > printHeight Then
                                        printSettings.Landscape = True
                                    Else
                                        printSettings.Landscape = False
                                    End If


                                    ' The printer margins copy TextControl2's, so the printed
                                    ' layout matches the on-screen page.
                                    printSettings.Margins.Top = TextControl2.PageMargins.Top
                                    printSettings.Margins.Bottom = TextControl2.PageMargins.Bottom
                                    printSettings.Margins.Left = TextControl2.PageMargins.Left
                                    printSettings.Margins.Right = TextControl2.PageMargins.Right

                                    ' setting the page size and orientation

                                    ' setting a page size type not supported by Microsoft
                                    setup = New PageSetup

                                    ' The paper size comes from PageSetup.GetTxPaperSize, given
                                    ' TextControl2's page size and the orientation just chosen.
                                    printSettings.PaperSize = setup.GetTxPaperSize(TextControl2.PageSize, printSettings.Landscape)

                                    printSettings.PrinterSettings.PrinterName = PrintDocument2.PrinterSettings.PrinterName

                                    ' Each page is printed at once, inside the loop, so every
                                    ' filled page becomes its own print job.
                                    TextControl2.Print(PrintDocument2)


                                    ' The bar moves a full page's worth even for a part-filled
                                    ' last page; Increment stops at Maximum, so with three
                                    ' contacts and perPage = 2 the bar goes to 2 and then to 3.
                                    ProgressBar1.Increment(perPage)
                                    ProgressBar1.Focus()
                                    ProgressBar1.Refresh()
                                    ' Resets for the next page: slot 1 again and a fresh copy of
                                    ' the template.
                                    slot = 1
                                    pageText = templateText
                                End If
                            End If
                        Next

                    End If
                    ' Reached after the loop, or at once when no template text was found; it hides
                    ' the bar until the next run.
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = False
                Else
                    ' Rows exist but none is selected.
                    MsgBox("No entries are selected for printing.", MsgBoxStyle.Information, P_ApplicationName)
                End If
            Else
                ' ListView7 is empty.
                MsgBox("No entries are selected for printing.", MsgBoxStyle.Information, P_ApplicationName)
            End If
        Catch ex As Exception
            ' handle general errors 
            Me.ProgressBar1.Value = 0
            ' After an error the flag is cleared too, so the next run does not stop at its first
            ' row.
            stopPrinting = False
            handleError(Me.Name, "printMail", ex.Message)
        End Try

        ' Also runs after a normal finish; only the Cancel path leaves the function earlier.
        Me.ProgressBar1.Value = 0
        stopPrinting = False

    End Function

    ''' <summary>
    ''' Callback for the asynchronous printMail; it runs again on the form's thread, which owns the
    ''' controls. Errors from EndInvoke are swallowed so enableG always runs and the print controls
    ''' come back.
    ''' </summary>
    Private Sub printMailComplete(ByVal ar As IAsyncResult)
        ' The callback arrives on a pool thread, so it posts itself to the form's thread before it
        ' touches any control.
        If Me.InvokeRequired Then
            Me.BeginInvoke(o_MyCallbackP, ar)
            Exit Sub
        End If
        Try
            ' The IAsyncResult from a delegate's BeginInvoke is an AsyncResult, whose
            ' AsyncDelegate is the printMailDelegate that was started; EndInvoke completes that
            ' call.
            Dim caller As printMailDelegate = DirectCast(ar, System.Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate
            caller.EndInvoke(ar)
            Me.ProgressBar1.Value = 0
            stopPrinting = False

        Catch ex As Exception
            ' handle general errors
        End Try

        ' Outside the Try, so the print controls come back even when EndInvoke throws.
        enableG()
    End Sub

    ''' <summary>
    ''' Each flag set here is the reverse of the one disableG sets.
    ''' </summary>
    Public Sub enableG()
        GroupBox2.Enabled = True
        btnLabels.Enabled = True
        btnEnvelopes.Enabled = True
        ButtonP.Enabled = True
        btnPrintFull.Enabled = True
        btnCancelP.Enabled = False
        ToolBar2.Enabled = False
        MenuItem3.Enabled = False
        EnablePagesP()
    End Sub


    ''' <summary>
    ''' Locks the print controls and enables btnCancelP for the length of a print run.
    ''' </summary>
    Public Sub disableG()
        GroupBox2.Enabled = False
        btnLabels.Enabled = False
        btnEnvelopes.Enabled = False
        ButtonP.Enabled = False
        btnPrintFull.Enabled = False
        btnCancelP.Enabled = True
        ToolBar2.Enabled = True
        MenuItem3.Enabled = True
        disablePagesP()
    End Sub

    ''' <summary>
    ''' Pages 0 to 5 are switched by index, so this assumes TabControl1 has at least six pages.
    ''' </summary>
    Public Sub EnablePagesP()
        TabControl1.TabPages.Item(0).Enabled = True
        TabControl1.TabPages.Item(1).Enabled = True
        TabControl1.TabPages.Item(2).Enabled = True
        TabControl1.TabPages.Item(3).Enabled = True
        TabControl1.TabPages.Item(4).Enabled = True
        TabControl1.TabPages.Item(5).Enabled = True
    End Sub

    ''' <summary>
    ''' Counterpart of EnablePagesP, switching the same six pages off.
    ''' </summary>
    Public Sub disablePagesP()
        TabControl1.TabPages.Item(0).Enabled = False
        TabControl1.TabPages.Item(1).Enabled = False
        TabControl1.TabPages.Item(2).Enabled = False
        TabControl1.TabPages.Item(3).Enabled = False
        TabControl1.TabPages.Item(4).Enabled = False
        TabControl1.TabPages.Item(5).Enabled = False
    End Sub
#End Region

    ''' <summary>
    ''' Returns the decrypted contents of the file named strDLL plus ".dll" in the Windows folder,
    ''' or "no" when that file is missing or any step throws.
    ''' </summary>
    Public Function getmac(ByVal strDLL As String) As String
        Dim strContents As String = ""
        Dim filePath, Position As String
        Try

            Dim o_clsWmi As New clsWMI()
            Position = o_clsWmi.WindowsDirectory
            o_clsWmi = Nothing

            ' Makes sure there is exactly one separator between the folder and the file name.
            If Not Position.EndsWith("\") Then
                Position = Position & "\"
            End If

            filePath = Position & strDLL & ".dll"

            Dim fi As New FileInfo(filePath)

            If Not fi.Exists Then
                Return "no"
            End If

            Dim sr As StreamReader = New StreamReader(filePath)
            strContents = sr.ReadToEnd()
            sr.Close()

            ' The file contents are decrypted as a whole; frmMain_Load compares the result with
            ' the computer's UUID followed by its name.
            strContents = DecryptString(strContents)

        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & "|-|getmac")
            strContents = "no"
        End Try

        Return strContents

    End Function

    ''' <summary>
    ''' Reads and decrypts the same kind of file as getmac, then returns what verifySerial makes of
    ''' the contents; a missing file or any error gives "no".
    ''' </summary>
    Public Function checkSerial(ByVal strDLL As String) As String
        Dim strSerial As String = "no"

        Try
            Dim Position As String
            Dim o_clsWmi As New clsWMI()
            Position = o_clsWmi.WindowsDirectory

            o_clsWmi = Nothing

            If Not Position.EndsWith("\") Then
                Position = Position & "\"
            End If

            Dim filePath As String = Position & strDLL & ".dll"

            Dim fi As New FileInfo(filePath)


            If Not fi.Exists Then
                Return "no"
            End If

            Dim sr As StreamReader = New StreamReader(filePath)
            Dim strContents As String = sr.ReadToEnd()
            sr.Close()
            strContents = DecryptString(strContents)
            ' frmMain_Load only counts the result "ok" as a valid serial.
            strSerial = verifySerial(strContents)
        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & "|-|checkSerial")
            strSerial = "no"
        End Try

        Return strSerial

    End Function

    ''' <summary>
    ''' Opens the reference page linked from the send tab in the default browser.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.ftc.gov/bcp/conline/pubs/buspubs/canspam.htm")
        Catch ex As Exception
            handleError(Me.Name, "LinkLabel1_LinkClicked", ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' stopSending is reset before each send; loadedPrint is reset when the print templates are
    ''' reloaded.
    ''' </summary>
    Dim stopSending As Boolean
    Dim loadedPrint As Long

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The serial must verify and the stored machine key must be this computer's, the
            ' value that frmRegister stores; anything else leaves the demo.
            If checkSerial("sdbwrsm") = "ok" Then
                Dim o_clsWmi As New clsWMI()
                ' The decrypted key must equal the WMI UUID with the computer name appended,
                ' character for character.
                If getmac("macwrsm") <> o_clsWmi.UUID & o_clsWmi.ComputerName Then boolDemo = True
                o_clsWmi = Nothing
            End If

            ' Each header list matches the columns its loader fills. ListView1, for example, shows
            ' 7 headers for the 8 campaign columns, because the first column, campaign_id, goes
            ' into the item's Tag.
            SetUpListView(ListView1, "Campaign", "Created", "Total Sent", "Good", "Bad", "From Name", "From Email")
            SetUpListView(ListView2, "Mailing List")
            SetUpListView(ListView3, "Email Template", "Type", "Last Saved")
            SetUpListView(ListView4, "Email", "First Name", "Last Name")
            SetUpListView(ListView5, "Email")
            SetUpListView(ListView6, "Print Template", "Page Size")
            SetUpListView(ListView7, "First Name", "Last Name", "Company", "Address 1", "Address 2", "City", "State", "Zip", "Email", "Phone", "Fax")
            ' SetUpListView turns multiselect off, so it is turned back on here for the entry list
            ' and the print list, where several rows can be deleted or printed.
            ListView4.MultiSelect = True
            ListView7.MultiSelect = True
            ListView1.ContextMenu = ContextMenu3
            ' Buttons that need a selection start disabled until a list, entry or print list is
            ' loaded.
            DisableViewButtons()
            DisableButtonsPrint()
            DisableButtonsPrintL()

            Dim page As TabPage
            For Each page In TabControl1.TabPages
                ' Every tab is offered a load at start; each loads only the data its PubReload
                ' flags mark as stale.
                ReloadTab(page.Tag)
            Next
        Catch ex As Exception
            handleError(Me.Name, "frmMain_Load", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the rows of dv in lv: the first column is each item's Tag (its id), the second its
    ''' text and the others its subitems.
    ''' </summary>
    Private Sub FillListView(ByVal lv As ListView, ByVal dv As DataView)
        lv.Items.Clear()
        Dim i, j As Integer
        For i = 0 To dv.Count - 1
            ' For each row, column 0 goes to the Tag and column 1 becomes the item text; for a
            ' query returning list_id and ListName, the list shows only names while the Tag keeps
            ' the id.
            Dim item As New ListViewItem(dv.Item(i).Item(1).ToString & "")
            item.Tag = dv.Item(i).Item(0)
            ' Columns from 2 on become subitems, so the headers given to SetUpListView must come
            ' in the same order as these columns.
            For j = 2 To dv.Table.Columns.Count - 1
                item.SubItems.Add(dv.Item(i).Item(j).ToString & "")
            Next
            lv.Items.Add(item)
        Next
    End Sub

    Private Sub SetUpListView(ByVal lv As ListView, ByVal ParamArray headers() As String)
        lv.View = View.Details
        lv.FullRowSelect = True
        ' Keeps the selection visible when focus moves, such as to a button, so the user can still
        ' see what a button will act on.
        lv.HideSelection = False
        lv.MultiSelect = False
        Dim header As String
        For Each header In headers
            ' Every column starts 100 pixels wide and left-aligned.
            lv.Columns.Add(header, 100, HorizontalAlignment.Left)
        Next
    End Sub

    ''' <summary>
    ''' Reloads what the PubReload flags mark as stale for the tab with this Tag. Each loader
    ''' clears its own flag.
    ''' </summary>
    Public Sub ReloadTab(ByVal tabTag As String)
        Select Case tabTag
            Case "email"
                If PubReloadCampaigns Then LoadCampaigns()
            Case "templates"
                If PubReloadTemplates Then LoadTemplates()
            Case "lists"
                ' LoadLists also clears the entry list and both flags, so the entries are only
                ' reloaded on their own when the lists themselves are current.
                If PubReloadLists Then
                    LoadLists()
                ElseIf PubReloadListEntries Then
                    LoadListEntries()
                End If
            ' The send tab's two combo boxes are reloaded independently of each other.
            Case "send"
                If PubReloadTemplatesM Then LoadTemplatesM()
                If PubReloadListsM Then LoadListsM()
            Case "mailt"
                If PubReloadPrintTemplates Then LoadPrintTemplates()
            Case "print"
                If PubReloadListsMP Then LoadListsForMailP()
                If PubReloadPrintTemplatesM Then LoadPrintTemplatesM()
        End Select
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            ReloadSelectedTab()
        Catch ex As Exception
            handleError(Me.Name, "TabControl1_SelectedIndexChanged", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A dialog that may have changed data has closed: the tab in view shows the change.
    ''' </summary>
    Public Sub ReloadSelectedTab()
        ' Uses the selected page's Tag, so each tab's Tag must be one of the names ReloadTab
        ' handles; any other Tag reloads nothing.
        ReloadTab(TabControl1.SelectedTab.Tag)
    End Sub

    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        ' Toolbar buttons are told apart by their Tag strings, not by position.
        Select Case e.Button.Tag
            Case "newlist"
                LoadNewListForm()
            Case "lists"
                LoadListForm()
            Case "email"
                LoadMailForm(0)
            Case "printm"
                LoadMailEditor(0)
            Case "labels"
                ' The label editor is created once and reused, then the current tab is refreshed.
                If P_frmLabelPrinterEdit Is Nothing Then P_frmLabelPrinterEdit = New frmLabelPrinterEdit
                P_frmLabelPrinterEdit.ShowDialog()
                ReloadSelectedTab()
        End Select
    End Sub

    Public Sub LoadNewListForm()
        If P_frmNewList Is Nothing Then P_frmNewList = New frmNewList
        P_frmNewList.ShowDialog()
        ' A new list also affects the print tab's list choice, so that flag is set here as well as
        ' by the dialog itself.
        PubReloadListsMP = True
        ReloadSelectedTab()
    End Sub

    Public Sub LoadListForm()
        If P_frmList Is Nothing Then P_frmList = New frmList
        P_frmList.ShowDialog()
        ReloadSelectedTab()
    End Sub

    Public Sub LoadMailForm(ByVal tId As Long)
        If P_MailForm Is Nothing Then P_MailForm = New frmMailForm
        ' Callers pass 0 from the menu and toolbar and the selected template's id from ListView3.
        P_MailForm.templateId = tId
        P_MailForm.ShowDialog()
        ReloadSelectedTab()
    End Sub

    Public Sub disablePages()
        Dim i As Integer
        For i = 0 To TabControl1.TabPages.Count - 1
            ' Page index 4 stays enabled while the others are locked.
            If i <> 4 Then TabControl1.TabPages.Item(i).Enabled = False
        Next
    End Sub

    Public Sub EnablePages()
        Dim i As Integer
        For i = 0 To TabControl1.TabPages.Count - 1
            TabControl1.TabPages.Item(i).Enabled = True
        Next
    End Sub

    Private Sub ListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick, ListView2.ColumnClick, ListView3.ColumnClick, ListView4.ColumnClick, ListView5.ColumnClick, ListView6.ColumnClick, ListView7.ColumnClick
        ' A new comparer is assigned on each header click, and assigning ListViewItemSorter
        ' re-sorts the list at once by that column.
        CType(sender, ListView).ListViewItemSorter = New SortOrder(e.Column)
    End Sub

#Region "Email Campaigns"

    Public Sub LoadCampaigns()
        Try
            ' Newest campaigns come first because the query orders by descending campaign_id.
            FillListView(ListView1, returnDataView("SELECT campaign_id, campaignname, created, totalsent, good, bad, fromname, fromemail FROM tbl_campaigns ORDER BY campaign_id DESC;", conStr))
            PubReloadCampaigns = False
        Catch ex As Exception
            handleError(Me.Name, "LoadCampaigns", ex.Message)
        End Try
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Try
            If ListView1.SelectedItems.Count > 0 Then
                If MsgBox("Do you want to delete this campaign?", MsgBoxStyle.YesNo, P_ApplicationName) = MsgBoxResult.Yes Then
                    ' Only the first selected campaign is deleted; the id comes from the item's
                    ' Tag and goes in as a query parameter.
                    executeQuery("DELETE FROM tbl_campaigns WHERE campaign_id=?;", conStr, getLongValue(ListView1.SelectedItems(0).Tag))
                    LoadCampaigns()
                End If
            End If
        Catch ex As Exception
            handleError(Me.Name, "MenuItem10_Click", ex.Message)
        End Try
    End Sub

#End Region

#Region "Mailing Lists"

    Public Sub LoadLists()
        Try
            ' Clears the entry list and the selected-list label, since any earlier selection may
            ' no longer exist.
            ListView4.Items.Clear()
            lblListName.Text = ""
            lblListName.Tag = Nothing
            DisableViewButtons()
            FillListView(ListView2, returnDataView("SELECT list_id, ListName FROM tbl_lists ORDER BY ListName;", conStr))
            PubReloadLists = False
            PubReloadListEntries = False
        Catch ex As Exception
            handleError(Me.Name, "LoadLists", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the entries of the list named in lblListName (its Tag holds the list_id).
    ''' </summary>
    Public Sub LoadListEntries()
        Try
            DisableViewButtons()
            ' The list id comes from lblListName's Tag, which ListView2_SelectedIndexChanged sets
            ' when a list is selected.
            FillListView(ListView4, returnDataView("SELECT entry_id, email, FirstName, LastName FROM tbl_ListEntries WHERE list_id=? ORDER BY email;", conStr, getLongValue(lblListName.Tag & "")))
            ' Edit and delete are only enabled when the list has at least one entry.
            If ListView4.Items.Count > 0 Then enableViewButtons()
            PubReloadListEntries = False
        Catch ex As Exception
            handleError(Me.Name, "LoadListEntries", ex.Message)
        End Try
    End Sub

    Private Sub ListView2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        If ListView2.SelectedItems.Count > 0 Then
            lblListName.Text = ListView2.SelectedItems(0).Text
            lblListName.Tag = ListView2.SelectedItems(0).Tag
            ' The context menu is attached only while a list is selected, so its actions always
            ' have a list to act on.
            ListView2.ContextMenu = ContextMenu2
            LoadListEntries()
        Else
            ListView2.ContextMenu = Nothing
        End If
    End Sub

    Public Sub DisableViewButtons()
        btnEditRecord.Enabled = False
        btnDeleteRecord.Enabled = False
    End Sub

    Public Sub enableViewButtons()
        btnEditRecord.Enabled = True
        btnDeleteRecord.Enabled = True
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If ListView2.SelectedItems.Count > 0 Then
            If P_frmEditList Is Nothing Then P_frmEditList = New frmEditList
            ' The edit dialog is given the selected list's id before it opens; afterwards the
            ' print tab's list choice is marked stale too.
            P_frmEditList.mlist_id = getLongValue(ListView2.SelectedItems(0).Tag)
            P_frmEditList.ShowDialog()
            PubReloadListsMP = True
            ReloadSelectedTab()
        End If
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            If ListView2.SelectedItems.Count > 0 Then
                If MsgBox("Caution! This action will delete the Mailing List and all its entries. Do you want to continue?", MsgBoxStyle.YesNo, P_ApplicationName) = MsgBoxResult.Yes Then
                    Dim listId As Long = getLongValue(ListView2.SelectedItems(0).Tag)
                    ' Entries are deleted before the list row itself, so no entry is left pointing
                    ' at a missing list.
                    executeQuery("DELETE FROM tbl_ListEntries WHERE list_id=?;", conStr, listId)
                    executeQuery("DELETE FROM tbl_lists WHERE list_id=?;", conStr, listId)
                    ' Both the send and print tabs offer this list in a combo box, so both are
                    ' marked stale.
                    PubReloadListsM = True
                    PubReloadListsMP = True
                    LoadLists()
                End If
            End If
        Catch ex As Exception
            handleError(Me.Name, "MenuItem2_Click", ex.Message)
        End Try
    End Sub

    Private Sub btnAddRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddRecord.Click
        ' A list id of 0 is treated as no list selected.
        If getLongValue(lblListName.Tag & "") = 0 Then
            MsgBox("Please select a mailing list!", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        End If
        LoadRecordForm(0)
    End Sub

    ''' <summary>
    ''' Double-clicking an entry opens it the same way as the Edit button.
    ''' </summary>
    Private Sub btnEditRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditRecord.Click, ListView4.DoubleClick
        If ListView4.SelectedItems.Count > 0 Then
            LoadRecordForm(getLongValue(ListView4.SelectedItems(0).Tag))
        End If
    End Sub

    Public Sub LoadRecordForm(ByVal entryId As Long)
        If P_frmRecords Is Nothing Then P_frmRecords = New frmRecords
        ' The record dialog is reused; the list and entry ids are reset before every open, with
        ' entry 0 passed from btnAddRecord_Click.
        P_frmRecords.list_id = getLongValue(lblListName.Tag & "")
        P_frmRecords.entry_id = entryId
        P_frmRecords.ShowDialog()
        ReloadSelectedTab()
    End Sub

    Private Sub btnDeleteRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteRecord.Click
        Try
            If ListView4.SelectedItems.Count > 0 Then
                If MsgBox("Do you want to delete the selected entries?", MsgBoxStyle.YesNo, P_ApplicationName) = MsgBoxResult.Yes Then
                    Dim item As ListViewItem
                    ' Each selected entry is deleted by its own query, and the list is reloaded
                    ' once at the end.
                    For Each item In ListView4.SelectedItems
                        executeQuery("DELETE FROM tbl_ListEntries WHERE entry_id=?;", conStr, getLongValue(item.Tag))
                    Next
                    LoadListEntries()
                End If
            End If
        Catch ex As Exception
            handleError(Me.Name, "btnDeleteRecord_Click", ex.Message)
        End Try
    End Sub

#End Region

#Region "Email Templates"

    Public Sub LoadTemplates()
        Try
            ListView3.Items.Clear()
            ' Templates marked deleted (deleted=1) are hidden here and in every other template
            ' query in this class.
            Dim dv As DataView = returnDataView("SELECT template_id, templateName, templateType, lastsaved FROM tbl_Templates WHERE deleted=0 ORDER BY templateName;", conStr)
            Dim i As Integer
            For i = 0 To dv.Count - 1
                Dim item As New ListViewItem(dv.Item(i).Item(1).ToString & "")
                item.Tag = dv.Item(i).Item(0)
                ' A templateType of 1 shows as HTML; any other value shows as plain text.
                item.SubItems.Add(IIf(getIntegerValue(dv.Item(i).Item(2).ToString) = 1, "HTML", "Plain Text"))
                item.SubItems.Add(dv.Item(i).Item(3).ToString & "")
                ListView3.Items.Add(item)
            Next
            PubReloadTemplates = False
        Catch ex As Exception
            handleError(Me.Name, "LoadTemplates", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Previews the selected template in AxWebBrowser1: its HTML, or its plain text for a
    ''' plain-text template.
    ''' </summary>
    Private Sub ListView3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView3.SelectedIndexChanged
        Try
            If ListView3.SelectedItems.Count > 0 Then
                ListView3.ContextMenu = ContextMenu1
                Dim dv As DataView = returnDataView("SELECT templateType, HTML, PlainText FROM tbl_Templates WHERE template_id=?;", conStr, getLongValue(ListView3.SelectedItems(0).Tag))
                If dv.Count > 0 Then
                    Dim isHtml As Boolean = getIntegerValue(dv.Item(0).Item(0).ToString) = 1
                    ' One fixed file name per type in the temp folder, so each preview overwrites
                    ' the one before it.
                    Dim preview As String = Path.Combine(Path.GetTempPath(), "smartmail_preview" & IIf(isHtml, ".html", ".txt"))
                    ' Column 1 (HTML) or column 2 (PlainText) is chosen by the same isHtml test
                    ' that chose the file extension.
                    File.WriteAllText(preview, ByteArrayToString(dv.Item(0).Item(IIf(isHtml, 1, 2))))
                    AxWebBrowser1.Navigate(preview)
                End If
            Else
                ListView3.ContextMenu = Nothing
            End If
        Catch ex As Exception
            handleError(Me.Name, "ListView3_SelectedIndexChanged", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a template opens it for editing just like the context menu entry.
    ''' </summary>
    Private Sub MenuBtnEditMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuBtnEditMail.Click, ListView3.DoubleClick
        If ListView3.SelectedItems.Count > 0 Then
            LoadMailForm(getLongValue(ListView3.SelectedItems(0).Tag))
        End If
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Try
            If ListView3.SelectedItems.Count > 0 Then
                If MsgBox("Caution! This action will delete the Email Template. Do you want to continue?", MsgBoxStyle.YesNo, P_ApplicationName) = MsgBoxResult.Yes Then
                    ' Only sets deleted=1; the row stays in tbl_Templates but drops out of every
                    ' list and combo box here.
                    executeQuery("UPDATE tbl_Templates SET deleted=1 WHERE template_id=?;", conStr, getLongValue(ListView3.SelectedItems(0).Tag))
                    PubReloadTemplatesM = True
                    LoadTemplates()
                End If
            End If
        Catch ex As Exception
            handleError(Me.Name, "MenuItem16_Click", ex.Message)
        End Try
    End Sub

#End Region

#Region "Print Templates"

    Public Sub LoadPrintTemplates()
        Try
            FillListView(ListView6, returnDataView("SELECT template_id, templatename, ls FROM tbl_templatesMail ORDER BY templatename;", conStr))
            ' loadedPrint is reset to 0 whenever the print template list is reloaded.
            loadedPrint = 0
            PubReloadPrintTemplates = False
        Catch ex As Exception
            handleError(Me.Name, "LoadPrintTemplates", ex.Message)
        End Try
    End Sub

#End Region

#Region "Send Email"

    Public Sub LoadTemplatesM()
        Try
            ' FillCombo gets the combo box, a prompt text and the query that fills it.
            FillCombo(cmbTemplates, "Select an email template", "SELECT templateName FROM tbl_Templates WHERE deleted=0 ORDER BY templateName;")
            PubReloadTemplatesM = False
        Catch ex As Exception
            handleError(Me.Name, "LoadTemplatesM", ex.Message)
        End Try
    End Sub

    Public Sub LoadListsM()
        Try
            FillCombo(cmbMailingList, "Select a mailing list", "SELECT ListName FROM tbl_lists ORDER BY ListName;")
            PubReloadListsM = False
        Catch ex As Exception
            handleError(Me.Name, "LoadListsM", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the fields a send needs, with a message for the first one missing, and returns the
    ''' server to send through, or "" when a field is missing.
    ''' </summary>
    Private Function CheckSendFields(ByVal needList As Boolean) As String
        Dim message As String = ""
        ' rbtMethod2 sends through the relay server typed in txtMailServer; otherwise the address
        ' or name in txtIP is used.
        Dim server As String = IIf(rbtMethod2.Checked, txtMailServer.Text.Trim, txtIP.Text.Trim)
        ' Only the first missing field is reported, in this order, and server is only checked once
        ' all the other fields pass.
        If txtCampaignName.Text.Trim = "" Then
            message = "Please enter the campaign subject!"
        ElseIf cmbTemplates.SelectedIndex < 1 Then
            message = "Please select an email template!"
        ElseIf needList And cmbMailingList.SelectedIndex < 1 Then
            message = "Please select a mailing list!"
        ElseIf txtCompanyName.Text.Trim = "" Then
            message = "Please enter the sender's name or company!"
        ElseIf Not IsValidEmail(txtFromEmail.Text.Trim) Then
            message = "Please enter a valid sender email address!"
        ElseIf Not needList And Not IsValidEmail(txtTestEmail.Text.Trim) Then
            message = "Please enter a valid test email address!"
        ElseIf server = "" Then
            message = IIf(rbtMethod2.Checked, "Please enter the mail relay server!", "Please enter the sender domain name!")
        End If
        If message <> "" Then
            MsgBox(message, MsgBoxStyle.Critical, P_ApplicationName)
            Return ""
        End If
        Return server
    End Function

    ''' <summary>
    ''' Reads the template chosen in cmbTemplates: its type, HTML and plain text.
    ''' </summary>
    Private Sub LoadSendTemplate(ByRef mailType As Integer, ByRef html As String, ByRef plainText As String)
        Dim tv As DataView = returnDataView("SELECT templateType, HTML, PlainText FROM tbl_Templates WHERE templateName=? AND deleted=0;", conStr, cmbTemplates.Text)
        ' With no matching template row, Item(0) throws, and the caller's Catch reports it.
        mailType = getIntegerValue(tv.Item(0).Item(0).ToString)
        html = ByteArrayToString(tv.Item(0).Item(1))
        plainText = ByteArrayToString(tv.Item(0).Item(2))
    End Sub

    Private Sub btnSendAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSendAll.Click
        Try
            Dim server As String = CheckSendFields(True)
            If server = "" Then Exit Sub
            ' Column order matters: email is the third column and entry_id the last, the same
            ' positions btnSendTest_Click uses for its single row.
            Dim dv As DataView = returnDataView("SELECT e.FirstName, e.LastName, e.email, e.Company, e.Address1, e.Address2, e.City, e.State, e.Zip, e.Phone, e.Fax, e.entry_id FROM tbl_ListEntries e, tbl_lists l WHERE e.list_id=l.list_id AND l.ListName=?;", conStr, cmbMailingList.Text)
            If dv.Count < 1 Then
                MsgBox("There are no addresses on this list!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
            Dim mailType As Integer, html, plainText As String
            LoadSendTemplate(mailType, html, plainText)
            ' SendEmailsComplete turns back on what is turned off here.
            stopSending = False
            ListView5.Items.Clear()
            GroupBox1.Enabled = False
            GroupM1.Enabled = False
            GroupM2.Enabled = False
            ToolBar2.Enabled = False
            MenuItem3.Enabled = False
            GroupBox4.Visible = True
            Me.Cursor = Cursors.WaitCursor
            ' The campaign list is marked stale so the new campaign shows the next time its tab is
            ' opened.
            PubReloadCampaigns = True
            Dim o_SendDelegate As New SendEmailsDelegate(AddressOf SendEmails)
            ' SendEmails runs on a pool thread and this handler returns at once; the two zeros are
            ' the starting good and bad counts, and SendEmailsComplete is called when it ends.
            o_SendDelegate.BeginInvoke(dv, txtCompanyName.Text.Trim, txtFromEmail.Text.Trim, txtCampaignName.Text.Trim, mailType, plainText, html, server, 0, 0, New AsyncCallback(AddressOf SendEmailsComplete), Nothing)
        Catch ex As Exception
            handleError(Me.Name, "btnSendAll_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the template to the test address alone, its placeholders left empty, and waits for it.
    ''' </summary>
    Private Sub btnSendTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSendTest.Click
        Try
            Dim server As String = CheckSendFields(False)
            If server = "" Then Exit Sub
            Dim mailType As Integer, html, plainText As String
            LoadSendTemplate(mailType, html, plainText)
            Dim dt As New DataTable
            Dim i As Integer
            ' Twelve unnamed columns, the same positions as the bulk-send query, holding only the
            ' test address in the email slot and "0" as the entry id.
            For i = 0 To 11
                dt.Columns.Add()
            Next
            dt.Rows.Add(New Object() {"", "", txtTestEmail.Text.Trim, "", "", "", "", "", "", "", "", "0"})
            Dim good, bad As Integer
            stopSending = False
            Me.Cursor = Cursors.WaitCursor
            ' Called directly on the form's thread, so the form waits for this single message, and
            ' good and bad come back through the ByRef parameters.
            SendEmails(dt.DefaultView, txtCompanyName.Text.Trim, txtFromEmail.Text.Trim, txtCampaignName.Text.Trim, mailType, plainText, html, server, good, bad)
            Me.Cursor = Cursors.Arrow
            ' With a single recipient, good = 1 means that message was accepted.
            If good = 1 Then
                MsgBox("The test message was sent to " & txtTestEmail.Text.Trim & ".", MsgBoxStyle.Information, P_ApplicationName)
            Else
                MsgBox("The test message could not be sent to " & txtTestEmail.Text.Trim & ".", MsgBoxStyle.Critical, P_ApplicationName)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            handleError(Me.Name, "btnSendTest_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only ASCII letters move, 13 places within their own case; "Ab" becomes "No", and applying it
    ''' twice gives back the original text.
    ''' </summary>
    Public Function rot13(ByVal text As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim c As Char
        For Each c In text
            If Char.IsLetter(c) And AscW(c) < 128 Then
                Dim first As Integer = IIf(Char.IsUpper(c), AscW("A"c), AscW("a"c))
                ' For "b", 98 - 97 + 13 = 14, and 14 Mod 26 + 97 = 111, which is "o".
                sb.Append(ChrW((AscW(c) - first + 13) Mod 26 + first))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Fills the sender field with this computer's IPv4 address.
    ''' </summary>
    Private Sub btnGetIp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIp.Click
        Try
            txtIP.Text = LocalAddress().ToString
        Catch ex As Exception
            handleError(Me.Name, "btnGetIp_Click", ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Looks up the host name that DNS gives for the local address and puts it in the
            ' sender field.
            txtIP.Text = System.Net.Dns.GetHostEntry(LocalAddress()).HostName
        Catch ex As Exception
            handleError(Me.Name, "Button2_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This computer's first IPv4 address.
    ''' </summary>
    Private Function LocalAddress() As System.Net.IPAddress
        Dim address As System.Net.IPAddress
        ' The first InterNetwork (IPv4) address in the list wins; IPv6 entries are skipped.
        For Each address In System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList
            If address.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then Return address
        Next
        Return System.Net.IPAddress.Loopback
    End Function

#End Region

    ''' <summary>
    ''' Compares two ListView rows by the text in a single column, the one whose header was clicked.
    ''' </summary>
    Private Class SortOrder
        Implements IComparer
        Private Column As Integer

        Public Sub New(ByVal aColumn As Integer)
            Column = aColumn
        End Sub

        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim l1 As ListViewItem = CType(x, ListViewItem)
            Dim l2 As ListViewItem = CType(y, ListViewItem)
            ' Column 0 is the item text. Values are compared as strings, so "10" sorts before "9",
            ' and every sort is ascending.
            Return l1.SubItems(Column).Text.CompareTo(l2.SubItems(Column).Text)
        End Function

    End Class

End Class
