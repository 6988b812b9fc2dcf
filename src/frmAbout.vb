''' <summary>
''' Shows the application name and whether this copy runs as the demo or is registered, based on
''' boolDemo. Register opens frmRegister modally, creating it once and keeping it in P_frmRegister,
''' then reruns the load handler so the licence line reflects any change it made. Closing clears
''' P_frmAbout, so the next open builds a new form.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblName.Text = P_ApplicationName
        If boolDemo Then
            lblLicence.Text = "This copy runs as the demo version."
        Else
            lblLicence.Text = "This copy is registered."
        End If
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        If P_frmRegister Is Nothing Then P_frmRegister = New frmRegister
        P_frmRegister.ShowDialog()
        frmAbout_Load(sender, e)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        P_frmAbout = Nothing
    End Sub

End Class
