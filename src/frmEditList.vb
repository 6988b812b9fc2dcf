' Lets the user rename the list whose id is in mlist_id, or fold it into another list that already
' has the chosen name. On load, the combo box is filled with every other list name, and the
' current name goes into the text box. Choosing a combo entry locks the text box so that the
' existing name is used. On save, the code looks up another list with the target name. If none
' exists, only the name is updated; otherwise MergeLists moves or drops the entries, and then the
' old list row is deleted.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient


Public Class frmEditList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set before the form loads, because LoadLists compares each row against it and every
    ''' save and merge query keys on it.
    ''' </summary>
    Public mlist_id As Long

    Private Sub frmEditList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        P_frmEditList = Nothing
    End Sub

    Private Sub frmEditList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadLists()
    End Sub
    Public Sub LoadLists()
        Dim strSQL As String
        Dim k As Integer
        Dim i As Integer
        Dim strOtherId As String
        Dim otherListname As String
        Dim dvListsMain As DataView
        Try
            ' Index 0 is a placeholder, and the other handlers treat index 0 as meaning no
            ' existing list has been chosen.
            cmbLists.Items.Add("Existing Lists")
            cmbLists.SelectedIndex = 0
            strSQL = "SELECT ListName,list_id FROM tbl_lists  " & _
                     " order by ListName;"

            dvListsMain = returnDataView(strSQL, conStr)
            i = dvListsMain.Count

            If i > 0 Then
                For k = 0 To i - 1
                    ' Columns are read by position in SELECT order: 0 is ListName and 1 is
                    ' list_id.
                    otherListname = dvListsMain.Item(k)(0)
                    strOtherId = dvListsMain.Item(k)(1)

                    ' Ids are compared as text, so mlist_id 7 matches "7". The edited list goes to
                    ' the text box rather than the combo, so it can never be picked as its own
                    ' merge target.
                    If strOtherId = mlist_id.ToString Then
                        txtListName.Text = otherListname
                    Else
                        cmbLists.Items.Add(otherListname)
                    End If
                Next
            End If
            dvListsMain = Nothing
        Catch ex As Exception
            Call handleError(Me.Name, "LoadLists", ex.Message)
        End Try
    End Sub

    Private Sub cmbLists_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLists.SelectedIndexChanged
        ' A disabled text box is the signal btnSave uses to take the name from the combo instead.
        If cmbLists.SelectedIndex > 0 Then
            txtListName.Enabled = False
        Else
            txtListName.Enabled = True
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim lngAlreadyExists As Long
        Dim listName As String
        Dim strSQL As String
        Try

            ' Covers a locked text box while the placeholder is still selected, so the placeholder
            ' text is never saved as a name.
            If txtListName.Enabled = False Then
                If cmbLists.SelectedIndex = 0 Then
                    MsgBox("List name is required!", MsgBoxStyle.Critical, P_ApplicationName)
                    Me.Cursor = Cursors.Arrow
                    Exit Sub
                End If
                listName = cmbLists.Text
            Else
                listName = txtListName.Text
            End If

            If listName = "" Then
                MsgBox("Missing list name!", MsgBoxStyle.Critical, P_ApplicationName)
                Me.Cursor = Cursors.Arrow

                If txtListName.Enabled = True Then
                    txtListName.Focus()
                Else
                    cmbLists.Focus()
                End If
                Exit Sub
            End If
            ' Single quotes are doubled, so O'Brien becomes O''Brien inside the literal. Excluding
            ' the list's own id means that keeping the current name counts as a plain rename, and
            ' a result of 0 means no other list has the name.
            strSQL = "SELECT List_id FROM tbl_lists where listName='" & listName.Replace("'", "''") & "' and list_id<>" & mlist_id & ";"
            lngAlreadyExists = getLongValue(returnSingleRecord(strSQL, conStr))

            ' These flags are set before the branch, so they are raised whether the save renames
            ' or merges.
            PubReloadLists = True
            PubReloadListsM = True
            PubReloadListEntries = True
            If lngAlreadyExists = 0 Then
                strSQL = "UPDATE tbl_lists set ListName='" & listName.Replace("'", "''") & "' where list_id=" & mlist_id & ";"
                executeQuery(strSQL, conStr)
                Me.Close()
            Else
                Me.Cursor = Cursors.WaitCursor
                ' Entries are moved or deleted first. Only then is the list row itself deleted,
                ' and only when none of its entries is left behind by a failed merge.
                Call MergeLists(lngAlreadyExists)
                strSQL = "DELETE from  tbl_lists  where list_id=" & mlist_id & ";"
                If returnDataView("SELECT entry_id FROM tbl_ListEntries WHERE list_id=?;", conStr, mlist_id).Count = 0 Then executeQuery(strSQL, conStr)
                Me.Cursor = Cursors.Arrow
                Me.Close()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            Call handleError(Me.Name, "btnSave", ex.Message)
        End Try
    End Sub
    Public Sub MergeLists(ByVal lngExistingId As Long)
        Dim intExists As Integer
        Dim dvListEntries As DataView
        Dim i As Integer
        Dim ii As Integer
        Dim entryId As String
        Dim strEmail As String
        Dim strSQL As String
        Try

            strSQL = "SELECT entry_id, email" & _
                     " FROM tbl_ListEntries " & _
                     " WHERE list_id=" & mlist_id & ";"
            dvListEntries = returnDataView(strSQL, conStr)
            i = dvListEntries.Count
            If i > 0 Then
                For ii = 0 To i - 1
                    entryId = dvListEntries.Item(ii)(0).ToString
                    strEmail = dvListEntries.Item(ii)(1).ToString

                    ' If the email already exists in the target list, the entry is a duplicate and
                    ' is deleted; otherwise it is re-pointed. For example, if the source has a@x
                    ' and b@x and the target has a@x, then a@x is deleted and b@x is moved.
                    strSQL = "SELECT Count(entry_id) FROM tbl_ListEntries where list_id=" & lngExistingId & " and  email='" & strEmail.Replace("'", "''") & "';"
                    intExists = getIntegerValue(returnSingleRecord(strSQL, conStr))
                    If intExists = 0 Then
                        strSQL = "UPDATE tbl_ListEntries set list_id=" & lngExistingId & " where entry_id=" & entryId
                    Else
                        strSQL = "DELETE from tbl_ListEntries where entry_id=" & entryId
                    End If
                    executeQuery(strSQL, conStr)
                Next
            End If
            dvListEntries = Nothing
        Catch ex As Exception
            ' The error is reported, not rethrown, so btnSave still reaches its delete step, which
            ' runs only if no entries remain.
            Me.Cursor = Cursors.Arrow
            Call handleError(Me.Name, "btnSave", ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closes without saving anything.
        Me.Close()

    End Sub
End Class
