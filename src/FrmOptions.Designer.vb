Imports DevExpress.Utils
Imports DevExpress.XtraTab

Partial Class FrmOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOptions))
        Me.tabDatabase = New System.Windows.Forms.TabPage()
        Me.lblSQLConnectionString = New System.Windows.Forms.Label()
        Me.txtSQLConnectionString = New System.Windows.Forms.TextBox()
        Me.btnSQLTest = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPassword2New2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSetNewPassword2 = New System.Windows.Forms.Button()
        Me.lblCurrentPassword = New System.Windows.Forms.Label()
        Me.btnSetNewPassword = New System.Windows.Forms.Button()
        Me.txtNewPassword2 = New System.Windows.Forms.TextBox()
        Me.lblNewPassword2 = New System.Windows.Forms.Label()
        Me.txtNewPassword1 = New System.Windows.Forms.TextBox()
        Me.txtPassword2Current = New System.Windows.Forms.TextBox()
        Me.txtPassword2New1 = New System.Windows.Forms.TextBox()
        Me.lblNewPassword1 = New System.Windows.Forms.Label()
        Me.txtCurrentPassword = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tabSecurity = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtCoreEndpointName = New System.Windows.Forms.TextBox()
        Me.cbEnableVerboseLogging = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblOptionName = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblSeparator = New System.Windows.Forms.Label()
        Me.btnIO = New System.Windows.Forms.Button()
        Me.tlpMenu = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSecurity = New System.Windows.Forms.Button()
        Me.btnRFIDReader = New System.Windows.Forms.Button()
        Me.btnGeneral = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtIOIP = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabIO = New System.Windows.Forms.TabPage()
        Me.chkStackLight = New System.Windows.Forms.CheckBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.btnSendTestEmail = New System.Windows.Forms.Button()
        Me.tabEmailNotification = New System.Windows.Forms.TabPage()
        Me.chkEnableEmailNotifications = New System.Windows.Forms.CheckBox()
        Me.lblSMTPServerName = New System.Windows.Forms.Label()
        Me.txtSMTPServerName = New System.Windows.Forms.TextBox()
        Me.lblFromAdrs = New System.Windows.Forms.Label()
        Me.txtFromAddress = New System.Windows.Forms.TextBox()
        Me.lblToAddress = New System.Windows.Forms.Label()
        Me.txtToAddress = New System.Windows.Forms.TextBox()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.lblHostIPAdrs = New System.Windows.Forms.Label()
        Me.txtReaderIP = New System.Windows.Forms.TextBox()
        Me.lblIPAddress = New System.Windows.Forms.Label()
        Me.tabRFIDReader = New System.Windows.Forms.TabPage()
        Me.tabAntenna = New DevExpress.XtraTab.XtraTabControl()
        Me.tabOneToFour = New DevExpress.XtraTab.XtraTabPage()
        Me.cbEnableAnt4 = New System.Windows.Forms.CheckBox()
        Me.lblAntenna1 = New System.Windows.Forms.Label()
        Me.cbEnableAnt3 = New System.Windows.Forms.CheckBox()
        Me.lblAnt1RG900PowerUoM = New System.Windows.Forms.Label()
        Me.cbEnableAnt2 = New System.Windows.Forms.CheckBox()
        Me.txtAnt1RFIDPower = New System.Windows.Forms.TextBox()
        Me.cbEnableAnt1 = New System.Windows.Forms.CheckBox()
        Me.lblPowerTitle = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAnt1RxSensitivity = New System.Windows.Forms.TextBox()
        Me.txtAnt4RxSensitivity = New System.Windows.Forms.TextBox()
        Me.lblAnt2RG900PowerUoM = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtAnt2RFIDPower = New System.Windows.Forms.TextBox()
        Me.lblAntenna4 = New System.Windows.Forms.Label()
        Me.lblSensitivityTitle = New System.Windows.Forms.Label()
        Me.txtAnt4RFIDPower = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblAnt4RG900PowerUoM = New System.Windows.Forms.Label()
        Me.txtAnt2RxSensitivity = New System.Windows.Forms.TextBox()
        Me.txtAnt3RxSensitivity = New System.Windows.Forms.TextBox()
        Me.lblAntenna2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblAnt3RG900PowerUoM = New System.Windows.Forms.Label()
        Me.lblAntenna3 = New System.Windows.Forms.Label()
        Me.txtAnt3RFIDPower = New System.Windows.Forms.TextBox()
        Me.tabFiveToEight = New DevExpress.XtraTab.XtraTabPage()
        Me.cbEnableAnt8 = New System.Windows.Forms.CheckBox()
        Me.lblAntenna5 = New System.Windows.Forms.Label()
        Me.cbEnableAnt7 = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbEnableAnt6 = New System.Windows.Forms.CheckBox()
        Me.txtAnt5RFIDPower = New System.Windows.Forms.TextBox()
        Me.cbEnableAnt5 = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtAnt5RxSensitivity = New System.Windows.Forms.TextBox()
        Me.txtAnt8RxSensitivity = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtAnt6RFIDPower = New System.Windows.Forms.TextBox()
        Me.lblAntenna8 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtAnt8RFIDPower = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtAnt6RxSensitivity = New System.Windows.Forms.TextBox()
        Me.txtAnt7RxSensitivity = New System.Windows.Forms.TextBox()
        Me.lblAntenna6 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblAntenna7 = New System.Windows.Forms.Label()
        Me.txtAnt7RFIDPower = New System.Windows.Forms.TextBox()
        Me.lblStationName = New System.Windows.Forms.Label()
        Me.txtStationName = New System.Windows.Forms.TextBox()
        Me.lblRescanResetTimer = New System.Windows.Forms.Label()
        Me.txtRescanResetTimer = New System.Windows.Forms.TextBox()
        Me.txtDisableReadTmr = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMaxTags = New System.Windows.Forms.Label()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDupTagReportTimer = New System.Windows.Forms.TextBox()
        Me.lblTimeResetCounter = New System.Windows.Forms.Label()
        Me.txtTagCountResetTimer = New System.Windows.Forms.TextBox()
        Me.txtAssemblySuffixes = New System.Windows.Forms.TextBox()
        Me.tbcPanels = New System.Windows.Forms.TabControl()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.chkMsgToggle = New System.Windows.Forms.CheckBox()
        Me.tabDatabase.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabSecurity.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tlpMenu.SuspendLayout()
        Me.tabIO.SuspendLayout()
        Me.tabEmailNotification.SuspendLayout()
        Me.tabRFIDReader.SuspendLayout()
        CType(Me.tabAntenna, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAntenna.SuspendLayout()
        Me.tabOneToFour.SuspendLayout()
        Me.tabFiveToEight.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tbcPanels.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabDatabase
        '
        Me.tabDatabase.Controls.Add(Me.lblSQLConnectionString)
        Me.tabDatabase.Controls.Add(Me.txtSQLConnectionString)
        Me.tabDatabase.Controls.Add(Me.btnSQLTest)
        Me.tabDatabase.Location = New System.Drawing.Point(4, 5)
        Me.tabDatabase.Name = "tabDatabase"
        Me.tabDatabase.Size = New System.Drawing.Size(564, 359)
        Me.tabDatabase.TabIndex = 5
        Me.tabDatabase.Text = "Database"
        Me.tabDatabase.UseVisualStyleBackColor = True
        '
        'lblSQLConnectionString
        '
        Me.lblSQLConnectionString.AutoSize = True
        Me.lblSQLConnectionString.Location = New System.Drawing.Point(12, 28)
        Me.lblSQLConnectionString.Name = "lblSQLConnectionString"
        Me.lblSQLConnectionString.Size = New System.Drawing.Size(191, 13)
        Me.lblSQLConnectionString.TabIndex = 0
        Me.lblSQLConnectionString.Text = "SQL Server Connection String"
        '
        'txtSQLConnectionString
        '
        Me.txtSQLConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQLConnectionString.Location = New System.Drawing.Point(15, 47)
        Me.txtSQLConnectionString.Name = "txtSQLConnectionString"
        Me.txtSQLConnectionString.Size = New System.Drawing.Size(516, 20)
        Me.txtSQLConnectionString.TabIndex = 0
        '
        'btnSQLTest
        '
        Me.btnSQLTest.Location = New System.Drawing.Point(15, 73)
        Me.btnSQLTest.Name = "btnSQLTest"
        Me.btnSQLTest.Size = New System.Drawing.Size(148, 23)
        Me.btnSQLTest.TabIndex = 1
        Me.btnSQLTest.Text = "Test SQL Server Connection"
        Me.btnSQLTest.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(80, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 20)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Current Password"
        '
        'txtPassword2New2
        '
        Me.txtPassword2New2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2New2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword2New2.Location = New System.Drawing.Point(225, 98)
        Me.txtPassword2New2.Name = "txtPassword2New2"
        Me.txtPassword2New2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword2New2.Size = New System.Drawing.Size(218, 29)
        Me.txtPassword2New2.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(35, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(184, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Confirm New Password"
        '
        'btnSetNewPassword2
        '
        Me.btnSetNewPassword2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetNewPassword2.Location = New System.Drawing.Point(225, 134)
        Me.btnSetNewPassword2.Name = "btnSetNewPassword2"
        Me.btnSetNewPassword2.Size = New System.Drawing.Size(196, 37)
        Me.btnSetNewPassword2.TabIndex = 4
        Me.btnSetNewPassword2.Text = "Update Password"
        Me.btnSetNewPassword2.UseVisualStyleBackColor = True
        '
        'lblCurrentPassword
        '
        Me.lblCurrentPassword.AutoSize = True
        Me.lblCurrentPassword.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentPassword.Location = New System.Drawing.Point(83, 28)
        Me.lblCurrentPassword.Name = "lblCurrentPassword"
        Me.lblCurrentPassword.Size = New System.Drawing.Size(139, 20)
        Me.lblCurrentPassword.TabIndex = 0
        Me.lblCurrentPassword.Text = "Current Password"
        '
        'btnSetNewPassword
        '
        Me.btnSetNewPassword.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetNewPassword.Location = New System.Drawing.Point(228, 129)
        Me.btnSetNewPassword.Name = "btnSetNewPassword"
        Me.btnSetNewPassword.Size = New System.Drawing.Size(196, 37)
        Me.btnSetNewPassword.TabIndex = 0
        Me.btnSetNewPassword.Text = "Update Password"
        Me.btnSetNewPassword.UseVisualStyleBackColor = True
        '
        'txtNewPassword2
        '
        Me.txtNewPassword2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewPassword2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPassword2.Location = New System.Drawing.Point(228, 93)
        Me.txtNewPassword2.Name = "txtNewPassword2"
        Me.txtNewPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtNewPassword2.Size = New System.Drawing.Size(218, 29)
        Me.txtNewPassword2.TabIndex = 6
        '
        'lblNewPassword2
        '
        Me.lblNewPassword2.AutoSize = True
        Me.lblNewPassword2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewPassword2.Location = New System.Drawing.Point(38, 98)
        Me.lblNewPassword2.Name = "lblNewPassword2"
        Me.lblNewPassword2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNewPassword2.Size = New System.Drawing.Size(184, 20)
        Me.lblNewPassword2.TabIndex = 4
        Me.lblNewPassword2.Text = "Confirm New Password"
        '
        'txtNewPassword1
        '
        Me.txtNewPassword1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewPassword1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPassword1.Location = New System.Drawing.Point(228, 57)
        Me.txtNewPassword1.Name = "txtNewPassword1"
        Me.txtNewPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtNewPassword1.Size = New System.Drawing.Size(218, 29)
        Me.txtNewPassword1.TabIndex = 5
        '
        'txtPassword2Current
        '
        Me.txtPassword2Current.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2Current.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword2Current.Location = New System.Drawing.Point(225, 28)
        Me.txtPassword2Current.Name = "txtPassword2Current"
        Me.txtPassword2Current.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword2Current.Size = New System.Drawing.Size(218, 29)
        Me.txtPassword2Current.TabIndex = 0
        '
        'txtPassword2New1
        '
        Me.txtPassword2New1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2New1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword2New1.Location = New System.Drawing.Point(225, 62)
        Me.txtPassword2New1.Name = "txtPassword2New1"
        Me.txtPassword2New1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword2New1.Size = New System.Drawing.Size(218, 29)
        Me.txtPassword2New1.TabIndex = 1
        '
        'lblNewPassword1
        '
        Me.lblNewPassword1.AutoSize = True
        Me.lblNewPassword1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewPassword1.Location = New System.Drawing.Point(105, 62)
        Me.lblNewPassword1.Name = "lblNewPassword1"
        Me.lblNewPassword1.Size = New System.Drawing.Size(117, 20)
        Me.lblNewPassword1.TabIndex = 2
        Me.lblNewPassword1.Text = "New Password"
        '
        'txtCurrentPassword
        '
        Me.txtCurrentPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentPassword.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentPassword.Location = New System.Drawing.Point(228, 23)
        Me.txtCurrentPassword.Name = "txtCurrentPassword"
        Me.txtCurrentPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtCurrentPassword.Size = New System.Drawing.Size(218, 29)
        Me.txtCurrentPassword.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(102, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 20)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "New Password"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCurrentPassword)
        Me.GroupBox1.Controls.Add(Me.btnSetNewPassword)
        Me.GroupBox1.Controls.Add(Me.txtNewPassword2)
        Me.GroupBox1.Controls.Add(Me.lblNewPassword2)
        Me.GroupBox1.Controls.Add(Me.txtNewPassword1)
        Me.GroupBox1.Controls.Add(Me.lblNewPassword1)
        Me.GroupBox1.Controls.Add(Me.txtCurrentPassword)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(461, 173)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Main Password"
        '
        'tabSecurity
        '
        Me.tabSecurity.Controls.Add(Me.GroupBox1)
        Me.tabSecurity.Controls.Add(Me.GroupBox2)
        Me.tabSecurity.Location = New System.Drawing.Point(4, 5)
        Me.tabSecurity.Name = "tabSecurity"
        Me.tabSecurity.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSecurity.Size = New System.Drawing.Size(564, 359)
        Me.tabSecurity.TabIndex = 1
        Me.tabSecurity.Text = "Security"
        Me.tabSecurity.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtPassword2Current)
        Me.GroupBox2.Controls.Add(Me.txtPassword2New1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtPassword2New2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.btnSetNewPassword2)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 182)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(461, 178)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Second Password"
        Me.GroupBox2.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Up.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Down.bmp")
        '
        'txtCoreEndpointName
        '
        Me.txtCoreEndpointName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCoreEndpointName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoreEndpointName.Location = New System.Drawing.Point(253, 12)
        Me.txtCoreEndpointName.Name = "txtCoreEndpointName"
        Me.txtCoreEndpointName.Size = New System.Drawing.Size(258, 29)
        Me.txtCoreEndpointName.TabIndex = 0
        '
        'cbEnableVerboseLogging
        '
        Me.cbEnableVerboseLogging.Appearance = System.Windows.Forms.Appearance.Button
        Me.cbEnableVerboseLogging.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEnableVerboseLogging.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEnableVerboseLogging.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbEnableVerboseLogging.ImageIndex = 1
        Me.cbEnableVerboseLogging.ImageList = Me.ImageList1
        Me.cbEnableVerboseLogging.Location = New System.Drawing.Point(197, 423)
        Me.cbEnableVerboseLogging.Name = "cbEnableVerboseLogging"
        Me.cbEnableVerboseLogging.Size = New System.Drawing.Size(270, 49)
        Me.cbEnableVerboseLogging.TabIndex = 109
        Me.cbEnableVerboseLogging.Text = "Verbose Logging"
        Me.cbEnableVerboseLogging.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbEnableVerboseLogging.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbEnableVerboseLogging.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(669, 427)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 41)
        Me.btnCancel.TabIndex = 106
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblOptionName
        '
        Me.lblOptionName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOptionName.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblOptionName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionName.Location = New System.Drawing.Point(201, 10)
        Me.lblOptionName.Margin = New System.Windows.Forms.Padding(3)
        Me.lblOptionName.Name = "lblOptionName"
        Me.lblOptionName.Size = New System.Drawing.Size(568, 24)
        Me.lblOptionName.TabIndex = 105
        Me.lblOptionName.Text = "Sub-header"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(548, 427)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(99, 41)
        Me.btnOK.TabIndex = 104
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblSeparator
        '
        Me.lblSeparator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeparator.Location = New System.Drawing.Point(201, 411)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(567, 2)
        Me.lblSeparator.TabIndex = 107
        '
        'btnIO
        '
        Me.btnIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnIO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIO.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIO.Location = New System.Drawing.Point(3, 103)
        Me.btnIO.Name = "btnIO"
        Me.btnIO.Size = New System.Drawing.Size(182, 44)
        Me.btnIO.TabIndex = 5
        Me.btnIO.Text = "IO Devices"
        Me.btnIO.UseVisualStyleBackColor = True
        '
        'tlpMenu
        '
        Me.tlpMenu.ColumnCount = 1
        Me.tlpMenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMenu.Controls.Add(Me.btnIO, 0, 2)
        Me.tlpMenu.Controls.Add(Me.btnSecurity, 0, 3)
        Me.tlpMenu.Controls.Add(Me.btnRFIDReader, 0, 1)
        Me.tlpMenu.Controls.Add(Me.btnGeneral, 0, 0)
        Me.tlpMenu.Location = New System.Drawing.Point(7, 10)
        Me.tlpMenu.Name = "tlpMenu"
        Me.tlpMenu.RowCount = 6
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.87765!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.87763!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.87764!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.4557!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.45569!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.45569!))
        Me.tlpMenu.Size = New System.Drawing.Size(188, 300)
        Me.tlpMenu.TabIndex = 103
        '
        'btnSecurity
        '
        Me.btnSecurity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSecurity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSecurity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSecurity.Location = New System.Drawing.Point(3, 153)
        Me.btnSecurity.Name = "btnSecurity"
        Me.btnSecurity.Size = New System.Drawing.Size(182, 43)
        Me.btnSecurity.TabIndex = 3
        Me.btnSecurity.Text = "Database"
        Me.btnSecurity.UseVisualStyleBackColor = True
        '
        'btnRFIDReader
        '
        Me.btnRFIDReader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRFIDReader.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRFIDReader.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRFIDReader.Location = New System.Drawing.Point(3, 53)
        Me.btnRFIDReader.Name = "btnRFIDReader"
        Me.btnRFIDReader.Size = New System.Drawing.Size(182, 44)
        Me.btnRFIDReader.TabIndex = 1
        Me.btnRFIDReader.Text = "RFID Reader"
        Me.btnRFIDReader.UseVisualStyleBackColor = True
        '
        'btnGeneral
        '
        Me.btnGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnGeneral.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGeneral.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGeneral.Location = New System.Drawing.Point(3, 3)
        Me.btnGeneral.Name = "btnGeneral"
        Me.btnGeneral.Size = New System.Drawing.Size(182, 44)
        Me.btnGeneral.TabIndex = 0
        Me.btnGeneral.Text = "General"
        Me.btnGeneral.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(140, 86)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(170, 24)
        Me.Label9.TabIndex = 108
        Me.Label9.Text = "Monitor IP Address"
        '
        'txtIOIP
        '
        Me.txtIOIP.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIOIP.Location = New System.Drawing.Point(265, 33)
        Me.txtIOIP.Name = "txtIOIP"
        Me.txtIOIP.Size = New System.Drawing.Size(181, 29)
        Me.txtIOIP.TabIndex = 110
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(116, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 24)
        Me.Label2.TabIndex = 109
        Me.Label2.Text = "IO Device IP "
        '
        'tabIO
        '
        Me.tabIO.Controls.Add(Me.txtIOIP)
        Me.tabIO.Controls.Add(Me.Label2)
        Me.tabIO.Controls.Add(Me.Label9)
        Me.tabIO.Controls.Add(Me.chkStackLight)
        Me.tabIO.Location = New System.Drawing.Point(4, 5)
        Me.tabIO.Name = "tabIO"
        Me.tabIO.Size = New System.Drawing.Size(564, 359)
        Me.tabIO.TabIndex = 7
        Me.tabIO.Text = "IO Devices"
        Me.tabIO.UseVisualStyleBackColor = True
        '
        'chkStackLight
        '
        Me.chkStackLight.AutoSize = True
        Me.chkStackLight.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStackLight.Location = New System.Drawing.Point(324, 88)
        Me.chkStackLight.Name = "chkStackLight"
        Me.chkStackLight.Size = New System.Drawing.Size(87, 24)
        Me.chkStackLight.TabIndex = 107
        Me.chkStackLight.Text = "Enable"
        Me.chkStackLight.UseVisualStyleBackColor = True
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.Location = New System.Drawing.Point(28, 177)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(46, 13)
        Me.lblSubject.TabIndex = 7
        Me.lblSubject.Text = "Subject:"
        '
        'btnSendTestEmail
        '
        Me.btnSendTestEmail.Location = New System.Drawing.Point(31, 230)
        Me.btnSendTestEmail.Name = "btnSendTestEmail"
        Me.btnSendTestEmail.Size = New System.Drawing.Size(107, 23)
        Me.btnSendTestEmail.TabIndex = 9
        Me.btnSendTestEmail.Text = "Send Test Message"
        Me.btnSendTestEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendTestEmail.UseVisualStyleBackColor = True
        '
        'tabEmailNotification
        '
        Me.tabEmailNotification.Controls.Add(Me.chkEnableEmailNotifications)
        Me.tabEmailNotification.Controls.Add(Me.lblSMTPServerName)
        Me.tabEmailNotification.Controls.Add(Me.txtSMTPServerName)
        Me.tabEmailNotification.Controls.Add(Me.lblFromAdrs)
        Me.tabEmailNotification.Controls.Add(Me.txtFromAddress)
        Me.tabEmailNotification.Controls.Add(Me.lblToAddress)
        Me.tabEmailNotification.Controls.Add(Me.txtToAddress)
        Me.tabEmailNotification.Controls.Add(Me.lblSubject)
        Me.tabEmailNotification.Controls.Add(Me.txtSubject)
        Me.tabEmailNotification.Controls.Add(Me.btnSendTestEmail)
        Me.tabEmailNotification.Location = New System.Drawing.Point(4, 5)
        Me.tabEmailNotification.Name = "tabEmailNotification"
        Me.tabEmailNotification.Size = New System.Drawing.Size(564, 359)
        Me.tabEmailNotification.TabIndex = 6
        Me.tabEmailNotification.Text = "Email"
        Me.tabEmailNotification.UseVisualStyleBackColor = True
        '
        'chkEnableEmailNotifications
        '
        Me.chkEnableEmailNotifications.AutoSize = True
        Me.chkEnableEmailNotifications.Location = New System.Drawing.Point(12, 18)
        Me.chkEnableEmailNotifications.Name = "chkEnableEmailNotifications"
        Me.chkEnableEmailNotifications.Size = New System.Drawing.Size(151, 17)
        Me.chkEnableEmailNotifications.TabIndex = 0
        Me.chkEnableEmailNotifications.Text = "Enable Email Notifications"
        Me.chkEnableEmailNotifications.UseVisualStyleBackColor = True
        '
        'lblSMTPServerName
        '
        Me.lblSMTPServerName.AutoSize = True
        Me.lblSMTPServerName.Location = New System.Drawing.Point(28, 45)
        Me.lblSMTPServerName.Name = "lblSMTPServerName"
        Me.lblSMTPServerName.Size = New System.Drawing.Size(102, 13)
        Me.lblSMTPServerName.TabIndex = 1
        Me.lblSMTPServerName.Text = "SMTP Server Name:"
        '
        'txtSMTPServerName
        '
        Me.txtSMTPServerName.Location = New System.Drawing.Point(31, 63)
        Me.txtSMTPServerName.Name = "txtSMTPServerName"
        Me.txtSMTPServerName.Size = New System.Drawing.Size(316, 20)
        Me.txtSMTPServerName.TabIndex = 2
        '
        'lblFromAdrs
        '
        Me.lblFromAdrs.AutoSize = True
        Me.lblFromAdrs.Location = New System.Drawing.Point(28, 89)
        Me.lblFromAdrs.Name = "lblFromAdrs"
        Me.lblFromAdrs.Size = New System.Drawing.Size(74, 13)
        Me.lblFromAdrs.TabIndex = 3
        Me.lblFromAdrs.Text = "From Address:"
        '
        'txtFromAddress
        '
        Me.txtFromAddress.Location = New System.Drawing.Point(31, 107)
        Me.txtFromAddress.Name = "txtFromAddress"
        Me.txtFromAddress.Size = New System.Drawing.Size(316, 20)
        Me.txtFromAddress.TabIndex = 4
        '
        'lblToAddress
        '
        Me.lblToAddress.AutoSize = True
        Me.lblToAddress.Location = New System.Drawing.Point(28, 133)
        Me.lblToAddress.Name = "lblToAddress"
        Me.lblToAddress.Size = New System.Drawing.Size(64, 13)
        Me.lblToAddress.TabIndex = 5
        Me.lblToAddress.Text = "To Address:"
        '
        'txtToAddress
        '
        Me.txtToAddress.Location = New System.Drawing.Point(31, 151)
        Me.txtToAddress.Name = "txtToAddress"
        Me.txtToAddress.Size = New System.Drawing.Size(316, 20)
        Me.txtToAddress.TabIndex = 6
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(31, 195)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(316, 20)
        Me.txtSubject.TabIndex = 8
        '
        'lblHostIPAdrs
        '
        Me.lblHostIPAdrs.AutoSize = True
        Me.lblHostIPAdrs.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHostIPAdrs.Location = New System.Drawing.Point(54, 15)
        Me.lblHostIPAdrs.Name = "lblHostIPAdrs"
        Me.lblHostIPAdrs.Size = New System.Drawing.Size(193, 24)
        Me.lblHostIPAdrs.TabIndex = 0
        Me.lblHostIPAdrs.Text = "Reader IP Address"
        '
        'txtReaderIP
        '
        Me.txtReaderIP.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReaderIP.Location = New System.Drawing.Point(275, 18)
        Me.txtReaderIP.Name = "txtReaderIP"
        Me.txtReaderIP.Size = New System.Drawing.Size(181, 29)
        Me.txtReaderIP.TabIndex = 52
        '
        'lblIPAddress
        '
        Me.lblIPAddress.AutoSize = True
        Me.lblIPAddress.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPAddress.Location = New System.Drawing.Point(96, 21)
        Me.lblIPAddress.Name = "lblIPAddress"
        Me.lblIPAddress.Size = New System.Drawing.Size(173, 24)
        Me.lblIPAddress.TabIndex = 51
        Me.lblIPAddress.Text = "Reader IP address"
        '
        'tabRFIDReader
        '
        Me.tabRFIDReader.Controls.Add(Me.tabAntenna)
        Me.tabRFIDReader.Controls.Add(Me.txtReaderIP)
        Me.tabRFIDReader.Controls.Add(Me.lblIPAddress)
        Me.tabRFIDReader.Location = New System.Drawing.Point(4, 5)
        Me.tabRFIDReader.Name = "tabRFIDReader"
        Me.tabRFIDReader.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRFIDReader.Size = New System.Drawing.Size(564, 359)
        Me.tabRFIDReader.TabIndex = 4
        Me.tabRFIDReader.Text = "RFID Reader"
        Me.tabRFIDReader.UseVisualStyleBackColor = True
        '
        'tabAntenna
        '
        Me.tabAntenna.AppearancePage.Header.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAntenna.AppearancePage.Header.Options.UseFont = True
        Me.tabAntenna.Location = New System.Drawing.Point(9, 55)
        Me.tabAntenna.Name = "tabAntenna"
        Me.tabAntenna.SelectedTabPage = Me.tabOneToFour
        Me.tabAntenna.Size = New System.Drawing.Size(552, 298)
        Me.tabAntenna.TabIndex = 94
        Me.tabAntenna.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabOneToFour, Me.tabFiveToEight})
        '
        'tabOneToFour
        '
        Me.tabOneToFour.Controls.Add(Me.cbEnableAnt4)
        Me.tabOneToFour.Controls.Add(Me.lblAntenna1)
        Me.tabOneToFour.Controls.Add(Me.cbEnableAnt3)
        Me.tabOneToFour.Controls.Add(Me.lblAnt1RG900PowerUoM)
        Me.tabOneToFour.Controls.Add(Me.cbEnableAnt2)
        Me.tabOneToFour.Controls.Add(Me.txtAnt1RFIDPower)
        Me.tabOneToFour.Controls.Add(Me.cbEnableAnt1)
        Me.tabOneToFour.Controls.Add(Me.lblPowerTitle)
        Me.tabOneToFour.Controls.Add(Me.Label6)
        Me.tabOneToFour.Controls.Add(Me.txtAnt1RxSensitivity)
        Me.tabOneToFour.Controls.Add(Me.txtAnt4RxSensitivity)
        Me.tabOneToFour.Controls.Add(Me.lblAnt2RG900PowerUoM)
        Me.tabOneToFour.Controls.Add(Me.Label16)
        Me.tabOneToFour.Controls.Add(Me.txtAnt2RFIDPower)
        Me.tabOneToFour.Controls.Add(Me.lblAntenna4)
        Me.tabOneToFour.Controls.Add(Me.lblSensitivityTitle)
        Me.tabOneToFour.Controls.Add(Me.txtAnt4RFIDPower)
        Me.tabOneToFour.Controls.Add(Me.Label8)
        Me.tabOneToFour.Controls.Add(Me.lblAnt4RG900PowerUoM)
        Me.tabOneToFour.Controls.Add(Me.txtAnt2RxSensitivity)
        Me.tabOneToFour.Controls.Add(Me.txtAnt3RxSensitivity)
        Me.tabOneToFour.Controls.Add(Me.lblAntenna2)
        Me.tabOneToFour.Controls.Add(Me.Label12)
        Me.tabOneToFour.Controls.Add(Me.lblAnt3RG900PowerUoM)
        Me.tabOneToFour.Controls.Add(Me.lblAntenna3)
        Me.tabOneToFour.Controls.Add(Me.txtAnt3RFIDPower)
        Me.tabOneToFour.Name = "tabOneToFour"
        Me.tabOneToFour.Size = New System.Drawing.Size(550, 267)
        Me.tabOneToFour.Text = "Antenna 1-4"
        '
        'cbEnableAnt4
        '
        Me.cbEnableAnt4.AutoSize = True
        Me.cbEnableAnt4.Location = New System.Drawing.Point(49, 235)
        Me.cbEnableAnt4.Name = "cbEnableAnt4"
        Me.cbEnableAnt4.Size = New System.Drawing.Size(64, 17)
        Me.cbEnableAnt4.TabIndex = 92
        Me.cbEnableAnt4.Text = "Enable"
        Me.cbEnableAnt4.UseVisualStyleBackColor = True
        '
        'lblAntenna1
        '
        Me.lblAntenna1.AutoSize = True
        Me.lblAntenna1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntenna1.Location = New System.Drawing.Point(45, 52)
        Me.lblAntenna1.Name = "lblAntenna1"
        Me.lblAntenna1.Size = New System.Drawing.Size(101, 24)
        Me.lblAntenna1.TabIndex = 33
        Me.lblAntenna1.Text = "Antenna 1"
        '
        'cbEnableAnt3
        '
        Me.cbEnableAnt3.AutoSize = True
        Me.cbEnableAnt3.Location = New System.Drawing.Point(49, 183)
        Me.cbEnableAnt3.Name = "cbEnableAnt3"
        Me.cbEnableAnt3.Size = New System.Drawing.Size(64, 17)
        Me.cbEnableAnt3.TabIndex = 91
        Me.cbEnableAnt3.Text = "Enable"
        Me.cbEnableAnt3.UseVisualStyleBackColor = True
        '
        'lblAnt1RG900PowerUoM
        '
        Me.lblAnt1RG900PowerUoM.AutoSize = True
        Me.lblAnt1RG900PowerUoM.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnt1RG900PowerUoM.Location = New System.Drawing.Point(397, 62)
        Me.lblAnt1RG900PowerUoM.Name = "lblAnt1RG900PowerUoM"
        Me.lblAnt1RG900PowerUoM.Size = New System.Drawing.Size(49, 24)
        Me.lblAnt1RG900PowerUoM.TabIndex = 31
        Me.lblAnt1RG900PowerUoM.Text = "dBm"
        '
        'cbEnableAnt2
        '
        Me.cbEnableAnt2.AutoSize = True
        Me.cbEnableAnt2.Location = New System.Drawing.Point(49, 131)
        Me.cbEnableAnt2.Name = "cbEnableAnt2"
        Me.cbEnableAnt2.Size = New System.Drawing.Size(64, 17)
        Me.cbEnableAnt2.TabIndex = 90
        Me.cbEnableAnt2.Text = "Enable"
        Me.cbEnableAnt2.UseVisualStyleBackColor = True
        '
        'txtAnt1RFIDPower
        '
        Me.txtAnt1RFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt1RFIDPower.Location = New System.Drawing.Point(160, 62)
        Me.txtAnt1RFIDPower.Name = "txtAnt1RFIDPower"
        Me.txtAnt1RFIDPower.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt1RFIDPower.TabIndex = 30
        '
        'cbEnableAnt1
        '
        Me.cbEnableAnt1.AutoSize = True
        Me.cbEnableAnt1.Location = New System.Drawing.Point(49, 79)
        Me.cbEnableAnt1.Name = "cbEnableAnt1"
        Me.cbEnableAnt1.Size = New System.Drawing.Size(64, 17)
        Me.cbEnableAnt1.TabIndex = 89
        Me.cbEnableAnt1.Text = "Enable"
        Me.cbEnableAnt1.UseVisualStyleBackColor = True
        '
        'lblPowerTitle
        '
        Me.lblPowerTitle.AutoSize = True
        Me.lblPowerTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPowerTitle.Location = New System.Drawing.Point(162, 21)
        Me.lblPowerTitle.Name = "lblPowerTitle"
        Me.lblPowerTitle.Size = New System.Drawing.Size(69, 24)
        Me.lblPowerTitle.TabIndex = 29
        Me.lblPowerTitle.Text = "Power"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(237, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 24)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "dBm"
        '
        'txtAnt1RxSensitivity
        '
        Me.txtAnt1RxSensitivity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt1RxSensitivity.Location = New System.Drawing.Point(320, 59)
        Me.txtAnt1RxSensitivity.Name = "txtAnt1RxSensitivity"
        Me.txtAnt1RxSensitivity.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt1RxSensitivity.TabIndex = 32
        '
        'txtAnt4RxSensitivity
        '
        Me.txtAnt4RxSensitivity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt4RxSensitivity.Location = New System.Drawing.Point(320, 213)
        Me.txtAnt4RxSensitivity.Name = "txtAnt4RxSensitivity"
        Me.txtAnt4RxSensitivity.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt4RxSensitivity.TabIndex = 48
        '
        'lblAnt2RG900PowerUoM
        '
        Me.lblAnt2RG900PowerUoM.AutoSize = True
        Me.lblAnt2RG900PowerUoM.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnt2RG900PowerUoM.Location = New System.Drawing.Point(237, 116)
        Me.lblAnt2RG900PowerUoM.Name = "lblAnt2RG900PowerUoM"
        Me.lblAnt2RG900PowerUoM.Size = New System.Drawing.Size(49, 24)
        Me.lblAnt2RG900PowerUoM.TabIndex = 38
        Me.lblAnt2RG900PowerUoM.Text = "dBm"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(397, 216)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 24)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "dBm"
        '
        'txtAnt2RFIDPower
        '
        Me.txtAnt2RFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt2RFIDPower.Location = New System.Drawing.Point(160, 113)
        Me.txtAnt2RFIDPower.Name = "txtAnt2RFIDPower"
        Me.txtAnt2RFIDPower.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt2RFIDPower.TabIndex = 36
        '
        'lblAntenna4
        '
        Me.lblAntenna4.AutoSize = True
        Me.lblAntenna4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntenna4.Location = New System.Drawing.Point(45, 208)
        Me.lblAntenna4.Name = "lblAntenna4"
        Me.lblAntenna4.Size = New System.Drawing.Size(101, 24)
        Me.lblAntenna4.TabIndex = 46
        Me.lblAntenna4.Text = "Antenna 4"
        '
        'lblSensitivityTitle
        '
        Me.lblSensitivityTitle.AutoSize = True
        Me.lblSensitivityTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSensitivityTitle.Location = New System.Drawing.Point(310, 21)
        Me.lblSensitivityTitle.Name = "lblSensitivityTitle"
        Me.lblSensitivityTitle.Size = New System.Drawing.Size(102, 24)
        Me.lblSensitivityTitle.TabIndex = 35
        Me.lblSensitivityTitle.Text = "Sensitivity"
        '
        'txtAnt4RFIDPower
        '
        Me.txtAnt4RFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt4RFIDPower.Location = New System.Drawing.Point(160, 213)
        Me.txtAnt4RFIDPower.Name = "txtAnt4RFIDPower"
        Me.txtAnt4RFIDPower.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt4RFIDPower.TabIndex = 47
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(397, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 24)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "dBm"
        '
        'lblAnt4RG900PowerUoM
        '
        Me.lblAnt4RG900PowerUoM.AutoSize = True
        Me.lblAnt4RG900PowerUoM.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnt4RG900PowerUoM.Location = New System.Drawing.Point(237, 216)
        Me.lblAnt4RG900PowerUoM.Name = "lblAnt4RG900PowerUoM"
        Me.lblAnt4RG900PowerUoM.Size = New System.Drawing.Size(49, 24)
        Me.lblAnt4RG900PowerUoM.TabIndex = 49
        Me.lblAnt4RG900PowerUoM.Text = "dBm"
        '
        'txtAnt2RxSensitivity
        '
        Me.txtAnt2RxSensitivity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt2RxSensitivity.Location = New System.Drawing.Point(320, 113)
        Me.txtAnt2RxSensitivity.Name = "txtAnt2RxSensitivity"
        Me.txtAnt2RxSensitivity.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt2RxSensitivity.TabIndex = 37
        '
        'txtAnt3RxSensitivity
        '
        Me.txtAnt3RxSensitivity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt3RxSensitivity.Location = New System.Drawing.Point(320, 161)
        Me.txtAnt3RxSensitivity.Name = "txtAnt3RxSensitivity"
        Me.txtAnt3RxSensitivity.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt3RxSensitivity.TabIndex = 43
        '
        'lblAntenna2
        '
        Me.lblAntenna2.AutoSize = True
        Me.lblAntenna2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntenna2.Location = New System.Drawing.Point(45, 104)
        Me.lblAntenna2.Name = "lblAntenna2"
        Me.lblAntenna2.Size = New System.Drawing.Size(101, 24)
        Me.lblAntenna2.TabIndex = 39
        Me.lblAntenna2.Text = "Antenna 2"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(397, 164)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 24)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "dBm"
        '
        'lblAnt3RG900PowerUoM
        '
        Me.lblAnt3RG900PowerUoM.AutoSize = True
        Me.lblAnt3RG900PowerUoM.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnt3RG900PowerUoM.Location = New System.Drawing.Point(237, 164)
        Me.lblAnt3RG900PowerUoM.Name = "lblAnt3RG900PowerUoM"
        Me.lblAnt3RG900PowerUoM.Size = New System.Drawing.Size(49, 24)
        Me.lblAnt3RG900PowerUoM.TabIndex = 44
        Me.lblAnt3RG900PowerUoM.Text = "dBm"
        '
        'lblAntenna3
        '
        Me.lblAntenna3.AutoSize = True
        Me.lblAntenna3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntenna3.Location = New System.Drawing.Point(45, 156)
        Me.lblAntenna3.Name = "lblAntenna3"
        Me.lblAntenna3.Size = New System.Drawing.Size(101, 24)
        Me.lblAntenna3.TabIndex = 41
        Me.lblAntenna3.Text = "Antenna 3"
        '
        'txtAnt3RFIDPower
        '
        Me.txtAnt3RFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt3RFIDPower.Location = New System.Drawing.Point(160, 161)
        Me.txtAnt3RFIDPower.Name = "txtAnt3RFIDPower"
        Me.txtAnt3RFIDPower.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt3RFIDPower.TabIndex = 42
        '
        'tabFiveToEight
        '
        Me.tabFiveToEight.Controls.Add(Me.cbEnableAnt8)
        Me.tabFiveToEight.Controls.Add(Me.lblAntenna5)
        Me.tabFiveToEight.Controls.Add(Me.cbEnableAnt7)
        Me.tabFiveToEight.Controls.Add(Me.Label11)
        Me.tabFiveToEight.Controls.Add(Me.cbEnableAnt6)
        Me.tabFiveToEight.Controls.Add(Me.txtAnt5RFIDPower)
        Me.tabFiveToEight.Controls.Add(Me.cbEnableAnt5)
        Me.tabFiveToEight.Controls.Add(Me.Label13)
        Me.tabFiveToEight.Controls.Add(Me.Label14)
        Me.tabFiveToEight.Controls.Add(Me.txtAnt5RxSensitivity)
        Me.tabFiveToEight.Controls.Add(Me.txtAnt8RxSensitivity)
        Me.tabFiveToEight.Controls.Add(Me.Label15)
        Me.tabFiveToEight.Controls.Add(Me.Label17)
        Me.tabFiveToEight.Controls.Add(Me.txtAnt6RFIDPower)
        Me.tabFiveToEight.Controls.Add(Me.lblAntenna8)
        Me.tabFiveToEight.Controls.Add(Me.Label19)
        Me.tabFiveToEight.Controls.Add(Me.txtAnt8RFIDPower)
        Me.tabFiveToEight.Controls.Add(Me.Label20)
        Me.tabFiveToEight.Controls.Add(Me.Label21)
        Me.tabFiveToEight.Controls.Add(Me.txtAnt6RxSensitivity)
        Me.tabFiveToEight.Controls.Add(Me.txtAnt7RxSensitivity)
        Me.tabFiveToEight.Controls.Add(Me.lblAntenna6)
        Me.tabFiveToEight.Controls.Add(Me.Label23)
        Me.tabFiveToEight.Controls.Add(Me.Label24)
        Me.tabFiveToEight.Controls.Add(Me.lblAntenna7)
        Me.tabFiveToEight.Controls.Add(Me.txtAnt7RFIDPower)
        Me.tabFiveToEight.Name = "tabFiveToEight"
        Me.tabFiveToEight.Size = New System.Drawing.Size(550, 267)
        Me.tabFiveToEight.Text = "Antenna 5-8"
        '
        'cbEnableAnt8
        '
        Me.cbEnableAnt8.AutoSize = True
        Me.cbEnableAnt8.Location = New System.Drawing.Point(49, 235)
        Me.cbEnableAnt8.Name = "cbEnableAnt8"
        Me.cbEnableAnt8.Size = New System.Drawing.Size(64, 17)
        Me.cbEnableAnt8.TabIndex = 118
        Me.cbEnableAnt8.Text = "Enable"
        Me.cbEnableAnt8.UseVisualStyleBackColor = True
        '
        'lblAntenna5
        '
        Me.lblAntenna5.AutoSize = True
        Me.lblAntenna5.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntenna5.Location = New System.Drawing.Point(45, 52)
        Me.lblAntenna5.Name = "lblAntenna5"
        Me.lblAntenna5.Size = New System.Drawing.Size(101, 24)
        Me.lblAntenna5.TabIndex = 97
        Me.lblAntenna5.Text = "Antenna 5"
        '
        'cbEnableAnt7
        '
        Me.cbEnableAnt7.AutoSize = True
        Me.cbEnableAnt7.Location = New System.Drawing.Point(49, 183)
        Me.cbEnableAnt7.Name = "cbEnableAnt7"
        Me.cbEnableAnt7.Size = New System.Drawing.Size(64, 17)
        Me.cbEnableAnt7.TabIndex = 117
        Me.cbEnableAnt7.Text = "Enable"
        Me.cbEnableAnt7.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(237, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 24)
        Me.Label11.TabIndex = 95
        Me.Label11.Text = "dBm"
        '
        'cbEnableAnt6
        '
        Me.cbEnableAnt6.AutoSize = True
        Me.cbEnableAnt6.Location = New System.Drawing.Point(49, 131)
        Me.cbEnableAnt6.Name = "cbEnableAnt6"
        Me.cbEnableAnt6.Size = New System.Drawing.Size(64, 17)
        Me.cbEnableAnt6.TabIndex = 116
        Me.cbEnableAnt6.Text = "Enable"
        Me.cbEnableAnt6.UseVisualStyleBackColor = True
        '
        'txtAnt5RFIDPower
        '
        Me.txtAnt5RFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt5RFIDPower.Location = New System.Drawing.Point(160, 62)
        Me.txtAnt5RFIDPower.Name = "txtAnt5RFIDPower"
        Me.txtAnt5RFIDPower.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt5RFIDPower.TabIndex = 94
        '
        'cbEnableAnt5
        '
        Me.cbEnableAnt5.AutoSize = True
        Me.cbEnableAnt5.Location = New System.Drawing.Point(49, 79)
        Me.cbEnableAnt5.Name = "cbEnableAnt5"
        Me.cbEnableAnt5.Size = New System.Drawing.Size(64, 17)
        Me.cbEnableAnt5.TabIndex = 115
        Me.cbEnableAnt5.Text = "Enable"
        Me.cbEnableAnt5.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(162, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 24)
        Me.Label13.TabIndex = 93
        Me.Label13.Text = "Power"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(237, 116)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 24)
        Me.Label14.TabIndex = 98
        Me.Label14.Text = "dBm"
        '
        'txtAnt5RxSensitivity
        '
        Me.txtAnt5RxSensitivity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt5RxSensitivity.Location = New System.Drawing.Point(320, 59)
        Me.txtAnt5RxSensitivity.Name = "txtAnt5RxSensitivity"
        Me.txtAnt5RxSensitivity.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt5RxSensitivity.TabIndex = 96
        '
        'txtAnt8RxSensitivity
        '
        Me.txtAnt8RxSensitivity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt8RxSensitivity.Location = New System.Drawing.Point(320, 213)
        Me.txtAnt8RxSensitivity.Name = "txtAnt8RxSensitivity"
        Me.txtAnt8RxSensitivity.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt8RxSensitivity.TabIndex = 112
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(397, 116)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 24)
        Me.Label15.TabIndex = 102
        Me.Label15.Text = "dBm"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(237, 216)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 24)
        Me.Label17.TabIndex = 114
        Me.Label17.Text = "dBm"
        '
        'txtAnt6RFIDPower
        '
        Me.txtAnt6RFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt6RFIDPower.Location = New System.Drawing.Point(160, 113)
        Me.txtAnt6RFIDPower.Name = "txtAnt6RFIDPower"
        Me.txtAnt6RFIDPower.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt6RFIDPower.TabIndex = 100
        '
        'lblAntenna8
        '
        Me.lblAntenna8.AutoSize = True
        Me.lblAntenna8.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntenna8.Location = New System.Drawing.Point(45, 208)
        Me.lblAntenna8.Name = "lblAntenna8"
        Me.lblAntenna8.Size = New System.Drawing.Size(101, 24)
        Me.lblAntenna8.TabIndex = 110
        Me.lblAntenna8.Text = "Antenna 8"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(310, 21)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(102, 24)
        Me.Label19.TabIndex = 99
        Me.Label19.Text = "Sensitivity"
        '
        'txtAnt8RFIDPower
        '
        Me.txtAnt8RFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt8RFIDPower.Location = New System.Drawing.Point(160, 213)
        Me.txtAnt8RFIDPower.Name = "txtAnt8RFIDPower"
        Me.txtAnt8RFIDPower.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt8RFIDPower.TabIndex = 111
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(397, 62)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 24)
        Me.Label20.TabIndex = 104
        Me.Label20.Text = "dBm"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(397, 216)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(49, 24)
        Me.Label21.TabIndex = 113
        Me.Label21.Text = "dBm"
        '
        'txtAnt6RxSensitivity
        '
        Me.txtAnt6RxSensitivity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt6RxSensitivity.Location = New System.Drawing.Point(320, 113)
        Me.txtAnt6RxSensitivity.Name = "txtAnt6RxSensitivity"
        Me.txtAnt6RxSensitivity.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt6RxSensitivity.TabIndex = 101
        '
        'txtAnt7RxSensitivity
        '
        Me.txtAnt7RxSensitivity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt7RxSensitivity.Location = New System.Drawing.Point(320, 161)
        Me.txtAnt7RxSensitivity.Name = "txtAnt7RxSensitivity"
        Me.txtAnt7RxSensitivity.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt7RxSensitivity.TabIndex = 107
        '
        'lblAntenna6
        '
        Me.lblAntenna6.AutoSize = True
        Me.lblAntenna6.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntenna6.Location = New System.Drawing.Point(45, 104)
        Me.lblAntenna6.Name = "lblAntenna6"
        Me.lblAntenna6.Size = New System.Drawing.Size(101, 24)
        Me.lblAntenna6.TabIndex = 103
        Me.lblAntenna6.Text = "Antenna 6"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(237, 164)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 24)
        Me.Label23.TabIndex = 109
        Me.Label23.Text = "dBm"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(397, 164)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(49, 24)
        Me.Label24.TabIndex = 108
        Me.Label24.Text = "dBm"
        '
        'lblAntenna7
        '
        Me.lblAntenna7.AutoSize = True
        Me.lblAntenna7.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntenna7.Location = New System.Drawing.Point(45, 156)
        Me.lblAntenna7.Name = "lblAntenna7"
        Me.lblAntenna7.Size = New System.Drawing.Size(101, 24)
        Me.lblAntenna7.TabIndex = 105
        Me.lblAntenna7.Text = "Antenna 7"
        '
        'txtAnt7RFIDPower
        '
        Me.txtAnt7RFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnt7RFIDPower.Location = New System.Drawing.Point(160, 161)
        Me.txtAnt7RFIDPower.Name = "txtAnt7RFIDPower"
        Me.txtAnt7RFIDPower.Size = New System.Drawing.Size(71, 29)
        Me.txtAnt7RFIDPower.TabIndex = 106
        '
        'lblStationName
        '
        Me.lblStationName.AutoSize = True
        Me.lblStationName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStationName.Location = New System.Drawing.Point(120, 68)
        Me.lblStationName.Name = "lblStationName"
        Me.lblStationName.Size = New System.Drawing.Size(127, 24)
        Me.lblStationName.TabIndex = 3
        Me.lblStationName.Text = "Station Name"
        '
        'txtStationName
        '
        Me.txtStationName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStationName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStationName.Location = New System.Drawing.Point(253, 65)
        Me.txtStationName.MaxLength = 20
        Me.txtStationName.Name = "txtStationName"
        Me.txtStationName.Size = New System.Drawing.Size(258, 29)
        Me.txtStationName.TabIndex = 4
        '
        'lblRescanResetTimer
        '
        Me.lblRescanResetTimer.AutoSize = True
        Me.lblRescanResetTimer.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRescanResetTimer.Location = New System.Drawing.Point(310, 285)
        Me.lblRescanResetTimer.Name = "lblRescanResetTimer"
        Me.lblRescanResetTimer.Size = New System.Drawing.Size(227, 24)
        Me.lblRescanResetTimer.TabIndex = 113
        Me.lblRescanResetTimer.Text = "Rescan Reset Timer (min)"
        '
        'txtRescanResetTimer
        '
        Me.txtRescanResetTimer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRescanResetTimer.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRescanResetTimer.Location = New System.Drawing.Point(378, 312)
        Me.txtRescanResetTimer.Name = "txtRescanResetTimer"
        Me.txtRescanResetTimer.Size = New System.Drawing.Size(80, 29)
        Me.txtRescanResetTimer.TabIndex = 114
        Me.txtRescanResetTimer.Text = "0"
        '
        'txtDisableReadTmr
        '
        Me.txtDisableReadTmr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDisableReadTmr.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisableReadTmr.Location = New System.Drawing.Point(378, 232)
        Me.txtDisableReadTmr.Name = "txtDisableReadTmr"
        Me.txtDisableReadTmr.Size = New System.Drawing.Size(80, 29)
        Me.txtDisableReadTmr.TabIndex = 112
        Me.txtDisableReadTmr.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(310, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(233, 24)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Disable Read Timer (min)"
        '
        'lblMaxTags
        '
        Me.lblMaxTags.AutoSize = True
        Me.lblMaxTags.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxTags.Location = New System.Drawing.Point(147, 115)
        Me.lblMaxTags.Name = "lblMaxTags"
        Me.lblMaxTags.Size = New System.Drawing.Size(263, 24)
        Me.lblMaxTags.TabIndex = 109
        Me.lblMaxTags.Text = "Assembly List Suffix(es) 1"
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.Label7)
        Me.tabGeneral.Controls.Add(Me.txtDupTagReportTimer)
        Me.tabGeneral.Controls.Add(Me.lblTimeResetCounter)
        Me.tabGeneral.Controls.Add(Me.txtTagCountResetTimer)
        Me.tabGeneral.Controls.Add(Me.txtAssemblySuffixes)
        Me.tabGeneral.Controls.Add(Me.lblRescanResetTimer)
        Me.tabGeneral.Controls.Add(Me.txtRescanResetTimer)
        Me.tabGeneral.Controls.Add(Me.txtDisableReadTmr)
        Me.tabGeneral.Controls.Add(Me.Label1)
        Me.tabGeneral.Controls.Add(Me.lblMaxTags)
        Me.tabGeneral.Controls.Add(Me.lblStationName)
        Me.tabGeneral.Controls.Add(Me.txtStationName)
        Me.tabGeneral.Controls.Add(Me.lblHostIPAdrs)
        Me.tabGeneral.Controls.Add(Me.txtCoreEndpointName)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 5)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(564, 359)
        Me.tabGeneral.TabIndex = 2
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(25, 285)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(241, 24)
        Me.Label7.TabIndex = 118
        Me.Label7.Text = "Dup Tag Report Timer(min)"
        '
        'txtDupTagReportTimer
        '
        Me.txtDupTagReportTimer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDupTagReportTimer.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDupTagReportTimer.Location = New System.Drawing.Point(96, 312)
        Me.txtDupTagReportTimer.Name = "txtDupTagReportTimer"
        Me.txtDupTagReportTimer.Size = New System.Drawing.Size(70, 29)
        Me.txtDupTagReportTimer.TabIndex = 119
        Me.txtDupTagReportTimer.Text = "0"
        '
        'lblTimeResetCounter
        '
        Me.lblTimeResetCounter.AutoSize = True
        Me.lblTimeResetCounter.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeResetCounter.Location = New System.Drawing.Point(15, 196)
        Me.lblTimeResetCounter.Name = "lblTimeResetCounter"
        Me.lblTimeResetCounter.Size = New System.Drawing.Size(266, 24)
        Me.lblTimeResetCounter.TabIndex = 116
        Me.lblTimeResetCounter.Text = "Tag Count Reset Timer(min)"
        '
        'txtTagCountResetTimer
        '
        Me.txtTagCountResetTimer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTagCountResetTimer.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTagCountResetTimer.Location = New System.Drawing.Point(92, 232)
        Me.txtTagCountResetTimer.Name = "txtTagCountResetTimer"
        Me.txtTagCountResetTimer.Size = New System.Drawing.Size(74, 29)
        Me.txtTagCountResetTimer.TabIndex = 117
        Me.txtTagCountResetTimer.Text = "1440"
        '
        'txtAssemblySuffixes
        '
        Me.txtAssemblySuffixes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAssemblySuffixes.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssemblySuffixes.Location = New System.Drawing.Point(150, 142)
        Me.txtAssemblySuffixes.MaxLength = 20
        Me.txtAssemblySuffixes.Name = "txtAssemblySuffixes"
        Me.txtAssemblySuffixes.Size = New System.Drawing.Size(258, 29)
        Me.txtAssemblySuffixes.TabIndex = 115
        '
        'tbcPanels
        '
        Me.tbcPanels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcPanels.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tbcPanels.Controls.Add(Me.tabGeneral)
        Me.tbcPanels.Controls.Add(Me.tabRFIDReader)
        Me.tbcPanels.Controls.Add(Me.tabSecurity)
        Me.tbcPanels.Controls.Add(Me.tabDatabase)
        Me.tbcPanels.Controls.Add(Me.tabEmailNotification)
        Me.tbcPanels.Controls.Add(Me.tabIO)
        Me.tbcPanels.ItemSize = New System.Drawing.Size(0, 1)
        Me.tbcPanels.Location = New System.Drawing.Point(197, 40)
        Me.tbcPanels.Name = "tbcPanels"
        Me.tbcPanels.SelectedIndex = 0
        Me.tbcPanels.Size = New System.Drawing.Size(572, 368)
        Me.tbcPanels.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbcPanels.TabIndex = 108
        Me.tbcPanels.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(45, 356)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(106, 16)
        Me.lblVersion.TabIndex = 110
        Me.lblVersion.Text = "Software Version"
        '
        'chkMsgToggle
        '
        Me.chkMsgToggle.Font = New System.Drawing.Font("Arial", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMsgToggle.Location = New System.Drawing.Point(31, 411)
        Me.chkMsgToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMsgToggle.Name = "chkMsgToggle"
        Me.chkMsgToggle.Size = New System.Drawing.Size(145, 61)
        Me.chkMsgToggle.TabIndex = 111
        Me.chkMsgToggle.Text = "Settng to True be displayed MsgBox" & Global.Microsoft.VisualBasic.ChrW(9) & "Setting to False only be written to Log Fil" &
    "e"
        Me.chkMsgToggle.UseVisualStyleBackColor = True
        '
        'FrmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 482)
        Me.Controls.Add(Me.cbEnableVerboseLogging)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblOptionName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblSeparator)
        Me.Controls.Add(Me.tlpMenu)
        Me.Controls.Add(Me.tbcPanels)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.chkMsgToggle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOptions"
        Me.Text = "Options"
        Me.tabDatabase.ResumeLayout(False)
        Me.tabDatabase.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabSecurity.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tlpMenu.ResumeLayout(False)
        Me.tabIO.ResumeLayout(False)
        Me.tabIO.PerformLayout()
        Me.tabEmailNotification.ResumeLayout(False)
        Me.tabEmailNotification.PerformLayout()
        Me.tabRFIDReader.ResumeLayout(False)
        Me.tabRFIDReader.PerformLayout()
        CType(Me.tabAntenna, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAntenna.ResumeLayout(False)
        Me.tabOneToFour.ResumeLayout(False)
        Me.tabOneToFour.PerformLayout()
        Me.tabFiveToEight.ResumeLayout(False)
        Me.tabFiveToEight.PerformLayout()
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.tbcPanels.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
