' Builds, sends and records a personalised mail campaign, and manages print templates and the
' print-side list and template pickers. SendEmails runs on a pool thread and walks the recipient
' rows, filling bracket tags in the HTML and alternate text for each one. It either builds a full
' MIME message with ComposeEmailBody and passes it to MailSenderClass, or passes the separate
' parts to RelayMailSender. Failed addresses go into ListView5, tagged with entry_id, for the
' delete buttons. When the call ends, SendEmailsComplete runs on the form thread, reads the counts
' through EndInvoke (which needs AsyncResult from this import), stores a tbl_campaigns row and
' re-enables the controls.
Imports System.Runtime.Remoting.Messaging
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the headers and body as one CRLF-delimited string. ImailType 1 gives
    ''' multipart/alternative with a plain part followed by an HTML part; any other value gives a
    ''' single text/plain body. Any exception returns "" rather than partial text. Body text is
    ''' appended as given, under a declared 7bit encoding.
    ''' </summary>
    Public Function ComposeEmailBody(ByVal toEmail As String, ByVal strToName As String, ByVal fromEmail As String, ByVal fromName As String, ByVal subject As String, ByVal ImailType As Integer, ByVal plainText As String, ByVal templateCode As String, ByVal strDomain As String) As String
        Dim sb As New System.Text.StringBuilder
        Try

            Dim boundPre As String

            Dim CrLf As String = vbCrLf
            ' The file-time number is turned into a string by implicit conversion. pBoundary2
            ' reads Now separately below, so the two values can differ.
            Dim pBoundary As String = Now.ToFileTime
            Dim pBoundary2, strBound As String

            Dim currentProcess As Process = Process.GetCurrentProcess()
            Dim strProcessId As String = currentProcess.Id.ToString
            ' The process id goes through rot13 here and again in boundPre, so messages built by
            ' different processes at the same instant still get different boundaries.
            strBound = rot13(strProcessId)
            Dim mDate As Date = Date.Now
            ' Day and month names come from the current culture, because no culture is passed to
            ' ToString.
            Dim strDate1 As String = mDate.ToString("ddd, d MMM yyyy HH:mm:ss")
            ' "zzz" yields an offset such as "+02:00"; removing the colon gives "+0200", the form
            ' used in mail Date headers.
            Dim strDate2 As String = mDate.ToString("zzz").Replace(":", "")

            pBoundary2 = Now.ToFileTimeUtc
            Dim strMessageID As String
            ' The Message-ID local part is the file-time digits followed by the process id digits.
            ' SendEmails passes the mail server as strDomain, so that name becomes the Message-ID
            ' domain.
            strMessageID = pBoundary & strProcessId
            ' Order of pieces: "000", local file time, "_00", process id, "_", rot13 of the UTC
            ' file time, then rot13 of the process id.
            boundPre = "000" & pBoundary & "_00" & strProcessId & "_" & rot13(pBoundary2) & strBound


            Dim strDate As String = strDate1 & " " & strDate2

            sb.Append("Message-ID: <" & strMessageID & "@" & strDomain & ">" & CrLf)
            sb.Append("From: " & """" & fromName & """" & " " & "<" & fromEmail & ">" & CrLf)
            ' An empty name gives a bare address in To; otherwise the display name is wrapped in
            ' double quotes before the angle-bracketed address.
            If strToName = "" Then
                sb.Append("To: " & toEmail & CrLf)
            Else
                sb.Append("To: " & """" & strToName & """" & " " & "<" & toEmail & ">" & CrLf)
            End If
            sb.Append("Reply-To: " & """" & fromName & """" & " " & "<" & fromEmail & ">" & CrLf)
            sb.Append("Subject: " & subject & CrLf)
            sb.Append("Date: " & strDate & CrLf)
            sb.Append("MIME-Version: 1.0" & CrLf)
            sb.Append("Return-Path : " & fromEmail & CrLf)
            sb.Append("X-RCPT-TO: <" & toEmail & ">" & CrLf)
            If ImailType = 1 Then
                sb.Append("Content-Type: multipart/alternative;" & CrLf)
                ' The boundary parameter starts with "----=_NextPart_". MIME delimiter lines add
                ' two more dashes, which is why the part separators below begin with six dashes.
                ' Both must share the same boundPre.
                sb.Append("        boundary = " & """" & "----=_NextPart_" & boundPre & """" & CrLf & CrLf)
                sb.Append("This is a multi-part message in MIME format." & CrLf & CrLf)

                sb.Append("------=_NextPart_" & boundPre & CrLf)
                sb.Append("Content-Type: text/plain; CharSet = " & """iso-8859-1""" & CrLf)
                sb.Append("Content-Transfer-Encoding: 7bit" & CrLf & CrLf)

                sb.Append(plainText & CrLf)

                sb.Append("------=_NextPart_" & boundPre & CrLf)
                sb.Append("Content-Type: text/html; CharSet = " & """iso-8859-1""" & CrLf)
                sb.Append("Content-Transfer-Encoding: 7bit" & CrLf & CrLf)
                sb.Append(templateCode & CrLf & CrLf)
                ' The closing delimiter is the same line with "--" appended. Readers treat it as
                ' the end of the multipart body.
                sb.Append("------=_NextPart_" & boundPre & "--" & CrLf)
            Else
                ' Single-part path: no boundary is declared, and the HTML template is not used at
                ' all.
                sb.Append("Content-Type: text/plain; CharSet = " & """iso-8859-1""" & CrLf)
                sb.Append("Content-Transfer-Encoding: 7bit" & CrLf & CrLf)
                sb.Append(plainText & CrLf)
            End If
        Catch ex As Exception
            ' Callers get an empty string on failure. SendEmails does not check for it and sends
            ' it as the message.
            Return ""
        End Try
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Sends one message per row of dv and adds to good and bad without resetting them, so the
    ''' caller's starting values are included in the totals. Row columns must be in the order read
    ''' below: first name, last name, email, company, two address lines, city, state, zip, phone,
    ''' fax, entry_id. It runs on a pool thread for a campaign, so the controls are changed
    ''' through Invoke, on the thread that made them.
    ''' </summary>
    Public Function SendEmails(ByVal dv As DataView, ByVal fromName As String, ByVal fromEmail As String, ByVal subject As String, ByVal mailType As Integer, ByVal altText As String, ByVal html As String, ByVal server As String, ByRef good As Integer, ByRef bad As Integer) As Boolean
        ' Invoke is synchronous, so the pages are disabled before the first row is read.
        Me.Invoke(New MethodInvoker(AddressOf disablePages))
        Try
            Dim cont As Integer = dv.Count
            Dim firstname, lastname, email, company, address1, address2, city As String
            Dim state, zipcode, phone, fax As String
            Dim tagId As Long
            Dim fullName As String
            Dim ItemX As ListViewItem
            If cont > 0 Then

                Dim i As Integer
                Dim useSMTP As Integer
                ' Method 1 (not checked) uses the composed-message sender; method 2 uses the relay
                ' sender.
                If rbtMethod2.Checked Then useSMTP = 1

                ' Declared as Object so that one variable can hold either sender. The two SendMail
                ' calls below take different argument lists and are resolved late.
                Dim mailObj As Object
                If useSMTP = 0 Then
                    mailObj = New MailSenderClass
                Else
                    mailObj = New RelayMailSender
                End If

                ' Kept so each row starts from the untouched template. Otherwise tags already
                ' filled for one recipient would carry their values into the next message.
                Dim htmlTemplate As String = html
                Dim altTemplate As String = altText

                For i = 0 To cont - 1
                    ' Checked only between rows, so a message already being sent finishes first.
                    ' The flag is not reset here.
                    If stopSending = True Then Exit For
                    html = htmlTemplate
                    altText = altTemplate
                    firstname = dv.Item(i).Item(0).ToString & ""
                    lastname = dv.Item(i).Item(1).ToString & ""
                    fullName = firstname & " " & lastname
                    fullName = fullName.Trim
                    email = dv.Item(i).Item(2).ToString & ""
                    company = dv.Item(i).Item(3).ToString & ""
                    address1 = dv.Item(i).Item(4).ToString & ""
                    address2 = dv.Item(i).Item(5).ToString & ""
                    city = dv.Item(i).Item(6).ToString & ""
                    state = dv.Item(i).Item(7).ToString & ""
                    zipcode = dv.Item(i).Item(8).ToString & ""
                    phone = dv.Item(i).Item(9).ToString & ""
                    fax = dv.Item(i).Item(10).ToString & ""
                    ' entry_id is kept only to tag a failed row in ListView5, so the delete
                    ' buttons can remove it from tbl_ListEntries.
                    tagId = getLongValue(dv.Item(i).Item(11).ToString)

                    Me.Invoke(New MethodInvoker(Sub()
                                                    Label8.Text = email
                                                    Label8.Refresh()
                                                End Sub))

                    ' String.Replace is ordinal and case-sensitive, so only the exact lowercase
                    ' tags are filled. A tag such as "[FirstName]" would be left as written.
                    html = html.Replace("[firstname]", firstname)
                    html = html.Replace("[lastname]", lastname)
                    html = html.Replace("[email]", email)
                    html = html.Replace("[company]", company)
                    html = html.Replace("[address1]", address1)
                    html = html.Replace("[address2]", address2)
                    html = html.Replace("[city]", city)
                    html = html.Replace("[state]", state)
                    html = html.Replace("[zipcode]", zipcode)
                    html = html.Replace("[phone]", phone)
                    html = html.Replace("[fax]", fax)


                    altText = altText.Replace("[firstname]", firstname)
                    altText = altText.Replace("[lastname]", lastname)
                    altText = altText.Replace("[email]", email)
                    altText = altText.Replace("[company]", company)
                    altText = altText.Replace("[address1]", address1)
                    altText = altText.Replace("[address2]", address2)
                    altText = altText.Replace("[city]", city)
                    altText = altText.Replace("[state]", state)
                    altText = altText.Replace("[zipcode]", zipcode)
                    altText = altText.Replace("[phone]", phone)
                    altText = altText.Replace("[fax]", fax)

                    Dim result As String
                    Dim MyMail As String
                    If useSMTP = 0 Then
                        ' This sender receives the fully composed MIME text and the server name.
                        MyMail = Me.ComposeEmailBody(email, fullName, fromEmail, fromName, subject, mailType, altText, html, server)
                        result = mailObj.SendMail(email, fullName, fromEmail, fromName, subject, MyMail, server)
                    Else
                        ' The relay sender gets the parts and the mail type and does its own
                        ' composing.
                        result = mailObj.SendMail(email, fullName, fromEmail, fromName, subject, server, mailType, altText, html)
                    End If

                    ' Only the exact string "ok" counts as success; any other reply, including an
                    ' empty one, counts as bad.
                    If result = "ok" Then
                        good = good + 1
                    Else

                        bad = bad + 1
                        ' The first failure enables GroupBox3, which holds the delete buttons.
                        ' Each failure adds a row whose Tag is that entry's id.
                        Me.Invoke(New MethodInvoker(Sub()
                                                        If GroupBox3.Enabled = False Then GroupBox3.Enabled = True
                                                        ItemX = New ListViewItem
                                                        ItemX.Tag = tagId
                                                        ItemX.Text = email
                                                        ListView5.Items.Add(ItemX)
                                                    End Sub))

                    End If

                Next
                ItemX = Nothing
            End If

        Catch ex As Exception
            ' On an exception the loop stops and the counts keep whatever was reached. The pages
            ' are enabled here and then again after the Try block.
            Me.Invoke(New MethodInvoker(Sub()
                                            EnablePages()
                                            handleError(Me.Name, "SendEmails", ex.Message)
                                        End Sub))
        End Try
        Me.Invoke(New MethodInvoker(AddressOf EnablePages))
    End Function

    ''' <summary>
    ''' Deletes from tbl_ListEntries each entry whose id is in a ListView5 Tag, then empties the
    ''' view. If a delete throws partway, the rows already deleted stay deleted and the view is not
    ''' cleared.
    ''' </summary>
    Private Sub btnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAll.Click
        Cursor = Cursors.WaitCursor
        Try
            Dim mainCount As Integer = ListView5.Items.Count
            Dim i As Integer
            If mainCount > 0 Then
                Dim tid As Long, query As String
                For i = 0 To mainCount - 1
                    tid = getLongValue(ListView5.Items(i).Tag)
                    query = "Delete from tbl_ListEntries where entry_id=" & tid & ";"
                    executeQuery(query, conStr)
                Next
            End If

            ListView5.Items.Clear()

            GroupBox3.Enabled = False


        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            handleError(Me.Name, "btnDeleteAll_Click", ex.Message)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Deletes only the selected failed entries, both from the table and from the view.
    ''' </summary>
    Private Sub btnDeleteSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSelected.Click
        Cursor = Cursors.WaitCursor
        Try
            Dim tid As Long, query As String
            Dim mainCount As Integer = ListView5.Items.Count
            Dim i As Integer
            Dim counter As Integer
            If mainCount > 0 Then

                ' Runs from the end backwards, so Remove does not shift the indexes of items not
                ' yet visited.
                For i = mainCount - 1 To 0 Step -1
                    If ListView5.Items(i).Selected = True Then
                        tid = getLongValue(ListView5.Items(i).Tag)
                        query = "Delete from tbl_ListEntries where entry_id=" & tid & ";"
                        executeQuery(query, conStr)
                        ListView5.Items(i).Remove()
                        counter = counter + 1
                    End If
                Next
            End If
            ' Equality means every item was removed. With an empty list, 0 equals 0, so the group
            ' is also disabled.
            If counter = mainCount Then
                ListView5.Items.Clear()
                GroupBox3.Enabled = False
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            handleError(Me.Name, "btnDeleteSelected_Click", ex.Message)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Runs when the asynchronous SendEmails call ends, and again on the form's thread, where it
    ''' does its work. EndInvoke hands back the ByRef good and bad counts.
    ''' </summary>
    Private Sub SendEmailsComplete(ByVal ar As IAsyncResult)
        If Me.InvokeRequired Then
            ' The callback arrives on the pool thread. Re-posting the same result moves the rest
            ' of the work to the form's thread, where the controls can be touched.
            Me.BeginInvoke(New AsyncCallback(AddressOf SendEmailsComplete), ar)
            Exit Sub
        End If
        Dim good, bad As Integer
        ' This works only if the send was started with BeginInvoke on a SendEmailsDelegate.
        Dim ad As SendEmailsDelegate = DirectCast(ar, AsyncResult).AsyncDelegate
        ' good and bad start at 0 here, but EndInvoke overwrites them with the values SendEmails
        ' ended with.
        ad.EndInvoke(good, bad, ar)
        Me.Cursor = Cursors.Arrow


        Dim campaignName As String = txtCampaignName.Text.Trim
        Dim companyName As String = txtCompanyName.Text.Trim
        Dim fromEmail As String = txtFromEmail.Text.Trim
        Dim query As String
        ' Example: 40 good and 2 bad give totalsent 42.
        Dim total As Integer = good + bad
        Try

            query = "INSERT INTO tbl_campaigns"
            query += "(campaignname, created, totalsent, good, bad, fromname, fromemail, executed) values "
            ' Single quotes are doubled so names and addresses stay inside their SQL string
            ' literals. The dates go as parameters, so no culture's date format is in the SQL.
            query += "('" & campaignName.Replace("'", "''") & "',?," & total & "," & good & "," & bad & "," & "'"
            query += companyName.Replace("'", "''") & "','" & fromEmail.Replace("'", "''") & "',?);"
            ' The two ? markers are filled in order, with created and then executed. Each is a
            ' separate Date.Now read.
            executeQuery(query, conStr, Date.Now, Date.Now)

        Catch ex As Exception

        End Try

        Me.Cursor = Cursors.Arrow
        ' Shown whether or not the campaign row was stored, because insert errors are caught and
        ' ignored above.
        MsgBox("Operation Completed!", MsgBoxStyle.Information, P_ApplicationName)
        ' The delete buttons come back only when failures were listed in GroupBox3.
        If GroupBox3.Enabled = True Then
            btnDeleteAll.Enabled = True
            btnDeleteSelected.Enabled = True
        End If
        GroupBox1.Enabled = True
        GroupM1.Enabled = True
        GroupM2.Enabled = True
        ToolBar2.Enabled = True
        MenuItem3.Enabled = True
        GroupBox4.Visible = False
        EnablePages()
        ' Moves the user to the tab at index 4 once the run is over.
        TabControl1.SelectedTab = TabControl1.TabPages(4)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Read by the SendEmails loop on the other thread before each row.
        stopSending = True
    End Sub

    ''' <summary>
    ''' Both radio handlers fire when the choice moves. Each acts only for the button that became
    ''' checked, so exactly one settings group stays visible.
    ''' </summary>
    Private Sub rbtMethod1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtMethod1.CheckedChanged
        If rbtMethod1.Checked = True Then
            GroupM1.Visible = True
            GroupM2.Visible = False
        End If
    End Sub

    Private Sub rbtMethod2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtMethod2.CheckedChanged
        If rbtMethod2.Checked = True Then
            GroupM2.Visible = True
            GroupM1.Visible = False
        End If
    End Sub
    Private Sub ListView6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView6.MouseUp
        Try
            If ListView6.SelectedItems.Count > 0 Then
                Dim tId As Long = getLongValue(ListView6.SelectedItems.Item(0).Tag)
                ' The template is reloaded only when the selection differs from the one already
                ' shown, which avoids reloading on every click.
                If loadedPrint <> tId Then
                    GetPrintBody(tId)
                End If
                loadedPrint = tId
                ' The context menu is attached only while an item is selected, so clicking empty
                ' space shows no menu.
                ListView6.ContextMenu = ContextMenu4
            Else
                ListView6.ContextMenu = Nothing
            End If
        Catch ex As Exception
            handleError(Me.Name, "ListView6_MouseUp", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one tbl_templatesMail row into TextControl1: its RTF content, margins and page size.
    ''' An id of 0 or less, or no matching row, leaves the control unchanged.
    ''' </summary>
    Public Function GetPrintBody(ByVal template_id As Long) As String
        Try
            Cursor = Cursors.WaitCursor
            Dim m_margin_top, m_margin_bottom, m_margin_left, m_margin_right, m_LetterSize As String
            If template_id > 0 Then
                Dim query As String
                query = "SELECT templatename, mt, mb, ml, mr, ls, templateCode FROM tbl_templatesMail where template_id=" & template_id & ";"
                Dim ds As DataSet = returnDataSet(query, conStr)
                Dim cont As Integer = ds.Tables(0).Rows.Count


                If ds.Tables.Count = 1 Then

                    If cont > 0 Then
                        m_margin_top = ds.Tables(0).Rows(0).Item(1).ToString
                        m_margin_bottom = ds.Tables(0).Rows(0).Item(2).ToString
                        m_margin_left = ds.Tables(0).Rows(0).Item(3).ToString
                        m_margin_right = ds.Tables(0).Rows(0).Item(4).ToString
                        m_LetterSize = ds.Tables(0).Rows(0).Item(5).ToString

                        ' Column 6 holds the stored RTF as bytes. A null or zero-length value
                        ' keeps whatever document the control already had.
                        If ds.Tables(0).Rows(0).Item(6) Is System.DBNull.Value = False Then
                            Dim myVal() As Byte
                            myVal = ds.Tables(0).Rows(0).Item(6)

                            If myVal Is Nothing = False Then
                                If myVal.Length > 0 Then
                                    Dim rtf As String

                                    rtf = ByteArrayToString(myVal)
                                    TextControl1.Load(rtf, TXTextControl.StringStreamType.RichTextFormat)

                                End If
                            End If
                        End If


                        ' Page size is stored as "width|height"; for example "850|1100" gives 850
                        ' by 1100. Any other number of parts, such as "850" or "", falls back to
                        ' 850 by 1100.
                        Dim mArr() As String = m_LetterSize.Split("|")

                        Dim mWidth, mHeight As Integer
                        If mArr.Length <> 2 Then
                            mWidth = 850
                            mHeight = 1100
                        Else
                            mWidth = getIntegerValue(mArr(0))
                            mHeight = getIntegerValue(mArr(1))
                        End If

                        Dim mSize As New System.Drawing.Size

                        mSize.Width = mWidth
                        mSize.Height = mHeight

                        ' Margin text that getIntegerValue cannot read gives whatever number that
                        ' helper returns for it.
                        TextControl1.PageMargins.Top = getIntegerValue(m_margin_top)
                        TextControl1.PageMargins.Bottom = getIntegerValue(m_margin_bottom)
                        TextControl1.PageMargins.Left = getIntegerValue(m_margin_left)
                        TextControl1.PageMargins.Right = getIntegerValue(m_margin_right)

                        TextControl1.PageSize = mSize
                    End If
                End If
            End If
            Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ' Errors are reported under the name "loadTemplate".
            handleError(Me.Name, "loadTemplate", ex.Message)
        End Try
    End Function

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        If ListView6.SelectedItems.Count > 0 Then
            Dim tId As Long = getLongValue(ListView6.SelectedItems.Item(0).Tag)
            LoadMailEditor(tId)
        End If
    End Sub

    Private Sub ListView6_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView6.DoubleClick
        If ListView6.SelectedItems.Count > 0 Then
            Dim tId As Long = getLongValue(ListView6.SelectedItems.Item(0).Tag)
            LoadMailEditor(tId)
        End If
    End Sub

    Private Sub ListView6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView6.LostFocus
        Me.Cursor = Cursors.Arrow
    End Sub



    ''' <summary>
    ''' Reuses one editor form held in P_frmEditTemplates and creates it only on first use.
    ''' templateId is set before the form is shown modally, and the selected tab is refreshed once
    ''' the dialog closes.
    ''' </summary>
    Public Sub LoadMailEditor(ByVal tId As Long)

        If P_frmEditTemplates Is Nothing Then
            P_frmEditTemplates = New frmEditTemplates
            P_frmEditTemplates.templateId = tId
            P_frmEditTemplates.ShowDialog()
        Else
            P_frmEditTemplates.templateId = tId
            P_frmEditTemplates.ShowDialog()
        End If
        ReloadSelectedTab()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Try
            If ListView6.SelectedItems.Count > 0 Then
                Dim tId As Long = getLongValue(ListView6.SelectedItems.Item(0).Tag)
                If MsgBox("Caution! This action will delete the Print Template. Do you want to continue?", MsgBoxStyle.YesNo, P_ApplicationName) = MsgBoxResult.Yes Then
                    Dim mQuery As String

                    ' Removes the template row by id. Reloading the list and setting
                    ' PubReloadPrintTemplatesM makes the print template combo refresh later.
                    mQuery = "DELETE FROM tbl_templatesMail where template_id=" & tId

                    executeQuery(mQuery, conStr)

                    LoadPrintTemplates()
                    PubReloadPrintTemplatesM = True

                End If
            End If
        Catch ex As Exception
            handleError(Me.Name, "MenuItem15_Click", ex.Message)
        End Try
    End Sub
    Public Sub LoadListsForMailP()

        Try
            ' FillCombo puts the prompt text first, at index 0. That is why the selection handlers
            ' treat only indexes above 0 as real choices.
            FillCombo(cmbListsP, "Select a mailing list to print to", "SELECT ListName FROM tbl_lists order by ListName;")
            ' Clearing the flag marks the list combo as current until something sets it again.
            PubReloadListsMP = False
        Catch ex As Exception
            handleError(Me.Name, "LoadListsForMailP", ex.Message)
        End Try

    End Sub
    Public Sub LoadPrintTemplatesM()

        Try
            FillCombo(cmbTemplatesP, "Select a template to use", "SELECT  templateName FROM tbl_templatesMail   ORDER BY templateName;")
            PubReloadPrintTemplatesM = False
        Catch ex As Exception
            handleError(Me.Name, "LoadPrintTemplatesM", ex.Message)
        End Try

    End Sub

    Private Sub cmbListsP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbListsP.SelectedIndexChanged
        Dim listIndex As Integer = cmbListsP.SelectedIndex
        Dim templateIndex As Integer = cmbTemplatesP.SelectedIndex

        ' The print buttons need both a list and a template chosen. A list alone still enables the
        ' list-level buttons and loads that list's entries.
        If listIndex > 0 Then
            If templateIndex > 0 Then
                EnableButtonsPrint()
            End If
            EnableButtonsPrintL()
            'reload entries 
            Dim listId As Long = getLongValue(returnSingleRecord("SELECT list_id from tbl_lists where ListName='" & cmbListsP.Text.Replace("'", "''") & "';", conStr))
            reloadPrintEntries(listId)
        Else
            DisableButtonsPrint()
            DisableButtonsPrintL()
            ListView7.Items.Clear()
        End If

    End Sub

    ''' <summary>
    ''' The template combo changes only the print buttons, which need both choices. Clearing the
    ''' template disables them without touching the list buttons or entries.
    ''' </summary>
    Private Sub cmbTemplatesP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTemplatesP.SelectedIndexChanged
        Dim listIndex As Integer = cmbListsP.SelectedIndex
        Dim templateIndex As Integer = cmbTemplatesP.SelectedIndex
        If templateIndex > 0 Then
            If listIndex > 0 Then
                EnableButtonsPrint()
            End If
        Else
            DisableButtonsPrint()
        End If
    End Sub
    Public Sub reloadPrintEntries(ByVal listId As Long)
        Try
            Dim query As String
            Cursor = Cursors.WaitCursor
            DisableViewButtons()
            ListView7.Items.Clear()

            ' Column order sets the view: entry_id goes to Tag, FirstName is the item text, and
            ' the remaining columns become subitems in this order.
            query = "SELECT entry_id,  FirstName, LastName, Company, Address1, Address2, City, State, Zip, email, Phone, Fax "
            query += "FROM tbl_ListEntries  WHERE list_id=" & listId & ";"
            Dim dv As DataView = returnDataView(query, conStr)
            Dim count As Integer = dv.Count
            Dim i As Integer

            If count > 0 Then
                Dim Item As ListViewItem
                For i = 0 To count - 1
                    Item = New ListViewItem
                    Item.Tag = dv.Item(i).Item(0)
                    Item.Text = dv.Item(i).Item(1).ToString & ""
                    Item.SubItems.Add(dv.Item(i).Item(2).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(3).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(4).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(5).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(6).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(7).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(8).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(9).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(10).ToString & "")
                    Item.SubItems.Add(dv.Item(i).Item(11).ToString & "")
                    ListView7.Items.Add(Item)
                Next
                Item = Nothing
                ' The view buttons are enabled only when the list has entries. They were disabled
                ' at the start, so an empty list leaves them off.
                enableViewButtons()
            End If
            dv = Nothing
            ' Marks the entries as current. Note that this flag is cleared even when no rows were
            ' found.
            PubReloadListEntries = False
            Cursor = Cursors.Arrow
        Catch ex As Exception
            Cursor = Cursors.Arrow
            handleError(Me.Name, "reloadPrintEntries", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Enables the two print buttons. Callers do this only when both a list and a template are
    ''' chosen.
    ''' </summary>
    Public Sub EnableButtonsPrint()
        Me.ButtonP.Enabled = True
        Me.btnPrintFull.Enabled = True

    End Sub
End Class
