''' <summary>
''' Checks that the main window, opened over a freshly built database, shows exactly these tab
''' captions in this order.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowHoldsTheSevenTabs()
        TestHelpers.FreshDatabase()
        Using main As New frmMain
            Dim names As New List(Of String)
            Dim page As TabPage
            For Each page In main.TabControl1.TabPages
                names.Add(page.Text)
            Next
            ' Arrays are compared element by element, so a renamed, missing, extra or reordered
            ' tab fails the test.
            Assert.Equal(New String() {"Instructions", "Email Campaigns", "Email Templates", "Mailing Lists", "Send Email", "Print Templates", "Print Mail"}, names.ToArray())
        End Using
    End Sub

End Class
