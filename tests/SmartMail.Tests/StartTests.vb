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
            Assert.Equal(New String() {"Instructions", "Email Campaigns", "Email Templates", "Mailing Lists", "Send Email", "Print Templates", "Print Mail"}, names.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub FailingStatementIsLoggedAndShown()
        TestHelpers.FreshDatabase()
        Using answerer As New DialogAnswerer
            Assert.Equal("", executeQuery("DELETE FROM no_such_table;", conStr))
            Assert.Single(answerer.Texts)
            Assert.Contains("error log", answerer.Texts(0))
        End Using
    End Sub

End Class
