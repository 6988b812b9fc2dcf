''' <summary>
''' Tests the shared database helpers against a database that each test first resets with
''' TestHelpers.FreshDatabase. They check four things: SQL round trips through the helpers,
''' byte-array columns, the return values, dialogs and log file that come from failing queries, and
''' how frmLabelPrinter.formatOldDatabase rebuilds an old labels table. Values read back are
''' compared as the helpers return them: record values as strings, blobs through ByteArrayToString.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub HelpersRoundTripAListAndItsEntries()
        TestHelpers.FreshDatabase()
        ' executeQuery answers "ok" on success; the failing-query test expects "" when it fails.
        Assert.Equal("ok", executeQuery("INSERT INTO tbl_lists (ListName) VALUES ('Friends');", conStr))
        Dim listId As String = returnSingleRecord("SELECT list_id FROM tbl_lists WHERE ListName='Friends';", conStr)
        ' The list id comes back from returnSingleRecord as a string and is spliced into the SQL
        ' text.
        executeQuery("INSERT INTO tbl_ListEntries (list_id, email, FirstName) VALUES (" & listId & ", 'ann@example.test', 'Ann');", conStr)
        executeQuery("INSERT INTO tbl_ListEntries (list_id, email, FirstName) VALUES (" & listId & ", 'bob@example.test', 'Bob');", conStr)
        Dim dv As DataView = returnDataView("SELECT FirstName FROM tbl_ListEntries WHERE list_id=" & listId & " ORDER BY email;", conStr)
        Assert.Equal(2, dv.Count)
        ' Ordered by email, ann comes before bob, so row 1 is Bob.
        Assert.Equal("Bob", dv(1)(0))
        Assert.Equal(2, returnDataSet("SELECT * FROM tbl_ListEntries;", conStr).Tables(0).Rows.Count)
        Assert.Equal(1, returnDataView("SELECT top 1 entry_id FROM tbl_ListEntries ORDER BY entry_id DESC;", conStr).Count)
        ' The lowercase "top 1" form must still work; after two inserts into the fresh table the
        ' highest entry_id is expected to be 2, read back as the string "2".
        Assert.Equal("2", returnSingleRecord("SELECT top 1 entry_id FROM tbl_ListEntries ORDER BY entry_id DESC;", conStr))
        ' A query that matches no row gives an empty string rather than Nothing.
        Assert.Equal("", returnSingleRecord("SELECT list_id FROM tbl_lists WHERE ListName='nobody';", conStr))
    End Sub

    <Fact>
    Public Sub InsertMailKeepsBothByteArrays()
        TestHelpers.FreshDatabase()
        ' The two placeholders bind in order, so the first array fills HTML and the second fills
        ' PlainText.
        InsertMail("INSERT INTO tbl_Templates (templateName, templateType, HTML, PlainText, deleted) VALUES ('t', 1, ?, ?, 0);", conStr, ConvertStringToByteArray("<b>Hi</b>"), ConvertStringToByteArray("Hi"))
        Dim row As DataRow = returnDataSet("SELECT HTML, PlainText FROM tbl_Templates;", conStr).Tables(0).Rows(0)
        Assert.Equal("<b>Hi</b>", ByteArrayToString(row(0)))
        Assert.Equal("Hi", ByteArrayToString(row(1)))
    End Sub

    <Fact>
    Public Sub FailingQueriesAreLoggedAndShown()
        TestHelpers.FreshDatabase()
        Dim log As String = Application.StartupPath & "\errorlog.txt"
        Using answerer As New DialogAnswerer
            ' A failed executeQuery yields "" and a failed returnDataView yields Nothing.
            Assert.Equal("", executeQuery("DELETE FROM no_such_table;", conStr))
            Assert.Null(returnDataView("SELECT * FROM no_such_view;", conStr))
            ' Each of the two failures is expected to raise one dialog, and the first one should
            ' point to the error log.
            Assert.Equal(2, answerer.Texts.Count)
            Assert.Contains("error log", answerer.Texts(0))
        End Using
        ' The failing SQL, or a message naming its table, must have reached the log file.
        Assert.Contains("no_such_view", File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub FormatOldDatabaseRebuildsLabelsWithTwoLayouts()
        TestHelpers.FreshDatabase()
        executeQuery("DROP TABLE tbl_labels;", conStr)
        ' This leaves tbl_labels with only id and name, lacking the pcolumns and landscape columns
        ' that the check below reads.
        executeQuery("CREATE TABLE tbl_labels (id INTEGER PRIMARY KEY, name TEXT);", conStr)
        Using answerer As New DialogAnswerer, printer As New frmLabelPrinter
            Assert.Equal("ok", printer.formatOldDatabase())
            Assert.Single(answerer.Texts)
        End Using
        Dim dv As DataView = TestHelpers.Rows("SELECT name, pcolumns, landscape FROM tbl_labels ORDER BY id;")
        ' After the rebuild the table holds two layouts: the first has three columns and the
        ' second is not landscape.
        Assert.Equal(2, dv.Count)
        Assert.Equal("Avery Labels - 30 per page", dv(0)(0))
        Assert.Equal("3", dv(0)(1))
        Assert.Equal("False", dv(1)(2))
    End Sub

End Class
