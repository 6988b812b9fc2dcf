<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTemplates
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
        Me.TextControl1 = New TXTextControl.TextControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnPageSetup = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TextControl1
        '
        Me.TextControl1.Location = New System.Drawing.Point(8, 8)
        Me.TextControl1.Name = "TextControl1"
        Me.TextControl1.Size = New System.Drawing.Size(624, 472)
        Me.TextControl1.TabIndex = 0
        Me.TextControl1.Font = New System.Drawing.Font("Arial", 10.0!)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 486)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(624, 32)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Placeholders: <firstname_1> <lastname_1> <company_1> <address1_1> <address2_1> <city_1> <state_1> <zip_1> (and _2 to _4 for more sections), <phone> <fax> <email>"
        '
        'btnPageSetup
        '
        Me.btnPageSetup.Location = New System.Drawing.Point(288, 528)
        Me.btnPageSetup.Name = "btnPageSetup"
        Me.btnPageSetup.Size = New System.Drawing.Size(80, 24)
        Me.btnPageSetup.TabIndex = 2
        Me.btnPageSetup.Text = "Page Setup"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(376, 528)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 24)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(464, 528)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 24)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "Print"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(552, 528)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        '
        'frmEditTemplates
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(640, 560)
        Me.Controls.Add(Me.TextControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnPageSetup)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnClose)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditTemplates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Template"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextControl1 As TXTextControl.TextControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnPageSetup As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
