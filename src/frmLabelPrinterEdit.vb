''' <summary>
''' Edits the label layouts of tbl_labels that frmLabelPrinter prints with. Every value is stored
''' as text, as formatOldDatabase stores them; landscape as "True" or "False".
''' </summary>
Public Class frmLabelPrinterEdit

    ''' <summary>
    ''' Holds the tbl_labels id for each cmbLabels entry at the same index; LoadLayouts clears and
    ''' refills both together so the indexes stay aligned.
    ''' </summary>
    Dim arrIds As New ArrayList

    Private Function Fields() As TextBox()
        ' The order matches the first 15 columns of the SELECT in cmbLabels_SelectedIndexChanged
        ' and the parameter order of the UPDATE and INSERT, so all four must change together. A
        ' new array is built on each call.
        Return New TextBox() {txtName, txtMt, txtMb, txtMl, txtMr, txtPl, txtPr, txtPt, txtPb, txtVs, txtHs, txtRows, txtColumns, txtPw, txtPh}
    End Function

    Private Sub frmLabelPrinterEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadLayouts(0)
    End Sub

    ''' <summary>
    ''' Fills cmbLabels and selects the layout with this id, or the first one.
    ''' </summary>
    Public Sub LoadLayouts(ByVal selectId As Long)
        Try
            cmbLabels.Items.Clear()
            arrIds.Clear()
            Dim dv As DataView = returnDataView("SELECT id, name FROM tbl_labels ORDER BY id;", conStr)
            Dim i As Integer
            For i = 0 To dv.Count - 1
                arrIds.Add(getLongValue(dv.Item(i).Item(0).ToString))
                cmbLabels.Items.Add(dv.Item(i).Item(1).ToString)
            Next
            ' IndexOf gives -1 for an id not in the list, such as 0 on load or after a delete, and
            ' Max turns that into 0, the first layout. With an empty table nothing is selected and
            ' the fields keep their text.
            If arrIds.Count > 0 Then cmbLabels.SelectedIndex = Math.Max(arrIds.IndexOf(selectId), 0)
        Catch ex As Exception
            handleError(Me.Name, "LoadLayouts", ex.Message)
        End Try
    End Sub

    Private Sub cmbLabels_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLabels.SelectedIndexChanged
        Try
            Dim dv As DataView = returnDataView("SELECT name, mt, mb, ml, mr, pl, pr, pt, pb, vs, hs, prows, pcolumns, pw, ph, landscape FROM tbl_labels WHERE id=?;", conStr, arrIds(cmbLabels.SelectedIndex))
            Dim i As Integer
            For i = 0 To Fields().Length - 1
                ' Column i of the row goes into the i-th text box; column 15, landscape, is
                ' handled separately.
                Fields()(i).Text = dv.Item(0).Item(i).ToString
            Next
            ' The stored text is compared case-insensitively with "true", so any other value
            ' leaves the box unchecked.
            chkLandscape.Checked = (dv.Item(0).Item(15).ToString.ToLower = "true")
        Catch ex As Exception
            handleError(Me.Name, "cmbLabels_SelectedIndexChanged", ex.Message)
        End Try
    End Sub

    Private Function FieldValues() As ArrayList
        Dim values As New ArrayList
        Dim field As TextBox
        For Each field In Fields()
            values.Add(field.Text.Trim)
        Next
        ' The result holds 16 values: the 15 trimmed texts, then landscape as "True" or "False",
        ' one for each placeholder of the INSERT.
        values.Add(chkLandscape.Checked.ToString)
        Return values
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If cmbLabels.SelectedIndex < 0 Then Exit Sub
            Dim values As ArrayList = FieldValues()
            Dim id As Long = arrIds(cmbLabels.SelectedIndex)
            ' The id is appended as the 17th value to bind the WHERE id=? placeholder after the 16
            ' SET values.
            values.Add(id)
            executeQuery("UPDATE tbl_labels SET name=?, mt=?, mb=?, ml=?, mr=?, pl=?, pr=?, pt=?, pb=?, vs=?, hs=?, prows=?, pcolumns=?, pw=?, ph=?, landscape=? WHERE id=?;", conStr, values.ToArray())
            ' Reloading with the saved id keeps that layout selected and shows its name if it was
            ' changed.
            LoadLayouts(id)
        Catch ex As Exception
            handleError(Me.Name, "btnSave_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the values shown as a new layout; the name must not be in use.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' The trimmed name must be non-empty and must not exactly match any existing layout
            ' name.
            If txtName.Text.Trim = "" OrElse returnDataView("SELECT id FROM tbl_labels WHERE name=?;", conStr, txtName.Text.Trim).Count > 0 Then
                MsgBox("Please enter a new name for this label layout!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
            executeQuery("INSERT INTO tbl_labels (name, mt, mb, ml, mr, pl, pr, pt, pb, vs, hs, prows, pcolumns, pw, ph, landscape) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?);", conStr, FieldValues().ToArray())
            ' The new row is located as the highest id in the table and selected after the reload.
            LoadLayouts(getLongValue(returnSingleRecord("SELECT Max(id) FROM tbl_labels;", conStr)))
        Catch ex As Exception
            handleError(Me.Name, "btnAdd_Click", ex.Message)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If cmbLabels.SelectedIndex < 0 Then Exit Sub
            If MsgBox("Do you want to delete this label layout?", MsgBoxStyle.YesNo, P_ApplicationName) = MsgBoxResult.Yes Then
                executeQuery("DELETE FROM tbl_labels WHERE id=?;", conStr, arrIds(cmbLabels.SelectedIndex))
                ' Passing 0 selects the first remaining layout, if any.
                LoadLayouts(0)
            End If
        Catch ex As Exception
            handleError(Me.Name, "btnDelete_Click", ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmLabelPrinterEdit_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clearing the shared reference makes the next open create a new form.
        P_frmLabelPrinterEdit = Nothing
    End Sub

End Class
