<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMailForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RadioHTML = New System.Windows.Forms.RadioButton
        Me.RadioText = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtHTMLCode = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPlainText = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnSaveAs = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'RadioHTML
        '
        Me.RadioHTML.Location = New System.Drawing.Point(8, 8)
        Me.RadioHTML.Name = "RadioHTML"
        Me.RadioHTML.Size = New System.Drawing.Size(260, 20)
        Me.RadioHTML.TabIndex = 0
        Me.RadioHTML.Checked = True
        Me.RadioHTML.Text = "HTML with a plain text alternative"
        '
        'RadioText
        '
        Me.RadioText.Location = New System.Drawing.Point(276, 8)
        Me.RadioText.Name = "RadioText"
        Me.RadioText.Size = New System.Drawing.Size(260, 20)
        Me.RadioText.TabIndex = 1
        Me.RadioText.Text = "Plain text only"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(540, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "HTML Code"
        '
        'txtHTMLCode
        '
        Me.txtHTMLCode.Location = New System.Drawing.Point(8, 50)
        Me.txtHTMLCode.Name = "txtHTMLCode"
        Me.txtHTMLCode.Size = New System.Drawing.Size(544, 200)
        Me.txtHTMLCode.TabIndex = 3
        Me.txtHTMLCode.Multiline = True
        Me.txtHTMLCode.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHTMLCode.AcceptsReturn = True
        Me.txtHTMLCode.WordWrap = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 256)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(540, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Plain Text"
        '
        'txtPlainText
        '
        Me.txtPlainText.Location = New System.Drawing.Point(8, 274)
        Me.txtPlainText.Name = "txtPlainText"
        Me.txtPlainText.Size = New System.Drawing.Size(544, 160)
        Me.txtPlainText.TabIndex = 5
        Me.txtPlainText.Multiline = True
        Me.txtPlainText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPlainText.AcceptsReturn = True
        Me.txtPlainText.WordWrap = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 440)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(544, 36)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Placeholders: [firstname] [lastname] [email] [company] [address1] [address2] [city] [state] [zipcode] [phone] [fax]"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(296, 484)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 24)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save"
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Location = New System.Drawing.Point(384, 484)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(80, 24)
        Me.btnSaveAs.TabIndex = 8
        Me.btnSaveAs.Text = "Save As"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(472, 484)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        '
        'frmMailForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 520)
        Me.Controls.Add(Me.RadioHTML)
        Me.Controls.Add(Me.RadioText)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtHTMLCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPlainText)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.btnClose)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMailForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email Template"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadioHTML As System.Windows.Forms.RadioButton
    Friend WithEvents RadioText As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHTMLCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPlainText As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
