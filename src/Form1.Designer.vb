<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtSeconds = New System.Windows.Forms.TextBox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.txtTalkGroup = New System.Windows.Forms.TextBox()
    Me.rbDMRTG = New System.Windows.Forms.RadioButton()
    Me.btnWhoIs = New System.Windows.Forms.Button()
    Me.txtRPTRCall = New System.Windows.Forms.TextBox()
    Me.txtRPTRID = New System.Windows.Forms.TextBox()
    Me.txtDMRCall = New System.Windows.Forms.TextBox()
    Me.txtDMRID = New System.Windows.Forms.TextBox()
    Me.rbRPTRCall = New System.Windows.Forms.RadioButton()
    Me.rbRPTRID = New System.Windows.Forms.RadioButton()
    Me.rbCall = New System.Windows.Forms.RadioButton()
    Me.rbDMRID = New System.Windows.Forms.RadioButton()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.btnSoundTest = New System.Windows.Forms.Button()
    Me.rbMessageBox = New System.Windows.Forms.RadioButton()
    Me.btnSetupEmail = New System.Windows.Forms.Button()
    Me.btnSetupSMS = New System.Windows.Forms.Button()
    Me.btnViewLog = New System.Windows.Forms.Button()
    Me.btnBrowseLog = New System.Windows.Forms.Button()
    Me.btnBrowseSound = New System.Windows.Forms.Button()
    Me.txtEmail = New System.Windows.Forms.TextBox()
    Me.txtSMS = New System.Windows.Forms.TextBox()
    Me.txtLogFile = New System.Windows.Forms.TextBox()
    Me.txtSound = New System.Windows.Forms.TextBox()
    Me.rbEmail = New System.Windows.Forms.RadioButton()
    Me.rbSMS = New System.Windows.Forms.RadioButton()
    Me.rbLogFile = New System.Windows.Forms.RadioButton()
    Me.rbSound = New System.Windows.Forms.RadioButton()
    Me.tmrScan = New System.Windows.Forms.Timer(Me.components)
    Me.LblVKDMR = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
    Me.tmrLastSeen = New System.Windows.Forms.Timer(Me.components)
    Me.GroupBox4 = New System.Windows.Forms.GroupBox()
    Me.btnViewContacts = New System.Windows.Forms.Button()
    Me.btnBrowseContacts = New System.Windows.Forms.Button()
    Me.txtContactsFilename = New System.Windows.Forms.TextBox()
    Me.chkBuildContacts = New System.Windows.Forms.CheckBox()
    Me.picBSC = New System.Windows.Forms.PictureBox()
    Me.chkMonitorActivity = New System.Windows.Forms.CheckBox()
    Me.btnClearActiveList = New System.Windows.Forms.Button()
    Me.lblRecordCount = New System.Windows.Forms.Label()
    Me.dgvMonitor = New System.Windows.Forms.DataGridView()
    Me.txtLastSeen = New System.Windows.Forms.TextBox()
    Me.lblReadingData = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    CType(Me.picBSC, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.dgvMonitor, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(24, 28)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(63, 24)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Check"
    '
    'txtSeconds
    '
    Me.txtSeconds.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtSeconds.ForeColor = System.Drawing.Color.Blue
    Me.txtSeconds.Location = New System.Drawing.Point(301, 25)
    Me.txtSeconds.Name = "txtSeconds"
    Me.txtSeconds.Size = New System.Drawing.Size(46, 32)
    Me.txtSeconds.TabIndex = 1
    Me.txtSeconds.Text = "30"
    Me.txtSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'GroupBox1
    '
    Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
    Me.GroupBox1.Controls.Add(Me.txtTalkGroup)
    Me.GroupBox1.Controls.Add(Me.rbDMRTG)
    Me.GroupBox1.Controls.Add(Me.btnWhoIs)
    Me.GroupBox1.Controls.Add(Me.txtRPTRCall)
    Me.GroupBox1.Controls.Add(Me.txtRPTRID)
    Me.GroupBox1.Controls.Add(Me.txtDMRCall)
    Me.GroupBox1.Controls.Add(Me.txtDMRID)
    Me.GroupBox1.Controls.Add(Me.rbRPTRCall)
    Me.GroupBox1.Controls.Add(Me.rbRPTRID)
    Me.GroupBox1.Controls.Add(Me.rbCall)
    Me.GroupBox1.Controls.Add(Me.rbDMRID)
    Me.GroupBox1.Location = New System.Drawing.Point(28, 76)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(552, 130)
    Me.GroupBox1.TabIndex = 2
    Me.GroupBox1.TabStop = False
    '
    'txtTalkGroup
    '
    Me.txtTalkGroup.BackColor = System.Drawing.Color.White
    Me.txtTalkGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.txtTalkGroup.Location = New System.Drawing.Point(128, 85)
    Me.txtTalkGroup.Name = "txtTalkGroup"
    Me.txtTalkGroup.Size = New System.Drawing.Size(101, 28)
    Me.txtTalkGroup.TabIndex = 12
    Me.txtTalkGroup.Text = "505"
    Me.txtTalkGroup.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'rbDMRTG
    '
    Me.rbDMRTG.AutoSize = True
    Me.rbDMRTG.Location = New System.Drawing.Point(15, 88)
    Me.rbDMRTG.Name = "rbDMRTG"
    Me.rbDMRTG.Size = New System.Drawing.Size(52, 25)
    Me.rbDMRTG.TabIndex = 11
    Me.rbDMRTG.Text = "TG"
    Me.rbDMRTG.UseVisualStyleBackColor = True
    '
    'btnWhoIs
    '
    Me.btnWhoIs.FlatAppearance.BorderSize = 0
    Me.btnWhoIs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnWhoIs.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnWhoIs.ForeColor = System.Drawing.Color.Blue
    Me.btnWhoIs.Location = New System.Drawing.Point(457, 88)
    Me.btnWhoIs.Name = "btnWhoIs"
    Me.btnWhoIs.Size = New System.Drawing.Size(85, 28)
    Me.btnWhoIs.TabIndex = 10
    Me.btnWhoIs.Text = "Who Is..."
    Me.btnWhoIs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnWhoIs.UseVisualStyleBackColor = True
    '
    'txtRPTRCall
    '
    Me.txtRPTRCall.BackColor = System.Drawing.Color.White
    Me.txtRPTRCall.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.txtRPTRCall.Location = New System.Drawing.Point(355, 52)
    Me.txtRPTRCall.Name = "txtRPTRCall"
    Me.txtRPTRCall.Size = New System.Drawing.Size(101, 28)
    Me.txtRPTRCall.TabIndex = 9
    Me.txtRPTRCall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtRPTRID
    '
    Me.txtRPTRID.BackColor = System.Drawing.Color.White
    Me.txtRPTRID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.txtRPTRID.Location = New System.Drawing.Point(355, 21)
    Me.txtRPTRID.Name = "txtRPTRID"
    Me.txtRPTRID.Size = New System.Drawing.Size(101, 28)
    Me.txtRPTRID.TabIndex = 5
    Me.txtRPTRID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtDMRCall
    '
    Me.txtDMRCall.BackColor = System.Drawing.Color.White
    Me.txtDMRCall.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.txtDMRCall.Location = New System.Drawing.Point(128, 54)
    Me.txtDMRCall.Name = "txtDMRCall"
    Me.txtDMRCall.Size = New System.Drawing.Size(101, 28)
    Me.txtDMRCall.TabIndex = 7
    Me.txtDMRCall.Text = "WELNEVEL"
    Me.txtDMRCall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtDMRID
    '
    Me.txtDMRID.BackColor = System.Drawing.Color.White
    Me.txtDMRID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.txtDMRID.Location = New System.Drawing.Point(128, 23)
    Me.txtDMRID.Name = "txtDMRID"
    Me.txtDMRID.Size = New System.Drawing.Size(101, 28)
    Me.txtDMRID.TabIndex = 3
    Me.txtDMRID.Text = "5051234"
    Me.txtDMRID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'rbRPTRCall
    '
    Me.rbRPTRCall.AutoSize = True
    Me.rbRPTRCall.Location = New System.Drawing.Point(244, 53)
    Me.rbRPTRCall.Name = "rbRPTRCall"
    Me.rbRPTRCall.Size = New System.Drawing.Size(104, 25)
    Me.rbRPTRCall.TabIndex = 8
    Me.rbRPTRCall.Text = "RPTR Call"
    Me.rbRPTRCall.UseVisualStyleBackColor = True
    '
    'rbRPTRID
    '
    Me.rbRPTRID.AutoSize = True
    Me.rbRPTRID.Location = New System.Drawing.Point(244, 22)
    Me.rbRPTRID.Name = "rbRPTRID"
    Me.rbRPTRID.Size = New System.Drawing.Size(95, 25)
    Me.rbRPTRID.TabIndex = 4
    Me.rbRPTRID.Text = "RPTR ID"
    Me.rbRPTRID.UseVisualStyleBackColor = True
    '
    'rbCall
    '
    Me.rbCall.AutoSize = True
    Me.rbCall.Checked = True
    Me.rbCall.Location = New System.Drawing.Point(15, 55)
    Me.rbCall.Name = "rbCall"
    Me.rbCall.Size = New System.Drawing.Size(58, 25)
    Me.rbCall.TabIndex = 6
    Me.rbCall.TabStop = True
    Me.rbCall.Text = "Call"
    Me.rbCall.UseVisualStyleBackColor = True
    '
    'rbDMRID
    '
    Me.rbDMRID.AutoSize = True
    Me.rbDMRID.Location = New System.Drawing.Point(15, 24)
    Me.rbDMRID.Name = "rbDMRID"
    Me.rbDMRID.Size = New System.Drawing.Size(90, 25)
    Me.rbDMRID.TabIndex = 2
    Me.rbDMRID.Text = "DMR ID"
    Me.rbDMRID.UseVisualStyleBackColor = True
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(353, 28)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(111, 24)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "seconds for"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(608, 28)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(123, 24)
    Me.Label3.TabIndex = 4
    Me.Label3.Text = "and Alert via"
    '
    'GroupBox2
    '
    Me.GroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
    Me.GroupBox2.Controls.Add(Me.btnSoundTest)
    Me.GroupBox2.Controls.Add(Me.rbMessageBox)
    Me.GroupBox2.Controls.Add(Me.btnSetupEmail)
    Me.GroupBox2.Controls.Add(Me.btnSetupSMS)
    Me.GroupBox2.Controls.Add(Me.btnViewLog)
    Me.GroupBox2.Controls.Add(Me.btnBrowseLog)
    Me.GroupBox2.Controls.Add(Me.btnBrowseSound)
    Me.GroupBox2.Controls.Add(Me.txtEmail)
    Me.GroupBox2.Controls.Add(Me.txtSMS)
    Me.GroupBox2.Controls.Add(Me.txtLogFile)
    Me.GroupBox2.Controls.Add(Me.txtSound)
    Me.GroupBox2.Controls.Add(Me.rbEmail)
    Me.GroupBox2.Controls.Add(Me.rbSMS)
    Me.GroupBox2.Controls.Add(Me.rbLogFile)
    Me.GroupBox2.Controls.Add(Me.rbSound)
    Me.GroupBox2.Location = New System.Drawing.Point(612, 76)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(552, 203)
    Me.GroupBox2.TabIndex = 5
    Me.GroupBox2.TabStop = False
    '
    'btnSoundTest
    '
    Me.btnSoundTest.FlatAppearance.BorderSize = 0
    Me.btnSoundTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSoundTest.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSoundTest.ForeColor = System.Drawing.Color.Blue
    Me.btnSoundTest.Location = New System.Drawing.Point(457, 24)
    Me.btnSoundTest.Name = "btnSoundTest"
    Me.btnSoundTest.Size = New System.Drawing.Size(85, 28)
    Me.btnSoundTest.TabIndex = 16
    Me.btnSoundTest.Text = "Test"
    Me.btnSoundTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnSoundTest.UseVisualStyleBackColor = True
    '
    'rbMessageBox
    '
    Me.rbMessageBox.AutoSize = True
    Me.rbMessageBox.Location = New System.Drawing.Point(16, 58)
    Me.rbMessageBox.Name = "rbMessageBox"
    Me.rbMessageBox.Size = New System.Drawing.Size(128, 25)
    Me.rbMessageBox.TabIndex = 17
    Me.rbMessageBox.Text = "Message Box"
    Me.rbMessageBox.UseVisualStyleBackColor = True
    '
    'btnSetupEmail
    '
    Me.btnSetupEmail.Enabled = False
    Me.btnSetupEmail.FlatAppearance.BorderSize = 0
    Me.btnSetupEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSetupEmail.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSetupEmail.ForeColor = System.Drawing.Color.Blue
    Me.btnSetupEmail.Location = New System.Drawing.Point(355, 151)
    Me.btnSetupEmail.Name = "btnSetupEmail"
    Me.btnSetupEmail.Size = New System.Drawing.Size(85, 28)
    Me.btnSetupEmail.TabIndex = 27
    Me.btnSetupEmail.Text = "Setup..."
    Me.btnSetupEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnSetupEmail.UseVisualStyleBackColor = True
    '
    'btnSetupSMS
    '
    Me.btnSetupSMS.Enabled = False
    Me.btnSetupSMS.FlatAppearance.BorderSize = 0
    Me.btnSetupSMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSetupSMS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSetupSMS.ForeColor = System.Drawing.Color.Blue
    Me.btnSetupSMS.Location = New System.Drawing.Point(355, 121)
    Me.btnSetupSMS.Name = "btnSetupSMS"
    Me.btnSetupSMS.Size = New System.Drawing.Size(85, 28)
    Me.btnSetupSMS.TabIndex = 24
    Me.btnSetupSMS.Text = "Setup..."
    Me.btnSetupSMS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnSetupSMS.UseVisualStyleBackColor = True
    '
    'btnViewLog
    '
    Me.btnViewLog.FlatAppearance.BorderSize = 0
    Me.btnViewLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnViewLog.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnViewLog.ForeColor = System.Drawing.Color.Blue
    Me.btnViewLog.Location = New System.Drawing.Point(457, 89)
    Me.btnViewLog.Name = "btnViewLog"
    Me.btnViewLog.Size = New System.Drawing.Size(85, 28)
    Me.btnViewLog.TabIndex = 21
    Me.btnViewLog.Text = "View..."
    Me.btnViewLog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnViewLog.UseVisualStyleBackColor = True
    '
    'btnBrowseLog
    '
    Me.btnBrowseLog.FlatAppearance.BorderSize = 0
    Me.btnBrowseLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnBrowseLog.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnBrowseLog.ForeColor = System.Drawing.Color.Blue
    Me.btnBrowseLog.Location = New System.Drawing.Point(355, 89)
    Me.btnBrowseLog.Name = "btnBrowseLog"
    Me.btnBrowseLog.Size = New System.Drawing.Size(85, 28)
    Me.btnBrowseLog.TabIndex = 20
    Me.btnBrowseLog.Text = "Browse..."
    Me.btnBrowseLog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnBrowseLog.UseVisualStyleBackColor = True
    '
    'btnBrowseSound
    '
    Me.btnBrowseSound.FlatAppearance.BorderSize = 0
    Me.btnBrowseSound.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnBrowseSound.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnBrowseSound.ForeColor = System.Drawing.Color.Blue
    Me.btnBrowseSound.Location = New System.Drawing.Point(355, 24)
    Me.btnBrowseSound.Name = "btnBrowseSound"
    Me.btnBrowseSound.Size = New System.Drawing.Size(85, 28)
    Me.btnBrowseSound.TabIndex = 15
    Me.btnBrowseSound.Text = "Browse..."
    Me.btnBrowseSound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnBrowseSound.UseVisualStyleBackColor = True
    '
    'txtEmail
    '
    Me.txtEmail.BackColor = System.Drawing.Color.White
    Me.txtEmail.Enabled = False
    Me.txtEmail.ForeColor = System.Drawing.Color.Black
    Me.txtEmail.Location = New System.Drawing.Point(128, 151)
    Me.txtEmail.Name = "txtEmail"
    Me.txtEmail.Size = New System.Drawing.Size(216, 28)
    Me.txtEmail.TabIndex = 26
    Me.txtEmail.Text = "operator@mail.example"
    Me.txtEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtSMS
    '
    Me.txtSMS.BackColor = System.Drawing.Color.White
    Me.txtSMS.Enabled = False
    Me.txtSMS.ForeColor = System.Drawing.Color.Black
    Me.txtSMS.Location = New System.Drawing.Point(128, 120)
    Me.txtSMS.Name = "txtSMS"
    Me.txtSMS.Size = New System.Drawing.Size(216, 28)
    Me.txtSMS.TabIndex = 23
    Me.txtSMS.Text = "0400 000 000"
    Me.txtSMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtLogFile
    '
    Me.txtLogFile.BackColor = System.Drawing.Color.White
    Me.txtLogFile.ForeColor = System.Drawing.Color.Black
    Me.txtLogFile.Location = New System.Drawing.Point(128, 89)
    Me.txtLogFile.Name = "txtLogFile"
    Me.txtLogFile.Size = New System.Drawing.Size(216, 28)
    Me.txtLogFile.TabIndex = 19
    Me.txtLogFile.Text = "DefaultFilename.log"
    Me.txtLogFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtSound
    '
    Me.txtSound.BackColor = System.Drawing.Color.White
    Me.txtSound.ForeColor = System.Drawing.Color.Black
    Me.txtSound.Location = New System.Drawing.Point(128, 24)
    Me.txtSound.Name = "txtSound"
    Me.txtSound.Size = New System.Drawing.Size(216, 28)
    Me.txtSound.TabIndex = 14
    Me.txtSound.Text = "DefaultSound.wav"
    Me.txtSound.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'rbEmail
    '
    Me.rbEmail.AutoSize = True
    Me.rbEmail.Enabled = False
    Me.rbEmail.Location = New System.Drawing.Point(16, 152)
    Me.rbEmail.Name = "rbEmail"
    Me.rbEmail.Size = New System.Drawing.Size(72, 25)
    Me.rbEmail.TabIndex = 25
    Me.rbEmail.Text = "Email"
    Me.rbEmail.UseVisualStyleBackColor = True
    '
    'rbSMS
    '
    Me.rbSMS.AutoSize = True
    Me.rbSMS.Enabled = False
    Me.rbSMS.Location = New System.Drawing.Point(16, 121)
    Me.rbSMS.Name = "rbSMS"
    Me.rbSMS.Size = New System.Drawing.Size(62, 25)
    Me.rbSMS.TabIndex = 22
    Me.rbSMS.Text = "SMS"
    Me.rbSMS.UseVisualStyleBackColor = True
    '
    'rbLogFile
    '
    Me.rbLogFile.AutoSize = True
    Me.rbLogFile.Location = New System.Drawing.Point(16, 90)
    Me.rbLogFile.Name = "rbLogFile"
    Me.rbLogFile.Size = New System.Drawing.Size(88, 25)
    Me.rbLogFile.TabIndex = 18
    Me.rbLogFile.Text = "Log File"
    Me.rbLogFile.UseVisualStyleBackColor = True
    '
    'rbSound
    '
    Me.rbSound.AutoSize = True
    Me.rbSound.Checked = True
    Me.rbSound.Location = New System.Drawing.Point(16, 27)
    Me.rbSound.Name = "rbSound"
    Me.rbSound.Size = New System.Drawing.Size(76, 25)
    Me.rbSound.TabIndex = 13
    Me.rbSound.TabStop = True
    Me.rbSound.Text = "Sound"
    Me.rbSound.UseVisualStyleBackColor = True
    '
    'tmrScan
    '
    Me.tmrScan.Interval = 60000
    '
    'LblVKDMR
    '
    Me.LblVKDMR.AutoSize = True
    Me.LblVKDMR.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LblVKDMR.ForeColor = System.Drawing.Color.Blue
    Me.LblVKDMR.Location = New System.Drawing.Point(84, 28)
    Me.LblVKDMR.Name = "LblVKDMR"
    Me.LblVKDMR.Size = New System.Drawing.Size(155, 24)
    Me.LblVKDMR.TabIndex = 8
    Me.LblVKDMR.Text = "VK-DMR Monitor"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.Location = New System.Drawing.Point(236, 28)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(59, 24)
    Me.Label6.TabIndex = 9
    Me.Label6.Text = "every"
    '
    'ProgressBar1
    '
    Me.ProgressBar1.Location = New System.Drawing.Point(88, 55)
    Me.ProgressBar1.MarqueeAnimationSpeed = 30
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(145, 5)
    Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
    Me.ProgressBar1.TabIndex = 10
    '
    'tmrLastSeen
    '
    Me.tmrLastSeen.Interval = 10000
    '
    'GroupBox4
    '
    Me.GroupBox4.BackColor = System.Drawing.Color.WhiteSmoke
    Me.GroupBox4.Controls.Add(Me.btnViewContacts)
    Me.GroupBox4.Controls.Add(Me.btnBrowseContacts)
    Me.GroupBox4.Controls.Add(Me.txtContactsFilename)
    Me.GroupBox4.Controls.Add(Me.chkBuildContacts)
    Me.GroupBox4.Location = New System.Drawing.Point(612, 301)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(552, 66)
    Me.GroupBox4.TabIndex = 33
    Me.GroupBox4.TabStop = False
    '
    'btnViewContacts
    '
    Me.btnViewContacts.FlatAppearance.BorderSize = 0
    Me.btnViewContacts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnViewContacts.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnViewContacts.ForeColor = System.Drawing.Color.Blue
    Me.btnViewContacts.Location = New System.Drawing.Point(457, 16)
    Me.btnViewContacts.Name = "btnViewContacts"
    Me.btnViewContacts.Size = New System.Drawing.Size(85, 28)
    Me.btnViewContacts.TabIndex = 36
    Me.btnViewContacts.Text = "View..."
    Me.btnViewContacts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnViewContacts.UseVisualStyleBackColor = True
    '
    'btnBrowseContacts
    '
    Me.btnBrowseContacts.FlatAppearance.BorderSize = 0
    Me.btnBrowseContacts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnBrowseContacts.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnBrowseContacts.ForeColor = System.Drawing.Color.Blue
    Me.btnBrowseContacts.Location = New System.Drawing.Point(355, 16)
    Me.btnBrowseContacts.Name = "btnBrowseContacts"
    Me.btnBrowseContacts.Size = New System.Drawing.Size(85, 28)
    Me.btnBrowseContacts.TabIndex = 35
    Me.btnBrowseContacts.Text = "Browse..."
    Me.btnBrowseContacts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnBrowseContacts.UseVisualStyleBackColor = True
    '
    'txtContactsFilename
    '
    Me.txtContactsFilename.BackColor = System.Drawing.Color.White
    Me.txtContactsFilename.ForeColor = System.Drawing.Color.Black
    Me.txtContactsFilename.Location = New System.Drawing.Point(128, 16)
    Me.txtContactsFilename.Name = "txtContactsFilename"
    Me.txtContactsFilename.Size = New System.Drawing.Size(216, 28)
    Me.txtContactsFilename.TabIndex = 34
    Me.txtContactsFilename.Text = "YourContacts.csv"
    Me.txtContactsFilename.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'chkBuildContacts
    '
    Me.chkBuildContacts.Location = New System.Drawing.Point(15, 6)
    Me.chkBuildContacts.Name = "chkBuildContacts"
    Me.chkBuildContacts.Size = New System.Drawing.Size(120, 49)
    Me.chkBuildContacts.TabIndex = 33
    Me.chkBuildContacts.Text = "Auto-add Contacts"
    Me.chkBuildContacts.UseVisualStyleBackColor = True
    '
    'picBSC
    '
    Me.picBSC.Image = CType(resources.GetObject("picBSC.Image"), System.Drawing.Image)
    Me.picBSC.Location = New System.Drawing.Point(1113, 20)
    Me.picBSC.Name = "picBSC"
    Me.picBSC.Size = New System.Drawing.Size(51, 40)
    Me.picBSC.TabIndex = 34
    Me.picBSC.TabStop = False
    '
    'chkMonitorActivity
    '
    Me.chkMonitorActivity.Location = New System.Drawing.Point(28, 387)
    Me.chkMonitorActivity.Name = "chkMonitorActivity"
    Me.chkMonitorActivity.Size = New System.Drawing.Size(215, 28)
    Me.chkMonitorActivity.TabIndex = 38
    Me.chkMonitorActivity.Text = "Monitor Activity"
    Me.chkMonitorActivity.UseVisualStyleBackColor = True
    '
    'btnClearActiveList
    '
    Me.btnClearActiveList.BackColor = System.Drawing.Color.White
    Me.btnClearActiveList.FlatAppearance.BorderSize = 0
    Me.btnClearActiveList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnClearActiveList.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnClearActiveList.ForeColor = System.Drawing.Color.Blue
    Me.btnClearActiveList.Location = New System.Drawing.Point(198, 387)
    Me.btnClearActiveList.Name = "btnClearActiveList"
    Me.btnClearActiveList.Size = New System.Drawing.Size(59, 28)
    Me.btnClearActiveList.TabIndex = 40
    Me.btnClearActiveList.Text = "Clear"
    Me.btnClearActiveList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnClearActiveList.UseVisualStyleBackColor = False
    '
    'lblRecordCount
    '
    Me.lblRecordCount.Location = New System.Drawing.Point(912, 390)
    Me.lblRecordCount.Name = "lblRecordCount"
    Me.lblRecordCount.Size = New System.Drawing.Size(242, 28)
    Me.lblRecordCount.TabIndex = 40
    Me.lblRecordCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'dgvMonitor
    '
    Me.dgvMonitor.AllowUserToAddRows = False
    Me.dgvMonitor.AllowUserToDeleteRows = False
    Me.dgvMonitor.AllowUserToResizeRows = False
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dgvMonitor.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
    Me.dgvMonitor.BackgroundColor = System.Drawing.Color.WhiteSmoke
    Me.dgvMonitor.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.dgvMonitor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvMonitor.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dgvMonitor.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.dgvMonitor.Location = New System.Drawing.Point(28, 421)
    Me.dgvMonitor.MultiSelect = False
    Me.dgvMonitor.Name = "dgvMonitor"
    Me.dgvMonitor.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.dgvMonitor.RowHeadersVisible = False
    Me.dgvMonitor.RowHeadersWidth = 50
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dgvMonitor.RowsDefaultCellStyle = DataGridViewCellStyle2
    Me.dgvMonitor.RowTemplate.Height = 18
    Me.dgvMonitor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvMonitor.ShowCellToolTips = False
    Me.dgvMonitor.Size = New System.Drawing.Size(1136, 402)
    Me.dgvMonitor.TabIndex = 42
    '
    'txtLastSeen
    '
    Me.txtLastSeen.BackColor = System.Drawing.Color.White
    Me.txtLastSeen.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtLastSeen.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtLastSeen.ForeColor = System.Drawing.Color.Firebrick
    Me.txtLastSeen.Location = New System.Drawing.Point(28, 252)
    Me.txtLastSeen.Multiline = True
    Me.txtLastSeen.Name = "txtLastSeen"
    Me.txtLastSeen.ReadOnly = True
    Me.txtLastSeen.Size = New System.Drawing.Size(552, 115)
    Me.txtLastSeen.TabIndex = 43
    Me.txtLastSeen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lblReadingData
    '
    Me.lblReadingData.AutoSize = True
    Me.lblReadingData.BackColor = System.Drawing.Color.WhiteSmoke
    Me.lblReadingData.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblReadingData.ForeColor = System.Drawing.Color.DodgerBlue
    Me.lblReadingData.Location = New System.Drawing.Point(384, 547)
    Me.lblReadingData.Name = "lblReadingData"
    Me.lblReadingData.Size = New System.Drawing.Size(231, 36)
    Me.lblReadingData.TabIndex = 44
    Me.lblReadingData.Text = "Reading Data ..."
    Me.lblReadingData.Visible = False
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Wingdings", 22.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Gray
    Me.Label4.Location = New System.Drawing.Point(478, 31)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(47, 42)
    Me.Label4.TabIndex = 45
    Me.Label4.Text = "å"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Font = New System.Drawing.Font("Wingdings", 22.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.Gray
    Me.Label5.Location = New System.Drawing.Point(753, 31)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(52, 42)
    Me.Label5.TabIndex = 46
    Me.Label5.Text = "â"
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(1191, 849)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.lblReadingData)
    Me.Controls.Add(Me.txtLastSeen)
    Me.Controls.Add(Me.dgvMonitor)
    Me.Controls.Add(Me.lblRecordCount)
    Me.Controls.Add(Me.btnClearActiveList)
    Me.Controls.Add(Me.chkMonitorActivity)
    Me.Controls.Add(Me.picBSC)
    Me.Controls.Add(Me.GroupBox4)
    Me.Controls.Add(Me.ProgressBar1)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.LblVKDMR)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.txtSeconds)
    Me.Controls.Add(Me.Label1)
    Me.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.MaximizeBox = False
    Me.MinimumSize = New System.Drawing.Size(625, 430)
    Me.Name = "Form1"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.Text = " DMR Alert by WELNEVEL"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    CType(Me.picBSC, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dgvMonitor, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents Label1 As Label
  Friend WithEvents txtSeconds As TextBox
  Friend WithEvents GroupBox1 As GroupBox
  Friend WithEvents txtRPTRID As TextBox
  Friend WithEvents txtDMRCall As TextBox
  Friend WithEvents txtDMRID As TextBox
  Friend WithEvents rbRPTRCall As RadioButton
  Friend WithEvents rbRPTRID As RadioButton
  Friend WithEvents rbCall As RadioButton
  Friend WithEvents rbDMRID As RadioButton
  Friend WithEvents txtRPTRCall As TextBox
  Friend WithEvents Label2 As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents GroupBox2 As GroupBox
  Friend WithEvents txtEmail As TextBox
  Friend WithEvents txtSMS As TextBox
  Friend WithEvents txtLogFile As TextBox
  Friend WithEvents txtSound As TextBox
  Friend WithEvents rbEmail As RadioButton
  Friend WithEvents rbSMS As RadioButton
  Friend WithEvents rbLogFile As RadioButton
  Friend WithEvents rbSound As RadioButton
  Friend WithEvents rbMessageBox As RadioButton
  Friend WithEvents btnSetupEmail As Button
  Friend WithEvents btnSetupSMS As Button
  Friend WithEvents btnViewLog As Button
  Friend WithEvents btnBrowseLog As Button
  Friend WithEvents btnBrowseSound As Button
  Friend WithEvents tmrScan As Timer
  Friend WithEvents btnSoundTest As Button
  Friend WithEvents btnWhoIs As Button
  Friend WithEvents LblVKDMR As Label
  Friend WithEvents Label6 As Label
  Friend WithEvents ProgressBar1 As ProgressBar
  Friend WithEvents tmrLastSeen As Timer
  Friend WithEvents txtTalkGroup As TextBox
  Friend WithEvents rbDMRTG As RadioButton
  Friend WithEvents GroupBox4 As GroupBox
  Friend WithEvents btnViewContacts As Button
  Friend WithEvents btnBrowseContacts As Button
  Friend WithEvents txtContactsFilename As TextBox
  Friend WithEvents chkBuildContacts As CheckBox
  Friend WithEvents picBSC As PictureBox
  Friend WithEvents chkMonitorActivity As CheckBox
  Friend WithEvents lblRecordCount As Label
  Friend WithEvents btnClearActiveList As Button
  Friend WithEvents dgvMonitor As DataGridView
  Friend WithEvents txtLastSeen As TextBox
  Friend WithEvents lblReadingData As Label
  Friend WithEvents Label4 As Label
  Friend WithEvents Label5 As Label
End Class
