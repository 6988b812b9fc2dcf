''' <summary>
''' Exercises creating, filling, renaming, merging and deleting mailing lists through frmNewList,
''' frmRecords, frmEditList and the main window's lists tab. NewList and SaveRecord each open a
''' form, fill it, press Save and return the message box texts, so an empty result means the save
''' went through. ListId looks a list up by name, and the tests read 0 from it as no such list.
''' </summary>
Public Class MailingListTests

    Private Shared Function NewList(ByVal name As String) As List(Of String)
        Using answerer As New DialogAnswerer, form As New frmNewList
            form.Show()
            form.txtListName.Text = name
            form.btnSave.PerformClick()
            Return answerer.Texts
        End Using
    End Function

    Private Shared Function ListId(ByVal name As String) As Long
        Return getLongValue(returnSingleRecord("SELECT list_id FROM tbl_lists WHERE ListName='" & name & "';", conStr))
    End Function

    Private Shared Function SaveRecord(ByVal listId As Long, ByVal entryId As Long, ByVal email As String, ByVal firstName As String) As List(Of String)
        Using answerer As New DialogAnswerer, form As New frmRecords
            ' Both ids are set before Show so the form loads with them. An entry_id of 0 adds a
            ' new entry, while an existing id edits that entry.
            form.list_id = listId
            form.entry_id = entryId
            form.Show()
            form.txtEmail.Text = email
            form.txtFirstName.Text = firstName
            ' City is set on every save so the edit test can confirm it is stored along with the
            ' changed first name.
            form.txtCity.Text = "Springfield"
            form.btnSave.PerformClick()
            Return answerer.Texts
        End Using
    End Function

    <Fact>
    Public Sub NewListRefusesANameInUse()
        TestHelpers.FreshDatabase()
        Assert.Empty(NewList("Friends"))
        Assert.NotEqual(0L, ListId("Friends"))
        ' The repeated name yields exactly one message and no second row.
        Assert.Single(NewList("Friends"))
        Assert.Equal(1, TestHelpers.Rows("SELECT * FROM tbl_lists;").Count)
    End Sub

    <Fact>
    Public Sub RecordsAreAddedEditedAndBadAddressesRefused()
        TestHelpers.FreshDatabase()
        NewList("Friends")
        Dim id As Long = ListId("Friends")
        Assert.Empty(SaveRecord(id, 0, "ann@example.test", "Ann"))
        Assert.Equal("Please enter a valid email address!", SaveRecord(id, 0, "not-an-address", "X").Single())
        ' The same address on the same list is refused, while the merge test below shows it is
        ' allowed on a different list.
        Assert.Equal("This email address is already on this list!", SaveRecord(id, 0, "ann@example.test", "Other").Single())
        Dim entryId As Long = getLongValue(returnSingleRecord("SELECT entry_id FROM tbl_ListEntries;", conStr))
        ' Saving with an existing entry_id and its own address updates that entry instead of
        ' hitting the duplicate check.
        Assert.Empty(SaveRecord(id, entryId, "ann@example.test", "Annie"))
        Dim dv As DataView = TestHelpers.Rows("SELECT FirstName, City FROM tbl_ListEntries;")
        Assert.Equal(1, dv.Count)
        Assert.Equal("Annie", dv(0)(0))
        Assert.Equal("Springfield", dv(0)(1))
    End Sub

    <Fact>
    Public Sub EditListRenamesAndMergesSkippingAddressesOnTheTarget()
        TestHelpers.FreshDatabase()
        NewList("A")
        NewList("B")
        SaveRecord(ListId("A"), 0, "ann@example.test", "Ann")
        SaveRecord(ListId("A"), 0, "bob@example.test", "Bob")
        ' Ann is on both A and B, so the merge must skip her on the target.
        SaveRecord(ListId("B"), 0, "ann@example.test", "Ann")
        Using form As New frmEditList
            form.mlist_id = ListId("B")
            form.Show()
            form.txtListName.Text = "C"
            ' Saving with only a new name renames B to C.
            form.btnSave.PerformClick()
        End Using
        Assert.NotEqual(0L, ListId("C"))
        Using form As New frmEditList
            form.mlist_id = ListId("A")
            form.Show()
            ' Picking a target merges A into C and removes A. Only bob moves, so C ends with ann
            ' and bob, and the table holds two entries in all.
            form.cmbLists.SelectedIndex = form.cmbLists.Items.IndexOf("C")
            form.btnSave.PerformClick()
        End Using
        Assert.Equal(0L, ListId("A"))
        Dim dv As DataView = TestHelpers.Rows("SELECT email FROM tbl_ListEntries WHERE list_id=" & ListId("C") & " ORDER BY email;")
        Assert.Equal(2, dv.Count)
        Assert.Equal(2, TestHelpers.Rows("SELECT * FROM tbl_ListEntries;").Count)
    End Sub

    <Fact>
    Public Sub TabShowsEntriesAndDeletesAListWithItsEntries()
        TestHelpers.FreshDatabase()
        NewList("Friends")
        SaveRecord(ListId("Friends"), 0, "ann@example.test", "Ann")
        ' Yes answers the confirmation for deleting the list.
        Using main As New frmMain, answerer As New DialogAnswerer(DialogResult.Yes)
            main.Show()
            main.TabControl1.SelectedIndex = 3
            ' Selecting the list fills the name label and the entries view and enables record
            ' editing.
            main.ListView2.Items(0).Selected = True
            Assert.Equal("Friends", main.lblListName.Text)
            Assert.Equal("ann@example.test", main.ListView4.Items(0).Text)
            Assert.True(main.btnEditRecord.Enabled)
            main.MenuItem2.PerformClick()
            Assert.Empty(main.ListView2.Items)
            Assert.Empty(main.ListView4.Items)
        End Using
        ' Deleting the list also removed its entries from tbl_ListEntries.
        Assert.Equal(0, TestHelpers.Rows("SELECT * FROM tbl_ListEntries;").Count)
    End Sub

End Class
