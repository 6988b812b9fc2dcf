Imports SmartMail.mainmodule

''' <summary>
''' Dialog that saves the open mail editor's HTML and plain text as a new named template.
''' </summary>
Public Class frmSaveAs
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmSaveAs_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clearing P_SaveAs on close lets other code see that this dialog is no longer open.
        P_SaveAs = Nothing
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim SQL As String
        Dim htmlBytes As Byte()
        Dim textBytes As Byte()
        Dim strHtml As String
        Dim strText As String
        Dim i As Long

        Dim templateName As String = TextBox1.Text

        ' An empty name is rejected. Duplicates are counted only among rows with deleted=0, so the
        ' name of a deleted template can be reused.
        If templateName = "" Then
            MsgBox("Please enter a name for this email template!", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        Else
            'check if a email template with this name already exists as we must have unique names
            If checkName(templateName) > 0 Then
                MsgBox("This name already exists!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
        End If

        ' intType stays 0 unless the HTML option is checked, in which case it is 1. Both the HTML
        ' and plain text parts are saved either way.
        Dim intType As Integer

        strHtml = P_MailForm.txtHTMLCode.Text & ""
        strText = P_MailForm.txtPlainText.Text & ""
        If P_MailForm.RadioHTML.Checked Then
            intType = 1
        End If

        ' The limit is checked against the converted byte length, not the character count. Each
        ' part is checked separately against allowedBytes.
        htmlBytes = ConvertStringToByteArray(strHtml)
        i = htmlBytes.Length
        If i > allowedBytes Then
            MsgBox("The HTML part of this template (" & i & " bytes) is larger then the maximum size allowed - " & allowedBytes & " bytes!", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        End If

        textBytes = ConvertStringToByteArray(strText)
        i = textBytes.Length
        If i > allowedBytes Then
            MsgBox("The Plain Text part of this template (" & i & " bytes) is larger then the maximum size allowed - " & allowedBytes & " bytes!", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        End If

        'we save here
        SQL = "INSERT INTO tbl_Templates (templateName,templateType,HTML,PlainText,deleted,lastsaved)"
        ' Single quotes in the name are doubled, so "it's" becomes "it''s". The three ?
        ' placeholders are filled in order by the HTML bytes, the text bytes and the save time.
        SQL &= " values ('" & templateName.Replace("'", "''") & "'," & intType & ",?,?,0,?)"
        ' The date goes as a parameter, so no culture's date format is in the SQL.
        executeQuery(SQL, conStr, htmlBytes, textBytes, Date.Now)
        ' These flags tell other forms to reload their template lists. Then the editor and this
        ' dialog both close.
        PubReloadTemplates = True
        PubReloadTemplatesM = True
        MsgBox("Mail Template Saved!", MsgBoxStyle.Information, P_ApplicationName)
        P_MailForm.Close()
        Me.Close()
    End Sub


    Public Function checkName(ByVal strName As String) As Integer
        Dim strSQL As String
        Dim intCount As Integer
        ' TOP 1 limits the result to one row, so this returns 0 or 1. It also returns 0 when
        ' returnDataView gives Nothing.
        strSQL = "SELECT top 1 template_id FROM tbl_Templates WHERE (templateName='" & strName.Replace("'", "''") & "') AND (deleted=0);"
        Dim dv As DataView = returnDataView(strSQL, conStr)

        If dv Is Nothing = False Then
            intCount = dv.Count
        End If

        dv = Nothing
        Return intCount
    End Function
End Class
