Partial Class frmLabelPrinter
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
	Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
	Friend WithEvents btnPreview As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnColor As System.Windows.Forms.Button
	Friend WithEvents btnFont As System.Windows.Forms.Button
	Friend WithEvents btnPrint As System.Windows.Forms.Button
	Friend WithEvents cmbRows As System.Windows.Forms.ComboBox
	Friend WithEvents cmbColums As System.Windows.Forms.ComboBox
	Friend WithEvents txtLeft As System.Windows.Forms.TextBox
	Friend WithEvents txtTop As System.Windows.Forms.TextBox
	Friend WithEvents txtBottom As System.Windows.Forms.TextBox
	Friend WithEvents txtRight As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cmbLblType As System.Windows.Forms.ComboBox
	Friend WithEvents txtVertical As System.Windows.Forms.TextBox
	Friend WithEvents txtHorizontal As System.Windows.Forms.TextBox
	Friend WithEvents btnPage As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
	Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLabelPrinter))
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.cmbLblType = New System.Windows.Forms.ComboBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.btnPage = New System.Windows.Forms.Button()
		Me.btnColor = New System.Windows.Forms.Button()
		Me.btnFont = New System.Windows.Forms.Button()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtHorizontal = New System.Windows.Forms.TextBox()
		Me.txtVertical = New System.Windows.Forms.TextBox()
		Me.cmbColums = New System.Windows.Forms.ComboBox()
		Me.cmbRows = New System.Windows.Forms.ComboBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.txtTop = New System.Windows.Forms.TextBox()
		Me.txtRight = New System.Windows.Forms.TextBox()
		Me.txtBottom = New System.Windows.Forms.TextBox()
		Me.txtLeft = New System.Windows.Forms.TextBox()
		Me.btnPrint = New System.Windows.Forms.Button()
		Me.btnPreview = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
		Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.StatusBar1 = New System.Windows.Forms.StatusBar()
		Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.cmbLblType)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(232, 48)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Labels Type"
		'
		'cmbLblType
		'
		Me.cmbLblType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLblType.Location = New System.Drawing.Point(8, 16)
		Me.cmbLblType.Name = "cmbLblType"
		Me.cmbLblType.Size = New System.Drawing.Size(216, 21)
		Me.cmbLblType.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(56, 16)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Columns"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.btnPage)
		Me.GroupBox2.Controls.Add(Me.btnColor)
		Me.GroupBox2.Controls.Add(Me.btnFont)
		Me.GroupBox2.Location = New System.Drawing.Point(248, 8)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(232, 48)
		Me.GroupBox2.TabIndex = 1
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Page Settings"
		'
		'btnPage
		'
		Me.btnPage.Location = New System.Drawing.Point(152, 16)
		Me.btnPage.Name = "btnPage"
		Me.btnPage.Size = New System.Drawing.Size(72, 24)
		Me.btnPage.TabIndex = 7
		Me.btnPage.Text = "Page Setup"
		'
		'btnColor
		'
		Me.btnColor.Location = New System.Drawing.Point(80, 16)
		Me.btnColor.Name = "btnColor"
		Me.btnColor.Size = New System.Drawing.Size(72, 24)
		Me.btnColor.TabIndex = 5
		Me.btnColor.Text = "Color"
		'
		'btnFont
		'
		Me.btnFont.Location = New System.Drawing.Point(8, 16)
		Me.btnFont.Name = "btnFont"
		Me.btnFont.Size = New System.Drawing.Size(72, 24)
		Me.btnFont.TabIndex = 6
		Me.btnFont.Text = "Font"
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.Label5)
		Me.GroupBox3.Controls.Add(Me.Label4)
		Me.GroupBox3.Controls.Add(Me.Label3)
		Me.GroupBox3.Controls.Add(Me.Label2)
		Me.GroupBox3.Controls.Add(Me.txtHorizontal)
		Me.GroupBox3.Controls.Add(Me.txtVertical)
		Me.GroupBox3.Controls.Add(Me.cmbColums)
		Me.GroupBox3.Controls.Add(Me.cmbRows)
		Me.GroupBox3.Controls.Add(Me.Label1)
		Me.GroupBox3.Location = New System.Drawing.Point(8, 64)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(232, 88)
		Me.GroupBox3.TabIndex = 1
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Labels Settings"
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(104, 64)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(56, 16)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "Horizontal"
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(8, 64)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(48, 16)
		Me.Label4.TabIndex = 10
		Me.Label4.Text = "Vertical"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 48)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(96, 16)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "Label Spacing"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(104, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(48, 16)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "Rows"
		'
		'txtHorizontal
		'
		Me.txtHorizontal.Location = New System.Drawing.Point(160, 64)
		Me.txtHorizontal.MaxLength = 3
		Me.txtHorizontal.Name = "txtHorizontal"
		Me.txtHorizontal.Size = New System.Drawing.Size(40, 20)
		Me.txtHorizontal.TabIndex = 7
		Me.txtHorizontal.Text = "0"
		'
		'txtVertical
		'
		Me.txtVertical.Location = New System.Drawing.Point(56, 64)
		Me.txtVertical.MaxLength = 3
		Me.txtVertical.Name = "txtVertical"
		Me.txtVertical.Size = New System.Drawing.Size(40, 20)
		Me.txtVertical.TabIndex = 6
		Me.txtVertical.Text = "0"
		'
		'cmbColums
		'
		Me.cmbColums.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbColums.Location = New System.Drawing.Point(56, 24)
		Me.cmbColums.Name = "cmbColums"
		Me.cmbColums.Size = New System.Drawing.Size(40, 21)
		Me.cmbColums.TabIndex = 1
		'
		'cmbRows
		'
		Me.cmbRows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbRows.Location = New System.Drawing.Point(160, 24)
		Me.cmbRows.Name = "cmbRows"
		Me.cmbRows.Size = New System.Drawing.Size(40, 21)
		Me.cmbRows.TabIndex = 0
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(104, 48)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(48, 16)
		Me.Label10.TabIndex = 16
		Me.Label10.Text = "Bottom"
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(8, 48)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(48, 16)
		Me.Label9.TabIndex = 15
		Me.Label9.Text = "Top"
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(104, 24)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(48, 16)
		Me.Label8.TabIndex = 14
		Me.Label8.Text = "Right"
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(8, 24)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(48, 16)
		Me.Label7.TabIndex = 13
		Me.Label7.Text = "Left"
		'
		'txtTop
		'
		Me.txtTop.Location = New System.Drawing.Point(56, 48)
		Me.txtTop.MaxLength = 3
		Me.txtTop.Name = "txtTop"
		Me.txtTop.Size = New System.Drawing.Size(40, 20)
		Me.txtTop.TabIndex = 5
		Me.txtTop.Text = "6"
		'
		'txtRight
		'
		Me.txtRight.Location = New System.Drawing.Point(160, 24)
		Me.txtRight.MaxLength = 3
		Me.txtRight.Name = "txtRight"
		Me.txtRight.Size = New System.Drawing.Size(40, 20)
		Me.txtRight.TabIndex = 4
		Me.txtRight.Text = "6"
		'
		'txtBottom
		'
		Me.txtBottom.Location = New System.Drawing.Point(160, 48)
		Me.txtBottom.MaxLength = 3
		Me.txtBottom.Name = "txtBottom"
		Me.txtBottom.Size = New System.Drawing.Size(40, 20)
		Me.txtBottom.TabIndex = 3
		Me.txtBottom.Text = "6"
		'
		'txtLeft
		'
		Me.txtLeft.Location = New System.Drawing.Point(56, 24)
		Me.txtLeft.MaxLength = 3
		Me.txtLeft.Name = "txtLeft"
		Me.txtLeft.Size = New System.Drawing.Size(40, 20)
		Me.txtLeft.TabIndex = 2
		Me.txtLeft.Text = "6"
		'
		'btnPrint
		'
		Me.btnPrint.Location = New System.Drawing.Point(416, 160)
		Me.btnPrint.Name = "btnPrint"
		Me.btnPrint.Size = New System.Drawing.Size(64, 24)
		Me.btnPrint.TabIndex = 2
		Me.btnPrint.Text = "Print"
		'
		'btnPreview
		'
		Me.btnPreview.Location = New System.Drawing.Point(352, 160)
		Me.btnPreview.Name = "btnPreview"
		Me.btnPreview.Size = New System.Drawing.Size(64, 24)
		Me.btnPreview.TabIndex = 3
		Me.btnPreview.Text = "Preview"
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(8, 160)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(64, 24)
		Me.btnCancel.TabIndex = 4
		Me.btnCancel.Text = "Close"
		'
		'PageSetupDialog1
		'
		Me.PageSetupDialog1.Document = Me.PrintDocument1
		'
		'PrintPreviewDialog1
		'
		Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
		Me.PrintPreviewDialog1.Document = Me.PrintDocument1
		Me.PrintPreviewDialog1.Enabled = True
		Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
		Me.PrintPreviewDialog1.Location = New System.Drawing.Point(132, 132)
		Me.PrintPreviewDialog1.MinimumSize = New System.Drawing.Size(375, 250)
		Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
		Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
		Me.PrintPreviewDialog1.Visible = False
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.txtRight)
		Me.GroupBox4.Controls.Add(Me.Label10)
		Me.GroupBox4.Controls.Add(Me.Label9)
		Me.GroupBox4.Controls.Add(Me.txtBottom)
		Me.GroupBox4.Controls.Add(Me.Label8)
		Me.GroupBox4.Controls.Add(Me.Label7)
		Me.GroupBox4.Controls.Add(Me.txtLeft)
		Me.GroupBox4.Controls.Add(Me.txtTop)
		Me.GroupBox4.Location = New System.Drawing.Point(248, 64)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(232, 88)
		Me.GroupBox4.TabIndex = 5
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = "Label Padding"
		'
		'StatusBar1
		'
		Me.StatusBar1.Location = New System.Drawing.Point(0, 199)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1})
		Me.StatusBar1.ShowPanels = True
		Me.StatusBar1.Size = New System.Drawing.Size(490, 16)
		Me.StatusBar1.TabIndex = 6
		'
		'StatusBarPanel1
		'
		Me.StatusBarPanel1.Text = "Status"
		Me.StatusBarPanel1.Width = 400
		'
		'frmLabelPrinter
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(490, 215)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.GroupBox4)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnPreview)
		Me.Controls.Add(Me.btnPrint)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox3)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLabelPrinter"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Print Labels"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox4.ResumeLayout(False)
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
