' Sends one message through an SMTP relay and returns a short status string, "ok" on success.
' MResponse holds the detail from the most recent call. Each SendMail call clears that detail, so
' read it right after the call it belongs to.
Imports System.Web.Mail

Public Class RelayMailSender
    Private strResponse As String

    Public ReadOnly Property MResponse()
        Get
            Return strResponse
        End Get
    End Property

    Public Function SendMail(ByVal strEmailTo As String, ByVal strNameTo As String, ByVal strEmailFrom As String, ByVal strNameFrom As String, ByVal StrSubject As String, ByVal strMailServer As String, ByVal iHTML As Integer, ByVal altText As String, ByVal htmltext As String) As String
        Dim tResponse As String = "ok"
        strResponse = ""
        ' Nothing also compares equal to "" here, so a missing recipient returns early with the
        ' same text in MResponse.
        If strEmailTo = "" Then
            tResponse = "Missing destination!"
            strResponse = tResponse
        Else
            If (strNameTo & "") <> "" Then strEmailTo = strNameTo & " <" & strEmailTo & ">"
            If (strNameFrom & "") <> "" Then strEmailFrom = strNameFrom & " <" & strEmailFrom & ">"
            Dim mail As New MailMessage
            With mail
                .To = strEmailTo
                .From = strEmailFrom
                .Subject = StrSubject
                .Priority = MailPriority.Normal
                ' Only 0 sends altText as plain text; any other value sends htmltext as HTML.
                If iHTML = 0 Then
                    .BodyFormat = MailFormat.Text
                    .Body = altText
                Else
                    .BodyFormat = MailFormat.Html
                    .Body = htmltext
                End If
            End With
            ' SmtpServer is a shared setting, so it stays in effect for later sends.
            SmtpMail.SmtpServer = strMailServer
            Try
                SmtpMail.Send(mail)
            Catch err As Exception
                strResponse = err.Message
                tResponse = "Error server caould not relay mail"
            End Try
        End If
        Return tResponse
    End Function

End Class
