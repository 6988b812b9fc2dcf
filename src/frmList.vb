''' <summary>
''' Imports a text file into a new or an existing mailing list. Each line is one entry, its fields
''' separated by commas: email, first name, last name, company, address 1, address 2, city,
''' state, zip, phone, fax. A line may hold the address alone.
''' </summary>
Public Class frmList

    Private Sub frmList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FillCombo(cmbLists, "Existing Lists", "SELECT ListName FROM tbl_lists ORDER BY ListName;")
            lblResult.Text = ""
        Catch ex As Exception
            handleError(Me.Name, "frmList_Load", ex.Message)
        End Try
    End Sub

    Private Sub cmbLists_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLists.SelectedIndexChanged
        ' Index 0 or no selection means a new list is being created, so only then can a name be
        ' typed.
        txtListName.Enabled = (cmbLists.SelectedIndex < 1)
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then txtFile.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try
            If Not IO.File.Exists(txtFile.Text) Then
                MsgBox("Please select the text file to import!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
            ' An existing list selected in the combo wins over any typed name.
            Dim listName As String = IIf(cmbLists.SelectedIndex > 0, cmbLists.Text, txtListName.Text.Trim)
            If listName = "" Then
                MsgBox("Missing list name!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
            Dim listId As Long = FindList(listName)
            ' A new list name must not exist yet; after the insert the id is read back by name.
            If cmbLists.SelectedIndex < 1 Then
                If listId <> 0 Then
                    MsgBox("This list already exists. Please input another name!", MsgBoxStyle.Critical, P_ApplicationName)
                    Exit Sub
                End If
                executeQuery("INSERT INTO tbl_lists (ListName) VALUES (?);", conStr, listName)
                listId = FindList(listName)
            End If

            Me.Cursor = Cursors.WaitCursor
            Dim imported, skipped As Integer
            Dim line As String
            ' The whole file is read at once; blank or whitespace-only lines are skipped without
            ' counting as skipped.
            For Each line In IO.File.ReadAllLines(txtFile.Text)
                If line.Trim = "" Then Continue For
                ' Twelve slots: the eleven text fields and then the list id, matching the twelve
                ' INSERT parameters.
                Dim values(11) As Object
                Dim parts() As String = line.Split(","c)
                Dim i As Integer
                For i = 0 To 10
                    If i < parts.Length Then values(i) = parts(i).Trim Else values(i) = ""
                Next
                values(11) = listId
                ' An address is skipped if it is not a valid email or is already on this list;
                ' because each row is inserted before the next check, a repeat later in the same
                ' file is also skipped.
                If Not IsValidEmail(values(0)) OrElse returnDataView("SELECT entry_id FROM tbl_ListEntries WHERE list_id=? AND email=?;", conStr, listId, values(0)).Count > 0 Then
                    skipped += 1
                Else
                    executeQuery("INSERT INTO tbl_ListEntries (email, FirstName, LastName, Company, Address1, Address2, City, State, Zip, Phone, Fax, list_id) VALUES (?,?,?,?,?,?,?,?,?,?,?,?);", conStr, values)
                    imported += 1
                End If
            Next
            Me.Cursor = Cursors.Arrow
            ' These flags make every tab that shows lists or entries reload on its next view.
            PubReloadLists = True
            PubReloadListsM = True
            PubReloadListsMP = True
            PubReloadListEntries = True
            lblResult.Text = imported & " entries imported, " & skipped & " skipped."
            MsgBox(lblResult.Text, MsgBoxStyle.Information, P_ApplicationName)
        Catch ex As Exception
            ' Rows inserted before the failure stay in the table, and the counts are not shown.
            Me.Cursor = Cursors.Arrow
            handleError(Me.Name, "btnImport_Click", ex.Message)
        End Try
    End Sub

    Private Function FindList(ByVal listName As String) As Long
        ' Returns the first matching list's id, or 0 when no list has this name.
        Dim dv As DataView = returnDataView("SELECT list_id FROM tbl_lists WHERE ListName=?;", conStr, listName)
        If dv.Count > 0 Then Return getLongValue(dv.Item(0).Item(0).ToString)
        Return 0
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clearing the shared reference makes the next open create a new form.
        P_frmList = Nothing
    End Sub

End Class
