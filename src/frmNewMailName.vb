''' <summary>
''' Names and saves a mail template, using margins, ls and template text that the caller puts in the
''' public fields before showing the form. On load the name box is filled from the record matching
''' Mtemplate_Id. On save the form looks for another record with the same name, then inserts a row,
''' updates the current row, or overwrites the other row and deletes the current one. It then passes
''' the resulting id to P_frmEditTemplates.templateId and closes, and closing clears
''' P_frmNewMailName.
''' </summary>
Public Class frmNewMailName

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' ls must hold a string before saving, because it is escaped with Replace while the SQL is
    ''' built.
    ''' </summary>
    Public ls As String
    Public templateCode As String

    ''' <summary>
    ''' Zero means a new template, otherwise it is the record being edited; after a save it holds
    ''' the saved record's id.
    ''' </summary>
    Public Mtemplate_Id As Long
    Public mt, mb, ml, mr As Integer
    Private Sub frmNewMailName_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the global reference so it no longer points at a closed form.
        P_frmNewMailName = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim strName As String = txtName.Text.Trim
            If strName = "" Then
                MsgBox("Please enter a template name!", MsgBoxStyle.Critical, P_ApplicationName)
                Return
            End If
            ' checkName skips Mtemplate_Id, so saving a record under its own name never prompts.
            Dim olderTemplate_Id As Long = checkName(strName)
            Dim overwrite As Integer = 0
            If olderTemplate_Id > 0 Then
                If MsgBox("This template already exists! Do you want to overwrite it?", MsgBoxStyle.YesNo, P_ApplicationName) = MsgBoxResult.Yes Then
                    overwrite = 1
                Else
                    Return
                End If
            End If
            Dim templateBytes() As Byte = ConvertStringToByteArray(templateCode)
            ' 3145728 is 3 × 1024 × 1024 bytes, the 3MB limit in the message.
            If templateBytes.Length > 3145728 Then
                MsgBox("This template is bigger than the allowed size - 3MB", MsgBoxStyle.Critical, P_ApplicationName)
                Return
            End If
            Dim deleteSql As String = ""
            Dim Sql As String = ""
            ' New with no clash inserts, edit with no clash updates its own row, and an accepted
            ' clash updates the clashing row and deletes the edited one; the ? takes the template
            ' bytes in each case.
            If overwrite = 0 And Mtemplate_Id = 0 Then
                Sql = "INSERT INTO  tbl_templatesMail (templatename, mt, mb, ml, mr, ls, templateCode)"
                Sql = Sql & " values ('" & strName.Replace("'", "''") & "'," & mt & "," & mb & "," & ml & "," & mr & ",'" & ls.Replace("'", "''") & "',?);"
            Else
                If overwrite = 0 And Mtemplate_Id > 0 Then
                    Sql = "UPDATE   tbl_templatesMail set templatename='" & strName.Replace("'", "''") & "', "
                    Sql = Sql & " mt=" & mt & ", mb=" & mb & ", ml=" & ml & ", mr=" & mr & ", ls='" & ls.Replace("'", "''") & "', templateCode=?"
                    Sql = Sql & " where template_Id=" & Mtemplate_Id & ";"

                Else
                    If overwrite = 1 And olderTemplate_Id > 0 Then
                        Sql = "UPDATE   tbl_templatesMail set templatename='" & strName.Replace("'", "''") & "', "
                        Sql = Sql & " mt=" & mt & ", mb=" & mb & ", ml=" & ml & ", mr=" & mr & ", ls='" & ls.Replace("'", "''") & "', templateCode=?"
                        Sql = Sql & " where template_Id=" & olderTemplate_Id & ";"
                        ' Example: editing id 5 under a name held by id 9 updates row 9, deletes
                        ' row 5, and leaves Mtemplate_Id at 9.
                        deleteSql = "DELETE FROM tbl_templatesMail where template_Id=" & Mtemplate_Id & ";"

                    End If
                End If
            End If
            PubReloadPrintTemplates = True
            PubReloadPrintTemplatesM = True
            Me.Cursor = Cursors.WaitCursor
            ' The delete runs first, and the id switches to the surviving row so the id handed on
            ' below is valid.
            If deleteSql <> "" Then
                executeQuery(deleteSql, conStr)
                Mtemplate_Id = olderTemplate_Id
            End If
            If Sql <> "" Then
                InsertMailM(Sql, conStr, ConvertStringToByteArray(templateCode))
            End If
            ' For an insert, the new id is read as the highest template_Id in the table.
            If Mtemplate_Id = 0 Then
                Sql = "SELECT Max(template_Id)  FROM tbl_templatesMail;"
                Mtemplate_Id = getLongValue(returnSingleRecord(Sql, conStr))
            End If
            P_frmEditTemplates.templateId = Mtemplate_Id
            Me.Close()

        Catch ex As Exception
            ' Restores the cursor here because the error path skips nothing else that would reset
            ' it before the message.
            Me.Cursor = Cursors.Arrow
            handleError(Me.Name, "Button1_Click", ex.Message)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub
    Public Function checkName(ByVal strName As String) As Long
        ' Returns 0 when the query gives no view or no other row has this name.
        Dim strSql As String = "SELECT top 1 template_id FROM tbl_templatesMail WHERE (templateName='" & strName.Replace("'", "''") & "') AND  (template_id<>" & Mtemplate_Id & ");"
        checkName = 0
        Dim dataview As DataView = returnDataView(strSql, conStr)
        If IsNothing(dataview) = False Then
            If dataview.Count > 0 Then
                checkName = getLongValue(dataview(0)(0).ToString)
            End If
        End If
        dataview = Nothing
    End Function
    Public Function GetName() As String
        ' When no row matches, for example Mtemplate_Id is 0, it returns an empty string and
        ' leaves txtName unchanged.
        GetName = ""
        Dim strSql As String = "SELECT top 1 templatename FROM tbl_templatesMail WHERE   (template_id=" & Mtemplate_Id & ");"
        Dim dataview As DataView = returnDataView(strSql, conStr)

        If IsNothing(dataview) = False Then
            If dataview.Count > 0 Then
                GetName = dataview(0)(0).ToString & ""
                txtName.Text = GetName
            End If
        End If
        dataview = Nothing
    End Function
    Private Sub frmNewMailName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetName()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
