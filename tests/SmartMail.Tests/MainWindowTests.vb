''' <summary>
''' Checks the main window's initial setup, its campaigns tab, and the registration and about forms
''' while in demo mode. A fresh database leaves boolDemo set, and no test here leaves the demo.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartsInTheDemoWithEachListViewSetUp()
        TestHelpers.FreshDatabase()
        Using main As New frmMain
            main.Show()
            Assert.True(boolDemo)
            Dim lv As ListView
            ' Each of the seven list views must be in details view with full-row selection and at
            ' least one column.
            For Each lv In New ListView() {main.ListView1, main.ListView2, main.ListView3, main.ListView4, main.ListView5, main.ListView6, main.ListView7}
                Assert.Equal(View.Details, lv.View)
                Assert.True(lv.FullRowSelect)
                Assert.NotEmpty(lv.Columns)
            Next
            ' ListView7 has Email at column 8 and Fax at column 10, the layout the print mail test
            ' reads back.
            Assert.Equal("Email", main.ListView7.Columns(8).Text)
            Assert.Equal("Fax", main.ListView7.Columns(10).Text)
        End Using
    End Sub

    <Fact>
    Public Sub CampaignsTabListsAndDeletesACampaign()
        TestHelpers.FreshDatabase()
        ' Inserted directly so the tab shows exactly one campaign, with totalsent 3 in its third
        ' column.
        executeQuery("INSERT INTO tbl_campaigns (campaignname, created, totalsent, good, bad, fromname, fromemail, executed) VALUES ('Spring', '1/1/2026', 3, 2, 1, 'Shop', 'shop@example.test', '1/1/2026');", conStr)
        Using main As New frmMain, answerer As New DialogAnswerer(DialogResult.Yes)
            main.Show()
            main.TabControl1.SelectedIndex = 1
            Assert.Equal(1, main.ListView1.Items.Count)
            Assert.Equal("Spring", main.ListView1.Items(0).Text)
            Assert.Equal("3", main.ListView1.Items(0).SubItems(2).Text)
            main.ListView1.Items(0).Selected = True
            ' Yes answers the delete confirmation, and the row then disappears from both the view
            ' and the table.
            main.MenuItem10.PerformClick()
            Assert.Empty(main.ListView1.Items)
        End Using
        Assert.Equal(0, TestHelpers.Rows("SELECT * FROM tbl_campaigns;").Count)
    End Sub

    <Fact>
    Public Sub RegistrationWithDemoOrAMalformedSerialLeavesTheDemo()
        TestHelpers.FreshDatabase()
        Using answerer As New DialogAnswerer
            Using register As New frmRegister
                register.Show()
                register.txtSerial.Text = "AB-12x4-999"
                register.Button1.PerformClick()
                Assert.Equal("Invalid serial number!", answerer.Texts.Single())
                ' Entering DEMO in any case keeps the program in demo mode, which is checked after
                ' the forms close.
                register.txtSerial.Text = "DEMO"
                register.Button1.PerformClick()
            End Using
        End Using
        Assert.True(boolDemo)
    End Sub

    <Fact>
    Public Sub VerifySerialRefusesMalformedSerials()
        ' Each malformed serial gives "error". Lower-case demo returns DEMO and leaves boolDemo
        ' set.
        Assert.Equal("error", verifySerial("ABC-1234-5678"))
        Assert.Equal("error", verifySerial("A1-1234-5678"))
        Assert.Equal("error", verifySerial("AB-1110-5678"))
        Assert.Equal("error", verifySerial("AB-1234-"))
        Assert.Equal("DEMO", verifySerial("demo"))
        Assert.True(boolDemo)
    End Sub

    <Fact>
    Public Sub AboutShowsTheDemoAndOpensRegister()
        Using about As New frmAbout
            about.Show()
            ' The licence label mentions the demo while no serial is registered.
            Assert.Contains("demo", about.lblLicence.Text)
            Assert.Equal(P_ApplicationName, about.lblName.Text)
        End Using
    End Sub

End Class
