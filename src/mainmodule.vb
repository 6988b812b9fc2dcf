Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Data
Imports System.Text.RegularExpressions

Module mainmodule

    Public Sub Main()
        Application.Run(New frmMain)
    End Sub

    'the mainform variable will host an instance of frmMain
    Public P_MailForm As frmMailForm, P_SaveAs As frmSaveAs, P_frmList As frmList, P_frmRecords As frmRecords
    Public P_frmEditList As frmEditList, P_frmNewList As frmNewList, P_frmAbout As frmAbout
    Public P_frmEditTemplates As frmEditTemplates, P_frmLabelPrinter As frmLabelPrinter, P_frmEnvPrinter As frmEnvPrinter
    Public P_frmLabelPrinterEdit As frmLabelPrinterEdit, P_frmNewMailName As frmNewMailName, P_frmRegister As frmRegister

    'we define an application name string that will be used in dialog Message Box's
    Public Const P_ApplicationName = "Smart Mailer 1.0"
    ''' <summary>
    ''' The Jet 4.0 OLE DB provider is 32-bit only, so the process must run as x86 to open this
    ''' database.
    ''' </summary>
    Public conStr As String = "Provider=Microsoft.JET.OLEDB.4.0;data source=" & Application.StartupPath & "\desktopmailer.mdb"
    Public PubReloadCampaigns As Boolean = True, PubReloadLists As Boolean = True, PubReloadListsM As Boolean = True, PubReloadTemplates As Boolean = True, PubReloadTemplatesM As Boolean = True
    Public PubReloadListEntries As Boolean = False, PubReloadPrintTemplates As Boolean = True, PubReloadPrintTemplatesM As Boolean = True, PubReloadListsMP As Boolean = True
    Public allowedBytes As Long = 500000
    Public P_Application_Path As String = Application.StartupPath
    Public Const P_DemoWarning As String = "Function not allowed in the demo version!  Please purchase a license from http://www.mailer-vendor.example."
    ''' <summary>
    ''' Starts in demo mode; only a successful verifySerial sets this to False.
    ''' </summary>
    Public boolDemo As Boolean = True

    ''' <summary>
    ''' Reads the first row of tbl_MyInfo into the two ByRef arguments and returns True only when a
    ''' row was read.
    ''' </summary>
    Public Function GetMyInfo(ByRef FirstName As String, ByRef LastName As String) As Boolean

        GetMyInfo = False
        ' Outputs are cleared first so callers see empty names whenever False is returned.
        FirstName = ""
        LastName = ""

        Try
            Dim strSQL As String = "SELECT top 1 FirstName, LastName FROM tbl_MyInfo;"
            Dim dv As DataView = returnDataView(strSQL, conStr)
            Dim N As Integer
            If Not dv Is Nothing Then
                N = dv.Count
                If N > 0 Then
                    FirstName = dv(0).Item("FirstName").ToString
                    LastName = dv(0).Item("LastName").ToString
                    GetMyInfo = True
                End If
            End If

            dv = Nothing

        Catch err As Exception
            handleError("Module", "GetMyInfo", err.Message)
        End Try

    End Function

    ''' <summary>
    ''' Appends one line to errorlog.txt and then shows a message box. Any failure here, including
    ''' in the message box, is swallowed so that error handling can never throw.
    ''' </summary>
    Public Sub handleError(ByVal SourceClassName As String, ByVal SourceMethodName As String, ByVal strErrText As String)
        'this is my general error handler
        Try
            'we will try to create an error log
            'using the file name below in the
            'application path
            Dim strFN As String = Application.StartupPath & "\errorlog.txt"
            'Using FileInfo we can see if the file exists
            Dim fi As New FileInfo(strFN)
            'If the file doesn't exist then
            'we create it and add a line to
            'it immediately
            If fi.Exists = False Then
                'we create the text file from the FileStream object
                'and then add a line to
                Dim datWriter As StreamWriter = File.CreateText(strFN)
                ' Each line is the timestamp, class, method and message separated by colons.
                datWriter.WriteLine(Now & ":" & SourceClassName & ":" & SourceMethodName & ":" & strErrText)
                datWriter.Close()
            Else
                'If the file does exist then we
                'add a line at the end using
                'the append mode
                Dim datWriter As StreamWriter = File.AppendText(strFN)
                datWriter.WriteLine(Now & ":" & SourceClassName & ":" & SourceMethodName & ":" & strErrText)
                datWriter.Close()
            End If

            fi = Nothing

            'then we inform the user of the error
            MsgBox("An error occurred. It has been recorded to the error log located at " & strFN, MsgBoxStyle.Critical, P_ApplicationName)

        Catch err As Exception
            'here we have a duble error :( - in the error handling!
        End Try

    End Sub

    ''' <summary>
    ''' Returns "ok" on success and "" on failure, so callers test the string rather than catch
    ''' exceptions.
    ''' </summary>
    Public Function executeQuery(ByVal strSql As String, ByVal conStrDB As String) As String

        'intialize the temporary string
        Dim lReturnValue As String
        Dim con As OleDb.OleDbConnection
        Try
            'Create the connection object
            con = New OleDb.OleDbConnection(conStrDB)
            'Open the connection
            con.Open()
            'Create the command object
            Dim cmd As New OleDb.OleDbCommand(strSql, con)
            'Execute sql statement
            cmd.ExecuteNonQuery()
            'close the connection
            con.Close()
            'this is how we de-allocate memory for the Command object
            con = Nothing
            cmd = Nothing
            'And return the value to the calling function
            lReturnValue = "ok"
        Catch ex As Exception
            ' A statement that fails leaves the connection open, so it is closed here.
            If con IsNot Nothing Then con.Close()
            handleError("Module", "executeQuery", ex.Message)
            lReturnValue = ""
        End Try
        Return lReturnValue

    End Function

    ''' <summary>
    ''' Returns the default view of the first result table, or Nothing after a logged failure, so
    ''' callers must check for Nothing.
    ''' </summary>
    Public Function returnDataView(ByVal strSql As String, ByVal conStrDB As String) As DataView

        Dim myDataView As DataView

        Try

            'Make a new Connection object
            Dim con As New OleDb.OleDbConnection(conStrDB)
            'Make a new Data Adapter
            Dim adp As New OleDbDataAdapter(strSql, con)
            'Make a new Dataset
            Dim ds As New DataSet
            'Fill ds from adp (note: this actually makes the connection and runs 
            'the command)
            adp.Fill(ds)
            'Get the DefaultView of the first Table in ds (in other words, the
            'first table in the SQL Select statement used in the Data Adapter
            myDataView = ds.Tables(0).DefaultView
            'Close the connection
            con.Close()
            'this is how we de-allocate memory for the Command object
            con = Nothing


        Catch ex As Exception
            'log the error
            handleError("Module", "returnDataView", ex.Message)
        End Try

        'Return the default view to the calling routine
        Return myDataView

    End Function

    ''' <summary>
    ''' Like executeQuery, with the ? placeholders of strSql bound in order to values.
    ''' </summary>
    Public Function executeQuery(ByVal strSql As String, ByVal conStrDB As String, ByVal ParamArray values() As Object) As String
        Dim con As OleDbConnection
        Try
            con = New OleDbConnection(conStrDB)
            con.Open()
            CommandWithParameters(strSql, con, values).ExecuteNonQuery()
            con.Close()
            Return "ok"
        Catch ex As Exception
            If con IsNot Nothing Then con.Close()
            handleError("Module", "executeQuery", ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Like returnDataView, with the ? placeholders of strSql bound in order to values.
    ''' </summary>
    Public Function returnDataView(ByVal strSql As String, ByVal conStrDB As String, ByVal ParamArray values() As Object) As DataView
        Try
            Dim con As New OleDbConnection(conStrDB)
            Dim ds As New DataSet
            Dim adp As New OleDbDataAdapter(CommandWithParameters(strSql, con, values))
            adp.Fill(ds)
            con.Close()
            Return ds.Tables(0).DefaultView
        Catch ex As Exception
            handleError("Module", "returnDataView", ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills combo with a prompt at index 0 and then the first column of strSql, and selects the
    ''' prompt.
    ''' </summary>
    Public Sub FillCombo(ByVal combo As ComboBox, ByVal prompt As String, ByVal strSql As String)
        combo.Items.Clear()
        combo.Items.Add(prompt)
        Dim dv As DataView = returnDataView(strSql, conStr)
        Dim i As Integer
        For i = 0 To dv.Count - 1
            combo.Items.Add(dv.Item(i).Item(0).ToString)
        Next
        combo.SelectedIndex = 0
    End Sub

    Private Function CommandWithParameters(ByVal strSql As String, ByVal con As OleDbConnection, ByVal values() As Object) As OleDbCommand
        Dim cmd As New OleDbCommand(strSql, con)
        Dim i As Integer
        For i = 0 To values.Length - 1
            Dim valueType As OleDbType = OleDbType.VarWChar
            If TypeOf values(i) Is Byte() Then valueType = OleDbType.Binary
            If TypeOf values(i) Is Integer Or TypeOf values(i) Is Long Then valueType = OleDbType.Integer
            If TypeOf values(i) Is Date Then valueType = OleDbType.Date
            Dim param As New OleDbParameter("p" & i, valueType)
            param.Value = values(i)
            cmd.Parameters.Add(param)
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Returns Nothing after a logged failure, because the function falls through without a Return.
    ''' </summary>
    Public Function returnDataSet(ByVal strSql As String, ByVal conStrDB As String) As DataSet

        'Make a new Connection object
        Try

            Dim con As New OleDb.OleDbConnection(conStrDB)
            'Make a new Data Adapter
            Dim adp As New OleDbDataAdapter(strSql, con)
            'Make a new Dataset
            Dim ds As New DataSet
            'Fill ds from adp (note: this actually makes the connection and runs 
            'the command)
            adp.Fill(ds)
            'Close the connection
            con.Close()
            'this is how we de-allocate memory for the Command object
            con = Nothing

            'Return the dataset table
            Return ds

        Catch ex As Exception
            handleError("Module", "returnDataSet", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. No rows, a database null or any error all
    ''' give "", and errors are not logged.
    ''' </summary>
    Public Function returnSingleRecord(ByVal strSql As String, ByVal conStrDB As String) As String

        'this function will return a single record from a sql and will handle the errors and exceptions

        Try
            'Make a new Connection object
            Dim con As New OleDb.OleDbConnection(conStrDB)
            'Make a new Data Adapter
            Dim adp As New OleDbDataAdapter(strSql, con)
            'Make a new Dataset
            Dim ds As New DataSet
            'Fill ds from adp (note: this actually makes the connection and runs 
            'the command)
            adp.Fill(ds)
            ' Rows(0) throws when the query returns no rows, and that lands in the silent Catch.
            Dim strValue As String = ds.Tables(0).Rows(0).Item(0).ToString

            con.Close()
            'this is how we de-allocate memory for the Command object
            con = Nothing

            Return strValue

        Catch ex As Exception
            'here we are dealing with a simple function
            'no need to throw any error
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Nothing, "" and unparsable or out-of-range text all give 0, so a result of 0 cannot tell a
    ''' real zero from bad input.
    ''' </summary>
    Public Function getLongValue(ByVal lValue As String) As Long

        Try
            If lValue Is Nothing Then
                Return 0
            Else
                If lValue = "" Then
                    Return 0
                Else
                    Return Long.Parse(lValue)
                End If

            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Nothing or bad text makes Parse throw, and the caller gets 0.
    ''' </summary>
    Public Function getIntegerValue(ByVal lValue As String) As Integer

        Try

            Return Integer.Parse(lValue)

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Parses with the current culture, so the decimal separator depends on the user's regional
    ''' settings.
    ''' </summary>
    Public Function getDoubleValue(ByVal lValue As String) As Double

        Try

            Return Double.Parse(lValue)

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Encodes as UTF-16 little-endian, two bytes per character; ByteArrayToString is its inverse.
    ''' </summary>
    Public Function ConvertStringToByteArray(ByVal stringToConvert As String) As Byte()

        Try

            Return (New System.Text.UnicodeEncoding).GetBytes(stringToConvert)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Public Function ByteArrayToString(ByVal ByteArray() As Byte) As String

        Try

            Return System.Text.Encoding.Unicode.GetString(ByteArray)
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Decodes as UTF-7, so it is not the inverse of ConvertStringToByteArray.
    ''' </summary>
    Public Function ByteArrayToString7Bit(ByVal ByteArray() As Byte) As String

        Try

            Return System.Text.Encoding.UTF7.GetString(ByteArray)

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' OleDb binds parameters by position, not by name. The first ? in strSql receives the HTML
    ''' bytes and the second ? receives the plain text, so the add order must match the SQL.
    ''' </summary>
    Public Sub InsertMail(ByVal strSql As String, ByVal conStrDB As String, _
    ByVal HTMLByteArray As Byte(), ByVal TEXTByteArray As Byte())

        Dim con As OleDbConnection
        Try

            'we create a connection here because we'll store an object in the state object
            con = New OleDbConnection(conStrDB)
            'we create the command similar to our other examples passing the SQL and Con
            Dim cmd As New OleDbCommand(strSql, con)
            'we create the paramater passing the name and the type
            Dim HtmlParam As New OleDbParameter("HTML", OleDbType.Binary)
            'we set the paramater value explicitly ...
            HtmlParam.Value = HTMLByteArray
            'and finally we add the paramater to the command object
            cmd.Parameters.Add(HtmlParam)
            'now we create a new parameter object
            Dim TextParam As New OleDbParameter("PlainText", OleDbType.Binary)
            'and set the paramater value to the Byte() array
            TextParam.Value = TEXTByteArray
            'and add the paramater to our command
            cmd.Parameters.Add(TextParam)
            'once we have everything ready to run (the paramaters have been added)
            'then we open the connection
            con.Open()
            'once open we run the instructions without a Data Reader or Data Adapter
            cmd.ExecuteNonQuery()
            'we close the connection
            con.Close()

            'and try to remove the memory allocated for the connection and commmand
            con = Nothing
            cmd = Nothing

        Catch ex As Exception
            If con IsNot Nothing Then con.Close()
            handleError("Module", "InsertMail", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' strSql must contain exactly one ? placeholder for the template bytes.
    ''' </summary>
    Public Sub InsertMailM(ByVal strSql As String, ByVal conStrDB As String, ByVal TemplateByteArray As Byte())

        Dim con As OleDbConnection
        Try

            'we create a connection here because we'll store an object in the state object
            con = New OleDbConnection(conStrDB)
            'we create the command similar to our other examples passing the SQL and Con
            Dim cmd As New OleDbCommand(strSql, con)
            'we create the paramater passing the name and the type
            Dim TemplateParam As New OleDbParameter("templateCode", OleDbType.Binary)
            'we set the paramater value explicitly ...
            TemplateParam.Value = TemplateByteArray
            'and finally we add the paramater to the command object
            cmd.Parameters.Add(TemplateParam)
            'once we have everything ready to run (the paramaters have been added)
            'then we open the connection
            con.Open()
            'once open we run the instructions without a Data Reader or Data Adapter
            cmd.ExecuteNonQuery()
            'we close the connection
            con.Close()

            'and try to remove the memory allocated for the connection and commmand
            con = Nothing
            cmd = Nothing

        Catch ex As Exception
            If con IsNot Nothing Then con.Close()
            handleError("Module", "InsertMail", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This overload writes the message only, with no timestamp or source, to the same log file.
    ''' </summary>
    Public Sub handleError(ByVal strErrText As String)

        'this is my general error handler
        Try
            'we will try to create an error log
            'using the file name below in the
            'application path
            Dim strFN As String = P_Application_Path & "\errorlog.txt"
            'Using FileInfo we can see if the file exists
            Dim fi As New FileInfo(strFN)
            'If the file doesn't exist then
            'we create it and add a line to
            'it immediately
            If fi.Exists = False Then
                'we create the text file from the FileStream object
                'and then add a line to
                Dim datWriter As StreamWriter = File.CreateText(strFN)
                datWriter.WriteLine(strErrText)
                datWriter.Close()
            Else
                'If the file does exist then we
                'add a line at the end using
                'the append mode
                Dim datWriter As StreamWriter = File.AppendText(strFN)
                datWriter.WriteLine(strErrText)
                datWriter.Close()
            End If

            fi = Nothing

            'then we inform the user of the error
            MsgBox("An error occurred. It has been recorded to the error log located at " & strFN, MsgBoxStyle.Critical, P_ApplicationName)

        Catch
            'here we have a duble error :( - in the error handling!
        End Try

    End Sub

    ''' <summary>
    ''' The top-level part must be 2 to 4 letters, or 1 to 3 digits for a bracketed address. Nothing
    ''' makes Regex.IsMatch throw.
    ''' </summary>
    Public Function IsValidEmail(ByVal strIn As String) As Boolean
        ' Return true if strIn is in valid e-mail format.
        Return Regex.IsMatch(strIn, _
               "^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
    End Function

    ''' <summary>
    ''' Returns "DEMO", "ok" or "error", or Nothing when SNN is empty. Any exception, such as
    ''' non-numeric parts or fewer than three parts, gives "error".
    ''' </summary>
    Public Function verifySerial(ByVal SNN As String) As String

        'this function will verify the license serial format and its authenticity

        Try

            Dim USALetters(25) As String
            Dim UsaValues(25) As String

            USALetters(0) = "A"
            USALetters(1) = "B"
            USALetters(2) = "C"
            USALetters(3) = "D"
            USALetters(4) = "E"
            USALetters(5) = "F"
            USALetters(6) = "G"
            USALetters(7) = "H"
            USALetters(8) = "I"
            USALetters(9) = "J"
            USALetters(10) = "K"
            USALetters(11) = "L"
            USALetters(12) = "M"
            USALetters(13) = "N"
            USALetters(14) = "O"
            USALetters(15) = "P"
            USALetters(16) = "Q"
            USALetters(17) = "R"
            USALetters(18) = "S"
            USALetters(19) = "T"
            USALetters(20) = "U"
            USALetters(21) = "V"
            USALetters(22) = "W"
            USALetters(23) = "X"
            USALetters(24) = "Y"
            USALetters(25) = "Z"

            UsaValues(0) = 33
            UsaValues(1) = 35
            UsaValues(2) = 28
            UsaValues(3) = 17
            UsaValues(4) = 97
            UsaValues(5) = 23
            UsaValues(6) = 14
            UsaValues(7) = 88
            UsaValues(8) = 21
            UsaValues(9) = 48
            UsaValues(10) = 43
            UsaValues(11) = 25
            UsaValues(12) = 62
            UsaValues(13) = 16
            UsaValues(14) = 67
            UsaValues(15) = 27
            UsaValues(16) = 92
            UsaValues(17) = 31
            UsaValues(18) = 19
            UsaValues(19) = 13
            UsaValues(20) = 11
            UsaValues(21) = 53
            UsaValues(22) = 49
            UsaValues(23) = 71
            UsaValues(24) = 57
            UsaValues(25) = 22


            'we made sure we tested empty string or NULL value
            If Not SNN = "" Then
                ' Entering DEMO switches back to demo mode.
                If SNN.ToUpper = "DEMO" Then
                    boolDemo = True
                    Return "DEMO"
                End If
                Dim idx As Integer = SNN.LastIndexOf("-")
                ' The last dash must sit at index 7, which fits the layout LL-NNNN-check with no
                ' dash after the digits.
                If idx <> 7 Then
                    Return "error"
                End If
                Dim leftPart(2) As String
                leftPart = SNN.Split("-")
                ' The first part must be exactly two characters, each a letter A to Z.
                If Not leftPart(0).Length = 2 Then
                    Return "error"
                End If
                Dim tString As String = leftPart(0).Substring(0, 1).ToUpper
                Dim tString2 As String = leftPart(0).Substring(1, 1).ToUpper
                Dim bIn, aIn As Integer
                For idx = 0 To 25
                    If tString = USALetters(idx) Then
                        bIn = UsaValues(idx)
                        Exit For
                    End If
                Next
                For idx = 0 To 25
                    If tString2 = USALetters(idx) Then
                        aIn = UsaValues(idx)
                        Exit For
                    End If
                Next
                ' A character outside A to Z keeps its weight at 0, so this rejects it.
                If aIn = 0 Or bIn = 0 Then
                    Return "error"
                Else
                    Dim tempNr As Integer = Integer.Parse(leftPart(1).ToString)
                    Dim tempCo As Integer = Integer.Parse(leftPart(2).ToString)
                    ' The middle number must have four digits and be no lower than 1111.
                    If tempNr < 1111 Or tempNr > 9999 Then
                        Return "error"
                    End If
                    Dim a, b As Long
                    a = bIn * tempNr
                    b = aIn * tempNr
                    ' This reduces to (bIn + aIn) * tempNr - 356. For example, weights summing to
                    ' 100 with tempNr 1234 give 123044, which the third part must equal.
                    Dim c As Long = a + 8 + (b - 7)
                    c -= 357
                    Dim d As String = c.ToString
                    Dim control As Double = CDbl(d)
                    If control = tempCo Then
                        boolDemo = False
                        Return "ok"
                    Else
                        Return "error"
                    End If
                End If
            End If

        Catch ex As Exception
            Return "error"
        End Try
    End Function

    ''' <summary>
    ''' Shifts each character code by +175, or by -75 when +175 would pass 255, so every result
    ''' stays in the 0 to 255 range. Input that is Nothing gives "".
    ''' </summary>
    Public Function EncryptString(ByVal strInput As String) As String

        'this function will act as an encrypting mechanism so that we don't
        'leave the passwords in clear text within the registry
        'this aproach using ASC() will allow for passwords with spaces

        Try

            Dim c As Integer, iln As Integer, strRet As String
            Dim strChar As String, n As Integer

            strRet = ""
            iln = strInput.Length()
            For c = 0 To iln - 1
                strChar = strInput.Substring(c, 1)
                ' Worked examples: "A" (65) becomes 240, and "z" (122) becomes 47 because 297
                ' exceeds 255.
                n = Asc(strChar) + 175
                If n > 255 Then n = Asc(strChar) - 75
                strChar = Chr(n)
                strRet = strRet & strChar
            Next

            Return strRet

        Catch err As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Reverses EncryptString. It adds 75, or subtracts 175 when the sum passes 255: 240 goes back
    ''' to 65 and 47 goes back to 122.
    ''' </summary>
    Public Function DecryptString(ByVal strInput As String) As String

        'this function will act as a decrypting authority

        Try

            Dim c As Integer, iln As Integer, strRet As String
            Dim strChar As String, n As Integer

            iln = strInput.Length()
            For c = 0 To iln - 1
                strChar = strInput.Substring(c, 1)
                n = Asc(strChar) + 75
                If n > 255 Then n = Asc(strChar) - 175
                strChar = Chr(n)
                strRet = strRet & strChar
            Next

            Return strRet

        Catch err As Exception
            Return ""
        End Try

    End Function

End Module
