''' <summary>
''' Edits the email template templateId, or writes a new one when it is 0. Save As hands the text
''' to frmSaveAs, which reads it from P_MailForm.
''' </summary>
Public Class frmMailForm

    Public templateId As Long

    Private Sub frmMailForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtHTMLCode.Text = ""
            txtPlainText.Text = ""
            RadioHTML.Checked = True
            Dim dv As DataView = returnDataView("SELECT templateType, HTML, PlainText, templateName FROM tbl_Templates WHERE template_id=?;", conStr, templateId)
            If dv.Count > 0 Then
                If getIntegerValue(dv.Item(0).Item(0).ToString) <> 1 Then RadioText.Checked = True
                txtHTMLCode.Text = ByteArrayToString(dv.Item(0).Item(1))
                txtPlainText.Text = ByteArrayToString(dv.Item(0).Item(2))
                Me.Text = "Email Template - " & dv.Item(0).Item(3).ToString
            End If
        Catch ex As Exception
            handleError(Me.Name, "frmMailForm_Load", ex.Message)
        End Try
    End Sub

    Private Sub RadioHTML_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHTML.CheckedChanged
        txtHTMLCode.Enabled = RadioHTML.Checked
    End Sub

    ''' <summary>
    ''' A template being edited is updated in place; a new one is saved through Save As.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If templateId = 0 Then
                btnSaveAs_Click(sender, e)
                Exit Sub
            End If
            Dim html As Byte() = ConvertStringToByteArray(txtHTMLCode.Text & "")
            Dim plainText As Byte() = ConvertStringToByteArray(txtPlainText.Text & "")
            If html.Length > allowedBytes Or plainText.Length > allowedBytes Then
                MsgBox("This template is larger then the maximum size allowed - " & allowedBytes & " bytes!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
            executeQuery("UPDATE tbl_Templates SET HTML=?, PlainText=?, templateType=?, lastsaved=? WHERE template_id=?;", conStr, html, plainText, IIf(RadioHTML.Checked, 1, 0), Date.Now, templateId)
            PubReloadTemplates = True
            PubReloadTemplatesM = True
            MsgBox("Mail Template Saved!", MsgBoxStyle.Information, P_ApplicationName)
        Catch ex As Exception
            handleError(Me.Name, "btnSave_Click", ex.Message)
        End Try
    End Sub

    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        P_MailForm = Me
        If P_SaveAs Is Nothing Then P_SaveAs = New frmSaveAs
        Const lastIdSql As String = "SELECT Max(template_id) FROM tbl_Templates;"
        Dim lastId As String = returnSingleRecord(lastIdSql, conStr)
        P_SaveAs.ShowDialog()
        ' frmSaveAs closes this form after a save, but Mono ignores Close on a form beneath a
        ' modal dialog, so the form closes itself here when Save As added a template.
        If returnSingleRecord(lastIdSql, conStr) <> lastId Then Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmMailForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        P_MailForm = Nothing
    End Sub

End Class
