Imports System.Net
Imports System.Web
Imports System.IO
Imports Microsoft.Win32
Imports SmartMail.mainmodule

''' <summary>
''' Dialog that registers a serial number for this machine, or switches the program to demo mode
''' when the serial typed is "DEMO".
''' </summary>
Public Class frmRegister
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Clearing the shared P_frmRegister reference on close means code that checks it sees Nothing
    ''' after the form is gone, rather than a closed form.
    ''' </summary>
    Private Sub frmRegister_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        P_frmRegister = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim strBin As String
        Dim strResult As String
        Dim strDir As String

        Dim cls As New clsWMI

        ' The trailing backslash is added only when missing, so the file names below join onto the
        ' directory as a valid path.
        strDir = cls.WindowsDirectory
        If Not strDir.EndsWith("\") Then strDir = strDir & "\"

        ' Each delete has its own empty Try, so a missing or locked file neither skips the other
        ' delete nor stops the registration.
        Try
            File.Delete(strDir & "sdbwrsm")
        Catch ex As Exception

        End Try
        Try
            File.Delete(strDir & "macwrsm")
        Catch ex As Exception

        End Try

        ' The machine identifier is the UUID followed by the computer name. It is sent to the
        ' server as the m parameter and later stored on success.
        strBin = cls.UUID & cls.ComputerName
        cls = Nothing

        Dim srl As String
        srl = txtSerial.Text
        ' "DEMO" matches in any letter case. It sets demo mode and closes the form without
        ' contacting the server.
        If srl.ToUpper = "DEMO" Then
            boolDemo = True
            Me.Close()
        Else
            ' The server is contacted only when verifySerial returns exactly "ok". Both files are
            ' written only when the server also answers "ok": the serial first, then the machine
            ' identifier. Any other server text is shown as the error, and the form stays open for
            ' another try.
            If verifySerial(srl) = "ok" Then
                strResult = Register(srl, strBin)
                If strResult = "ok" Then
                    SetSerial(srl, "sdbwrsm")
                    SetSerial(strBin, "macwrsm")
                    boolDemo = False
                    MsgBox("Thank you for purchasing Smart Mailer. Your software has been successfully registered!", MsgBoxStyle.Information, "Smart Mailer 1.0")
                    Me.Close()
                Else
                    MsgBox(strResult, MsgBoxStyle.Critical, "Smart Mailer 1.0")
                End If
            Else
                MsgBox("Invalid serial number!", MsgBoxStyle.Critical, "Smart Mailer 1.0")
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Writes the encrypted value to the Windows directory as strDLL plus ".dll". Errors are not
    ''' raised; they are passed to handleError as the message, "|-|", the form name and "addTo".
    ''' </summary>
    Public Sub SetSerial(ByVal srl As String, ByVal strDLL As String)
        Dim objDoc As File
        Try
            Dim cls As New clsWMI
            Dim strDir As String = cls.WindowsDirectory
            cls = Nothing
            If Not strDir.EndsWith("\") Then strDir = strDir & "\"
            Dim strFilename As String = strDir + strDLL + ".dll"
            ' File.CreateText replaces any existing file, so a repeated registration overwrites
            ' the earlier value.
            Dim objW As StreamWriter = File.CreateText(strFilename)
            objW.Write(EncryptString(srl))
            objW.Close()
        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & "|" & "addTo")
        End Try
    End Sub

    ''' <summary>
    ''' Sends the serial and machine identifier as query parameters of a GET request and returns the
    ''' response body. Any exception, including a timeout, returns a fixed message instead, which
    ''' the caller shows because it is not "ok".
    ''' </summary>
    Public Function Register(ByVal serial As String, ByVal mac As String) As String
        Dim stream As Stream
        Dim strResult As String

        Try
            Dim myReader As StreamReader

            Me.Cursor = Cursors.WaitCursor
            Dim uri As String
            uri = "http://www.registration-server.example/software/smartmailer/registration.aspx?s=" & serial & "&m=" & mac
            Dim request As HttpWebRequest = WebRequest.Create(uri)
            ' The timeout is in milliseconds, so 60000 waits up to 60 seconds.
            request.Timeout = 60000
            Dim response As HttpWebResponse = request.GetResponse
            stream = response.GetResponseStream
            myReader = New StreamReader(stream, System.Text.Encoding.UTF8)

            strResult = myReader.ReadToEnd
            response.Close()
            myReader.Close()
            request = Nothing
            response = Nothing
            ' Trimming makes a body such as "ok" followed by a line break compare equal to "ok" in
            ' the caller.
            strResult = strResult.ToString.Trim
            strResult.ToLower()

            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            ' The cursor is restored on both the success and the failure path, so the form never
            ' stays in the wait state.
            Me.Cursor = Cursors.Arrow
            strResult = "Registration failed. Please make sure that you are connected to the internet."
        End Try

        Return strResult
    End Function

    Private Sub frmRegister_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
