' Stand-in for the Jet 4.0 OLE DB provider, compiled into SmartMail.exe when not building on
' Windows (a type compiled from source wins over Mono's System.Data.OleDb, whose every call
' throws). It holds the System.Data.OleDb members that SmartMail calls and hands them on to
' Mono.Data.Sqlite: "data source=" names the database file, Jet's "SELECT TOP n" becomes
' "LIMIT n" and a COUNTER column an INTEGER PRIMARY KEY, and ? parameters bind in order.

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        [Date] = 7
        Binary = 128
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Friend ReadOnly Connection As Mono.Data.Sqlite.SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(connectionString, "data source=([^;]*)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim file As String = m.Groups(1).Value.Replace("\", "/")
            ' Unlike OleDb, which checks the database file only at Open, this constructor throws
            ' at once when the file is missing.
            If Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("Could not find file '" & file & "'.")
            Connection = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file & ";Version=3")
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public ParameterName As String
        Public OleDbType As OleDbType
        Public Value As Object

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
            ParameterName = name
            OleDbType = dataType
        End Sub
    End Class

    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandType As CommandType = CommandType.Text
        Public CommandText As String
        Public ReadOnly Parameters As New Collections.Generic.List(Of OleDbParameter)

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal con As OleDbConnection)
            CommandText = sql
            Connection = con
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        Friend Function ToSqlite() As Mono.Data.Sqlite.SqliteCommand
            Dim cmd As New Mono.Data.Sqlite.SqliteCommand(JetToSqlite(CommandText), Connection.Connection)
            For Each p As OleDbParameter In Parameters
                Dim sp As New Mono.Data.Sqlite.SqliteParameter()
                ' Only Binary is passed on, and every other OleDbType is ignored, so values bind
                ' with the type SQLite infers from them rather than being converted as OleDb
                ' would.
                If p.OleDbType = OleDbType.Binary Then sp.DbType = DbType.Binary
                sp.Value = If(p.Value Is Nothing, DBNull.Value, p.Value)
                cmd.Parameters.Add(sp)
            Next
            Return cmd
        End Function

        Private Shared Function JetToSqlite(ByVal sql As String) As String
            Dim top As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s+", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If top.Success Then
                sql = "SELECT " & sql.Substring(top.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & top.Groups(1).Value
            End If
            sql = Text.RegularExpressions.Regex.Replace(sql, "\bCOUNTER(\s+CONSTRAINT\s+\w+)?\s+PRIMARY\s+KEY\b", "INTEGER$1 PRIMARY KEY", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return Text.RegularExpressions.Regex.Replace(sql, "\bCOUNTER\b", "INTEGER PRIMARY KEY", Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly m_command As OleDbCommand

        Public Sub New(ByVal sql As String, ByVal con As OleDbConnection)
            m_command = New OleDbCommand(sql, con)
        End Sub

        Public Sub New(ByVal command As OleDbCommand)
            m_command = command
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return New Mono.Data.Sqlite.SqliteDataAdapter(m_command.ToSqlite()).Fill(dataSet)
        End Function
    End Class

End Namespace
