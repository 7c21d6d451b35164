Partial Class frmElmeVex
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmElmeVex))
        Me.BtnExit = New System.Windows.Forms.Button
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MnuConnect = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolConnect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.TpReport = New System.Windows.Forms.TabPage
        Me.BtnPendingResend = New System.Windows.Forms.Button
        Me.DGView = New System.Windows.Forms.DataGridView
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.BtnWapView = New System.Windows.Forms.Button
        Me.BtnDayWiseDeli = New System.Windows.Forms.Button
        Me.BtnView = New System.Windows.Forms.Button
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.OptPendingView = New System.Windows.Forms.RadioButton
        Me.OptDetView = New System.Windows.Forms.RadioButton
        Me.OptCountView = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.OptInterNet = New System.Windows.Forms.RadioButton
        Me.OptMobile = New System.Windows.Forms.RadioButton
        Me.TPAddContact = New System.Windows.Forms.TabPage
        Me.dgConView = New System.Windows.Forms.DataGridView
        Me.BtnAnniView = New System.Windows.Forms.Button
        Me.BtndobSms = New System.Windows.Forms.Button
        Me.BtnBirthDayview = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnViewCon = New System.Windows.Forms.Button
        Me.BtnContactSave = New System.Windows.Forms.Button
        Me.DtpAnnv = New System.Windows.Forms.DateTimePicker
        Me.DtpDob = New System.Windows.Forms.DateTimePicker
        Me.chkAnnv = New System.Windows.Forms.CheckBox
        Me.chkDOB = New System.Windows.Forms.CheckBox
        Me.cboAddGroupName = New System.Windows.Forms.ComboBox
        Me.txtContactSMSDet = New System.Windows.Forms.TextBox
        Me.txtContactNo1 = New System.Windows.Forms.TextBox
        Me.txtAreaName = New System.Windows.Forms.TextBox
        Me.txtContactName = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.TPGroupDetail = New System.Windows.Forms.TabPage
        Me.BtnGroupSave = New System.Windows.Forms.Button
        Me.txtGroupName = New System.Windows.Forms.TextBox
        Me.txtGroupID = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TPBulkSMS = New System.Windows.Forms.TabPage
        Me.ChkAllMobileNo = New System.Windows.Forms.CheckBox
        Me.lstMobileNo = New System.Windows.Forms.ListBox
        Me.txtBulkMobileNo = New System.Windows.Forms.TextBox
        Me.txtGroupMsg = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.BtnClear = New System.Windows.Forms.Button
        Me.BtnBulkSMS = New System.Windows.Forms.Button
        Me.ChkLstMobileNo = New System.Windows.Forms.CheckedListBox
        Me.cboGroupName = New System.Windows.Forms.ComboBox
        Me.TPSendSMS = New System.Windows.Forms.TabPage
        Me.Mobile = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.BtnReject = New System.Windows.Forms.Button
        Me.txtRejMobileNo = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.BtnSend = New System.Windows.Forms.Button
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.txtMobileNo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TCSMS = New System.Windows.Forms.TabControl
        Me.TPExcel = New System.Windows.Forms.TabPage
        Me.chkLstExcelSheet = New System.Windows.Forms.CheckedListBox
        Me.BtnAutoSend = New System.Windows.Forms.Button
        Me.BtnExcelSend = New System.Windows.Forms.Button
        Me.chkGetExcelCont = New System.Windows.Forms.CheckBox
        Me.chkRemoveDup = New System.Windows.Forms.CheckBox
        Me.chkSelectAll = New System.Windows.Forms.CheckBox
        Me.txtExcelMsg = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.chkLstContentCol = New System.Windows.Forms.CheckedListBox
        Me.ChkLstExcelCol = New System.Windows.Forms.CheckedListBox
        Me.chkLstContentVal = New System.Windows.Forms.CheckedListBox
        Me.chkLstExcelMobile = New System.Windows.Forms.CheckedListBox
        Me.BtnContentLoad = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnColLoad = New System.Windows.Forms.Button
        Me.BtnSheetNameLoad = New System.Windows.Forms.Button
        Me.BtnBrowse = New System.Windows.Forms.Button
        Me.txtExcelFile = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkAllDelete = New System.Windows.Forms.CheckBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.btnload = New System.Windows.Forms.Button
        Me.chkexecsheet = New System.Windows.Forms.CheckedListBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.btnbrws = New System.Windows.Forms.Button
        Me.txtfilepath = New System.Windows.Forms.TextBox
        Me.dgcontact = New System.Windows.Forms.DataGridView
        Me.btnsave = New System.Windows.Forms.Button
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.progrem = New System.Windows.Forms.ProgressBar
        Me.dtprem = New System.Windows.Forms.DateTimePicker
        Me.chkremsend = New System.Windows.Forms.CheckBox
        Me.chkremactive = New System.Windows.Forms.CheckBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.cboremrepet = New System.Windows.Forms.ComboBox
        Me.cboremoption = New System.Windows.Forms.ComboBox
        Me.txtremtime = New System.Windows.Forms.TextBox
        Me.Txtremtit = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.listremphone = New System.Windows.Forms.ListBox
        Me.txtremphone = New System.Windows.Forms.TextBox
        Me.txtremmsg = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnremsave = New System.Windows.Forms.Button
        Me.chkremdgroup = New System.Windows.Forms.CheckedListBox
        Me.cboremgroup = New System.Windows.Forms.ComboBox
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label27 = New System.Windows.Forms.Label
        Me.cboTextMode = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dtpSchDate = New System.Windows.Forms.DateTimePicker
        Me.chkSchedule = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.chkLongMessage = New System.Windows.Forms.CheckBox
        Me.MnuConnect.SuspendLayout()
        Me.TpReport.SuspendLayout()
        CType(Me.DGView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TPAddContact.SuspendLayout()
        CType(Me.dgConView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TPGroupDetail.SuspendLayout()
        Me.TPBulkSMS.SuspendLayout()
        Me.TPSendSMS.SuspendLayout()
        Me.TCSMS.SuspendLayout()
        Me.TPExcel.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgcontact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnExit
        '
        Me.BtnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnExit.Location = New System.Drawing.Point(410, 2)
        Me.BtnExit.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(47, 62)
        Me.BtnExit.TabIndex = 2
        Me.BtnExit.Text = "E&xit"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'TrayIcon
        '
        Me.TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TrayIcon.BalloonTipTitle = "GallaLia - SMS"
        Me.TrayIcon.ContextMenuStrip = Me.MnuConnect
        Me.TrayIcon.Icon = CType(resources.GetObject("TrayIcon.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Text = "TrayIcon"
        Me.TrayIcon.Visible = True
        '
        'MnuConnect
        '
        Me.MnuConnect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolConnect, Me.mnuExit})
        Me.MnuConnect.Name = "MnuConnect"
        Me.MnuConnect.Size = New System.Drawing.Size(120, 48)
        '
        'ToolConnect
        '
        Me.ToolConnect.Name = "ToolConnect"
        Me.ToolConnect.Size = New System.Drawing.Size(119, 22)
        Me.ToolConnect.Text = "Connect"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(119, 22)
        Me.mnuExit.Text = "Exit"
        '
        'TpReport
        '
        Me.TpReport.BackColor = System.Drawing.Color.White
        Me.TpReport.Controls.Add(Me.BtnPendingResend)
        Me.TpReport.Controls.Add(Me.DGView)
        Me.TpReport.Controls.Add(Me.Label21)
        Me.TpReport.Controls.Add(Me.Label20)
        Me.TpReport.Controls.Add(Me.BtnWapView)
        Me.TpReport.Controls.Add(Me.BtnDayWiseDeli)
        Me.TpReport.Controls.Add(Me.BtnView)
        Me.TpReport.Controls.Add(Me.DtpToDate)
        Me.TpReport.Controls.Add(Me.DtpFromDate)
        Me.TpReport.Controls.Add(Me.GroupBox2)
        Me.TpReport.Controls.Add(Me.GroupBox1)
        Me.TpReport.Location = New System.Drawing.Point(4, 56)
        Me.TpReport.Margin = New System.Windows.Forms.Padding(2)
        Me.TpReport.Name = "TpReport"
        Me.TpReport.Size = New System.Drawing.Size(452, 459)
        Me.TpReport.TabIndex = 5
        Me.TpReport.Text = "Report"
        Me.TpReport.UseVisualStyleBackColor = True
        '
        'BtnPendingResend
        '
        Me.BtnPendingResend.Location = New System.Drawing.Point(3, 419)
        Me.BtnPendingResend.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnPendingResend.Name = "BtnPendingResend"
        Me.BtnPendingResend.Size = New System.Drawing.Size(446, 32)
        Me.BtnPendingResend.TabIndex = 8
        Me.BtnPendingResend.Text = "&Pending Re Send"
        Me.BtnPendingResend.UseVisualStyleBackColor = True
        '
        'DGView
        '
        Me.DGView.AllowUserToAddRows = False
        Me.DGView.AllowUserToDeleteRows = False
        Me.DGView.AllowUserToOrderColumns = True
        Me.DGView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGView.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGView.GridColor = System.Drawing.Color.DimGray
        Me.DGView.Location = New System.Drawing.Point(3, 90)
        Me.DGView.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DGView.MultiSelect = False
        Me.DGView.Name = "DGView"
        Me.DGView.ReadOnly = True
        Me.DGView.RowHeadersVisible = False
        Me.DGView.RowHeadersWidth = 25
        Me.DGView.RowTemplate.Height = 30
        Me.DGView.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGView.Size = New System.Drawing.Size(446, 325)
        Me.DGView.TabIndex = 7
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(25, 34)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(51, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "To Date"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 11)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(67, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "From Date"
        '
        'BtnWapView
        '
        Me.BtnWapView.Location = New System.Drawing.Point(368, 14)
        Me.BtnWapView.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnWapView.Name = "BtnWapView"
        Me.BtnWapView.Size = New System.Drawing.Size(77, 41)
        Me.BtnWapView.TabIndex = 6
        Me.BtnWapView.Text = "Wap SMS Detail"
        Me.BtnWapView.UseVisualStyleBackColor = True
        '
        'BtnDayWiseDeli
        '
        Me.BtnDayWiseDeli.Location = New System.Drawing.Point(278, 14)
        Me.BtnDayWiseDeli.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnDayWiseDeli.Name = "BtnDayWiseDeli"
        Me.BtnDayWiseDeli.Size = New System.Drawing.Size(90, 41)
        Me.BtnDayWiseDeli.TabIndex = 6
        Me.BtnDayWiseDeli.Text = "Deliver SMS"
        Me.BtnDayWiseDeli.UseVisualStyleBackColor = True
        '
        'BtnView
        '
        Me.BtnView.Location = New System.Drawing.Point(185, 14)
        Me.BtnView.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnView.Name = "BtnView"
        Me.BtnView.Size = New System.Drawing.Size(93, 41)
        Me.BtnView.TabIndex = 6
        Me.BtnView.Text = "View"
        Me.BtnView.UseVisualStyleBackColor = True
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(79, 34)
        Me.DtpToDate.Margin = New System.Windows.Forms.Padding(2)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(102, 21)
        Me.DtpToDate.TabIndex = 3
        '
        'DtpFromDate
        '
        Me.DtpFromDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFromDate.Location = New System.Drawing.Point(79, 11)
        Me.DtpFromDate.Margin = New System.Windows.Forms.Padding(2)
        Me.DtpFromDate.Name = "DtpFromDate"
        Me.DtpFromDate.Size = New System.Drawing.Size(102, 21)
        Me.DtpFromDate.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OptPendingView)
        Me.GroupBox2.Controls.Add(Me.OptDetView)
        Me.GroupBox2.Controls.Add(Me.OptCountView)
        Me.GroupBox2.Location = New System.Drawing.Point(146, 50)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(304, 37)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'OptPendingView
        '
        Me.OptPendingView.AutoSize = True
        Me.OptPendingView.Location = New System.Drawing.Point(207, 15)
        Me.OptPendingView.Margin = New System.Windows.Forms.Padding(2)
        Me.OptPendingView.Name = "OptPendingView"
        Me.OptPendingView.Size = New System.Drawing.Size(70, 17)
        Me.OptPendingView.TabIndex = 2
        Me.OptPendingView.Text = "Pending"
        Me.OptPendingView.UseVisualStyleBackColor = True
        '
        'OptDetView
        '
        Me.OptDetView.AutoSize = True
        Me.OptDetView.Location = New System.Drawing.Point(116, 15)
        Me.OptDetView.Margin = New System.Windows.Forms.Padding(2)
        Me.OptDetView.Name = "OptDetView"
        Me.OptDetView.Size = New System.Drawing.Size(89, 17)
        Me.OptDetView.TabIndex = 1
        Me.OptDetView.Text = "Detail View"
        Me.OptDetView.UseVisualStyleBackColor = True
        '
        'OptCountView
        '
        Me.OptCountView.AutoSize = True
        Me.OptCountView.Checked = True
        Me.OptCountView.Location = New System.Drawing.Point(7, 15)
        Me.OptCountView.Margin = New System.Windows.Forms.Padding(2)
        Me.OptCountView.Name = "OptCountView"
        Me.OptCountView.Size = New System.Drawing.Size(107, 17)
        Me.OptCountView.TabIndex = 0
        Me.OptCountView.TabStop = True
        Me.OptCountView.Text = "Counting View"
        Me.OptCountView.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OptInterNet)
        Me.GroupBox1.Controls.Add(Me.OptMobile)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 50)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(139, 36)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'OptInterNet
        '
        Me.OptInterNet.AutoSize = True
        Me.OptInterNet.Location = New System.Drawing.Point(66, 15)
        Me.OptInterNet.Margin = New System.Windows.Forms.Padding(2)
        Me.OptInterNet.Name = "OptInterNet"
        Me.OptInterNet.Size = New System.Drawing.Size(71, 17)
        Me.OptInterNet.TabIndex = 1
        Me.OptInterNet.Text = "Internet"
        Me.OptInterNet.UseVisualStyleBackColor = True
        '
        'OptMobile
        '
        Me.OptMobile.AutoSize = True
        Me.OptMobile.Checked = True
        Me.OptMobile.Location = New System.Drawing.Point(6, 15)
        Me.OptMobile.Margin = New System.Windows.Forms.Padding(2)
        Me.OptMobile.Name = "OptMobile"
        Me.OptMobile.Size = New System.Drawing.Size(61, 17)
        Me.OptMobile.TabIndex = 0
        Me.OptMobile.TabStop = True
        Me.OptMobile.Text = "Mobile"
        Me.OptMobile.UseVisualStyleBackColor = True
        '
        'TPAddContact
        '
        Me.TPAddContact.BackColor = System.Drawing.Color.White
        Me.TPAddContact.Controls.Add(Me.dgConView)
        Me.TPAddContact.Controls.Add(Me.BtnAnniView)
        Me.TPAddContact.Controls.Add(Me.BtndobSms)
        Me.TPAddContact.Controls.Add(Me.BtnBirthDayview)
        Me.TPAddContact.Controls.Add(Me.btnDelete)
        Me.TPAddContact.Controls.Add(Me.btnViewCon)
        Me.TPAddContact.Controls.Add(Me.BtnContactSave)
        Me.TPAddContact.Controls.Add(Me.DtpAnnv)
        Me.TPAddContact.Controls.Add(Me.DtpDob)
        Me.TPAddContact.Controls.Add(Me.chkAnnv)
        Me.TPAddContact.Controls.Add(Me.chkDOB)
        Me.TPAddContact.Controls.Add(Me.cboAddGroupName)
        Me.TPAddContact.Controls.Add(Me.txtContactSMSDet)
        Me.TPAddContact.Controls.Add(Me.txtContactNo1)
        Me.TPAddContact.Controls.Add(Me.txtAreaName)
        Me.TPAddContact.Controls.Add(Me.txtContactName)
        Me.TPAddContact.Controls.Add(Me.Label16)
        Me.TPAddContact.Controls.Add(Me.Label4)
        Me.TPAddContact.Controls.Add(Me.Label13)
        Me.TPAddContact.Controls.Add(Me.Label15)
        Me.TPAddContact.ImageKey = "myspace-logo.png"
        Me.TPAddContact.Location = New System.Drawing.Point(4, 56)
        Me.TPAddContact.Margin = New System.Windows.Forms.Padding(2)
        Me.TPAddContact.Name = "TPAddContact"
        Me.TPAddContact.Size = New System.Drawing.Size(452, 459)
        Me.TPAddContact.TabIndex = 3
        Me.TPAddContact.Text = "Add Contact"
        Me.TPAddContact.UseVisualStyleBackColor = True
        '
        'dgConView
        '
        Me.dgConView.AllowUserToAddRows = False
        Me.dgConView.AllowUserToDeleteRows = False
        Me.dgConView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgConView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgConView.Location = New System.Drawing.Point(3, 203)
        Me.dgConView.Name = "dgConView"
        Me.dgConView.ReadOnly = True
        Me.dgConView.Size = New System.Drawing.Size(447, 168)
        Me.dgConView.TabIndex = 17
        '
        'BtnAnniView
        '
        Me.BtnAnniView.Location = New System.Drawing.Point(356, 157)
        Me.BtnAnniView.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAnniView.Name = "BtnAnniView"
        Me.BtnAnniView.Size = New System.Drawing.Size(92, 40)
        Me.BtnAnniView.TabIndex = 16
        Me.BtnAnniView.Text = "Anniverysary View"
        Me.BtnAnniView.UseVisualStyleBackColor = True
        '
        'BtndobSms
        '
        Me.BtndobSms.Location = New System.Drawing.Point(343, 376)
        Me.BtndobSms.Margin = New System.Windows.Forms.Padding(2)
        Me.BtndobSms.Name = "BtndobSms"
        Me.BtndobSms.Size = New System.Drawing.Size(107, 78)
        Me.BtndobSms.TabIndex = 19
        Me.BtndobSms.Text = "Send SMS"
        Me.BtndobSms.UseVisualStyleBackColor = True
        '
        'BtnBirthDayview
        '
        Me.BtnBirthDayview.Location = New System.Drawing.Point(270, 157)
        Me.BtnBirthDayview.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnBirthDayview.Name = "BtnBirthDayview"
        Me.BtnBirthDayview.Size = New System.Drawing.Size(86, 40)
        Me.BtnBirthDayview.TabIndex = 15
        Me.BtnBirthDayview.Text = "Birth Day View"
        Me.BtnBirthDayview.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(184, 157)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 40)
        Me.btnDelete.TabIndex = 14
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnViewCon
        '
        Me.btnViewCon.Location = New System.Drawing.Point(98, 157)
        Me.btnViewCon.Margin = New System.Windows.Forms.Padding(2)
        Me.btnViewCon.Name = "btnViewCon"
        Me.btnViewCon.Size = New System.Drawing.Size(86, 40)
        Me.btnViewCon.TabIndex = 13
        Me.btnViewCon.Text = "View"
        Me.btnViewCon.UseVisualStyleBackColor = True
        '
        'BtnContactSave
        '
        Me.BtnContactSave.Location = New System.Drawing.Point(12, 157)
        Me.BtnContactSave.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnContactSave.Name = "BtnContactSave"
        Me.BtnContactSave.Size = New System.Drawing.Size(86, 40)
        Me.BtnContactSave.TabIndex = 12
        Me.BtnContactSave.Text = "Save"
        Me.BtnContactSave.UseVisualStyleBackColor = True
        '
        'DtpAnnv
        '
        Me.DtpAnnv.CustomFormat = "dd/MM/yyyy"
        Me.DtpAnnv.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpAnnv.Location = New System.Drawing.Point(322, 127)
        Me.DtpAnnv.Margin = New System.Windows.Forms.Padding(2)
        Me.DtpAnnv.Name = "DtpAnnv"
        Me.DtpAnnv.Size = New System.Drawing.Size(102, 21)
        Me.DtpAnnv.TabIndex = 11
        '
        'DtpDob
        '
        Me.DtpDob.CustomFormat = "dd/MM/yyyy"
        Me.DtpDob.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDob.Location = New System.Drawing.Point(117, 127)
        Me.DtpDob.Margin = New System.Windows.Forms.Padding(2)
        Me.DtpDob.Name = "DtpDob"
        Me.DtpDob.Size = New System.Drawing.Size(102, 21)
        Me.DtpDob.TabIndex = 9
        '
        'chkAnnv
        '
        Me.chkAnnv.AutoSize = True
        Me.chkAnnv.Location = New System.Drawing.Point(223, 127)
        Me.chkAnnv.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAnnv.Name = "chkAnnv"
        Me.chkAnnv.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkAnnv.Size = New System.Drawing.Size(95, 17)
        Me.chkAnnv.TabIndex = 10
        Me.chkAnnv.Text = "Anniversary"
        Me.chkAnnv.UseVisualStyleBackColor = True
        '
        'chkDOB
        '
        Me.chkDOB.AutoSize = True
        Me.chkDOB.Location = New System.Drawing.Point(18, 127)
        Me.chkDOB.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDOB.Name = "chkDOB"
        Me.chkDOB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDOB.Size = New System.Drawing.Size(99, 17)
        Me.chkDOB.TabIndex = 8
        Me.chkDOB.Text = "Date of Birth"
        Me.chkDOB.UseVisualStyleBackColor = True
        '
        'cboAddGroupName
        '
        Me.cboAddGroupName.FormattingEnabled = True
        Me.cboAddGroupName.Location = New System.Drawing.Point(116, 17)
        Me.cboAddGroupName.Margin = New System.Windows.Forms.Padding(2)
        Me.cboAddGroupName.Name = "cboAddGroupName"
        Me.cboAddGroupName.Size = New System.Drawing.Size(327, 21)
        Me.cboAddGroupName.TabIndex = 1
        '
        'txtContactSMSDet
        '
        Me.txtContactSMSDet.Location = New System.Drawing.Point(5, 376)
        Me.txtContactSMSDet.Margin = New System.Windows.Forms.Padding(2)
        Me.txtContactSMSDet.Multiline = True
        Me.txtContactSMSDet.Name = "txtContactSMSDet"
        Me.txtContactSMSDet.Size = New System.Drawing.Size(333, 75)
        Me.txtContactSMSDet.TabIndex = 18
        '
        'txtContactNo1
        '
        Me.txtContactNo1.Location = New System.Drawing.Point(117, 98)
        Me.txtContactNo1.Margin = New System.Windows.Forms.Padding(2)
        Me.txtContactNo1.MaxLength = 12
        Me.txtContactNo1.Name = "txtContactNo1"
        Me.txtContactNo1.Size = New System.Drawing.Size(328, 21)
        Me.txtContactNo1.TabIndex = 7
        '
        'txtAreaName
        '
        Me.txtAreaName.Location = New System.Drawing.Point(116, 71)
        Me.txtAreaName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAreaName.MaxLength = 30
        Me.txtAreaName.Name = "txtAreaName"
        Me.txtAreaName.Size = New System.Drawing.Size(328, 21)
        Me.txtAreaName.TabIndex = 5
        '
        'txtContactName
        '
        Me.txtContactName.Location = New System.Drawing.Point(116, 43)
        Me.txtContactName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtContactName.MaxLength = 50
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Size = New System.Drawing.Size(328, 21)
        Me.txtContactName.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(18, 102)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Contact No"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(18, 72)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Area/City"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(18, 17)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Group Name"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(18, 44)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Contact Name"
        '
        'TPGroupDetail
        '
        Me.TPGroupDetail.BackColor = System.Drawing.Color.White
        Me.TPGroupDetail.Controls.Add(Me.BtnGroupSave)
        Me.TPGroupDetail.Controls.Add(Me.txtGroupName)
        Me.TPGroupDetail.Controls.Add(Me.txtGroupID)
        Me.TPGroupDetail.Controls.Add(Me.Label6)
        Me.TPGroupDetail.Controls.Add(Me.Label7)
        Me.TPGroupDetail.ImageKey = "add_group.png"
        Me.TPGroupDetail.Location = New System.Drawing.Point(4, 56)
        Me.TPGroupDetail.Margin = New System.Windows.Forms.Padding(2)
        Me.TPGroupDetail.Name = "TPGroupDetail"
        Me.TPGroupDetail.Size = New System.Drawing.Size(452, 459)
        Me.TPGroupDetail.TabIndex = 2
        Me.TPGroupDetail.Text = "Add Group"
        Me.TPGroupDetail.UseVisualStyleBackColor = True
        '
        'BtnGroupSave
        '
        Me.BtnGroupSave.Location = New System.Drawing.Point(88, 72)
        Me.BtnGroupSave.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnGroupSave.Name = "BtnGroupSave"
        Me.BtnGroupSave.Size = New System.Drawing.Size(78, 32)
        Me.BtnGroupSave.TabIndex = 4
        Me.BtnGroupSave.Text = "Save"
        Me.BtnGroupSave.UseVisualStyleBackColor = True
        '
        'txtGroupName
        '
        Me.txtGroupName.Location = New System.Drawing.Point(88, 39)
        Me.txtGroupName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(357, 21)
        Me.txtGroupName.TabIndex = 3
        '
        'txtGroupID
        '
        Me.txtGroupID.Location = New System.Drawing.Point(88, 7)
        Me.txtGroupID.Margin = New System.Windows.Forms.Padding(2)
        Me.txtGroupID.MaxLength = 10
        Me.txtGroupID.Name = "txtGroupID"
        Me.txtGroupID.Size = New System.Drawing.Size(357, 21)
        Me.txtGroupID.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 39)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Group Name"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 10)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Group ID"
        '
        'TPBulkSMS
        '
        Me.TPBulkSMS.BackColor = System.Drawing.Color.White
        Me.TPBulkSMS.Controls.Add(Me.ChkAllMobileNo)
        Me.TPBulkSMS.Controls.Add(Me.lstMobileNo)
        Me.TPBulkSMS.Controls.Add(Me.txtBulkMobileNo)
        Me.TPBulkSMS.Controls.Add(Me.txtGroupMsg)
        Me.TPBulkSMS.Controls.Add(Me.Label10)
        Me.TPBulkSMS.Controls.Add(Me.Label12)
        Me.TPBulkSMS.Controls.Add(Me.Label11)
        Me.TPBulkSMS.Controls.Add(Me.Label8)
        Me.TPBulkSMS.Controls.Add(Me.BtnClear)
        Me.TPBulkSMS.Controls.Add(Me.BtnBulkSMS)
        Me.TPBulkSMS.Controls.Add(Me.ChkLstMobileNo)
        Me.TPBulkSMS.Controls.Add(Me.cboGroupName)
        Me.TPBulkSMS.ImageKey = "bulk sms.png"
        Me.TPBulkSMS.Location = New System.Drawing.Point(4, 56)
        Me.TPBulkSMS.Margin = New System.Windows.Forms.Padding(2)
        Me.TPBulkSMS.Name = "TPBulkSMS"
        Me.TPBulkSMS.Padding = New System.Windows.Forms.Padding(2)
        Me.TPBulkSMS.Size = New System.Drawing.Size(452, 459)
        Me.TPBulkSMS.TabIndex = 1
        Me.TPBulkSMS.Text = "Bulk"
        Me.TPBulkSMS.UseVisualStyleBackColor = True
        '
        'ChkAllMobileNo
        '
        Me.ChkAllMobileNo.AutoSize = True
        Me.ChkAllMobileNo.Location = New System.Drawing.Point(9, 46)
        Me.ChkAllMobileNo.Margin = New System.Windows.Forms.Padding(2)
        Me.ChkAllMobileNo.Name = "ChkAllMobileNo"
        Me.ChkAllMobileNo.Size = New System.Drawing.Size(81, 17)
        Me.ChkAllMobileNo.TabIndex = 11
        Me.ChkAllMobileNo.Text = "Mobile No"
        Me.ChkAllMobileNo.UseVisualStyleBackColor = True
        '
        'lstMobileNo
        '
        Me.lstMobileNo.FormattingEnabled = True
        Me.lstMobileNo.Location = New System.Drawing.Point(290, 64)
        Me.lstMobileNo.Margin = New System.Windows.Forms.Padding(2)
        Me.lstMobileNo.Name = "lstMobileNo"
        Me.lstMobileNo.Size = New System.Drawing.Size(155, 238)
        Me.lstMobileNo.TabIndex = 7
        '
        'txtBulkMobileNo
        '
        Me.txtBulkMobileNo.Location = New System.Drawing.Point(175, 25)
        Me.txtBulkMobileNo.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBulkMobileNo.MaxLength = 10
        Me.txtBulkMobileNo.Name = "txtBulkMobileNo"
        Me.txtBulkMobileNo.Size = New System.Drawing.Size(270, 21)
        Me.txtBulkMobileNo.TabIndex = 5
        '
        'txtGroupMsg
        '
        Me.txtGroupMsg.Location = New System.Drawing.Point(2, 319)
        Me.txtGroupMsg.Margin = New System.Windows.Forms.Padding(2)
        Me.txtGroupMsg.Multiline = True
        Me.txtGroupMsg.Name = "txtGroupMsg"
        Me.txtGroupMsg.Size = New System.Drawing.Size(443, 100)
        Me.txtGroupMsg.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 301)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Message"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(178, 47)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Mobile No"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(176, 10)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Add Mobile No"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(2, 10)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Group Name"
        '
        'BtnClear
        '
        Me.BtnClear.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClear.Location = New System.Drawing.Point(211, 423)
        Me.BtnClear.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(234, 32)
        Me.BtnClear.TabIndex = 10
        Me.BtnClear.Text = "&Clear"
        Me.BtnClear.UseVisualStyleBackColor = True
        '
        'BtnBulkSMS
        '
        Me.BtnBulkSMS.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnBulkSMS.Location = New System.Drawing.Point(2, 423)
        Me.BtnBulkSMS.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnBulkSMS.Name = "BtnBulkSMS"
        Me.BtnBulkSMS.Size = New System.Drawing.Size(210, 32)
        Me.BtnBulkSMS.TabIndex = 10
        Me.BtnBulkSMS.Text = "&Send"
        Me.BtnBulkSMS.UseVisualStyleBackColor = True
        '
        'ChkLstMobileNo
        '
        Me.ChkLstMobileNo.FormattingEnabled = True
        Me.ChkLstMobileNo.Location = New System.Drawing.Point(7, 64)
        Me.ChkLstMobileNo.Margin = New System.Windows.Forms.Padding(2)
        Me.ChkLstMobileNo.Name = "ChkLstMobileNo"
        Me.ChkLstMobileNo.Size = New System.Drawing.Size(282, 228)
        Me.ChkLstMobileNo.TabIndex = 3
        '
        'cboGroupName
        '
        Me.cboGroupName.FormattingEnabled = True
        Me.cboGroupName.Location = New System.Drawing.Point(5, 25)
        Me.cboGroupName.Margin = New System.Windows.Forms.Padding(2)
        Me.cboGroupName.Name = "cboGroupName"
        Me.cboGroupName.Size = New System.Drawing.Size(172, 21)
        Me.cboGroupName.TabIndex = 1
        '
        'TPSendSMS
        '
        Me.TPSendSMS.BackColor = System.Drawing.Color.White
        Me.TPSendSMS.Controls.Add(Me.Mobile)
        Me.TPSendSMS.Controls.Add(Me.Button1)
        Me.TPSendSMS.Controls.Add(Me.BtnReject)
        Me.TPSendSMS.Controls.Add(Me.txtRejMobileNo)
        Me.TPSendSMS.Controls.Add(Me.Label25)
        Me.TPSendSMS.Controls.Add(Me.BtnSend)
        Me.TPSendSMS.Controls.Add(Me.txtMessage)
        Me.TPSendSMS.Controls.Add(Me.txtMobileNo)
        Me.TPSendSMS.Controls.Add(Me.Label3)
        Me.TPSendSMS.Controls.Add(Me.Label2)
        Me.TPSendSMS.ImageKey = "sms.png"
        Me.TPSendSMS.Location = New System.Drawing.Point(4, 56)
        Me.TPSendSMS.Margin = New System.Windows.Forms.Padding(2)
        Me.TPSendSMS.Name = "TPSendSMS"
        Me.TPSendSMS.Padding = New System.Windows.Forms.Padding(2)
        Me.TPSendSMS.Size = New System.Drawing.Size(452, 459)
        Me.TPSendSMS.TabIndex = 0
        Me.TPSendSMS.Text = "Send SMS"
        Me.TPSendSMS.UseVisualStyleBackColor = True
        '
        'Mobile
        '
        Me.Mobile.AutoSize = True
        Me.Mobile.Location = New System.Drawing.Point(73, 360)
        Me.Mobile.Name = "Mobile"
        Me.Mobile.Size = New System.Drawing.Size(15, 14)
        Me.Mobile.TabIndex = 13
        Me.Mobile.UseVisualStyleBackColor = True
        Me.Mobile.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(327, 417)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(78, 32)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Received"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'BtnReject
        '
        Me.BtnReject.Location = New System.Drawing.Point(76, 310)
        Me.BtnReject.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnReject.Name = "BtnReject"
        Me.BtnReject.Size = New System.Drawing.Size(119, 32)
        Me.BtnReject.TabIndex = 7
        Me.BtnReject.Text = "Add to Reject"
        Me.BtnReject.UseVisualStyleBackColor = True
        Me.BtnReject.Visible = False
        '
        'txtRejMobileNo
        '
        Me.txtRejMobileNo.Location = New System.Drawing.Point(73, 285)
        Me.txtRejMobileNo.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRejMobileNo.MaxLength = 10
        Me.txtRejMobileNo.Name = "txtRejMobileNo"
        Me.txtRejMobileNo.Size = New System.Drawing.Size(375, 21)
        Me.txtRejMobileNo.TabIndex = 6
        Me.txtRejMobileNo.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(7, 285)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 13)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "Mobile No"
        Me.Label25.Visible = False
        '
        'BtnSend
        '
        Me.BtnSend.Location = New System.Drawing.Point(76, 224)
        Me.BtnSend.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnSend.Name = "BtnSend"
        Me.BtnSend.Size = New System.Drawing.Size(78, 32)
        Me.BtnSend.TabIndex = 4
        Me.BtnSend.Text = "&Send"
        Me.BtnSend.UseVisualStyleBackColor = True
        '
        'txtMessage
        '
        Me.txtMessage.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(76, 36)
        Me.txtMessage.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(372, 184)
        Me.txtMessage.TabIndex = 3
        '
        'txtMobileNo
        '
        Me.txtMobileNo.Location = New System.Drawing.Point(76, 11)
        Me.txtMobileNo.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMobileNo.MaxLength = 10
        Me.txtMobileNo.Name = "txtMobileNo"
        Me.txtMobileNo.Size = New System.Drawing.Size(375, 21)
        Me.txtMobileNo.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 108)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Message"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 11)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Mobile No"
        '
        'TCSMS
        '
        Me.TCSMS.Controls.Add(Me.TPSendSMS)
        Me.TCSMS.Controls.Add(Me.TPBulkSMS)
        Me.TCSMS.Controls.Add(Me.TPExcel)
        Me.TCSMS.Controls.Add(Me.TabPage2)
        Me.TCSMS.Controls.Add(Me.TPGroupDetail)
        Me.TCSMS.Controls.Add(Me.TPAddContact)
        Me.TCSMS.Controls.Add(Me.TpReport)
        Me.TCSMS.Controls.Add(Me.TabPage1)
        Me.TCSMS.ImageList = Me.imgList
        Me.TCSMS.Location = New System.Drawing.Point(-3, 65)
        Me.TCSMS.Margin = New System.Windows.Forms.Padding(2)
        Me.TCSMS.Multiline = True
        Me.TCSMS.Name = "TCSMS"
        Me.TCSMS.Padding = New System.Drawing.Point(5, 0)
        Me.TCSMS.SelectedIndex = 0
        Me.TCSMS.ShowToolTips = True
        Me.TCSMS.Size = New System.Drawing.Size(460, 519)
        Me.TCSMS.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TCSMS.TabIndex = 0
        '
        'TPExcel
        '
        Me.TPExcel.Controls.Add(Me.chkLstExcelSheet)
        Me.TPExcel.Controls.Add(Me.BtnAutoSend)
        Me.TPExcel.Controls.Add(Me.BtnExcelSend)
        Me.TPExcel.Controls.Add(Me.chkGetExcelCont)
        Me.TPExcel.Controls.Add(Me.chkRemoveDup)
        Me.TPExcel.Controls.Add(Me.chkSelectAll)
        Me.TPExcel.Controls.Add(Me.txtExcelMsg)
        Me.TPExcel.Controls.Add(Me.Label26)
        Me.TPExcel.Controls.Add(Me.Label24)
        Me.TPExcel.Controls.Add(Me.Label23)
        Me.TPExcel.Controls.Add(Me.Label22)
        Me.TPExcel.Controls.Add(Me.chkLstContentCol)
        Me.TPExcel.Controls.Add(Me.ChkLstExcelCol)
        Me.TPExcel.Controls.Add(Me.chkLstContentVal)
        Me.TPExcel.Controls.Add(Me.chkLstExcelMobile)
        Me.TPExcel.Controls.Add(Me.BtnContentLoad)
        Me.TPExcel.Controls.Add(Me.Label1)
        Me.TPExcel.Controls.Add(Me.BtnColLoad)
        Me.TPExcel.Controls.Add(Me.BtnSheetNameLoad)
        Me.TPExcel.Controls.Add(Me.BtnBrowse)
        Me.TPExcel.Controls.Add(Me.txtExcelFile)
        Me.TPExcel.Location = New System.Drawing.Point(4, 56)
        Me.TPExcel.Name = "TPExcel"
        Me.TPExcel.Size = New System.Drawing.Size(452, 459)
        Me.TPExcel.TabIndex = 7
        Me.TPExcel.Text = "From Excel"
        Me.TPExcel.UseVisualStyleBackColor = True
        '
        'chkLstExcelSheet
        '
        Me.chkLstExcelSheet.FormattingEnabled = True
        Me.chkLstExcelSheet.Location = New System.Drawing.Point(3, 68)
        Me.chkLstExcelSheet.Margin = New System.Windows.Forms.Padding(2)
        Me.chkLstExcelSheet.Name = "chkLstExcelSheet"
        Me.chkLstExcelSheet.Size = New System.Drawing.Size(81, 196)
        Me.chkLstExcelSheet.TabIndex = 4
        '
        'BtnAutoSend
        '
        Me.BtnAutoSend.Location = New System.Drawing.Point(246, 425)
        Me.BtnAutoSend.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAutoSend.Name = "BtnAutoSend"
        Me.BtnAutoSend.Size = New System.Drawing.Size(204, 32)
        Me.BtnAutoSend.TabIndex = 13
        Me.BtnAutoSend.Text = "Auto Send"
        Me.BtnAutoSend.UseVisualStyleBackColor = True
        '
        'BtnExcelSend
        '
        Me.BtnExcelSend.Location = New System.Drawing.Point(3, 425)
        Me.BtnExcelSend.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnExcelSend.Name = "BtnExcelSend"
        Me.BtnExcelSend.Size = New System.Drawing.Size(243, 32)
        Me.BtnExcelSend.TabIndex = 13
        Me.BtnExcelSend.Text = "&Send"
        Me.BtnExcelSend.UseVisualStyleBackColor = True
        '
        'chkGetExcelCont
        '
        Me.chkGetExcelCont.AutoSize = True
        Me.chkGetExcelCont.Location = New System.Drawing.Point(354, 48)
        Me.chkGetExcelCont.Margin = New System.Windows.Forms.Padding(2)
        Me.chkGetExcelCont.Name = "chkGetExcelCont"
        Me.chkGetExcelCont.Size = New System.Drawing.Size(95, 17)
        Me.chkGetExcelCont.TabIndex = 9
        Me.chkGetExcelCont.Text = "Get Content"
        Me.chkGetExcelCont.UseVisualStyleBackColor = True
        '
        'chkRemoveDup
        '
        Me.chkRemoveDup.AutoSize = True
        Me.chkRemoveDup.Checked = True
        Me.chkRemoveDup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemoveDup.Location = New System.Drawing.Point(167, 299)
        Me.chkRemoveDup.Margin = New System.Windows.Forms.Padding(2)
        Me.chkRemoveDup.Name = "chkRemoveDup"
        Me.chkRemoveDup.Size = New System.Drawing.Size(130, 17)
        Me.chkRemoveDup.TabIndex = 9
        Me.chkRemoveDup.Text = "Remove Duplicate"
        Me.chkRemoveDup.UseVisualStyleBackColor = True
        '
        'chkSelectAll
        '
        Me.chkSelectAll.AutoSize = True
        Me.chkSelectAll.Location = New System.Drawing.Point(167, 46)
        Me.chkSelectAll.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(79, 17)
        Me.chkSelectAll.TabIndex = 9
        Me.chkSelectAll.Text = "Select All"
        Me.chkSelectAll.UseVisualStyleBackColor = True
        '
        'txtExcelMsg
        '
        Me.txtExcelMsg.Location = New System.Drawing.Point(3, 316)
        Me.txtExcelMsg.Margin = New System.Windows.Forms.Padding(2)
        Me.txtExcelMsg.Multiline = True
        Me.txtExcelMsg.Name = "txtExcelMsg"
        Me.txtExcelMsg.Size = New System.Drawing.Size(442, 105)
        Me.txtExcelMsg.TabIndex = 12
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(286, 54)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 13)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "Content"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(88, 51)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "Field Name"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(7, 48)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 13)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "Sheet Name"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(7, 298)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(56, 13)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Message"
        '
        'chkLstContentCol
        '
        Me.chkLstContentCol.FormattingEnabled = True
        Me.chkLstContentCol.Location = New System.Drawing.Point(283, 69)
        Me.chkLstContentCol.Margin = New System.Windows.Forms.Padding(2)
        Me.chkLstContentCol.Name = "chkLstContentCol"
        Me.chkLstContentCol.Size = New System.Drawing.Size(70, 196)
        Me.chkLstContentCol.TabIndex = 7
        '
        'ChkLstExcelCol
        '
        Me.ChkLstExcelCol.FormattingEnabled = True
        Me.ChkLstExcelCol.Location = New System.Drawing.Point(86, 68)
        Me.ChkLstExcelCol.Margin = New System.Windows.Forms.Padding(2)
        Me.ChkLstExcelCol.Name = "ChkLstExcelCol"
        Me.ChkLstExcelCol.Size = New System.Drawing.Size(79, 196)
        Me.ChkLstExcelCol.TabIndex = 7
        '
        'chkLstContentVal
        '
        Me.chkLstContentVal.FormattingEnabled = True
        Me.chkLstContentVal.Location = New System.Drawing.Point(354, 68)
        Me.chkLstContentVal.Margin = New System.Windows.Forms.Padding(2)
        Me.chkLstContentVal.Name = "chkLstContentVal"
        Me.chkLstContentVal.Size = New System.Drawing.Size(96, 228)
        Me.chkLstContentVal.TabIndex = 10
        '
        'chkLstExcelMobile
        '
        Me.chkLstExcelMobile.FormattingEnabled = True
        Me.chkLstExcelMobile.Location = New System.Drawing.Point(167, 67)
        Me.chkLstExcelMobile.Margin = New System.Windows.Forms.Padding(2)
        Me.chkLstExcelMobile.Name = "chkLstExcelMobile"
        Me.chkLstExcelMobile.Size = New System.Drawing.Size(115, 228)
        Me.chkLstExcelMobile.TabIndex = 10
        '
        'BtnContentLoad
        '
        Me.BtnContentLoad.Location = New System.Drawing.Point(283, 267)
        Me.BtnContentLoad.Name = "BtnContentLoad"
        Me.BtnContentLoad.Size = New System.Drawing.Size(71, 29)
        Me.BtnContentLoad.TabIndex = 8
        Me.BtnContentLoad.Text = "Load"
        Me.BtnContentLoad.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File Name"
        '
        'BtnColLoad
        '
        Me.BtnColLoad.Location = New System.Drawing.Point(84, 266)
        Me.BtnColLoad.Name = "BtnColLoad"
        Me.BtnColLoad.Size = New System.Drawing.Size(81, 29)
        Me.BtnColLoad.TabIndex = 8
        Me.BtnColLoad.Text = "Load"
        Me.BtnColLoad.UseVisualStyleBackColor = True
        '
        'BtnSheetNameLoad
        '
        Me.BtnSheetNameLoad.Location = New System.Drawing.Point(3, 266)
        Me.BtnSheetNameLoad.Name = "BtnSheetNameLoad"
        Me.BtnSheetNameLoad.Size = New System.Drawing.Size(81, 29)
        Me.BtnSheetNameLoad.TabIndex = 5
        Me.BtnSheetNameLoad.Text = "Load"
        Me.BtnSheetNameLoad.UseVisualStyleBackColor = True
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Location = New System.Drawing.Point(366, 13)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(78, 29)
        Me.BtnBrowse.TabIndex = 2
        Me.BtnBrowse.Text = "Browse..."
        Me.BtnBrowse.UseVisualStyleBackColor = True
        '
        'txtExcelFile
        '
        Me.txtExcelFile.Location = New System.Drawing.Point(78, 18)
        Me.txtExcelFile.Name = "txtExcelFile"
        Me.txtExcelFile.Size = New System.Drawing.Size(282, 21)
        Me.txtExcelFile.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkAllDelete)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.btnload)
        Me.TabPage2.Controls.Add(Me.chkexecsheet)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.btnbrws)
        Me.TabPage2.Controls.Add(Me.txtfilepath)
        Me.TabPage2.Controls.Add(Me.dgcontact)
        Me.TabPage2.Controls.Add(Me.btnsave)
        Me.TabPage2.Location = New System.Drawing.Point(4, 56)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(452, 459)
        Me.TabPage2.TabIndex = 9
        Me.TabPage2.Text = "Import Excel"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkAllDelete
        '
        Me.chkAllDelete.AutoSize = True
        Me.chkAllDelete.Location = New System.Drawing.Point(188, 33)
        Me.chkAllDelete.Name = "chkAllDelete"
        Me.chkAllDelete.Size = New System.Drawing.Size(112, 17)
        Me.chkAllDelete.TabIndex = 43
        Me.chkAllDelete.Text = "All Data Delete"
        Me.chkAllDelete.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(18, 32)
        Me.Label37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(77, 13)
        Me.Label37.TabIndex = 42
        Me.Label37.Text = "Sheet Name"
        '
        'btnload
        '
        Me.btnload.Location = New System.Drawing.Point(188, 51)
        Me.btnload.Margin = New System.Windows.Forms.Padding(2)
        Me.btnload.Name = "btnload"
        Me.btnload.Size = New System.Drawing.Size(126, 32)
        Me.btnload.TabIndex = 41
        Me.btnload.Text = "Load"
        Me.btnload.UseVisualStyleBackColor = True
        '
        'chkexecsheet
        '
        Me.chkexecsheet.FormattingEnabled = True
        Me.chkexecsheet.Location = New System.Drawing.Point(16, 47)
        Me.chkexecsheet.Margin = New System.Windows.Forms.Padding(2)
        Me.chkexecsheet.Name = "chkexecsheet"
        Me.chkexecsheet.Size = New System.Drawing.Size(168, 36)
        Me.chkexecsheet.TabIndex = 40
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(13, 8)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(63, 13)
        Me.Label34.TabIndex = 37
        Me.Label34.Text = "File Name"
        '
        'btnbrws
        '
        Me.btnbrws.Location = New System.Drawing.Point(368, 3)
        Me.btnbrws.Name = "btnbrws"
        Me.btnbrws.Size = New System.Drawing.Size(78, 29)
        Me.btnbrws.TabIndex = 39
        Me.btnbrws.Text = "Browse..."
        Me.btnbrws.UseVisualStyleBackColor = True
        '
        'txtfilepath
        '
        Me.txtfilepath.Location = New System.Drawing.Point(80, 8)
        Me.txtfilepath.Name = "txtfilepath"
        Me.txtfilepath.Size = New System.Drawing.Size(282, 21)
        Me.txtfilepath.TabIndex = 38
        '
        'dgcontact
        '
        Me.dgcontact.AllowUserToAddRows = False
        Me.dgcontact.AllowUserToDeleteRows = False
        Me.dgcontact.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgcontact.Location = New System.Drawing.Point(3, 88)
        Me.dgcontact.Name = "dgcontact"
        Me.dgcontact.ReadOnly = True
        Me.dgcontact.Size = New System.Drawing.Size(447, 370)
        Me.dgcontact.TabIndex = 36
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(318, 51)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(2)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(126, 32)
        Me.btnsave.TabIndex = 35
        Me.btnsave.Text = "Save"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.progrem)
        Me.TabPage1.Controls.Add(Me.dtprem)
        Me.TabPage1.Controls.Add(Me.chkremsend)
        Me.TabPage1.Controls.Add(Me.chkremactive)
        Me.TabPage1.Controls.Add(Me.Label36)
        Me.TabPage1.Controls.Add(Me.Label35)
        Me.TabPage1.Controls.Add(Me.Label33)
        Me.TabPage1.Controls.Add(Me.Label32)
        Me.TabPage1.Controls.Add(Me.cboremrepet)
        Me.TabPage1.Controls.Add(Me.cboremoption)
        Me.TabPage1.Controls.Add(Me.txtremtime)
        Me.TabPage1.Controls.Add(Me.Txtremtit)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.listremphone)
        Me.TabPage1.Controls.Add(Me.txtremphone)
        Me.TabPage1.Controls.Add(Me.txtremmsg)
        Me.TabPage1.Controls.Add(Me.Label28)
        Me.TabPage1.Controls.Add(Me.Label29)
        Me.TabPage1.Controls.Add(Me.Label30)
        Me.TabPage1.Controls.Add(Me.Label31)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.btnremsave)
        Me.TabPage1.Controls.Add(Me.chkremdgroup)
        Me.TabPage1.Controls.Add(Me.cboremgroup)
        Me.TabPage1.Location = New System.Drawing.Point(4, 56)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(452, 459)
        Me.TabPage1.TabIndex = 8
        Me.TabPage1.Text = "Reminder"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'progrem
        '
        Me.progrem.Location = New System.Drawing.Point(5, 397)
        Me.progrem.Name = "progrem"
        Me.progrem.Size = New System.Drawing.Size(439, 18)
        Me.progrem.TabIndex = 37
        '
        'dtprem
        '
        Me.dtprem.CustomFormat = "dd/MM/yyyy"
        Me.dtprem.Location = New System.Drawing.Point(75, 228)
        Me.dtprem.Name = "dtprem"
        Me.dtprem.Size = New System.Drawing.Size(270, 21)
        Me.dtprem.TabIndex = 36
        '
        'chkremsend
        '
        Me.chkremsend.AutoSize = True
        Me.chkremsend.Checked = True
        Me.chkremsend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkremsend.Location = New System.Drawing.Point(357, 263)
        Me.chkremsend.Name = "chkremsend"
        Me.chkremsend.Size = New System.Drawing.Size(99, 30)
        Me.chkremsend.TabIndex = 35
        Me.chkremsend.Text = "Check Send " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sms"
        Me.chkremsend.UseVisualStyleBackColor = True
        Me.chkremsend.Visible = False
        '
        'chkremactive
        '
        Me.chkremactive.AutoSize = True
        Me.chkremactive.Checked = True
        Me.chkremactive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkremactive.Location = New System.Drawing.Point(357, 240)
        Me.chkremactive.Name = "chkremactive"
        Me.chkremactive.Size = New System.Drawing.Size(101, 17)
        Me.chkremactive.TabIndex = 34
        Me.chkremactive.Text = "Check Active"
        Me.chkremactive.UseVisualStyleBackColor = True
        Me.chkremactive.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(5, 285)
        Me.Label36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(61, 13)
        Me.Label36.TabIndex = 33
        Me.Label36.Text = "Repeated"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(5, 259)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(44, 13)
        Me.Label35.TabIndex = 32
        Me.Label35.Text = "Option"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(5, 236)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(34, 13)
        Me.Label33.TabIndex = 30
        Me.Label33.Text = "Date"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(406, 314)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(31, 13)
        Me.Label32.TabIndex = 29
        Me.Label32.Text = "Titel"
        Me.Label32.Visible = False
        '
        'cboremrepet
        '
        Me.cboremrepet.FormattingEnabled = True
        Me.cboremrepet.Location = New System.Drawing.Point(75, 277)
        Me.cboremrepet.Margin = New System.Windows.Forms.Padding(2)
        Me.cboremrepet.Name = "cboremrepet"
        Me.cboremrepet.Size = New System.Drawing.Size(270, 21)
        Me.cboremrepet.TabIndex = 28
        '
        'cboremoption
        '
        Me.cboremoption.FormattingEnabled = True
        Me.cboremoption.Location = New System.Drawing.Point(75, 251)
        Me.cboremoption.Margin = New System.Windows.Forms.Padding(2)
        Me.cboremoption.Name = "cboremoption"
        Me.cboremoption.Size = New System.Drawing.Size(270, 21)
        Me.cboremoption.TabIndex = 27
        '
        'txtremtime
        '
        Me.txtremtime.Location = New System.Drawing.Point(409, 277)
        Me.txtremtime.Margin = New System.Windows.Forms.Padding(2)
        Me.txtremtime.Name = "txtremtime"
        Me.txtremtime.Size = New System.Drawing.Size(18, 21)
        Me.txtremtime.TabIndex = 26
        Me.txtremtime.Visible = False
        '
        'Txtremtit
        '
        Me.Txtremtit.Location = New System.Drawing.Point(426, 277)
        Me.Txtremtit.Margin = New System.Windows.Forms.Padding(2)
        Me.Txtremtit.Name = "Txtremtit"
        Me.Txtremtit.Size = New System.Drawing.Size(18, 21)
        Me.Txtremtit.TabIndex = 24
        Me.Txtremtit.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(12, 43)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(81, 17)
        Me.CheckBox1.TabIndex = 23
        Me.CheckBox1.Text = "Mobile No"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'listremphone
        '
        Me.listremphone.FormattingEnabled = True
        Me.listremphone.Location = New System.Drawing.Point(293, 61)
        Me.listremphone.Margin = New System.Windows.Forms.Padding(2)
        Me.listremphone.Name = "listremphone"
        Me.listremphone.Size = New System.Drawing.Size(155, 160)
        Me.listremphone.TabIndex = 18
        '
        'txtremphone
        '
        Me.txtremphone.Location = New System.Drawing.Point(178, 22)
        Me.txtremphone.Margin = New System.Windows.Forms.Padding(2)
        Me.txtremphone.MaxLength = 10
        Me.txtremphone.Name = "txtremphone"
        Me.txtremphone.Size = New System.Drawing.Size(270, 21)
        Me.txtremphone.TabIndex = 16
        '
        'txtremmsg
        '
        Me.txtremmsg.Location = New System.Drawing.Point(70, 302)
        Me.txtremmsg.Margin = New System.Windows.Forms.Padding(2)
        Me.txtremmsg.Multiline = True
        Me.txtremmsg.Name = "txtremmsg"
        Me.txtremmsg.Size = New System.Drawing.Size(378, 90)
        Me.txtremmsg.TabIndex = 20
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(5, 359)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 13)
        Me.Label28.TabIndex = 19
        Me.Label28.Text = "Message"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(181, 42)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(62, 13)
        Me.Label29.TabIndex = 17
        Me.Label29.Text = "Mobile No"
        Me.Label29.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(179, 7)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(88, 13)
        Me.Label30.TabIndex = 15
        Me.Label30.Text = "Add Mobile No"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(5, 7)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(79, 13)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Group Name"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(214, 420)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(234, 32)
        Me.Button2.TabIndex = 22
        Me.Button2.Text = "&Clear"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnremsave
        '
        Me.btnremsave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnremsave.Location = New System.Drawing.Point(5, 420)
        Me.btnremsave.Margin = New System.Windows.Forms.Padding(2)
        Me.btnremsave.Name = "btnremsave"
        Me.btnremsave.Size = New System.Drawing.Size(210, 32)
        Me.btnremsave.TabIndex = 21
        Me.btnremsave.Text = "&Save"
        Me.btnremsave.UseVisualStyleBackColor = True
        '
        'chkremdgroup
        '
        Me.chkremdgroup.FormattingEnabled = True
        Me.chkremdgroup.Location = New System.Drawing.Point(10, 61)
        Me.chkremdgroup.Margin = New System.Windows.Forms.Padding(2)
        Me.chkremdgroup.Name = "chkremdgroup"
        Me.chkremdgroup.Size = New System.Drawing.Size(282, 164)
        Me.chkremdgroup.TabIndex = 14
        '
        'cboremgroup
        '
        Me.cboremgroup.FormattingEnabled = True
        Me.cboremgroup.Location = New System.Drawing.Point(8, 22)
        Me.cboremgroup.Margin = New System.Windows.Forms.Padding(2)
        Me.cboremgroup.Name = "cboremgroup"
        Me.cboremgroup.Size = New System.Drawing.Size(172, 21)
        Me.cboremgroup.TabIndex = 13
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "sms.png")
        Me.imgList.Images.SetKeyName(1, "add_group.png")
        Me.imgList.Images.SetKeyName(2, "bulk sms.png")
        Me.imgList.Images.SetKeyName(3, "connect-icon.png")
        Me.imgList.Images.SetKeyName(4, "myspace-logo.png")
        Me.imgList.Images.SetKeyName(5, "schedule_sms.png")
        Me.imgList.Images.SetKeyName(6, "sendsms.jpeg")
        Me.imgList.Images.SetKeyName(7, "sms1.png")
        Me.imgList.Images.SetKeyName(8, "Database-48.png")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(110, 46)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(65, 13)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Text Mode"
        Me.Label27.Visible = False
        '
        'cboTextMode
        '
        Me.cboTextMode.FormattingEnabled = True
        Me.cboTextMode.Location = New System.Drawing.Point(180, 44)
        Me.cboTextMode.Margin = New System.Windows.Forms.Padding(2)
        Me.cboTextMode.Name = "cboTextMode"
        Me.cboTextMode.Size = New System.Drawing.Size(138, 21)
        Me.cboTextMode.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dtpSchDate)
        Me.Panel1.Controls.Add(Me.chkSchedule)
        Me.Panel1.Location = New System.Drawing.Point(4, 582)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(453, 28)
        Me.Panel1.TabIndex = 12
        '
        'dtpSchDate
        '
        Me.dtpSchDate.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpSchDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSchDate.Location = New System.Drawing.Point(91, 5)
        Me.dtpSchDate.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpSchDate.Name = "dtpSchDate"
        Me.dtpSchDate.Size = New System.Drawing.Size(193, 21)
        Me.dtpSchDate.TabIndex = 12
        '
        'chkSchedule
        '
        Me.chkSchedule.AutoSize = True
        Me.chkSchedule.Location = New System.Drawing.Point(7, 6)
        Me.chkSchedule.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSchedule.Name = "chkSchedule"
        Me.chkSchedule.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSchedule.Size = New System.Drawing.Size(78, 17)
        Me.chkSchedule.TabIndex = 9
        Me.chkSchedule.Text = "Schedule"
        Me.chkSchedule.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.nm_logo
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(1, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(109, 62)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.lblMessage.Image = My.Resources.Resources.silver_moon_grey_design
        Me.lblMessage.Location = New System.Drawing.Point(111, 2)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(295, 37)
        Me.lblMessage.TabIndex = 8
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkLongMessage
        '
        Me.chkLongMessage.AutoSize = True
        Me.chkLongMessage.Location = New System.Drawing.Point(323, 45)
        Me.chkLongMessage.Name = "chkLongMessage"
        Me.chkLongMessage.Size = New System.Drawing.Size(79, 17)
        Me.chkLongMessage.TabIndex = 13
        Me.chkLongMessage.Text = "Long Msg"
        Me.chkLongMessage.UseVisualStyleBackColor = True
        '
        'frmElmeVex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.BtnExit
        Me.ClientSize = New System.Drawing.Size(457, 611)
        Me.Controls.Add(Me.chkLongMessage)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.cboTextMode)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TCSMS)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.lblMessage)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmElmeVex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GallaLia - SMS"
        Me.MnuConnect.ResumeLayout(False)
        Me.TpReport.ResumeLayout(False)
        Me.TpReport.PerformLayout()
        CType(Me.DGView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TPAddContact.ResumeLayout(False)
        Me.TPAddContact.PerformLayout()
        CType(Me.dgConView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TPGroupDetail.ResumeLayout(False)
        Me.TPGroupDetail.PerformLayout()
        Me.TPBulkSMS.ResumeLayout(False)
        Me.TPBulkSMS.PerformLayout()
        Me.TPSendSMS.ResumeLayout(False)
        Me.TPSendSMS.PerformLayout()
        Me.TCSMS.ResumeLayout(False)
        Me.TPExcel.ResumeLayout(False)
        Me.TPExcel.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgcontact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
