''' <summary>
''' Imports a comma-separated file into a new list, then again into that existing list, and checks
''' the count of imported and skipped lines and the fields stored.
''' </summary>
Public Class ImportTests

    <Fact>
    Public Sub ImportSkipsBadAndRepeatedAddresses()
        TestHelpers.FreshDatabase()
        Dim file As String = Path.GetTempFileName()
        ' The first two lines are valid, the third has no valid address and the fourth repeats the
        ' first address, which gives 2 imported and 2 skipped.
        IO.File.WriteAllLines(file, New String() {"ann@example.test,Ann,Lee,Acme,1 Main St,,Springfield,IL,62701,555-1,555-2", "bob@example.test", "not an address,X", "ann@example.test,Again"})
        Using answerer As New DialogAnswerer, form As New frmList
            form.Show()
            form.txtFile.Text = file
            form.txtListName.Text = "Imported"
            form.btnImport.PerformClick()
            Assert.Equal("2 entries imported, 2 skipped.", answerer.Texts.Single())
        End Using
        Dim dv As DataView = TestHelpers.Rows("SELECT FirstName, LastName, Company, City, Zip, Fax FROM tbl_ListEntries WHERE email='ann@example.test';")
        Assert.Equal(1, dv.Count)
        ' After the names and company come two address lines, city, state, zip, phone and fax, so
        ' 555-2 lands in Fax.
        Assert.Equal("Ann|Lee|Acme|Springfield|62701|555-2", String.Join("|", dv(0).Row.ItemArray))
        Using answerer As New DialogAnswerer, form As New frmList
            form.Show()
            form.txtFile.Text = file
            ' Importing again into the existing list skips all four lines, since both good
            ' addresses are already on it.
            form.cmbLists.SelectedIndex = form.cmbLists.Items.IndexOf("Imported")
            form.btnImport.PerformClick()
            Assert.Equal("0 entries imported, 4 skipped.", answerer.Texts.Single())
        End Using
        Assert.Equal(2, TestHelpers.Rows("SELECT * FROM tbl_ListEntries;").Count)
    End Sub

End Class
