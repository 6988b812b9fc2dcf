Imports System.Web
Imports System.Web.Mail
Imports System.Drawing.Printing
Imports TXTextControl
Imports System.IO
Imports System.Management

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    Dim stopPrinting As Boolean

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
    ''' Shows the label printer for every entry of the list named in cmbListsP, not just the
    ''' selected rows. Single quotes are doubled so a name like O'Brien stays inside the SQL string
    ''' literal.
    ''' </summary>
    Private Sub btnLabels_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim n As Integer
        Dim k As Long
        Dim strQuery, strContactName As String
        Dim dv As DataView

        n = ListView7.Items.Count
        k = getLongValue(returnSingleRecord("SELECT list_id from tbl_lists where ListName='" & Replace(cmbListsP.Text, "'", "''") & "';", conStr))
        strQuery = "SELECT entry_id,  FirstName, LastName,  Company, Address1, Address2, City, State, Zip FROM tbl_ListEntries " & _
        " WHERE list_id=" & k & ";"

        dv = returnDataView(strQuery, conStr)
        If dv.Count < 1 Then
            MsgBox("There are no addresses on this list!", MsgBoxStyle.Critical, "Smart Mailer 1.0")
            Exit Sub
        End If

        ' The form is created once and kept in P_frmLabelPrinter. dvQ is set again before each
        ' ShowDialog, so a reused form gets the current list.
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
    ''' Same flow as btnLabels_Click, but it opens the envelope printer form.
    ''' </summary>
    Private Sub btnEnvelopes_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim n As Integer
        Dim k As Long
        Dim strQuery, strContactName As String
        Dim dv As DataView

        n = ListView7.Items.Count
        k = getLongValue(returnSingleRecord("SELECT list_id from tbl_lists where ListName='" & Replace(cmbListsP.Text, "'", "''") & "';", conStr))
        strQuery = "SELECT entry_id,  FirstName, LastName,  Company, Address1, Address2, City, State, Zip FROM tbl_ListEntries " & _
        " WHERE list_id=" & k & ";"

        dv = returnDataView(strQuery, conStr)
        If dv.Count < 1 Then
            MsgBox("There are no addresses on this list!", MsgBoxStyle.Critical, "Smart Mailer 1.0")
            Exit Sub
        End If

        If P_frmEnvPrinter Is Nothing Then
            P_frmEnvPrinter = New frmEnvPrinter
            P_frmEnvPrinter.dvQ = dv
            P_frmEnvPrinter.ShowDialog()
        Else
            P_frmEnvPrinter.dvQ = dv
            P_frmEnvPrinter.ShowDialog()
        End If

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadNewListForm()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadListForm()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadMailForm(0)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Application.Exit()
    End Sub
    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.vendor.example/software/smartmailer/help/")

    End Sub
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If P_frmAbout Is Nothing Then
            P_frmAbout = New frmAbout
            P_frmAbout.ShowDialog()
        Else
            P_frmAbout.ShowDialog()
        End If
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadMailEditor(0)
    End Sub

    Private Sub ButtonP_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetPrinting()
    End Sub
    ''' <summary>
    ''' Selects every row first because printMail prints only rows whose Selected flag is set.
    ''' </summary>
    Private Sub btnPrintFull_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lvi As New ListViewItem

        If ListView7.Items.Count > 0 Then
            For Each lvi In ListView7.Items
                lvi.Selected = True
            Next
            ListView7.Focus()

            SetPrinting()
        End If
    End Sub

#Region "Print"

    ''' <summary>
    ''' Starts a print run on a background thread after the user picks a printer. o_MyDelegateP and
    ''' o_MyCallbackP must already be assigned, since BeginInvoke is called on them.
    ''' </summary>
    Public Sub SetPrinting()
        ' Cleared first so a cancel left over from an earlier run does not stop this one at its
        ' first row.
        stopPrinting = False


        If boolDemo = True Then
            MsgBox("Function not allowed in the demo version!  Please purchase a license from http://www.vendor.example.", MsgBoxStyle.Information, "Smart Mailer 1.0")
            Exit Sub
        End If

        Dim j As Integer
        'getting list of local printers 
        j = PrinterSettings.InstalledPrinters.Count
        If j = 0 Then
            MsgBox("This application requires a printer to run", MsgBoxStyle.Critical, "Smart Mailer 1.0")
            Exit Sub
        End If

        Dim oPrintDialog As New PrintDialog()
        ' Binding the dialog to PrintDocument2 makes the chosen printer the one printMail prints
        ' to.
        oPrintDialog.Document = PrintDocument2

        If oPrintDialog.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        prName = oPrintDialog.PrinterSettings.PrinterName


        Dim result As IAsyncResult
        ' printMail runs asynchronously. printMailComplete runs when it ends and turns back on the
        ' controls that disableG turns off here.
        result = o_MyDelegateP.BeginInvoke(o_MyCallbackP, Nothing)

        disableG()

    End Sub

    Private prName As String
    Private o_MyDelegateP As printMailDelegate
    Private o_MyCallbackP As System.AsyncCallback
    Public Delegate Function SendEmailsDelegate(ByVal dv As DataView, ByVal fromName As String, ByVal fromEmail As String, ByVal subject As String, ByVal mailType As Integer, ByVal altText As String, ByVal html As String, ByVal server As String, ByRef good As Integer, ByRef bad As Integer) As Boolean
    Delegate Function printMailDelegate() As Boolean

    ''' <summary>
    ''' This only sets a flag. printMail checks it before each row, so a page already passed to
    ''' TextControl2.Print still finishes.
    ''' </summary>
    Private Sub btnCancelP_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'tell the poor baby to stop printing
        stopPrinting = True

    End Sub
    ''' <summary>
    ''' Fills the mail template with the selected ListView7 rows and prints pPT contacts per page.
    ''' Each contact goes into numbered placeholders such as &lt;firstname_1&gt; and
    ''' &lt;firstname_2&gt;. A page prints once all pPT slots are filled, and then the template is
    ''' restored from templateFile for the next page. Example: with pPT = 2, four selected rows
    ''' print two pages, one after the second row and one after the fourth.
    ''' </summary>
    Public Function printMail() As Boolean
        Try
            Dim i, n, p, s, x, z, m1, ki, kj As Integer
            Dim eml, ema, cma, pma, lsta, cta, sta, ha, name, fax, Email, zip As String
            Dim opdf As Byte()
            Dim no As Integer
            Dim ds As DataSet
            Dim strQuery As String
            Dim rows As Integer

            Dim rsz As Array
            Dim temppl, page_length, page_width, msgTop, msgBot, msgLeft, msgRight, rowc, rowc2, pPT As Integer
            Dim dW As Double
            Dim ppS2 As PageSettings
            Dim ssc As System.Drawing.Printing.StandardPrintController
            Dim epage1 As PageSetup
            Dim pfile, xx, psz, templateFile As String
            Dim strStreamType As TXTextControl.StringStreamType
            Dim strSize As Size
            Dim dH, hrs As Double


            no = ListView7.Items.Count

            pfile = ""
            If no > 0 Then

                'checking how many are selected
                For i = 0 To no - 1
                    If ListView7.Items(i).Selected = True Then
                        rowc2 += 1
                    End If
                Next

                ' If nothing is selected, or the list is empty, the run ends with a message
                ' instead of printing.
                If rowc2 > 0 Then

                    ' create an instance of the Print Document class [here we use our custom version of the TeXtControl Printer]
                    Dim sPrinterP As New RichTextPrinter

                    ProgressBar1.Minimum = 0
                    ProgressBar1.Maximum = rowc2
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = True

                    ' Columns by index below: 1 to 4 are the top, bottom, left and right margins,
                    ' 5 is the page size as "width|height", and 6 is the template text stored as
                    ' bytes.
                    strQuery = "SELECT templatename,mt, mb, ml, mr, ls, templateCode FROM tbl_templatesMail where templatename='" & Replace(cmbTemplatesP.Text, "'", "''") & "';"
                    ds = New DataSet
                    ds = returnDataSet(strQuery, conStr)


                    If ds.Tables.Count = 1 Then
                        rows = ds.Tables(0).Rows.Count
                        If rows > 0 Then
                            msgTop = getIntegerValue(ds.Tables(0).Rows(0).Item(1).ToString)
                            msgBot = getIntegerValue(ds.Tables(0).Rows(0).Item(2).ToString)
                            msgLeft = getIntegerValue(ds.Tables(0).Rows(0).Item(3).ToString)
                            msgRight = getIntegerValue(ds.Tables(0).Rows(0).Item(4).ToString)
                            psz = ds.Tables(0).Rows(0).Item(5).ToString
                            If ds.Tables(0).Rows(0).Item(6) IsNot System.DBNull.Value Then
                                Dim bytes() As Byte = CType(ds.Tables(0).Rows(0).Item(6), Byte())
                                If bytes IsNot Nothing Then
                                    If bytes.Length > 0 Then
                                        pfile = ByteArrayToString(bytes) & ""
                                    End If
                                End If
                            End If
                            ' Page size falls back to 850 x 1100 when the size is empty, does not
                            ' split into exactly two parts, or either part reads as 0. Example:
                            ' "1100|850" gives width 1100 and height 850, which later prints
                            ' landscape.
                            If psz.Length = 0 Then
                                page_width = 850
                                page_length = 1100

                            Else
                                rsz = psz.Split(CChar("|"))
                                If rsz.Length = 2 Then
                                    page_width = getIntegerValue(rsz(0).ToString)
                                    page_length = getIntegerValue(rsz(1).ToString)
                                Else
                                    page_width = 850
                                    page_length = 1100
                                End If
                            End If

                            If page_width = 0 Then
                                page_width = 850
                            End If
                            If page_length = 0 Then
                                page_length = 1100
                            End If

                        End If
                    End If

                    ' If no template row is found, or its text is empty, the loop is skipped and
                    ' nothing prints.
                    If pfile <> "" Then
                        templateFile = pfile
                        'start of the table row
                        temppl = 1
                        pPT = 1
                        If rbPTp2.Checked = True Then
                            pPT = 2
                        End If
                        If rbPTp4.Checked = True Then
                            pPT = 4
                        End If
                        For p = 0 To no - 1
                            ' Cancel is honoured between rows. The flag is cleared so the next run
                            ' starts normally.
                            If stopPrinting = True Then 'hey baby, yes, trying to stop
                                Me.ProgressBar1.Value = 0
                                stopPrinting = False
                                Exit Function
                            End If
                            If ListView7.Items(p).Selected = True Then
                                ' Each ListView7 row must carry at least 11 subitems in this
                                ' order: first name, last name, company, address 1, address 2,
                                ' city, state, zip, phone, fax, email.
                                eml = ListView7.Items(p).SubItems(0).Text.ToString
                                lsta = ListView7.Items(p).SubItems(1).Text.ToString
                                ema = ListView7.Items(p).SubItems(2).Text.ToString
                                cma = ListView7.Items(p).SubItems(3).Text.ToString
                                pma = ListView7.Items(p).SubItems(4).Text.ToString
                                cta = ListView7.Items(p).SubItems(5).Text.ToString
                                sta = ListView7.Items(p).SubItems(6).Text.ToString
                                zip = ListView7.Items(p).SubItems(7).Text.ToString
                                ha = ListView7.Items(p).SubItems(8).Text.ToString
                                fax = ListView7.Items(p).SubItems(9).Text.ToString
                                Email = ListView7.Items(p).SubItems(10).Text.ToString

                                pfile = pfile.Replace("<firstname_" & temppl & ">", eml)
                                pfile = pfile.Replace("<lastname_" & temppl & ">", lsta)
                                pfile = pfile.Replace("<company_" & temppl & ">", ema)
                                pfile = pfile.Replace("<address1_" & temppl & ">", cma)
                                ' When the second address line is empty, the RTF line break before
                                ' its placeholder is removed too, so no blank line is left. The
                                ' longer pattern must be replaced first, because removing the bare
                                ' placeholder first would leave the \line behind.
                                If pma = "" Then
                                    pfile = pfile.Replace("\line <address2_" & temppl & ">", pma)
                                    pfile = pfile.Replace("<address2_" & temppl & ">", pma)
                                End If
                                pfile = pfile.Replace("<address2_" & temppl & ">", pma)
                                pfile = pfile.Replace("<city_" & temppl & ">", cta)
                                pfile = pfile.Replace("<state_" & temppl & ">", sta)
                                pfile = pfile.Replace("<zip_" & temppl & ">", zip)
                                ' These placeholders have no slot number, so every occurrence is
                                ' filled by the first contact placed on the page. Later contacts
                                ' on the same page find none left.
                                pfile = pfile.Replace("<phone>", ha)
                                pfile = pfile.Replace("<fax>", fax)
                                pfile = pfile.Replace("<email>", Email)

                                temppl = temppl + 1

                                ' Example with pPT = 4: slots 1 to 4 are filled, temppl reaches 5,
                                ' and the page prints.
                                If temppl > pPT Then
                                    'load page here
                                    strStreamType = StringStreamType.RichTextFormat
                                    TextControl2.Load(pfile, strStreamType)

                                    strSize.Width = page_width
                                    strSize.Height = page_length
                                    TextControl2.PageMargins.Top = msgTop
                                    TextControl2.PageMargins.Bottom = msgBot
                                    TextControl2.PageMargins.Left = msgLeft
                                    TextControl2.PageMargins.Right = msgRight
                                    TextControl2.PageSize = strSize
                                    ' create the controller that the print engine will use 
                                    ' [a simple high-quality controller]
                                    ssc = New System.Drawing.Printing.StandardPrintController()
                                    ' assign the controller to the printer document
                                    PrintDocument2.PrintController = ssc
                                    ' setup the pages to the page size and
                                    ' margins like in the WYSIWYG presentation
                                    hrs = TextControl2.PageSize.Width
                                    dH = TextControl2.PageSize.Height
                                    ppS2 = New PageSettings
                                    ' ppS2 is the document's own DefaultPageSettings object. The
                                    ' orientation, margins and paper size set below therefore stay
                                    ' on PrintDocument2 for the following pages too.
                                    ppS2 = PrintDocument2.DefaultPageSettings
                                    ' A page wider than it is tall prints landscape. Landscape is
                                    ' only ever switched on here, never off.
                                    If hrs > dH Then
                                        ppS2.Landscape = True
                                    End If


                                    ppS2.Margins.Top = TextControl2.PageMargins.Top
                                    ppS2.Margins.Bottom = TextControl2.PageMargins.Bottom
                                    ppS2.Margins.Left = TextControl2.PageMargins.Left
                                    ppS2.Margins.Right = TextControl2.PageMargins.Right

                                    ' setting the page size and orientation

                                    ' setting a page size type not supported by Microsoft
                                    epage1 = New PageSetup

                                    ppS2.PaperSize = epage1.GetTxPaperSize(TextControl2.PageSize, ppS2.Landscape)

                                    ppS2.PrinterSettings.PrinterName = PrintDocument2.PrinterSettings.PrinterName

                                    Dim k1 As String
                                    k1 = PrintDocument2.PrinterSettings.PrinterName & "=" & PrintDocument2.DefaultPageSettings.PaperSize.Height & " = " & PrintDocument2.DefaultPageSettings.PaperSize.Width


                                    TextControl2.Print(PrintDocument2)


                                    ProgressBar1.Increment(1)
                                    ProgressBar1.Focus()
                                    ProgressBar1.Refresh()
                                    ' Reset for the next page: slot numbering restarts at 1 and
                                    ' the placeholders come back from the unfilled template.
                                    temppl = 1
                                    pfile = templateFile
                                End If
                            End If
                        Next

                    End If
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = False
                Else
                    MsgBox("No entries are selected for printing.", MsgBoxStyle.Information, "Smart Mailer 1.0")
                End If
            Else
                MsgBox("No entries are selected for printing.", MsgBoxStyle.Information, "Smart Mailer 1.0")
            End If
        Catch ex As Exception
            ' handle general errors 
            Me.ProgressBar1.Value = 0
            ' Any failure ends the whole run. Rows not yet printed are skipped, and the message
            ' goes to handleError.
            stopPrinting = False
            handleError(Me.Name, "printMail", ex.Message)
        End Try

        Me.ProgressBar1.Value = 0
        stopPrinting = False

    End Function

    ''' <summary>
    ''' Callback for the asynchronous printMail. Errors from EndInvoke are swallowed so enableG
    ''' always runs and the print controls come back.
    ''' </summary>
    Private Sub printMailComplete(ByVal ar As IAsyncResult)
        Dim bSuccess As Boolean
        Dim nr, nc As Integer
        Try
            Dim caller As printMailDelegate = DirectCast(ar, System.Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate
            bSuccess = caller.EndInvoke(ar)
            Me.ProgressBar1.Value = 0
            stopPrinting = False

        Catch ex As Exception
            ' handle general errors
        End Try

        enableG()
    End Sub

    ''' <summary>
    ''' Mirror of disableG. ToolBar2 and MenuItem3 follow btnCancelP: they are enabled only while a
    ''' print run is active.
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
    ''' Assumes TabControl1 has at least six pages. With fewer, Item raises an
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub EnablePagesP()
        TabControl1.TabPages.Item(0).Enabled = True
        TabControl1.TabPages.Item(1).Enabled = True
        TabControl1.TabPages.Item(2).Enabled = True
        TabControl1.TabPages.Item(3).Enabled = True
        TabControl1.TabPages.Item(4).Enabled = True
        TabControl1.TabPages.Item(5).Enabled = True
    End Sub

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
    ''' Reads the file named strDLL plus ".dll" in the Windows directory and returns its text after
    ''' DecryptString. Returns "no" when the file is missing or any step fails, so callers must
    ''' treat "no" as no data.
    ''' </summary>
    Public Function getmac(ByVal strDLL As String) As String
        Dim strContents As String = ""
        Dim filePath, Position As String
        Try

            Dim o_clsWmi As New clsWMI()
            Position = o_clsWmi.WindowsDirectory
            o_clsWmi = Nothing

            ' Adds a trailing separator only when it is absent, so the directory and file name
            ' join with exactly one backslash.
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

            strContents = DecryptString(strContents)

        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & "|-|getmac")
            strContents = "no"
        End Try

        Return strContents

    End Function

    ''' <summary>
    ''' Same file lookup as getmac, but returns the result of verifySerial on the decrypted text.
    ''' Returns "no" when the file is missing or any step fails.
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
            strSerial = verifySerial(strContents)
        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & "|-|checkSerial")
            strSerial = "no"
        End Try

        Return strSerial

    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://www.ftc.gov/bcp/conline/pubs/buspubs/canspam.htm")
    End Sub


    ''' <summary>
    ''' Compares ListViewItems by the text of one subitem column using String.CompareTo. That is
    ''' culture-aware text order, so numbers sort as text: "10" comes before "9".
    ''' </summary>
    Private Class SortOrder
        Implements IComparer
        Private Column As Integer

        Public Sub New(ByVal aColumn As Integer)
            Column = aColumn
        End Sub

        ''' <summary>
        ''' Both arguments must be ListViewItems with a subitem at Column, or the cast or the index
        ''' throws.
        ''' </summary>
        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim l1 As ListViewItem = CType(x, ListViewItem)
            Dim l2 As ListViewItem = CType(y, ListViewItem)
            Return l1.SubItems(Column).Text.CompareTo(l2.SubItems(Column).Text)
        End Function

    End Class

End Class
