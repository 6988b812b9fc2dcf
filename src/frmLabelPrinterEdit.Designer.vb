<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLabelPrinterEdit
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
        Me.cmbLabels = New System.Windows.Forms.ComboBox
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblMt = New System.Windows.Forms.Label
        Me.txtMt = New System.Windows.Forms.TextBox
        Me.lblMb = New System.Windows.Forms.Label
        Me.txtMb = New System.Windows.Forms.TextBox
        Me.lblMl = New System.Windows.Forms.Label
        Me.txtMl = New System.Windows.Forms.TextBox
        Me.lblMr = New System.Windows.Forms.Label
        Me.txtMr = New System.Windows.Forms.TextBox
        Me.lblPl = New System.Windows.Forms.Label
        Me.txtPl = New System.Windows.Forms.TextBox
        Me.lblPr = New System.Windows.Forms.Label
        Me.txtPr = New System.Windows.Forms.TextBox
        Me.lblPt = New System.Windows.Forms.Label
        Me.txtPt = New System.Windows.Forms.TextBox
        Me.lblPb = New System.Windows.Forms.Label
        Me.txtPb = New System.Windows.Forms.TextBox
        Me.lblVs = New System.Windows.Forms.Label
        Me.txtVs = New System.Windows.Forms.TextBox
        Me.lblHs = New System.Windows.Forms.Label
        Me.txtHs = New System.Windows.Forms.TextBox
        Me.lblRows = New System.Windows.Forms.Label
        Me.txtRows = New System.Windows.Forms.TextBox
        Me.lblColumns = New System.Windows.Forms.Label
        Me.txtColumns = New System.Windows.Forms.TextBox
        Me.lblPw = New System.Windows.Forms.Label
        Me.txtPw = New System.Windows.Forms.TextBox
        Me.lblPh = New System.Windows.Forms.Label
        Me.txtPh = New System.Windows.Forms.TextBox
        Me.chkLandscape = New System.Windows.Forms.CheckBox
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmbLabels
        '
        Me.cmbLabels.Location = New System.Drawing.Point(8, 8)
        Me.cmbLabels.Name = "cmbLabels"
        Me.cmbLabels.Size = New System.Drawing.Size(352, 21)
        Me.cmbLabels.TabIndex = 0
        Me.cmbLabels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 40)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 20)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(112, 40)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(248, 20)
        Me.txtName.TabIndex = 2
        Me.txtName.MaxLength = 100
        '
        'lblMt
        '
        Me.lblMt.Location = New System.Drawing.Point(8, 66)
        Me.lblMt.Name = "lblMt"
        Me.lblMt.Size = New System.Drawing.Size(104, 20)
        Me.lblMt.TabIndex = 3
        Me.lblMt.Text = "Margin Top"
        '
        'txtMt
        '
        Me.txtMt.Location = New System.Drawing.Point(116, 66)
        Me.txtMt.Name = "txtMt"
        Me.txtMt.Size = New System.Drawing.Size(64, 20)
        Me.txtMt.TabIndex = 4
        '
        'lblMb
        '
        Me.lblMb.Location = New System.Drawing.Point(188, 66)
        Me.lblMb.Name = "lblMb"
        Me.lblMb.Size = New System.Drawing.Size(104, 20)
        Me.lblMb.TabIndex = 5
        Me.lblMb.Text = "Margin Bottom"
        '
        'txtMb
        '
        Me.txtMb.Location = New System.Drawing.Point(296, 66)
        Me.txtMb.Name = "txtMb"
        Me.txtMb.Size = New System.Drawing.Size(64, 20)
        Me.txtMb.TabIndex = 6
        '
        'lblMl
        '
        Me.lblMl.Location = New System.Drawing.Point(8, 92)
        Me.lblMl.Name = "lblMl"
        Me.lblMl.Size = New System.Drawing.Size(104, 20)
        Me.lblMl.TabIndex = 7
        Me.lblMl.Text = "Margin Left"
        '
        'txtMl
        '
        Me.txtMl.Location = New System.Drawing.Point(116, 92)
        Me.txtMl.Name = "txtMl"
        Me.txtMl.Size = New System.Drawing.Size(64, 20)
        Me.txtMl.TabIndex = 8
        '
        'lblMr
        '
        Me.lblMr.Location = New System.Drawing.Point(188, 92)
        Me.lblMr.Name = "lblMr"
        Me.lblMr.Size = New System.Drawing.Size(104, 20)
        Me.lblMr.TabIndex = 9
        Me.lblMr.Text = "Margin Right"
        '
        'txtMr
        '
        Me.txtMr.Location = New System.Drawing.Point(296, 92)
        Me.txtMr.Name = "txtMr"
        Me.txtMr.Size = New System.Drawing.Size(64, 20)
        Me.txtMr.TabIndex = 10
        '
        'lblPl
        '
        Me.lblPl.Location = New System.Drawing.Point(8, 118)
        Me.lblPl.Name = "lblPl"
        Me.lblPl.Size = New System.Drawing.Size(104, 20)
        Me.lblPl.TabIndex = 11
        Me.lblPl.Text = "Padding Left"
        '
        'txtPl
        '
        Me.txtPl.Location = New System.Drawing.Point(116, 118)
        Me.txtPl.Name = "txtPl"
        Me.txtPl.Size = New System.Drawing.Size(64, 20)
        Me.txtPl.TabIndex = 12
        '
        'lblPr
        '
        Me.lblPr.Location = New System.Drawing.Point(188, 118)
        Me.lblPr.Name = "lblPr"
        Me.lblPr.Size = New System.Drawing.Size(104, 20)
        Me.lblPr.TabIndex = 13
        Me.lblPr.Text = "Padding Right"
        '
        'txtPr
        '
        Me.txtPr.Location = New System.Drawing.Point(296, 118)
        Me.txtPr.Name = "txtPr"
        Me.txtPr.Size = New System.Drawing.Size(64, 20)
        Me.txtPr.TabIndex = 14
        '
        'lblPt
        '
        Me.lblPt.Location = New System.Drawing.Point(8, 144)
        Me.lblPt.Name = "lblPt"
        Me.lblPt.Size = New System.Drawing.Size(104, 20)
        Me.lblPt.TabIndex = 15
        Me.lblPt.Text = "Padding Top"
        '
        'txtPt
        '
        Me.txtPt.Location = New System.Drawing.Point(116, 144)
        Me.txtPt.Name = "txtPt"
        Me.txtPt.Size = New System.Drawing.Size(64, 20)
        Me.txtPt.TabIndex = 16
        '
        'lblPb
        '
        Me.lblPb.Location = New System.Drawing.Point(188, 144)
        Me.lblPb.Name = "lblPb"
        Me.lblPb.Size = New System.Drawing.Size(104, 20)
        Me.lblPb.TabIndex = 17
        Me.lblPb.Text = "Padding Bottom"
        '
        'txtPb
        '
        Me.txtPb.Location = New System.Drawing.Point(296, 144)
        Me.txtPb.Name = "txtPb"
        Me.txtPb.Size = New System.Drawing.Size(64, 20)
        Me.txtPb.TabIndex = 18
        '
        'lblVs
        '
        Me.lblVs.Location = New System.Drawing.Point(8, 170)
        Me.lblVs.Name = "lblVs"
        Me.lblVs.Size = New System.Drawing.Size(104, 20)
        Me.lblVs.TabIndex = 19
        Me.lblVs.Text = "Horizontal Spacing"
        '
        'txtVs
        '
        Me.txtVs.Location = New System.Drawing.Point(116, 170)
        Me.txtVs.Name = "txtVs"
        Me.txtVs.Size = New System.Drawing.Size(64, 20)
        Me.txtVs.TabIndex = 20
        '
        'lblHs
        '
        Me.lblHs.Location = New System.Drawing.Point(188, 170)
        Me.lblHs.Name = "lblHs"
        Me.lblHs.Size = New System.Drawing.Size(104, 20)
        Me.lblHs.TabIndex = 21
        Me.lblHs.Text = "Vertical Spacing"
        '
        'txtHs
        '
        Me.txtHs.Location = New System.Drawing.Point(296, 170)
        Me.txtHs.Name = "txtHs"
        Me.txtHs.Size = New System.Drawing.Size(64, 20)
        Me.txtHs.TabIndex = 22
        '
        'lblRows
        '
        Me.lblRows.Location = New System.Drawing.Point(8, 196)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(104, 20)
        Me.lblRows.TabIndex = 23
        Me.lblRows.Text = "Rows"
        '
        'txtRows
        '
        Me.txtRows.Location = New System.Drawing.Point(116, 196)
        Me.txtRows.Name = "txtRows"
        Me.txtRows.Size = New System.Drawing.Size(64, 20)
        Me.txtRows.TabIndex = 24
        '
        'lblColumns
        '
        Me.lblColumns.Location = New System.Drawing.Point(188, 196)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.Size = New System.Drawing.Size(104, 20)
        Me.lblColumns.TabIndex = 25
        Me.lblColumns.Text = "Columns"
        '
        'txtColumns
        '
        Me.txtColumns.Location = New System.Drawing.Point(296, 196)
        Me.txtColumns.Name = "txtColumns"
        Me.txtColumns.Size = New System.Drawing.Size(64, 20)
        Me.txtColumns.TabIndex = 26
        '
        'lblPw
        '
        Me.lblPw.Location = New System.Drawing.Point(8, 222)
        Me.lblPw.Name = "lblPw"
        Me.lblPw.Size = New System.Drawing.Size(104, 20)
        Me.lblPw.TabIndex = 27
        Me.lblPw.Text = "Page Width"
        '
        'txtPw
        '
        Me.txtPw.Location = New System.Drawing.Point(116, 222)
        Me.txtPw.Name = "txtPw"
        Me.txtPw.Size = New System.Drawing.Size(64, 20)
        Me.txtPw.TabIndex = 28
        '
        'lblPh
        '
        Me.lblPh.Location = New System.Drawing.Point(188, 222)
        Me.lblPh.Name = "lblPh"
        Me.lblPh.Size = New System.Drawing.Size(104, 20)
        Me.lblPh.TabIndex = 29
        Me.lblPh.Text = "Page Height"
        '
        'txtPh
        '
        Me.txtPh.Location = New System.Drawing.Point(296, 222)
        Me.txtPh.Name = "txtPh"
        Me.txtPh.Size = New System.Drawing.Size(64, 20)
        Me.txtPh.TabIndex = 30
        '
        'chkLandscape
        '
        Me.chkLandscape.Location = New System.Drawing.Point(8, 248)
        Me.chkLandscape.Name = "chkLandscape"
        Me.chkLandscape.Size = New System.Drawing.Size(172, 20)
        Me.chkLandscape.TabIndex = 31
        Me.chkLandscape.Text = "Landscape"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(8, 282)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(80, 24)
        Me.btnAdd.TabIndex = 32
        Me.btnAdd.Text = "Add"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(96, 282)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 24)
        Me.btnSave.TabIndex = 33
        Me.btnSave.Text = "Save"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(184, 282)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(80, 24)
        Me.btnDelete.TabIndex = 34
        Me.btnDelete.Text = "Delete"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(272, 282)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 35
        Me.btnClose.Text = "Close"
        '
        'frmLabelPrinterEdit
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 314)
        Me.Controls.Add(Me.cmbLabels)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblMt)
        Me.Controls.Add(Me.txtMt)
        Me.Controls.Add(Me.lblMb)
        Me.Controls.Add(Me.txtMb)
        Me.Controls.Add(Me.lblMl)
        Me.Controls.Add(Me.txtMl)
        Me.Controls.Add(Me.lblMr)
        Me.Controls.Add(Me.txtMr)
        Me.Controls.Add(Me.lblPl)
        Me.Controls.Add(Me.txtPl)
        Me.Controls.Add(Me.lblPr)
        Me.Controls.Add(Me.txtPr)
        Me.Controls.Add(Me.lblPt)
        Me.Controls.Add(Me.txtPt)
        Me.Controls.Add(Me.lblPb)
        Me.Controls.Add(Me.txtPb)
        Me.Controls.Add(Me.lblVs)
        Me.Controls.Add(Me.txtVs)
        Me.Controls.Add(Me.lblHs)
        Me.Controls.Add(Me.txtHs)
        Me.Controls.Add(Me.lblRows)
        Me.Controls.Add(Me.txtRows)
        Me.Controls.Add(Me.lblColumns)
        Me.Controls.Add(Me.txtColumns)
        Me.Controls.Add(Me.lblPw)
        Me.Controls.Add(Me.txtPw)
        Me.Controls.Add(Me.lblPh)
        Me.Controls.Add(Me.txtPh)
        Me.Controls.Add(Me.chkLandscape)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnClose)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLabelPrinterEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Label Layouts"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbLabels As System.Windows.Forms.ComboBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblMt As System.Windows.Forms.Label
    Friend WithEvents txtMt As System.Windows.Forms.TextBox
    Friend WithEvents lblMb As System.Windows.Forms.Label
    Friend WithEvents txtMb As System.Windows.Forms.TextBox
    Friend WithEvents lblMl As System.Windows.Forms.Label
    Friend WithEvents txtMl As System.Windows.Forms.TextBox
    Friend WithEvents lblMr As System.Windows.Forms.Label
    Friend WithEvents txtMr As System.Windows.Forms.TextBox
    Friend WithEvents lblPl As System.Windows.Forms.Label
    Friend WithEvents txtPl As System.Windows.Forms.TextBox
    Friend WithEvents lblPr As System.Windows.Forms.Label
    Friend WithEvents txtPr As System.Windows.Forms.TextBox
    Friend WithEvents lblPt As System.Windows.Forms.Label
    Friend WithEvents txtPt As System.Windows.Forms.TextBox
    Friend WithEvents lblPb As System.Windows.Forms.Label
    Friend WithEvents txtPb As System.Windows.Forms.TextBox
    Friend WithEvents lblVs As System.Windows.Forms.Label
    Friend WithEvents txtVs As System.Windows.Forms.TextBox
    Friend WithEvents lblHs As System.Windows.Forms.Label
    Friend WithEvents txtHs As System.Windows.Forms.TextBox
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents txtRows As System.Windows.Forms.TextBox
    Friend WithEvents lblColumns As System.Windows.Forms.Label
    Friend WithEvents txtColumns As System.Windows.Forms.TextBox
    Friend WithEvents lblPw As System.Windows.Forms.Label
    Friend WithEvents txtPw As System.Windows.Forms.TextBox
    Friend WithEvents lblPh As System.Windows.Forms.Label
    Friend WithEvents txtPh As System.Windows.Forms.TextBox
    Friend WithEvents chkLandscape As System.Windows.Forms.CheckBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
