Imports App2

Namespace VisibilityStation
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.lblOptionName = New System.Windows.Forms.Label
        Me.lblSeparator = New System.Windows.Forms.Label
        Me.tabActivation = New System.Windows.Forms.TabPage
        Me.lblValidLicense = New System.Windows.Forms.Label
        Me.lblActivationCode = New System.Windows.Forms.Label
        Me.txtActivationCode = New System.Windows.Forms.TextBox
        Me.txtLicenseKey = New System.Windows.Forms.TextBox
        Me.lblLicenseKey = New System.Windows.Forms.Label
        Me.btnCheckLicense = New System.Windows.Forms.Button
        Me.tabRG900RFID = New System.Windows.Forms.TabPage
        Me.cbxUseMultiAntenna = New System.Windows.Forms.CheckBox
        Me.lblRG900SerialNumber = New System.Windows.Forms.Label
        Me.cboRG900SerialNumber = New System.Windows.Forms.ComboBox
        Me.lblRG900Power = New System.Windows.Forms.Label
        Me.txtRG900Power = New System.Windows.Forms.TextBox
        Me.lblRG900PowerUoM = New System.Windows.Forms.Label
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSQLConnectionString = New System.Windows.Forms.TextBox
        Me.btnSQLTest = New System.Windows.Forms.Button
        Me.lblHostIPAdrs = New System.Windows.Forms.Label
        Me.txtHostIPAdrs = New System.Windows.Forms.TextBox
        Me.cbEnableVerboseLogging = New System.Windows.Forms.CheckBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._components)
        Me.oskbOptions = New RenleTro.OnScreenKeyboardButton
        Me.tbcOptions = New System.Windows.Forms.TabControl
        Me.tabSecurity = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblCurrentPassword = New System.Windows.Forms.Label
        Me.btnSetNewPassword = New System.Windows.Forms.Button
        Me.txtNewPassword2 = New System.Windows.Forms.TextBox
        Me.lblNewPassword2 = New System.Windows.Forms.Label
        Me.txtNewPassword1 = New System.Windows.Forms.TextBox
        Me.lblNewPassword1 = New System.Windows.Forms.Label
        Me.txtCurrentPassword = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtPassword2Current = New System.Windows.Forms.TextBox
        Me.txtPassword2New1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPassword2New2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnSetNewPassword2 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpMenu = New System.Windows.Forms.TableLayoutPanel
        Me.btnActivation = New System.Windows.Forms.Button
        Me.btnSecurity = New System.Windows.Forms.Button
        Me.btnRG900RFID = New System.Windows.Forms.Button
        Me.btnGeneral = New System.Windows.Forms.Button
        Me.lblVersion = New System.Windows.Forms.Label
        Me.chkReWMJ = New System.Windows.Forms.CheckBox
        Me.tabActivation.SuspendLayout()
        Me.tabRG900RFID.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tbcOptions.SuspendLayout()
        Me.tabSecurity.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tlpMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOptionName
        '
        Me.lblOptionName.Anchor = CType(EmbeddedResourceReader.ReadInt32(3196), System.Windows.Forms.AnchorStyles)
        Me.lblOptionName.BackColor = InstanceHolder1122.Invoke()
        Me.lblOptionName.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3200), CType(EmbeddedResourceReader.ReadInt32(3204), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3208), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3212)))
        Me.lblOptionName.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3216), EmbeddedResourceReader.ReadInt32(3220))
        Me.lblOptionName.Margin = New System.Windows.Forms.Padding(EmbeddedResourceReader.ReadInt32(3224))
        Me.lblOptionName.Name = ResourceStrings.GetString(5646)
        Me.lblOptionName.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3228), EmbeddedResourceReader.ReadInt32(3232))
        Me.lblOptionName.TabIndex = EmbeddedResourceReader.ReadInt32(3236)
        Me.lblOptionName.Text = ResourceStrings.GetString(5673)
        '
        'lblSeparator
        '
        Me.lblSeparator.Anchor = CType(EmbeddedResourceReader.ReadInt32(3240), System.Windows.Forms.AnchorStyles)
        Me.lblSeparator.BorderStyle = CType(EmbeddedResourceReader.ReadInt32(3244), System.Windows.Forms.BorderStyle)
        Me.lblSeparator.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3248), EmbeddedResourceReader.ReadInt32(3252))
        Me.lblSeparator.Name = ResourceStrings.GetString(2890)
        Me.lblSeparator.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3256), EmbeddedResourceReader.ReadInt32(3260))
        Me.lblSeparator.TabIndex = EmbeddedResourceReader.ReadInt32(3264)
        '
        'tabActivation
        '
        Me.tabActivation.Controls.Add(Me.lblValidLicense)
        Me.tabActivation.Controls.Add(Me.lblActivationCode)
        Me.tabActivation.Controls.Add(Me.txtActivationCode)
        Me.tabActivation.Controls.Add(Me.txtLicenseKey)
        Me.tabActivation.Controls.Add(Me.lblLicenseKey)
        Me.tabActivation.Controls.Add(Me.btnCheckLicense)
        Me.tabActivation.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3268), EmbeddedResourceReader.ReadInt32(3272))
        Me.tabActivation.Name = ResourceStrings.GetString(5734)
        Me.tabActivation.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3276), EmbeddedResourceReader.ReadInt32(3280))
        Me.tabActivation.TabIndex = EmbeddedResourceReader.ReadInt32(3284)
        Me.tabActivation.Text = ResourceStrings.GetString(5761)
        Me.tabActivation.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3288) <> 0
        '
        'lblValidLicense
        '
        Me.lblValidLicense.AutoSize = EmbeddedResourceReader.ReadInt32(3292) <> 0
        Me.lblValidLicense.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3296), CType(EmbeddedResourceReader.ReadInt32(3300), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3304), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3308)))
        Me.lblValidLicense.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3312), EmbeddedResourceReader.ReadInt32(3316))
        Me.lblValidLicense.Name = ResourceStrings.GetString(5782)
        Me.lblValidLicense.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3320), EmbeddedResourceReader.ReadInt32(3324))
        Me.lblValidLicense.TabIndex = EmbeddedResourceReader.ReadInt32(3328)
        Me.lblValidLicense.Text = ResourceStrings.GetString(5813)
        '
        'lblActivationCode
        '
        Me.lblActivationCode.AutoSize = EmbeddedResourceReader.ReadInt32(3332) <> 0
        Me.lblActivationCode.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3336), CType(EmbeddedResourceReader.ReadInt32(3340), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3344), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3348)))
        Me.lblActivationCode.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3352), EmbeddedResourceReader.ReadInt32(3356))
        Me.lblActivationCode.Name = ResourceStrings.GetString(5842)
        Me.lblActivationCode.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3360), EmbeddedResourceReader.ReadInt32(3364))
        Me.lblActivationCode.TabIndex = EmbeddedResourceReader.ReadInt32(3368)
        Me.lblActivationCode.Text = ResourceStrings.GetString(5877)
        '
        'txtActivationCode
        '
        Me.txtActivationCode.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3372), EmbeddedResourceReader.ReadInt32(3376))
        Me.txtActivationCode.Name = ResourceStrings.GetString(5908)
        Me.txtActivationCode.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3380), EmbeddedResourceReader.ReadInt32(3384))
        Me.txtActivationCode.TabIndex = EmbeddedResourceReader.ReadInt32(3388)
        '
        'txtLicenseKey
        '
        Me.txtLicenseKey.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3392), CType(EmbeddedResourceReader.ReadInt32(3396), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3400), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3404)))
        Me.txtLicenseKey.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3408), EmbeddedResourceReader.ReadInt32(3412))
        Me.txtLicenseKey.Multiline = EmbeddedResourceReader.ReadInt32(3416) <> 0
        Me.txtLicenseKey.Name = ResourceStrings.GetString(5943)
        Me.txtLicenseKey.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3420), EmbeddedResourceReader.ReadInt32(3424))
        Me.txtLicenseKey.TabIndex = EmbeddedResourceReader.ReadInt32(3428)
        '
        'lblLicenseKey
        '
        Me.lblLicenseKey.AutoSize = EmbeddedResourceReader.ReadInt32(3432) <> 0
        Me.lblLicenseKey.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3436), CType(EmbeddedResourceReader.ReadInt32(3440), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3444), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3448)))
        Me.lblLicenseKey.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3452), EmbeddedResourceReader.ReadInt32(3456))
        Me.lblLicenseKey.Name = ResourceStrings.GetString(5970)
        Me.lblLicenseKey.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3460), EmbeddedResourceReader.ReadInt32(3464))
        Me.lblLicenseKey.TabIndex = EmbeddedResourceReader.ReadInt32(3468)
        Me.lblLicenseKey.Text = ResourceStrings.GetString(5997)
        '
        'btnCheckLicense
        '
        Me.btnCheckLicense.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3472), CType(EmbeddedResourceReader.ReadInt32(3476), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3480), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3484)))
        Me.btnCheckLicense.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3488), EmbeddedResourceReader.ReadInt32(3492))
        Me.btnCheckLicense.Name = ResourceStrings.GetString(6020)
        Me.btnCheckLicense.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3496), EmbeddedResourceReader.ReadInt32(3500))
        Me.btnCheckLicense.TabIndex = EmbeddedResourceReader.ReadInt32(3504)
        Me.btnCheckLicense.Text = ResourceStrings.GetString(6051)
        Me.btnCheckLicense.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3508) <> 0
        '
        'tabRG900RFID
        '
        Me.tabRG900RFID.Controls.Add(Me.cbxUseMultiAntenna)
        Me.tabRG900RFID.Controls.Add(Me.lblRG900SerialNumber)
        Me.tabRG900RFID.Controls.Add(Me.cboRG900SerialNumber)
        Me.tabRG900RFID.Controls.Add(Me.lblRG900Power)
        Me.tabRG900RFID.Controls.Add(Me.txtRG900Power)
        Me.tabRG900RFID.Controls.Add(Me.lblRG900PowerUoM)
        Me.tabRG900RFID.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3512), EmbeddedResourceReader.ReadInt32(3516))
        Me.tabRG900RFID.Name = ResourceStrings.GetString(6078)
        Me.tabRG900RFID.Padding = New System.Windows.Forms.Padding(EmbeddedResourceReader.ReadInt32(3520))
        Me.tabRG900RFID.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3524), EmbeddedResourceReader.ReadInt32(3528))
        Me.tabRG900RFID.TabIndex = EmbeddedResourceReader.ReadInt32(3532)
        Me.tabRG900RFID.Text = ResourceStrings.GetString(6103)
        Me.tabRG900RFID.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3536) <> 0
        '
        'cbxUseMultiAntenna
        '
        Me.cbxUseMultiAntenna.Appearance = CType(EmbeddedResourceReader.ReadInt32(3540), System.Windows.Forms.Appearance)
        Me.cbxUseMultiAntenna.AutoSize = EmbeddedResourceReader.ReadInt32(3544) <> 0
        Me.cbxUseMultiAntenna.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3548), CType(EmbeddedResourceReader.ReadInt32(3552), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3556), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3560)))
        Me.cbxUseMultiAntenna.ForeColor = InstanceHolder0684.Invoke()
        Me.cbxUseMultiAntenna.ImageAlign = CType(EmbeddedResourceReader.ReadInt32(3564), System.Drawing.ContentAlignment)
        Me.cbxUseMultiAntenna.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3568), EmbeddedResourceReader.ReadInt32(3572))
        Me.cbxUseMultiAntenna.Name = ResourceStrings.GetString(6124)
        Me.cbxUseMultiAntenna.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3576), EmbeddedResourceReader.ReadInt32(3580))
        Me.cbxUseMultiAntenna.TabIndex = EmbeddedResourceReader.ReadInt32(3584)
        Me.cbxUseMultiAntenna.Text = ResourceStrings.GetString(6161)
        Me.cbxUseMultiAntenna.TextImageRelation = CType(EmbeddedResourceReader.ReadInt32(3588), System.Windows.Forms.TextImageRelation)
        Me.cbxUseMultiAntenna.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3592) <> 0
        '
        'lblRG900SerialNumber
        '
        Me.lblRG900SerialNumber.AutoSize = EmbeddedResourceReader.ReadInt32(3596) <> 0
        Me.lblRG900SerialNumber.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3600), CType(EmbeddedResourceReader.ReadInt32(3604), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3608), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3612)))
        Me.lblRG900SerialNumber.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3616), EmbeddedResourceReader.ReadInt32(3620))
        Me.lblRG900SerialNumber.Name = ResourceStrings.GetString(6188)
        Me.lblRG900SerialNumber.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3624), EmbeddedResourceReader.ReadInt32(3628))
        Me.lblRG900SerialNumber.TabIndex = EmbeddedResourceReader.ReadInt32(3632)
        Me.lblRG900SerialNumber.Text = ResourceStrings.GetString(6229)
        '
        'cboRG900SerialNumber
        '
        Me.cboRG900SerialNumber.DropDownStyle = CType(EmbeddedResourceReader.ReadInt32(3636), System.Windows.Forms.ComboBoxStyle)
        Me.cboRG900SerialNumber.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3640), CType(EmbeddedResourceReader.ReadInt32(3644), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3648), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3652)))
        Me.cboRG900SerialNumber.FormattingEnabled = EmbeddedResourceReader.ReadInt32(3656) <> 0
        Me.cboRG900SerialNumber.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3660), EmbeddedResourceReader.ReadInt32(3664))
        Me.cboRG900SerialNumber.Name = ResourceStrings.GetString(6248)
        Me.cboRG900SerialNumber.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3668), EmbeddedResourceReader.ReadInt32(3672))
        Me.cboRG900SerialNumber.TabIndex = EmbeddedResourceReader.ReadInt32(3676)
        '
        'lblRG900Power
        '
        Me.lblRG900Power.AutoSize = EmbeddedResourceReader.ReadInt32(3680) <> 0
        Me.lblRG900Power.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3684), CType(EmbeddedResourceReader.ReadInt32(3688), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3692), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3696)))
        Me.lblRG900Power.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3700), EmbeddedResourceReader.ReadInt32(3704))
        Me.lblRG900Power.Name = ResourceStrings.GetString(6289)
        Me.lblRG900Power.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3708), EmbeddedResourceReader.ReadInt32(3712))
        Me.lblRG900Power.TabIndex = EmbeddedResourceReader.ReadInt32(3716)
        Me.lblRG900Power.Text = ResourceStrings.GetString(6316)
        '
        'txtRG900Power
        '
        Me.txtRG900Power.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3720), CType(EmbeddedResourceReader.ReadInt32(3724), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3728), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3732)))
        Me.txtRG900Power.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3736), EmbeddedResourceReader.ReadInt32(3740))
        Me.txtRG900Power.Name = ResourceStrings.GetString(6329)
        Me.txtRG900Power.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3744), EmbeddedResourceReader.ReadInt32(3748))
        Me.txtRG900Power.TabIndex = EmbeddedResourceReader.ReadInt32(3752)
        '
        'lblRG900PowerUoM
        '
        Me.lblRG900PowerUoM.AutoSize = EmbeddedResourceReader.ReadInt32(3756) <> 0
        Me.lblRG900PowerUoM.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3760), CType(EmbeddedResourceReader.ReadInt32(3764), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3768), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3772)))
        Me.lblRG900PowerUoM.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3776), EmbeddedResourceReader.ReadInt32(3780))
        Me.lblRG900PowerUoM.Name = ResourceStrings.GetString(6356)
        Me.lblRG900PowerUoM.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3784), EmbeddedResourceReader.ReadInt32(3788))
        Me.lblRG900PowerUoM.TabIndex = EmbeddedResourceReader.ReadInt32(3792)
        Me.lblRG900PowerUoM.Text = ResourceStrings.GetString(6389)
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.chkReWMJ)
        Me.tabGeneral.Controls.Add(Me.Label1)
        Me.tabGeneral.Controls.Add(Me.txtSQLConnectionString)
        Me.tabGeneral.Controls.Add(Me.btnSQLTest)
        Me.tabGeneral.Controls.Add(Me.lblHostIPAdrs)
        Me.tabGeneral.Controls.Add(Me.txtHostIPAdrs)
        Me.tabGeneral.Controls.Add(Me.cbEnableVerboseLogging)
        Me.tabGeneral.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3796), EmbeddedResourceReader.ReadInt32(3800))
        Me.tabGeneral.Name = ResourceStrings.GetString(6396)
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(EmbeddedResourceReader.ReadInt32(3804))
        Me.tabGeneral.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3808), EmbeddedResourceReader.ReadInt32(3812))
        Me.tabGeneral.TabIndex = EmbeddedResourceReader.ReadInt32(3816)
        Me.tabGeneral.Text = ResourceStrings.GetString(6417)
        Me.tabGeneral.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3820) <> 0
        '
        'Label1
        '
        Me.Label1.AutoSize = EmbeddedResourceReader.ReadInt32(3824) <> 0
        Me.Label1.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3828), CType(EmbeddedResourceReader.ReadInt32(3832), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3836), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3840)))
        Me.Label1.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3844), EmbeddedResourceReader.ReadInt32(3848))
        Me.Label1.Name = ResourceStrings.GetString(6432)
        Me.Label1.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3852), EmbeddedResourceReader.ReadInt32(3856))
        Me.Label1.TabIndex = EmbeddedResourceReader.ReadInt32(3860)
        Me.Label1.Text = ResourceStrings.GetString(6445)
        Me.Label1.Visible = EmbeddedResourceReader.ReadInt32(3864) <> 0
        '
        'txtSQLConnectionString
        '
        Me.txtSQLConnectionString.Anchor = CType(EmbeddedResourceReader.ReadInt32(3868), System.Windows.Forms.AnchorStyles)
        Me.txtSQLConnectionString.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3872), CType(EmbeddedResourceReader.ReadInt32(3876), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3880), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3884)))
        Me.txtSQLConnectionString.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3888), EmbeddedResourceReader.ReadInt32(3892))
        Me.txtSQLConnectionString.Name = ResourceStrings.GetString(6510)
        Me.txtSQLConnectionString.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3896), EmbeddedResourceReader.ReadInt32(3900))
        Me.txtSQLConnectionString.TabIndex = EmbeddedResourceReader.ReadInt32(3904)
        Me.txtSQLConnectionString.Visible = EmbeddedResourceReader.ReadInt32(3908) <> 0
        '
        'btnSQLTest
        '
        Me.btnSQLTest.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3912), CType(EmbeddedResourceReader.ReadInt32(3916), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3920), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3924)))
        Me.btnSQLTest.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3928), EmbeddedResourceReader.ReadInt32(3932))
        Me.btnSQLTest.Name = ResourceStrings.GetString(6555)
        Me.btnSQLTest.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3936), EmbeddedResourceReader.ReadInt32(3940))
        Me.btnSQLTest.TabIndex = EmbeddedResourceReader.ReadInt32(3944)
        Me.btnSQLTest.Text = ResourceStrings.GetString(6576)
        Me.btnSQLTest.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3948) <> 0
        Me.btnSQLTest.Visible = EmbeddedResourceReader.ReadInt32(3952) <> 0
        '
        'lblHostIPAdrs
        '
        Me.lblHostIPAdrs.AutoSize = EmbeddedResourceReader.ReadInt32(3956) <> 0
        Me.lblHostIPAdrs.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3960), CType(EmbeddedResourceReader.ReadInt32(3964), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3968), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3972)))
        Me.lblHostIPAdrs.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3976), EmbeddedResourceReader.ReadInt32(3980))
        Me.lblHostIPAdrs.Name = ResourceStrings.GetString(6621)
        Me.lblHostIPAdrs.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3984), EmbeddedResourceReader.ReadInt32(3988))
        Me.lblHostIPAdrs.TabIndex = EmbeddedResourceReader.ReadInt32(3992)
        Me.lblHostIPAdrs.Text = ResourceStrings.GetString(6648)
        '
        'txtHostIPAdrs
        '
        Me.txtHostIPAdrs.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3996), CType(EmbeddedResourceReader.ReadInt32(4000), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4004), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4008)))
        Me.txtHostIPAdrs.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4012), EmbeddedResourceReader.ReadInt32(4016))
        Me.txtHostIPAdrs.Name = ResourceStrings.GetString(6681)
        Me.txtHostIPAdrs.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4020), EmbeddedResourceReader.ReadInt32(4024))
        Me.txtHostIPAdrs.TabIndex = EmbeddedResourceReader.ReadInt32(4028)
        '
        'cbEnableVerboseLogging
        '
        Me.cbEnableVerboseLogging.Appearance = CType(EmbeddedResourceReader.ReadInt32(4032), System.Windows.Forms.Appearance)
        Me.cbEnableVerboseLogging.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(4036), System.Windows.Forms.FlatStyle)
        Me.cbEnableVerboseLogging.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4040), CType(EmbeddedResourceReader.ReadInt32(4044), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4048), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4052)))
        Me.cbEnableVerboseLogging.ImageAlign = CType(EmbeddedResourceReader.ReadInt32(4056), System.Drawing.ContentAlignment)
        Me.cbEnableVerboseLogging.ImageIndex = EmbeddedResourceReader.ReadInt32(4060)
        Me.cbEnableVerboseLogging.ImageList = Me.ImageList1
        Me.cbEnableVerboseLogging.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4064), EmbeddedResourceReader.ReadInt32(4068))
        Me.cbEnableVerboseLogging.Name = ResourceStrings.GetString(6708)
        Me.cbEnableVerboseLogging.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4072), EmbeddedResourceReader.ReadInt32(4076))
        Me.cbEnableVerboseLogging.TabIndex = EmbeddedResourceReader.ReadInt32(4080)
        Me.cbEnableVerboseLogging.Text = ResourceStrings.GetString(6753)
        Me.cbEnableVerboseLogging.TextAlign = CType(EmbeddedResourceReader.ReadInt32(4084), System.Drawing.ContentAlignment)
        Me.cbEnableVerboseLogging.TextImageRelation = CType(EmbeddedResourceReader.ReadInt32(4088), System.Windows.Forms.TextImageRelation)
        Me.cbEnableVerboseLogging.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4092) <> 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject(ResourceStrings.GetString(6798)), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(EmbeddedResourceReader.ReadInt32(4096), ResourceStrings.GetString(6843))
        Me.ImageList1.Images.SetKeyName(EmbeddedResourceReader.ReadInt32(4100), ResourceStrings.GetString(6864))
        '
        'oskbOptions
        '
        Me.oskbOptions.Anchor = CType(EmbeddedResourceReader.ReadInt32(4104), System.Windows.Forms.AnchorStyles)
        InstanceHolder0263.Invoke(Me.oskbOptions, Nothing)
        Me.oskbOptions.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4108), EmbeddedResourceReader.ReadInt32(4112))
        Me.oskbOptions.Name = ResourceStrings.GetString(6887)
        Me.oskbOptions.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4116), EmbeddedResourceReader.ReadInt32(4120))
        Me.oskbOptions.TabIndex = EmbeddedResourceReader.ReadInt32(4124)
        '
        'tbcOptions
        '
        Me.tbcOptions.Anchor = CType(EmbeddedResourceReader.ReadInt32(4128), System.Windows.Forms.AnchorStyles)
        Me.tbcOptions.Appearance = CType(EmbeddedResourceReader.ReadInt32(4132), System.Windows.Forms.TabAppearance)
        Me.tbcOptions.Controls.Add(Me.tabGeneral)
        Me.tbcOptions.Controls.Add(Me.tabRG900RFID)
        Me.tbcOptions.Controls.Add(Me.tabActivation)
        Me.tbcOptions.Controls.Add(Me.tabSecurity)
        Me.tbcOptions.ItemSize = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4136), EmbeddedResourceReader.ReadInt32(4140))
        Me.tbcOptions.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4144), EmbeddedResourceReader.ReadInt32(4148))
        Me.tbcOptions.Name = ResourceStrings.GetString(6910)
        Me.tbcOptions.SelectedIndex = EmbeddedResourceReader.ReadInt32(4152)
        Me.tbcOptions.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4156), EmbeddedResourceReader.ReadInt32(4160))
        Me.tbcOptions.SizeMode = CType(EmbeddedResourceReader.ReadInt32(4164), System.Windows.Forms.TabSizeMode)
        Me.tbcOptions.TabIndex = EmbeddedResourceReader.ReadInt32(4168)
        Me.tbcOptions.TabStop = EmbeddedResourceReader.ReadInt32(4172) <> 0
        '
        'tabSecurity
        '
        Me.tabSecurity.Controls.Add(Me.GroupBox1)
        Me.tabSecurity.Controls.Add(Me.GroupBox2)
        Me.tabSecurity.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4176), EmbeddedResourceReader.ReadInt32(4180))
        Me.tabSecurity.Name = ResourceStrings.GetString(6931)
        Me.tabSecurity.Padding = New System.Windows.Forms.Padding(EmbeddedResourceReader.ReadInt32(4184))
        Me.tabSecurity.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4188), EmbeddedResourceReader.ReadInt32(4192))
        Me.tabSecurity.TabIndex = EmbeddedResourceReader.ReadInt32(4196)
        Me.tabSecurity.Text = ResourceStrings.GetString(6954)
        Me.tabSecurity.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4200) <> 0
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
        Me.GroupBox1.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4204), CType(EmbeddedResourceReader.ReadInt32(4208), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4212), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4216)))
        Me.GroupBox1.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4220), EmbeddedResourceReader.ReadInt32(4224))
        Me.GroupBox1.Name = ResourceStrings.GetString(6973)
        Me.GroupBox1.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4228), EmbeddedResourceReader.ReadInt32(4232))
        Me.GroupBox1.TabIndex = EmbeddedResourceReader.ReadInt32(4236)
        Me.GroupBox1.TabStop = EmbeddedResourceReader.ReadInt32(4240) <> 0
        Me.GroupBox1.Text = ResourceStrings.GetString(6992)
        '
        'lblCurrentPassword
        '
        Me.lblCurrentPassword.AutoSize = EmbeddedResourceReader.ReadInt32(4244) <> 0
        Me.lblCurrentPassword.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4248), CType(EmbeddedResourceReader.ReadInt32(4252), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4256), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4260)))
        Me.lblCurrentPassword.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4264), EmbeddedResourceReader.ReadInt32(4268))
        Me.lblCurrentPassword.Name = ResourceStrings.GetString(7025)
        Me.lblCurrentPassword.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4272), EmbeddedResourceReader.ReadInt32(4276))
        Me.lblCurrentPassword.TabIndex = EmbeddedResourceReader.ReadInt32(4280)
        Me.lblCurrentPassword.Text = ResourceStrings.GetString(7062)
        '
        'btnSetNewPassword
        '
        Me.btnSetNewPassword.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4284), CType(EmbeddedResourceReader.ReadInt32(4288), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4292), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4296)))
        Me.btnSetNewPassword.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4300), EmbeddedResourceReader.ReadInt32(4304))
        Me.btnSetNewPassword.Name = ResourceStrings.GetString(7097)
        Me.btnSetNewPassword.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4308), EmbeddedResourceReader.ReadInt32(4312))
        Me.btnSetNewPassword.TabIndex = EmbeddedResourceReader.ReadInt32(4316)
        Me.btnSetNewPassword.Text = ResourceStrings.GetString(7132)
        Me.btnSetNewPassword.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4320) <> 0
        '
        'txtNewPassword2
        '
        Me.txtNewPassword2.Anchor = CType(EmbeddedResourceReader.ReadInt32(4324), System.Windows.Forms.AnchorStyles)
        Me.txtNewPassword2.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4328), CType(EmbeddedResourceReader.ReadInt32(4332), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4336), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4340)))
        Me.txtNewPassword2.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4344), EmbeddedResourceReader.ReadInt32(4348))
        Me.txtNewPassword2.Name = ResourceStrings.GetString(7165)
        Me.txtNewPassword2.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4352))
        Me.txtNewPassword2.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4356), EmbeddedResourceReader.ReadInt32(4360))
        Me.txtNewPassword2.TabIndex = EmbeddedResourceReader.ReadInt32(4364)
        '
        'lblNewPassword2
        '
        Me.lblNewPassword2.AutoSize = EmbeddedResourceReader.ReadInt32(4368) <> 0
        Me.lblNewPassword2.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4372), CType(EmbeddedResourceReader.ReadInt32(4376), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4380), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4384)))
        Me.lblNewPassword2.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4388), EmbeddedResourceReader.ReadInt32(4392))
        Me.lblNewPassword2.Name = ResourceStrings.GetString(7196)
        Me.lblNewPassword2.RightToLeft = CType(EmbeddedResourceReader.ReadInt32(4396), System.Windows.Forms.RightToLeft)
        Me.lblNewPassword2.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4400), EmbeddedResourceReader.ReadInt32(4404))
        Me.lblNewPassword2.TabIndex = EmbeddedResourceReader.ReadInt32(4408)
        Me.lblNewPassword2.Text = ResourceStrings.GetString(7227)
        '
        'txtNewPassword1
        '
        Me.txtNewPassword1.Anchor = CType(EmbeddedResourceReader.ReadInt32(4412), System.Windows.Forms.AnchorStyles)
        Me.txtNewPassword1.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4416), CType(EmbeddedResourceReader.ReadInt32(4420), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4424), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4428)))
        Me.txtNewPassword1.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4432), EmbeddedResourceReader.ReadInt32(4436))
        Me.txtNewPassword1.Name = ResourceStrings.GetString(7272)
        Me.txtNewPassword1.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4440))
        Me.txtNewPassword1.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4444), EmbeddedResourceReader.ReadInt32(4448))
        Me.txtNewPassword1.TabIndex = EmbeddedResourceReader.ReadInt32(4452)
        '
        'lblNewPassword1
        '
        Me.lblNewPassword1.AutoSize = EmbeddedResourceReader.ReadInt32(4456) <> 0
        Me.lblNewPassword1.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4460), CType(EmbeddedResourceReader.ReadInt32(4464), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4468), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4472)))
        Me.lblNewPassword1.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4476), EmbeddedResourceReader.ReadInt32(4480))
        Me.lblNewPassword1.Name = ResourceStrings.GetString(7303)
        Me.lblNewPassword1.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4484), EmbeddedResourceReader.ReadInt32(4488))
        Me.lblNewPassword1.TabIndex = EmbeddedResourceReader.ReadInt32(4492)
        Me.lblNewPassword1.Text = ResourceStrings.GetString(7334)
        '
        'txtCurrentPassword
        '
        Me.txtCurrentPassword.Anchor = CType(EmbeddedResourceReader.ReadInt32(4496), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentPassword.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4500), CType(EmbeddedResourceReader.ReadInt32(4504), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4508), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4512)))
        Me.txtCurrentPassword.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4516), EmbeddedResourceReader.ReadInt32(4520))
        Me.txtCurrentPassword.Name = ResourceStrings.GetString(7361)
        Me.txtCurrentPassword.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4524))
        Me.txtCurrentPassword.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4528), EmbeddedResourceReader.ReadInt32(4532))
        Me.txtCurrentPassword.TabIndex = EmbeddedResourceReader.ReadInt32(4536)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtPassword2Current)
        Me.GroupBox2.Controls.Add(Me.txtPassword2New1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtPassword2New2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.btnSetNewPassword2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4540), CType(EmbeddedResourceReader.ReadInt32(4544), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4548), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4552)))
        Me.GroupBox2.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4556), EmbeddedResourceReader.ReadInt32(4560))
        Me.GroupBox2.Name = ResourceStrings.GetString(7398)
        Me.GroupBox2.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4564), EmbeddedResourceReader.ReadInt32(4568))
        Me.GroupBox2.TabIndex = EmbeddedResourceReader.ReadInt32(4572)
        Me.GroupBox2.TabStop = EmbeddedResourceReader.ReadInt32(4576) <> 0
        Me.GroupBox2.Text = ResourceStrings.GetString(7417)
        Me.GroupBox2.Visible = EmbeddedResourceReader.ReadInt32(4580) <> 0
        '
        'txtPassword2Current
        '
        Me.txtPassword2Current.Anchor = CType(EmbeddedResourceReader.ReadInt32(4584), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2Current.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4588), CType(EmbeddedResourceReader.ReadInt32(4592), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4596), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4600)))
        Me.txtPassword2Current.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4604), EmbeddedResourceReader.ReadInt32(4608))
        Me.txtPassword2Current.Name = ResourceStrings.GetString(7464)
        Me.txtPassword2Current.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4612))
        Me.txtPassword2Current.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4616), EmbeddedResourceReader.ReadInt32(4620))
        Me.txtPassword2Current.TabIndex = EmbeddedResourceReader.ReadInt32(4624)
        '
        'txtPassword2New1
        '
        Me.txtPassword2New1.Anchor = CType(EmbeddedResourceReader.ReadInt32(4628), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2New1.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4632), CType(EmbeddedResourceReader.ReadInt32(4636), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4640), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4644)))
        Me.txtPassword2New1.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4648), EmbeddedResourceReader.ReadInt32(4652))
        Me.txtPassword2New1.Name = ResourceStrings.GetString(7503)
        Me.txtPassword2New1.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4656))
        Me.txtPassword2New1.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4660), EmbeddedResourceReader.ReadInt32(4664))
        Me.txtPassword2New1.TabIndex = EmbeddedResourceReader.ReadInt32(4668)
        '
        'Label4
        '
        Me.Label4.AutoSize = EmbeddedResourceReader.ReadInt32(4672) <> 0
        Me.Label4.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4676), CType(EmbeddedResourceReader.ReadInt32(4680), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4684), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4688)))
        Me.Label4.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4692), EmbeddedResourceReader.ReadInt32(4696))
        Me.Label4.Name = ResourceStrings.GetString(7536)
        Me.Label4.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4700), EmbeddedResourceReader.ReadInt32(4704))
        Me.Label4.TabIndex = EmbeddedResourceReader.ReadInt32(4708)
        Me.Label4.Text = ResourceStrings.GetString(7062)
        '
        'txtPassword2New2
        '
        Me.txtPassword2New2.Anchor = CType(EmbeddedResourceReader.ReadInt32(4712), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2New2.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4716), CType(EmbeddedResourceReader.ReadInt32(4720), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4724), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4728)))
        Me.txtPassword2New2.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4732), EmbeddedResourceReader.ReadInt32(4736))
        Me.txtPassword2New2.Name = ResourceStrings.GetString(7549)
        Me.txtPassword2New2.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4740))
        Me.txtPassword2New2.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4744), EmbeddedResourceReader.ReadInt32(4748))
        Me.txtPassword2New2.TabIndex = EmbeddedResourceReader.ReadInt32(4752)
        '
        'Label5
        '
        Me.Label5.AutoSize = EmbeddedResourceReader.ReadInt32(4756) <> 0
        Me.Label5.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4760), CType(EmbeddedResourceReader.ReadInt32(4764), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4768), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4772)))
        Me.Label5.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4776), EmbeddedResourceReader.ReadInt32(4780))
        Me.Label5.Name = ResourceStrings.GetString(7582)
        Me.Label5.RightToLeft = CType(EmbeddedResourceReader.ReadInt32(4784), System.Windows.Forms.RightToLeft)
        Me.Label5.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4788), EmbeddedResourceReader.ReadInt32(4792))
        Me.Label5.TabIndex = EmbeddedResourceReader.ReadInt32(4796)
        Me.Label5.Text = ResourceStrings.GetString(7227)
        '
        'btnSetNewPassword2
        '
        Me.btnSetNewPassword2.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4800), CType(EmbeddedResourceReader.ReadInt32(4804), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4808), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4812)))
        Me.btnSetNewPassword2.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4816), EmbeddedResourceReader.ReadInt32(4820))
        Me.btnSetNewPassword2.Name = ResourceStrings.GetString(7595)
        Me.btnSetNewPassword2.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4824), EmbeddedResourceReader.ReadInt32(4828))
        Me.btnSetNewPassword2.TabIndex = EmbeddedResourceReader.ReadInt32(4832)
        Me.btnSetNewPassword2.Text = ResourceStrings.GetString(7132)
        Me.btnSetNewPassword2.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4836) <> 0
        '
        'Label6
        '
        Me.Label6.AutoSize = EmbeddedResourceReader.ReadInt32(4840) <> 0
        Me.Label6.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4844), CType(EmbeddedResourceReader.ReadInt32(4848), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4852), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4856)))
        Me.Label6.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4860), EmbeddedResourceReader.ReadInt32(4864))
        Me.Label6.Name = ResourceStrings.GetString(7632)
        Me.Label6.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4868), EmbeddedResourceReader.ReadInt32(4872))
        Me.Label6.TabIndex = EmbeddedResourceReader.ReadInt32(4876)
        Me.Label6.Text = ResourceStrings.GetString(7334)
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType(EmbeddedResourceReader.ReadInt32(4880), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4884), CType(EmbeddedResourceReader.ReadInt32(4888), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4892), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4896)))
        Me.btnOK.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4900), EmbeddedResourceReader.ReadInt32(4904))
        Me.btnOK.Name = ResourceStrings.GetString(2838)
        Me.btnOK.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4908), EmbeddedResourceReader.ReadInt32(4912))
        Me.btnOK.TabIndex = EmbeddedResourceReader.ReadInt32(4916)
        Me.btnOK.Text = ResourceStrings.GetString(2849)
        Me.btnOK.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4920) <> 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType(EmbeddedResourceReader.ReadInt32(4924), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = CType(EmbeddedResourceReader.ReadInt32(4928), System.Windows.Forms.DialogResult)
        Me.btnCancel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4932), CType(EmbeddedResourceReader.ReadInt32(4936), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4940), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4944)))
        Me.btnCancel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4948), EmbeddedResourceReader.ReadInt32(4952))
        Me.btnCancel.Name = ResourceStrings.GetString(2856)
        Me.btnCancel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4956), EmbeddedResourceReader.ReadInt32(4960))
        Me.btnCancel.TabIndex = EmbeddedResourceReader.ReadInt32(4964)
        Me.btnCancel.Text = ResourceStrings.GetString(2875)
        Me.btnCancel.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4968) <> 0
        '
        'tlpMenu
        '
        Me.tlpMenu.ColumnCount = EmbeddedResourceReader.ReadInt32(4972)
        Me.tlpMenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(EmbeddedResourceReader.ReadInt32(4976), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(4980)))
        Me.tlpMenu.Controls.Add(Me.btnActivation, EmbeddedResourceReader.ReadInt32(4984), EmbeddedResourceReader.ReadInt32(4988))
        Me.tlpMenu.Controls.Add(Me.btnSecurity, EmbeddedResourceReader.ReadInt32(4992), EmbeddedResourceReader.ReadInt32(4996))
        Me.tlpMenu.Controls.Add(Me.btnRG900RFID, EmbeddedResourceReader.ReadInt32(5000), EmbeddedResourceReader.ReadInt32(5004))
        Me.tlpMenu.Controls.Add(Me.btnGeneral, EmbeddedResourceReader.ReadInt32(5008), EmbeddedResourceReader.ReadInt32(5012))
        Me.tlpMenu.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5016), EmbeddedResourceReader.ReadInt32(5020))
        Me.tlpMenu.Name = ResourceStrings.GetString(7645)
        Me.tlpMenu.RowCount = EmbeddedResourceReader.ReadInt32(5024)
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5028), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5032)))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5036), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5040)))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5044), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5048)))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5052), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5056)))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5060), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5064)))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5068), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5072)))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5076), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5080)))
        Me.tlpMenu.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5084), EmbeddedResourceReader.ReadInt32(5088))
        Me.tlpMenu.TabIndex = EmbeddedResourceReader.ReadInt32(5092)
        '
        'btnActivation
        '
        Me.btnActivation.Dock = CType(EmbeddedResourceReader.ReadInt32(5096), System.Windows.Forms.DockStyle)
        Me.btnActivation.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(5100), System.Windows.Forms.FlatStyle)
        Me.btnActivation.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5104), CType(EmbeddedResourceReader.ReadInt32(5108), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5112), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5116)))
        Me.btnActivation.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5120), EmbeddedResourceReader.ReadInt32(5124))
        Me.btnActivation.Name = ResourceStrings.GetString(7660)
        Me.btnActivation.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5128), EmbeddedResourceReader.ReadInt32(5132))
        Me.btnActivation.TabIndex = EmbeddedResourceReader.ReadInt32(5136)
        Me.btnActivation.Text = ResourceStrings.GetString(5761)
        Me.btnActivation.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5140) <> 0
        Me.btnActivation.Visible = EmbeddedResourceReader.ReadInt32(5144) <> 0
        '
        'btnSecurity
        '
        Me.btnSecurity.Dock = CType(EmbeddedResourceReader.ReadInt32(5148), System.Windows.Forms.DockStyle)
        Me.btnSecurity.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(5152), System.Windows.Forms.FlatStyle)
        Me.btnSecurity.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5156), CType(EmbeddedResourceReader.ReadInt32(5160), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5164), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5168)))
        Me.btnSecurity.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5172), EmbeddedResourceReader.ReadInt32(5176))
        Me.btnSecurity.Name = ResourceStrings.GetString(7687)
        Me.btnSecurity.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5180), EmbeddedResourceReader.ReadInt32(5184))
        Me.btnSecurity.TabIndex = EmbeddedResourceReader.ReadInt32(5188)
        Me.btnSecurity.Text = ResourceStrings.GetString(7710)
        Me.btnSecurity.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5192) <> 0
        '
        'btnRG900RFID
        '
        Me.btnRG900RFID.Dock = CType(EmbeddedResourceReader.ReadInt32(5196), System.Windows.Forms.DockStyle)
        Me.btnRG900RFID.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(5200), System.Windows.Forms.FlatStyle)
        Me.btnRG900RFID.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5204), CType(EmbeddedResourceReader.ReadInt32(5208), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5212), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5216)))
        Me.btnRG900RFID.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5220), EmbeddedResourceReader.ReadInt32(5224))
        Me.btnRG900RFID.Name = ResourceStrings.GetString(7727)
        Me.btnRG900RFID.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5228), EmbeddedResourceReader.ReadInt32(5232))
        Me.btnRG900RFID.TabIndex = EmbeddedResourceReader.ReadInt32(5236)
        Me.btnRG900RFID.Text = ResourceStrings.GetString(7752)
        Me.btnRG900RFID.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5240) <> 0
        '
        'btnGeneral
        '
        Me.btnGeneral.Dock = CType(EmbeddedResourceReader.ReadInt32(5244), System.Windows.Forms.DockStyle)
        Me.btnGeneral.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(5248), System.Windows.Forms.FlatStyle)
        Me.btnGeneral.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5252), CType(EmbeddedResourceReader.ReadInt32(5256), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5260), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5264)))
        Me.btnGeneral.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5268), EmbeddedResourceReader.ReadInt32(5272))
        Me.btnGeneral.Name = ResourceStrings.GetString(7775)
        Me.btnGeneral.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5276), EmbeddedResourceReader.ReadInt32(5280))
        Me.btnGeneral.TabIndex = EmbeddedResourceReader.ReadInt32(5284)
        Me.btnGeneral.Text = ResourceStrings.GetString(6417)
        Me.btnGeneral.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5288) <> 0
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType(EmbeddedResourceReader.ReadInt32(5292), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = EmbeddedResourceReader.ReadInt32(5296) <> 0
        Me.lblVersion.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5300), CType(EmbeddedResourceReader.ReadInt32(5304), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5308), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5312)))
        Me.lblVersion.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5316), EmbeddedResourceReader.ReadInt32(5320))
        Me.lblVersion.Name = ResourceStrings.GetString(7796)
        Me.lblVersion.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5324), EmbeddedResourceReader.ReadInt32(5328))
        Me.lblVersion.TabIndex = EmbeddedResourceReader.ReadInt32(5332)
        Me.lblVersion.Text = ResourceStrings.GetString(7817)
        '
        'chkReWMJ
        '
        Me.chkReWMJ.AutoSize = EmbeddedResourceReader.ReadInt32(5336) <> 0
        Me.chkReWMJ.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5340), CType(EmbeddedResourceReader.ReadInt32(5344), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5348), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5352)))
        Me.chkReWMJ.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5356), EmbeddedResourceReader.ReadInt32(5360))
        Me.chkReWMJ.Name = ResourceStrings.GetString(7854)
        Me.chkReWMJ.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5364), EmbeddedResourceReader.ReadInt32(5368))
        Me.chkReWMJ.TabIndex = EmbeddedResourceReader.ReadInt32(5372)
        Me.chkReWMJ.Text = ResourceStrings.GetString(7871)
        Me.chkReWMJ.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5376) <> 0
        '
        'frmOptions
        '
        Me.AutoScaleMode = CType(EmbeddedResourceReader.ReadInt32(5380), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5384), EmbeddedResourceReader.ReadInt32(5388))
        Me.Controls.Add(Me.oskbOptions)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.tlpMenu)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tbcOptions)
        Me.Controls.Add(Me.lblOptionName)
        Me.Controls.Add(Me.lblSeparator)
        Me.FormBorderStyle = CType(EmbeddedResourceReader.ReadInt32(5392), System.Windows.Forms.FormBorderStyle)
        Me.Icon = CType(resources.GetObject(ResourceStrings.GetString(3355)), System.Drawing.Icon)
        Me.MaximizeBox = EmbeddedResourceReader.ReadInt32(5396) <> 0
        Me.MinimizeBox = EmbeddedResourceReader.ReadInt32(5400) <> 0
        Me.Name = ResourceStrings.GetString(7946)
        Me.ShowInTaskbar = EmbeddedResourceReader.ReadInt32(5404) <> 0
        Me.StartPosition = CType(EmbeddedResourceReader.ReadInt32(5408), System.Windows.Forms.FormStartPosition)
        Me.Text = ResourceStrings.GetString(7967)
        Me.tabActivation.ResumeLayout(EmbeddedResourceReader.ReadInt32(5412) <> 0)
        Me.tabActivation.PerformLayout()
        Me.tabRG900RFID.ResumeLayout(EmbeddedResourceReader.ReadInt32(5416) <> 0)
        Me.tabRG900RFID.PerformLayout()
        Me.tabGeneral.ResumeLayout(EmbeddedResourceReader.ReadInt32(5420) <> 0)
        Me.tabGeneral.PerformLayout()
        Me.tbcOptions.ResumeLayout(EmbeddedResourceReader.ReadInt32(5424) <> 0)
        Me.tabSecurity.ResumeLayout(EmbeddedResourceReader.ReadInt32(5428) <> 0)
        Me.GroupBox1.ResumeLayout(EmbeddedResourceReader.ReadInt32(5432) <> 0)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(EmbeddedResourceReader.ReadInt32(5436) <> 0)
        Me.GroupBox2.PerformLayout()
        Me.tlpMenu.ResumeLayout(EmbeddedResourceReader.ReadInt32(5440) <> 0)
        Me.ResumeLayout(EmbeddedResourceReader.ReadInt32(5444) <> 0)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
