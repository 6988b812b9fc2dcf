Option Explicit On 

Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Threading

Imports TXTextControl

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage0 = New System.Windows.Forms.TabPage
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.ListView1 = New System.Windows.Forms.ListView
		Me.TabPage3 = New System.Windows.Forms.TabPage
		Me.AxWebBrowser1 = New AxSHDocVw.AxWebBrowser
		Me.ListView3 = New System.Windows.Forms.ListView
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.lblListName = New System.Windows.Forms.Label
		Me.btnAddRecord = New System.Windows.Forms.Button
		Me.btnEditRecord = New System.Windows.Forms.Button
		Me.btnDeleteRecord = New System.Windows.Forms.Button
		Me.ListView4 = New System.Windows.Forms.ListView
		Me.ListView2 = New System.Windows.Forms.ListView
		Me.TabPage4 = New System.Windows.Forms.TabPage
		Me.GroupBox4 = New System.Windows.Forms.GroupBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.btnCancel = New System.Windows.Forms.Button
		Me.Label8 = New System.Windows.Forms.Label
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.btnDeleteSelected = New System.Windows.Forms.Button
		Me.btnDeleteAll = New System.Windows.Forms.Button
		Me.ListView5 = New System.Windows.Forms.ListView
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.txtCampaignName = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.cmbTemplates = New System.Windows.Forms.ComboBox
		Me.cmbMailingList = New System.Windows.Forms.ComboBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.txtTestEmail = New System.Windows.Forms.TextBox
		Me.txtFromEmail = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.txtCompanyName = New System.Windows.Forms.TextBox
		Me.rbtMethod2 = New System.Windows.Forms.RadioButton
		Me.rbtMethod1 = New System.Windows.Forms.RadioButton
		Me.btnSendAll = New System.Windows.Forms.Button
		Me.btnSendTest = New System.Windows.Forms.Button
		Me.GroupM1 = New System.Windows.Forms.GroupBox
		Me.txtDays = New System.Windows.Forms.NumericUpDown
		Me.Label11 = New System.Windows.Forms.Label
		Me.Button2 = New System.Windows.Forms.Button
		Me.txtIP = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.btnGetIp = New System.Windows.Forms.Button
		Me.GroupM2 = New System.Windows.Forms.GroupBox
		Me.txtMailServer = New System.Windows.Forms.TextBox
		Me.Label13 = New System.Windows.Forms.Label
		Me.TabPage6 = New System.Windows.Forms.TabPage
		Me.TextControl1 = New TXTextControl.TextControl
		Me.ListView6 = New System.Windows.Forms.ListView
		Me.TabPage5 = New System.Windows.Forms.TabPage
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.rbPTp2 = New System.Windows.Forms.RadioButton
		Me.rbPTp0 = New System.Windows.Forms.RadioButton
		Me.rbPTp4 = New System.Windows.Forms.RadioButton
		Me.Label10 = New System.Windows.Forms.Label
		Me.cmbTemplatesP = New System.Windows.Forms.ComboBox
		Me.Label16 = New System.Windows.Forms.Label
		Me.cmbListsP = New System.Windows.Forms.ComboBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.ListView7 = New System.Windows.Forms.ListView
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.btnCancelP = New System.Windows.Forms.Button
		Me.btnPrintFull = New System.Windows.Forms.Button
		Me.btnEnvelopes = New System.Windows.Forms.Button
		Me.btnLabels = New System.Windows.Forms.Button
		Me.ButtonP = New System.Windows.Forms.Button
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
		Me.MenuBtnEditMail = New System.Windows.Forms.MenuItem
		Me.MenuItem16 = New System.Windows.Forms.MenuItem
		Me.toolbarImageList = New System.Windows.Forms.ImageList(Me.components)
		Me.ToolBar2 = New System.Windows.Forms.ToolBar
		Me.toolbarButton1 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
		Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
		Me.MenuItem1 = New System.Windows.Forms.MenuItem
		Me.MenuItem2 = New System.Windows.Forms.MenuItem
		Me.MainMenu1 = New System.Windows.Forms.MainMenu
		Me.MenuItem3 = New System.Windows.Forms.MenuItem
		Me.MenuItem6 = New System.Windows.Forms.MenuItem
		Me.MenuItem7 = New System.Windows.Forms.MenuItem
		Me.MenuItem8 = New System.Windows.Forms.MenuItem
		Me.MenuItem9 = New System.Windows.Forms.MenuItem
		Me.MenuItem11 = New System.Windows.Forms.MenuItem
		Me.MenuItem12 = New System.Windows.Forms.MenuItem
		Me.MenuItem5 = New System.Windows.Forms.MenuItem
		Me.MenuItem4 = New System.Windows.Forms.MenuItem
		Me.MenuItem13 = New System.Windows.Forms.MenuItem
		Me.ContextMenu3 = New System.Windows.Forms.ContextMenu
		Me.MenuItem10 = New System.Windows.Forms.MenuItem
		Me.ContextMenu4 = New System.Windows.Forms.ContextMenu
		Me.MenuItem14 = New System.Windows.Forms.MenuItem
		Me.MenuItem15 = New System.Windows.Forms.MenuItem
		Me.TextControl2 = New TXTextControl.TextControl
		Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument
		Me.TabControl1.SuspendLayout()
		Me.TabPage0.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TabPage3.SuspendLayout()
		CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPage2.SuspendLayout()
		Me.TabPage4.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.GroupM1.SuspendLayout()
		CType(Me.txtDays, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupM2.SuspendLayout()
		Me.TabPage6.SuspendLayout()
		Me.TabPage5.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage0)
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage3)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.Controls.Add(Me.TabPage4)
		Me.TabControl1.Controls.Add(Me.TabPage6)
		Me.TabControl1.Controls.Add(Me.TabPage5)
		Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TabControl1.Location = New System.Drawing.Point(0, 32)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(656, 384)
		Me.TabControl1.TabIndex = 0
		'
		'TabPage0
		'
		Me.TabPage0.Controls.Add(Me.Label18)
		Me.TabPage0.Controls.Add(Me.Label17)
		Me.TabPage0.Controls.Add(Me.Label15)
		Me.TabPage0.Controls.Add(Me.Label14)
		Me.TabPage0.Controls.Add(Me.LinkLabel1)
		Me.TabPage0.Location = New System.Drawing.Point(4, 24)
		Me.TabPage0.Name = "TabPage0"
		Me.TabPage0.Size = New System.Drawing.Size(648, 356)
		Me.TabPage0.TabIndex = 3
		Me.TabPage0.Tag = "instr"
		Me.TabPage0.Text = "Instructions"
		'
		'Label18
		'
		Me.Label18.Location = New System.Drawing.Point(16, 208)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(600, 32)
		Me.Label18.TabIndex = 4
		Me.Label18.Text = "7. If you do not have a permanent IP address use the Get Host button to determine" & _
		  " your Domain Name. Please note that dynamic IP addresses can be blocked by some " & _
		  "recipients."
		'
		'Label17
		'
		Me.Label17.Location = New System.Drawing.Point(16, 184)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(600, 32)
		Me.Label17.TabIndex = 3
		Me.Label17.Text = "6. The domain name of the sender needs to resolve to the IP address of the sender" & _
		  "."
		'
		'Label15
		'
		Me.Label15.Location = New System.Drawing.Point(16, 152)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(280, 24)
		Me.Label15.TabIndex = 2
		Me.Label15.Text = "5. To read about the legal requirements click here"
		'
		'Label14
		'
		Me.Label14.Location = New System.Drawing.Point(16, 16)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(616, 128)
		Me.Label14.TabIndex = 1
		Me.Label14.Text = "You should not abuse this program in any way and you should not distribute spam em" & _
		  "ail. Please make sure that your email complies with the legal requirements for c" & _
		  "ommercial mail. If you do not comply with the law your IP address may be listed " & _
		  "in spam lists and you will not be able to send normal email. Please provide instr" & _
		  "uction to the recipient clearly explaining how to unsubscribe from your mailing " & _
		  "lists."
		'
		'LinkLabel1
		'
		Me.LinkLabel1.Location = New System.Drawing.Point(288, 152)
		Me.LinkLabel1.Name = "LinkLabel1"
		Me.LinkLabel1.Size = New System.Drawing.Size(336, 16)
		Me.LinkLabel1.TabIndex = 0
		Me.LinkLabel1.TabStop = True
		Me.LinkLabel1.Tag = "http://www.ftc.gov/bcp/conline/pubs/buspubs/canspam.htm"
		Me.LinkLabel1.Text = "http://www.ftc.gov/bcp/conline/pubs/buspubs/canspam.htm"
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.ListView1)
		Me.TabPage1.Location = New System.Drawing.Point(4, 24)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(648, 356)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Tag = "email"
		Me.TabPage1.Text = "Email Campaigns"
		'
		'ListView1
		'
		Me.ListView1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ListView1.Location = New System.Drawing.Point(8, 8)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(632, 344)
		Me.ListView1.TabIndex = 0
		'
		'TabPage3
		'
		Me.TabPage3.Controls.Add(Me.AxWebBrowser1)
		Me.TabPage3.Controls.Add(Me.ListView3)
		Me.TabPage3.Location = New System.Drawing.Point(4, 24)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Size = New System.Drawing.Size(648, 356)
		Me.TabPage3.TabIndex = 2
		Me.TabPage3.Tag = "templates"
		Me.TabPage3.Text = "Email Templates"
		'
		'AxWebBrowser1
		'
		Me.AxWebBrowser1.ContainingControl = Me
		Me.AxWebBrowser1.Enabled = True
		Me.AxWebBrowser1.Location = New System.Drawing.Point(400, 8)
		Me.AxWebBrowser1.OcxState = CType(resources.GetObject("AxWebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.AxWebBrowser1.Size = New System.Drawing.Size(300, 150)
		Me.AxWebBrowser1.TabIndex = 3
		'
		'ListView3
		'
		Me.ListView3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ListView3.Location = New System.Drawing.Point(8, 7)
		Me.ListView3.Name = "ListView3"
		Me.ListView3.Size = New System.Drawing.Size(384, 344)
		Me.ListView3.TabIndex = 2
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.lblListName)
		Me.TabPage2.Controls.Add(Me.btnAddRecord)
		Me.TabPage2.Controls.Add(Me.btnEditRecord)
		Me.TabPage2.Controls.Add(Me.btnDeleteRecord)
		Me.TabPage2.Controls.Add(Me.ListView4)
		Me.TabPage2.Controls.Add(Me.ListView2)
		Me.TabPage2.Location = New System.Drawing.Point(4, 24)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Size = New System.Drawing.Size(648, 356)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Tag = "lists"
		Me.TabPage2.Text = "Mailing Lists"
		'
		'lblListName
		'
		Me.lblListName.BackColor = System.Drawing.SystemColors.Control
		Me.lblListName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblListName.Location = New System.Drawing.Point(384, 8)
		Me.lblListName.Name = "lblListName"
		Me.lblListName.Size = New System.Drawing.Size(256, 20)
		Me.lblListName.TabIndex = 6
		Me.lblListName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'btnAddRecord
		'
		Me.btnAddRecord.Location = New System.Drawing.Point(384, 32)
		Me.btnAddRecord.Name = "btnAddRecord"
		Me.btnAddRecord.Size = New System.Drawing.Size(80, 24)
		Me.btnAddRecord.TabIndex = 5
		Me.btnAddRecord.Text = "Add Record"
		'
		'btnEditRecord
		'
		Me.btnEditRecord.Location = New System.Drawing.Point(464, 32)
		Me.btnEditRecord.Name = "btnEditRecord"
		Me.btnEditRecord.Size = New System.Drawing.Size(88, 24)
		Me.btnEditRecord.TabIndex = 4
		Me.btnEditRecord.Text = "Edit Record"
		'
		'btnDeleteRecord
		'
		Me.btnDeleteRecord.Location = New System.Drawing.Point(552, 32)
		Me.btnDeleteRecord.Name = "btnDeleteRecord"
		Me.btnDeleteRecord.Size = New System.Drawing.Size(88, 24)
		Me.btnDeleteRecord.TabIndex = 3
		Me.btnDeleteRecord.Text = "Delete"
		'
		'ListView4
		'
		Me.ListView4.Location = New System.Drawing.Point(384, 56)
		Me.ListView4.Name = "ListView4"
		Me.ListView4.Size = New System.Drawing.Size(256, 296)
		Me.ListView4.TabIndex = 2
		'
		'ListView2
		'
		Me.ListView2.Location = New System.Drawing.Point(8, 7)
		Me.ListView2.Name = "ListView2"
		Me.ListView2.Size = New System.Drawing.Size(368, 344)
		Me.ListView2.TabIndex = 1
		'
		'TabPage4
		'
		Me.TabPage4.Controls.Add(Me.GroupBox4)
		Me.TabPage4.Controls.Add(Me.GroupBox3)
		Me.TabPage4.Controls.Add(Me.GroupBox1)
		Me.TabPage4.Controls.Add(Me.rbtMethod2)
		Me.TabPage4.Controls.Add(Me.rbtMethod1)
		Me.TabPage4.Controls.Add(Me.btnSendAll)
		Me.TabPage4.Controls.Add(Me.btnSendTest)
		Me.TabPage4.Controls.Add(Me.GroupM1)
		Me.TabPage4.Controls.Add(Me.GroupM2)
		Me.TabPage4.Location = New System.Drawing.Point(4, 24)
		Me.TabPage4.Name = "TabPage4"
		Me.TabPage4.Size = New System.Drawing.Size(648, 356)
		Me.TabPage4.TabIndex = 4
		Me.TabPage4.Tag = "send"
		Me.TabPage4.Text = "Send Email"
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.Label9)
		Me.GroupBox4.Controls.Add(Me.btnCancel)
		Me.GroupBox4.Controls.Add(Me.Label8)
		Me.GroupBox4.Location = New System.Drawing.Point(200, 304)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(440, 48)
		Me.GroupBox4.TabIndex = 22
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = "Executing......."
		Me.GroupBox4.Visible = False
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(8, 16)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(72, 24)
		Me.Label9.TabIndex = 22
		Me.Label9.Text = "Sending to:"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(368, 16)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(64, 24)
		Me.btnCancel.TabIndex = 21
		Me.btnCancel.Text = "Cancel"
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(88, 24)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(272, 16)
		Me.Label8.TabIndex = 20
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.btnDeleteSelected)
		Me.GroupBox3.Controls.Add(Me.btnDeleteAll)
		Me.GroupBox3.Controls.Add(Me.ListView5)
		Me.GroupBox3.Enabled = False
		Me.GroupBox3.Location = New System.Drawing.Point(408, 8)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(232, 288)
		Me.GroupBox3.TabIndex = 19
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Bad Email Addresses"
		'
		'btnDeleteSelected
		'
		Me.btnDeleteSelected.Location = New System.Drawing.Point(120, 256)
		Me.btnDeleteSelected.Name = "btnDeleteSelected"
		Me.btnDeleteSelected.Size = New System.Drawing.Size(104, 24)
		Me.btnDeleteSelected.TabIndex = 17
		Me.btnDeleteSelected.Text = "Delete Selected"
		'
		'btnDeleteAll
		'
		Me.btnDeleteAll.Location = New System.Drawing.Point(8, 256)
		Me.btnDeleteAll.Name = "btnDeleteAll"
		Me.btnDeleteAll.Size = New System.Drawing.Size(112, 24)
		Me.btnDeleteAll.TabIndex = 16
		Me.btnDeleteAll.Text = "Delete All"
		'
		'ListView5
		'
		Me.ListView5.Location = New System.Drawing.Point(8, 16)
		Me.ListView5.Name = "ListView5"
		Me.ListView5.Size = New System.Drawing.Size(216, 232)
		Me.ListView5.TabIndex = 3
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.txtCampaignName)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.cmbTemplates)
		Me.GroupBox1.Controls.Add(Me.cmbMailingList)
		Me.GroupBox1.Controls.Add(Me.Label7)
		Me.GroupBox1.Controls.Add(Me.txtTestEmail)
		Me.GroupBox1.Controls.Add(Me.txtFromEmail)
		Me.GroupBox1.Controls.Add(Me.Label6)
		Me.GroupBox1.Controls.Add(Me.Label5)
		Me.GroupBox1.Controls.Add(Me.txtCompanyName)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(392, 176)
		Me.GroupBox1.TabIndex = 15
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "General Settings"
		'
		'txtCampaignName
		'
		Me.txtCampaignName.Location = New System.Drawing.Point(152, 24)
		Me.txtCampaignName.MaxLength = 200
		Me.txtCampaignName.Name = "txtCampaignName"
		Me.txtCampaignName.Size = New System.Drawing.Size(232, 21)
		Me.txtCampaignName.TabIndex = 1
		Me.txtCampaignName.Text = ""
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(112, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Campaign Subject"
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(8, 72)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(104, 16)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "Mailing List"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 48)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(104, 16)
		Me.Label3.TabIndex = 5
		Me.Label3.Text = "Email Template"
		'
		'cmbTemplates
		'
		Me.cmbTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbTemplates.Location = New System.Drawing.Point(152, 48)
		Me.cmbTemplates.Name = "cmbTemplates"
		Me.cmbTemplates.Size = New System.Drawing.Size(232, 23)
		Me.cmbTemplates.TabIndex = 2
		'
		'cmbMailingList
		'
		Me.cmbMailingList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMailingList.Location = New System.Drawing.Point(152, 72)
		Me.cmbMailingList.Name = "cmbMailingList"
		Me.cmbMailingList.Size = New System.Drawing.Size(232, 23)
		Me.cmbMailingList.TabIndex = 3
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(8, 144)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(128, 16)
		Me.Label7.TabIndex = 20
		Me.Label7.Text = "Test Email Address"
		'
		'txtTestEmail
		'
		Me.txtTestEmail.Location = New System.Drawing.Point(152, 144)
		Me.txtTestEmail.MaxLength = 200
		Me.txtTestEmail.Name = "txtTestEmail"
		Me.txtTestEmail.Size = New System.Drawing.Size(232, 21)
		Me.txtTestEmail.TabIndex = 6
		Me.txtTestEmail.Text = ""
		'
		'txtFromEmail
		'
		Me.txtFromEmail.Location = New System.Drawing.Point(152, 120)
		Me.txtFromEmail.MaxLength = 200
		Me.txtFromEmail.Name = "txtFromEmail"
		Me.txtFromEmail.Size = New System.Drawing.Size(232, 21)
		Me.txtFromEmail.TabIndex = 5
		Me.txtFromEmail.Text = ""
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(8, 120)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(128, 16)
		Me.Label6.TabIndex = 11
		Me.Label6.Text = "Sender Email Address"
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(8, 96)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(112, 16)
		Me.Label5.TabIndex = 9
		Me.Label5.Text = "Name or Company"
		'
		'txtCompanyName
		'
		Me.txtCompanyName.Location = New System.Drawing.Point(152, 96)
		Me.txtCompanyName.MaxLength = 200
		Me.txtCompanyName.Name = "txtCompanyName"
		Me.txtCompanyName.Size = New System.Drawing.Size(232, 21)
		Me.txtCompanyName.TabIndex = 4
		Me.txtCompanyName.Text = ""
		'
		'rbtMethod2
		'
		Me.rbtMethod2.Location = New System.Drawing.Point(160, 192)
		Me.rbtMethod2.Name = "rbtMethod2"
		Me.rbtMethod2.Size = New System.Drawing.Size(144, 16)
		Me.rbtMethod2.TabIndex = 8
		Me.rbtMethod2.Text = "Email Relay Method"
		'
		'rbtMethod1
		'
		Me.rbtMethod1.Checked = True
		Me.rbtMethod1.Location = New System.Drawing.Point(16, 192)
		Me.rbtMethod1.Name = "rbtMethod1"
		Me.rbtMethod1.Size = New System.Drawing.Size(144, 16)
		Me.rbtMethod1.TabIndex = 7
		Me.rbtMethod1.TabStop = True
		Me.rbtMethod1.Text = "Direct Send Method"
		'
		'btnSendAll
		'
		Me.btnSendAll.Location = New System.Drawing.Point(104, 304)
		Me.btnSendAll.Name = "btnSendAll"
		Me.btnSendAll.Size = New System.Drawing.Size(88, 24)
		Me.btnSendAll.TabIndex = 15
		Me.btnSendAll.Text = "Send Email"
		'
		'btnSendTest
		'
		Me.btnSendTest.Location = New System.Drawing.Point(16, 304)
		Me.btnSendTest.Name = "btnSendTest"
		Me.btnSendTest.Size = New System.Drawing.Size(88, 24)
		Me.btnSendTest.TabIndex = 14
		Me.btnSendTest.Text = "Test"
		'
		'GroupM1
		'
		Me.GroupM1.Controls.Add(Me.txtDays)
		Me.GroupM1.Controls.Add(Me.Label11)
		Me.GroupM1.Controls.Add(Me.Button2)
		Me.GroupM1.Controls.Add(Me.txtIP)
		Me.GroupM1.Controls.Add(Me.Label2)
		Me.GroupM1.Controls.Add(Me.btnGetIp)
		Me.GroupM1.Location = New System.Drawing.Point(8, 216)
		Me.GroupM1.Name = "GroupM1"
		Me.GroupM1.Size = New System.Drawing.Size(392, 80)
		Me.GroupM1.TabIndex = 16
		Me.GroupM1.TabStop = False
		Me.GroupM1.Text = "Email Sender Settings"
		'
		'txtDays
		'
		Me.txtDays.Location = New System.Drawing.Point(144, 48)
		Me.txtDays.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
		Me.txtDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.txtDays.Name = "txtDays"
		Me.txtDays.Size = New System.Drawing.Size(56, 21)
		Me.txtDays.TabIndex = 10
		Me.txtDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtDays.Value = New Decimal(New Integer() {4, 0, 0, 0})
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(8, 48)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(128, 16)
		Me.Label11.TabIndex = 22
		Me.Label11.Text = "Connection Timeout"
		'
		'Button2
		'
		Me.Button2.Location = New System.Drawing.Point(304, 48)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(80, 24)
		Me.Button2.TabIndex = 12
		Me.Button2.Text = "Get Host"
		'
		'txtIP
		'
		Me.txtIP.Location = New System.Drawing.Point(144, 24)
		Me.txtIP.MaxLength = 200
		Me.txtIP.Name = "txtIP"
		Me.txtIP.Size = New System.Drawing.Size(240, 21)
		Me.txtIP.TabIndex = 9
		Me.txtIP.Text = ""
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(136, 16)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Sender Domain Name"
		'
		'btnGetIp
		'
		Me.btnGetIp.Location = New System.Drawing.Point(224, 48)
		Me.btnGetIp.Name = "btnGetIp"
		Me.btnGetIp.Size = New System.Drawing.Size(80, 24)
		Me.btnGetIp.TabIndex = 11
		Me.btnGetIp.Text = "Get IP"
		'
		'GroupM2
		'
		Me.GroupM2.Controls.Add(Me.txtMailServer)
		Me.GroupM2.Controls.Add(Me.Label13)
		Me.GroupM2.Location = New System.Drawing.Point(8, 216)
		Me.GroupM2.Name = "GroupM2"
		Me.GroupM2.Size = New System.Drawing.Size(392, 80)
		Me.GroupM2.TabIndex = 23
		Me.GroupM2.TabStop = False
		Me.GroupM2.Text = "Mail Relay Server Settings"
		Me.GroupM2.Visible = False
		'
		'txtMailServer
		'
		Me.txtMailServer.Location = New System.Drawing.Point(152, 32)
		Me.txtMailServer.MaxLength = 200
		Me.txtMailServer.Name = "txtMailServer"
		Me.txtMailServer.Size = New System.Drawing.Size(232, 21)
		Me.txtMailServer.TabIndex = 13
		Me.txtMailServer.Text = ""
		'
		'Label13
		'
		Me.Label13.Location = New System.Drawing.Point(8, 32)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(136, 16)
		Me.Label13.TabIndex = 2
		Me.Label13.Text = "Server Name"
		'
		'TabPage6
		'
		Me.TabPage6.Controls.Add(Me.TextControl1)
		Me.TabPage6.Controls.Add(Me.ListView6)
		Me.TabPage6.Location = New System.Drawing.Point(4, 24)
		Me.TabPage6.Name = "TabPage6"
		Me.TabPage6.Size = New System.Drawing.Size(648, 356)
		Me.TabPage6.TabIndex = 6
		Me.TabPage6.Tag = "mailt"
		Me.TabPage6.Text = "Print Templates"
		'
		'TextControl1
		'
		Me.TextControl1.EditMode = TXTextControl.EditMode.ReadOnly
		Me.TextControl1.Font = New System.Drawing.Font("Arial", 10.0!)
		Me.TextControl1.Location = New System.Drawing.Point(376, 8)
		Me.TextControl1.Name = "TextControl1"
		Me.TextControl1.Size = New System.Drawing.Size(264, 344)
		Me.TextControl1.TabIndex = 4
		Me.TextControl1.ViewMode = TXTextControl.ViewMode.ReadOnly
		Me.TextControl1.ZoomFactor = 30
		'
		'ListView6
		'
		Me.ListView6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ListView6.Location = New System.Drawing.Point(8, 8)
		Me.ListView6.Name = "ListView6"
		Me.ListView6.Size = New System.Drawing.Size(360, 344)
		Me.ListView6.TabIndex = 3
		'
		'TabPage5
		'
		Me.TabPage5.Controls.Add(Me.GroupBox2)
		Me.TabPage5.Controls.Add(Me.ProgressBar1)
		Me.TabPage5.Controls.Add(Me.btnCancelP)
		Me.TabPage5.Controls.Add(Me.btnPrintFull)
		Me.TabPage5.Controls.Add(Me.btnEnvelopes)
		Me.TabPage5.Controls.Add(Me.btnLabels)
		Me.TabPage5.Controls.Add(Me.ButtonP)
		Me.TabPage5.Location = New System.Drawing.Point(4, 24)
		Me.TabPage5.Name = "TabPage5"
		Me.TabPage5.Size = New System.Drawing.Size(648, 356)
		Me.TabPage5.TabIndex = 5
		Me.TabPage5.Tag = "print"
		Me.TabPage5.Text = "Print Mail"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.rbPTp2)
		Me.GroupBox2.Controls.Add(Me.rbPTp0)
		Me.GroupBox2.Controls.Add(Me.rbPTp4)
		Me.GroupBox2.Controls.Add(Me.Label10)
		Me.GroupBox2.Controls.Add(Me.cmbTemplatesP)
		Me.GroupBox2.Controls.Add(Me.Label16)
		Me.GroupBox2.Controls.Add(Me.cmbListsP)
		Me.GroupBox2.Controls.Add(Me.Label12)
		Me.GroupBox2.Controls.Add(Me.ListView7)
		Me.GroupBox2.Location = New System.Drawing.Point(8, 0)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(632, 288)
		Me.GroupBox2.TabIndex = 24
		Me.GroupBox2.TabStop = False
		'
		'rbPTp2
		'
		Me.rbPTp2.Location = New System.Drawing.Point(488, 32)
		Me.rbPTp2.Name = "rbPTp2"
		Me.rbPTp2.Size = New System.Drawing.Size(136, 16)
		Me.rbPTp2.TabIndex = 22
		Me.rbPTp2.Text = "2 Section Template"
		'
		'rbPTp0
		'
		Me.rbPTp0.Checked = True
		Me.rbPTp0.Location = New System.Drawing.Point(488, 16)
		Me.rbPTp0.Name = "rbPTp0"
		Me.rbPTp0.Size = New System.Drawing.Size(136, 16)
		Me.rbPTp0.TabIndex = 21
		Me.rbPTp0.TabStop = True
		Me.rbPTp0.Text = "Regular Template"
		'
		'rbPTp4
		'
		Me.rbPTp4.Location = New System.Drawing.Point(488, 48)
		Me.rbPTp4.Name = "rbPTp4"
		Me.rbPTp4.Size = New System.Drawing.Size(136, 16)
		Me.rbPTp4.TabIndex = 23
		Me.rbPTp4.Text = "4 Section Template"
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(264, 16)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(128, 16)
		Me.Label10.TabIndex = 0
		Me.Label10.Text = "Select Print Template"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmbTemplatesP
		'
		Me.cmbTemplatesP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbTemplatesP.Location = New System.Drawing.Point(264, 40)
		Me.cmbTemplatesP.Name = "cmbTemplatesP"
		Me.cmbTemplatesP.Size = New System.Drawing.Size(216, 23)
		Me.cmbTemplatesP.TabIndex = 3
		'
		'Label16
		'
		Me.Label16.Location = New System.Drawing.Point(8, 72)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(616, 24)
		Me.Label16.TabIndex = 14
		Me.Label16.Text = "Selected List Entries    (use Shift+Click to select Ranges or Ctrl+Click to sel" & _
		  "ect random multiple items)"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmbListsP
		'
		Me.cmbListsP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbListsP.Location = New System.Drawing.Point(8, 40)
		Me.cmbListsP.Name = "cmbListsP"
		Me.cmbListsP.Size = New System.Drawing.Size(248, 23)
		Me.cmbListsP.TabIndex = 4
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(8, 16)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(128, 16)
		Me.Label12.TabIndex = 1
		Me.Label12.Text = "Select Mailing List"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ListView7
		'
		Me.ListView7.Location = New System.Drawing.Point(8, 96)
		Me.ListView7.Name = "ListView7"
		Me.ListView7.Size = New System.Drawing.Size(616, 184)
		Me.ListView7.TabIndex = 13
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(8, 296)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(632, 16)
		Me.ProgressBar1.TabIndex = 20
		'
		'btnCancelP
		'
		Me.btnCancelP.Enabled = False
		Me.btnCancelP.Location = New System.Drawing.Point(528, 320)
		Me.btnCancelP.Name = "btnCancelP"
		Me.btnCancelP.Size = New System.Drawing.Size(112, 24)
		Me.btnCancelP.TabIndex = 19
		Me.btnCancelP.Text = "Cancel Printing"
		'
		'btnPrintFull
		'
		Me.btnPrintFull.Location = New System.Drawing.Point(344, 320)
		Me.btnPrintFull.Name = "btnPrintFull"
		Me.btnPrintFull.Size = New System.Drawing.Size(112, 24)
		Me.btnPrintFull.TabIndex = 18
		Me.btnPrintFull.Text = "Print Full List"
		'
		'btnEnvelopes
		'
		Me.btnEnvelopes.Location = New System.Drawing.Point(120, 320)
		Me.btnEnvelopes.Name = "btnEnvelopes"
		Me.btnEnvelopes.Size = New System.Drawing.Size(112, 24)
		Me.btnEnvelopes.TabIndex = 17
		Me.btnEnvelopes.Text = "Print Envelopes"
		'
		'btnLabels
		'
		Me.btnLabels.Location = New System.Drawing.Point(8, 320)
		Me.btnLabels.Name = "btnLabels"
		Me.btnLabels.Size = New System.Drawing.Size(112, 24)
		Me.btnLabels.TabIndex = 16
		Me.btnLabels.Text = "Print Labels"
		'
		'ButtonP
		'
		Me.ButtonP.Location = New System.Drawing.Point(232, 320)
		Me.ButtonP.Name = "ButtonP"
		Me.ButtonP.Size = New System.Drawing.Size(112, 24)
		Me.ButtonP.TabIndex = 15
		Me.ButtonP.Text = "Print Selected"
		'
		'ImageList1
		'
		Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		'
		'ContextMenu1
		'
		Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuBtnEditMail, Me.MenuItem16})
		'
		'MenuBtnEditMail
		'
		Me.MenuBtnEditMail.Index = 0
		Me.MenuBtnEditMail.Text = "Edit Email Template"
		'
		'MenuItem16
		'
		Me.MenuItem16.Index = 1
		Me.MenuItem16.Text = "Delete Email Template"
		'
		'toolbarImageList
		'
		Me.toolbarImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.toolbarImageList.ImageSize = New System.Drawing.Size(16, 16)
		Me.toolbarImageList.ImageStream = CType(resources.GetObject("toolbarImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.toolbarImageList.TransparentColor = System.Drawing.Color.Silver
		'
		'ToolBar2
		'
		Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolbarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton6})
		Me.ToolBar2.ButtonSize = New System.Drawing.Size(16, 16)
		Me.ToolBar2.DropDownArrows = True
		Me.ToolBar2.ImageList = Me.ImageList1
		Me.ToolBar2.Location = New System.Drawing.Point(0, 0)
		Me.ToolBar2.Name = "ToolBar2"
		Me.ToolBar2.ShowToolTips = True
		Me.ToolBar2.Size = New System.Drawing.Size(664, 28)
		Me.ToolBar2.TabIndex = 1
		'
		'toolbarButton1
		'
		Me.toolbarButton1.ImageIndex = 0
		Me.toolbarButton1.Tag = "newlist"
		Me.toolbarButton1.ToolTipText = "Create New List"
		'
		'ToolBarButton2
		'
		Me.ToolBarButton2.ImageIndex = 1
		Me.ToolBarButton2.Tag = "lists"
		Me.ToolBarButton2.ToolTipText = "Import Mailing Lists"
		'
		'ToolBarButton3
		'
		Me.ToolBarButton3.ImageIndex = 2
		Me.ToolBarButton3.Tag = "email"
		Me.ToolBarButton3.ToolTipText = "Create Email Template"
		'
		'ToolBarButton4
		'
		Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'ToolBarButton5
		'
		Me.ToolBarButton5.ImageIndex = 4
		Me.ToolBarButton5.Tag = "printm"
		Me.ToolBarButton5.ToolTipText = "Create Mail Template"
		'
		'ToolBarButton6
		'
		Me.ToolBarButton6.ImageIndex = 6
		Me.ToolBarButton6.Tag = "labels"
		Me.ToolBarButton6.ToolTipText = "Edit Mailing Labels"
		'
		'ContextMenu2
		'
		Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 0
		Me.MenuItem1.Text = "Edit Mailing List"
		'
		'MenuItem2
		'
		Me.MenuItem2.Index = 1
		Me.MenuItem2.Text = "Delete Mailing List"
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem5})
		'
		'MenuItem3
		'
		Me.MenuItem3.Index = 0
		Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem11, Me.MenuItem12})
		Me.MenuItem3.Text = "File"
		'
		'MenuItem6
		'
		Me.MenuItem6.Index = 0
		Me.MenuItem6.Shortcut = System.Windows.Forms.Shortcut.CtrlL
		Me.MenuItem6.Text = "Create New Mailing List"
		'
		'MenuItem7
		'
		Me.MenuItem7.Index = 1
		Me.MenuItem7.Shortcut = System.Windows.Forms.Shortcut.CtrlI
		Me.MenuItem7.Text = "Import Mailing List"
		'
		'MenuItem8
		'
		Me.MenuItem8.Index = 2
		Me.MenuItem8.Shortcut = System.Windows.Forms.Shortcut.CtrlE
		Me.MenuItem8.Text = "Create New Email Template"
		'
		'MenuItem9
		'
		Me.MenuItem9.Index = 3
		Me.MenuItem9.Shortcut = System.Windows.Forms.Shortcut.CtrlM
		Me.MenuItem9.Text = "Create New Print Template"
		'
		'MenuItem11
		'
		Me.MenuItem11.Index = 4
		Me.MenuItem11.Text = "-"
		'
		'MenuItem12
		'
		Me.MenuItem12.Index = 5
		Me.MenuItem12.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
		Me.MenuItem12.Text = "Exit"
		'
		'MenuItem5
		'
		Me.MenuItem5.Index = 1
		Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem13})
		Me.MenuItem5.Text = "Help"
		'
		'MenuItem4
		'
		Me.MenuItem4.Index = 0
		Me.MenuItem4.Text = "Software Help Online"
		'
		'MenuItem13
		'
		Me.MenuItem13.Index = 1
		Me.MenuItem13.Text = "About this software"
		'
		'ContextMenu3
		'
		Me.ContextMenu3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10})
		'
		'MenuItem10
		'
		Me.MenuItem10.Index = 0
		Me.MenuItem10.Text = "Delete"
		'
		'ContextMenu4
		'
		Me.ContextMenu4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem14, Me.MenuItem15})
		'
		'MenuItem14
		'
		Me.MenuItem14.Index = 0
		Me.MenuItem14.Text = "Edit Template"
		'
		'MenuItem15
		'
		Me.MenuItem15.Index = 1
		Me.MenuItem15.Text = "Delete Template"
		'
		'TextControl2
		'
		Me.TextControl2.Font = New System.Drawing.Font("Arial", 10.0!)
		Me.TextControl2.Location = New System.Drawing.Point(72, 448)
		Me.TextControl2.Name = "TextControl2"
		Me.TextControl2.Size = New System.Drawing.Size(176, 112)
		Me.TextControl2.TabIndex = 2
		Me.TextControl2.Text = "TextControl2"
		Me.TextControl2.ViewMode = TXTextControl.ViewMode.ReadOnly
		'
		'frmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(664, 425)
		Me.Controls.Add(Me.TextControl2)
		Me.Controls.Add(Me.ToolBar2)
		Me.Controls.Add(Me.TabControl1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Menu = Me.MainMenu1
		Me.MinimizeBox = False
		Me.Name = "frmMain"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Smart Mailer"
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage0.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage3.ResumeLayout(False)
		CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage4.ResumeLayout(False)
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupM1.ResumeLayout(False)
		CType(Me.txtDays, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupM2.ResumeLayout(False)
		Me.TabPage6.ResumeLayout(False)
		Me.TabPage5.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
