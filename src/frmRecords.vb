''' <summary>
''' Adds an entry to the list list_id, or edits the entry entry_id when that is above 0.
''' </summary>
Public Class frmRecords

    ''' <summary>
    ''' The list a new entry joins, and the list that the duplicate-email check and the UPDATE are
    ''' limited to; set it before saving.
    ''' </summary>
    Public list_id As Long
    ''' <summary>
    ''' 0 means a new entry and leads to an INSERT; any other value is the row that is loaded and
    ''' then updated.
    ''' </summary>
    Public entry_id As Long

    ''' <summary>
    ''' The order here matches the column order in the SELECT in Load and in the INSERT and UPDATE
    ''' in Save, so column i fills box i; reordering one without the others puts values in the wrong
    ''' columns.
    ''' </summary>
    Private Function Fields() As TextBox()
        Return New TextBox() {txtFirstName, txtLastName, txtEmail, txtCompany, txtAddress1, txtAddress2, txtCity, txtState, txtZip, txtPhone, txtFax}
    End Function

    Private Sub frmRecords_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dv As DataView = returnDataView("SELECT FirstName, LastName, email, Company, Address1, Address2, City, State, Zip, Phone, Fax FROM tbl_ListEntries WHERE entry_id=?;", conStr, entry_id)
            Dim i As Integer
            For i = 0 To Fields().Length - 1
                ' With no matching row, for example entry_id 0, every box is cleared.
                If dv.Count > 0 Then Fields()(i).Text = dv.Item(0).Item(i).ToString & "" Else Fields()(i).Text = ""
            Next
        Catch ex As Exception
            handleError(Me.Name, "frmRecords_Load", ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim email As String = txtEmail.Text.Trim
            If Not IsValidEmail(email) Then
                MsgBox("Please enter a valid email address!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
            ' The entry_id<>? test leaves out the row being edited, so an entry that keeps its own
            ' email is not counted as its own duplicate.
            Dim dv As DataView = returnDataView("SELECT entry_id FROM tbl_ListEntries WHERE list_id=? AND email=? AND entry_id<>?;", conStr, list_id, email, entry_id)
            If dv.Count > 0 Then
                MsgBox("This email address is already on this list!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If
            Dim values As New ArrayList
            Dim field As TextBox
            For Each field In Fields()
                values.Add(field.Text.Trim)
            Next
            ' The 11 box values plus list_id give the 12 placeholders of the INSERT; the UPDATE
            ' also appends entry_id as its 13th.
            values.Add(list_id)
            If entry_id = 0 Then
                executeQuery("INSERT INTO tbl_ListEntries (FirstName, LastName, email, Company, Address1, Address2, City, State, Zip, Phone, Fax, list_id) VALUES (?,?,?,?,?,?,?,?,?,?,?,?);", conStr, values.ToArray())
            Else
                values.Add(entry_id)
                executeQuery("UPDATE tbl_ListEntries SET FirstName=?, LastName=?, email=?, Company=?, Address1=?, Address2=?, City=?, State=?, Zip=?, Phone=?, Fax=? WHERE list_id=? AND entry_id=?;", conStr, values.ToArray())
            End If
            ' These flags are set only after the query has run without an exception.
            PubReloadListEntries = True
            PubReloadListsMP = True
            Me.Close()
        Catch ex As Exception
            handleError(Me.Name, "btnSave_Click", ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmRecords_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs on every close, from Save or Cancel, and clears the shared reference to this form.
        P_frmRecords = Nothing
    End Sub

End Class
