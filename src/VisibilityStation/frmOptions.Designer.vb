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
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SubtitleLabel = New System.Windows.Forms.Label
        Me.GeneralTabPage = New System.Windows.Forms.TabPage
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.IntervalLabel = New System.Windows.Forms.Label
        Me.IntervalTextBox = New System.Windows.Forms.TextBox
        Me.ConfigValueTextBox = New System.Windows.Forms.TextBox
        Me.OpacityLabel = New System.Windows.Forms.Label
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.AppearanceTabPage = New System.Windows.Forms.TabPage
        Me.ShowWarningsCheckBox = New System.Windows.Forms.CheckBox
        Me.ColorLabel = New System.Windows.Forms.Label
        Me.ColorComboBox = New System.Windows.Forms.ComboBox
        Me.FontLabel = New System.Windows.Forms.Label
        Me.HostTextBox = New System.Windows.Forms.TextBox
        Me.PortLabel = New System.Windows.Forms.Label
        Me.NetworkTabPage = New System.Windows.Forms.TabPage
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.VersionTextBox = New System.Windows.Forms.TextBox
        Me.DetectButton = New System.Windows.Forms.Button
        Me.LanguageLabel = New System.Windows.Forms.Label
        Me.LanguageTextBox = New System.Windows.Forms.TextBox
        Me.AutoConnectCheckBox = New System.Windows.Forms.CheckBox
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.KeyboardButton = New RenleTro.OnScreenKeyboardButton
        Me.OptionsTabControl = New System.Windows.Forms.TabControl
        Me.AdvancedTabPage = New System.Windows.Forms.TabPage
        Me.HotkeyGroupBox = New System.Windows.Forms.GroupBox
        Me.HotkeyLabel = New System.Windows.Forms.Label
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ConfirmValueTextBox = New System.Windows.Forms.TextBox
        Me.UserLabel = New System.Windows.Forms.Label
        Me.NewValueTextBox = New System.Windows.Forms.TextBox
        Me.PathLabel = New System.Windows.Forms.Label
        Me.ApiKeyTextBox = New System.Windows.Forms.TextBox
        Me.ScreenGroupBox = New System.Windows.Forms.GroupBox
        Me.WidthTextBox = New System.Windows.Forms.TextBox
        Me.HeightTextBox = New System.Windows.Forms.TextBox
        Me.WidthLabel = New System.Windows.Forms.Label
        Me.XOffsetTextBox = New System.Windows.Forms.TextBox
        Me.YOffsetLabel = New System.Windows.Forms.Label
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.BrowseLabel = New System.Windows.Forms.Label
        Me.SaveButton = New System.Windows.Forms.Button
        Me.ResetButton = New System.Windows.Forms.Button
        Me.ButtonLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.AlternateButton = New System.Windows.Forms.Button
        Me.HelpButton = New System.Windows.Forms.Button
        Me.TestButton = New System.Windows.Forms.Button
        Me.DefaultButton = New System.Windows.Forms.Button
        Me.ShortcutLabel = New System.Windows.Forms.Label
        Me.AutoHideCheckBox = New System.Windows.Forms.CheckBox
        Me.GeneralTabPage.SuspendLayout()
        Me.AppearanceTabPage.SuspendLayout()
        Me.NetworkTabPage.SuspendLayout()
        Me.OptionsTabControl.SuspendLayout()
        Me.AdvancedTabPage.SuspendLayout()
        Me.HotkeyGroupBox.SuspendLayout()
        Me.ScreenGroupBox.SuspendLayout()
        Me.ButtonLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType(EmbeddedResourceReader.ReadInt32(3196), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.BackColor = InstanceHolder1122.Invoke()
        Me.TitleLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3200), CType(EmbeddedResourceReader.ReadInt32(3204), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3208), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3212)))
        Me.TitleLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3216), EmbeddedResourceReader.ReadInt32(3220))
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(EmbeddedResourceReader.ReadInt32(3224))
        Me.TitleLabel.Name = ResourceStrings.GetString(5646)
        Me.TitleLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3228), EmbeddedResourceReader.ReadInt32(3232))
        Me.TitleLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3236)
        Me.TitleLabel.Text = ResourceStrings.GetString(5673)
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Anchor = CType(EmbeddedResourceReader.ReadInt32(3240), System.Windows.Forms.AnchorStyles)
        Me.SubtitleLabel.BorderStyle = CType(EmbeddedResourceReader.ReadInt32(3244), System.Windows.Forms.BorderStyle)
        Me.SubtitleLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3248), EmbeddedResourceReader.ReadInt32(3252))
        Me.SubtitleLabel.Name = ResourceStrings.GetString(2890)
        Me.SubtitleLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3256), EmbeddedResourceReader.ReadInt32(3260))
        Me.SubtitleLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3264)
        '
        'GeneralTabPage
        '
        Me.GeneralTabPage.Controls.Add(Me.StatusLabel)
        Me.GeneralTabPage.Controls.Add(Me.IntervalLabel)
        Me.GeneralTabPage.Controls.Add(Me.IntervalTextBox)
        Me.GeneralTabPage.Controls.Add(Me.ConfigValueTextBox)
        Me.GeneralTabPage.Controls.Add(Me.OpacityLabel)
        Me.GeneralTabPage.Controls.Add(Me.ApplyButton)
        Me.GeneralTabPage.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3268), EmbeddedResourceReader.ReadInt32(3272))
        Me.GeneralTabPage.Name = ResourceStrings.GetString(5734)
        Me.GeneralTabPage.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3276), EmbeddedResourceReader.ReadInt32(3280))
        Me.GeneralTabPage.TabIndex = EmbeddedResourceReader.ReadInt32(3284)
        Me.GeneralTabPage.Text = ResourceStrings.GetString(5761)
        Me.GeneralTabPage.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3288) <> 0
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = EmbeddedResourceReader.ReadInt32(3292) <> 0
        Me.StatusLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3296), CType(EmbeddedResourceReader.ReadInt32(3300), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3304), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3308)))
        Me.StatusLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3312), EmbeddedResourceReader.ReadInt32(3316))
        Me.StatusLabel.Name = ResourceStrings.GetString(5782)
        Me.StatusLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3320), EmbeddedResourceReader.ReadInt32(3324))
        Me.StatusLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3328)
        Me.StatusLabel.Text = ResourceStrings.GetString(5813)
        '
        'IntervalLabel
        '
        Me.IntervalLabel.AutoSize = EmbeddedResourceReader.ReadInt32(3332) <> 0
        Me.IntervalLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3336), CType(EmbeddedResourceReader.ReadInt32(3340), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3344), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3348)))
        Me.IntervalLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3352), EmbeddedResourceReader.ReadInt32(3356))
        Me.IntervalLabel.Name = ResourceStrings.GetString(5842)
        Me.IntervalLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3360), EmbeddedResourceReader.ReadInt32(3364))
        Me.IntervalLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3368)
        Me.IntervalLabel.Text = ResourceStrings.GetString(5877)
        '
        'IntervalTextBox
        '
        Me.IntervalTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3372), EmbeddedResourceReader.ReadInt32(3376))
        Me.IntervalTextBox.Name = ResourceStrings.GetString(5908)
        Me.IntervalTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3380), EmbeddedResourceReader.ReadInt32(3384))
        Me.IntervalTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(3388)
        '
        'ConfigValueTextBox
        '
        Me.ConfigValueTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3392), CType(EmbeddedResourceReader.ReadInt32(3396), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3400), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3404)))
        Me.ConfigValueTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3408), EmbeddedResourceReader.ReadInt32(3412))
        Me.ConfigValueTextBox.Multiline = EmbeddedResourceReader.ReadInt32(3416) <> 0
        Me.ConfigValueTextBox.Name = ResourceStrings.GetString(5943)
        Me.ConfigValueTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3420), EmbeddedResourceReader.ReadInt32(3424))
        Me.ConfigValueTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(3428)
        '
        'OpacityLabel
        '
        Me.OpacityLabel.AutoSize = EmbeddedResourceReader.ReadInt32(3432) <> 0
        Me.OpacityLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3436), CType(EmbeddedResourceReader.ReadInt32(3440), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3444), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3448)))
        Me.OpacityLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3452), EmbeddedResourceReader.ReadInt32(3456))
        Me.OpacityLabel.Name = ResourceStrings.GetString(5970)
        Me.OpacityLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3460), EmbeddedResourceReader.ReadInt32(3464))
        Me.OpacityLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3468)
        Me.OpacityLabel.Text = ResourceStrings.GetString(5997)
        '
        'ApplyButton
        '
        Me.ApplyButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3472), CType(EmbeddedResourceReader.ReadInt32(3476), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3480), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3484)))
        Me.ApplyButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3488), EmbeddedResourceReader.ReadInt32(3492))
        Me.ApplyButton.Name = ResourceStrings.GetString(6020)
        Me.ApplyButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3496), EmbeddedResourceReader.ReadInt32(3500))
        Me.ApplyButton.TabIndex = EmbeddedResourceReader.ReadInt32(3504)
        Me.ApplyButton.Text = ResourceStrings.GetString(6051)
        Me.ApplyButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3508) <> 0
        '
        'AppearanceTabPage
        '
        Me.AppearanceTabPage.Controls.Add(Me.ShowWarningsCheckBox)
        Me.AppearanceTabPage.Controls.Add(Me.ColorLabel)
        Me.AppearanceTabPage.Controls.Add(Me.ColorComboBox)
        Me.AppearanceTabPage.Controls.Add(Me.FontLabel)
        Me.AppearanceTabPage.Controls.Add(Me.HostTextBox)
        Me.AppearanceTabPage.Controls.Add(Me.PortLabel)
        Me.AppearanceTabPage.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3512), EmbeddedResourceReader.ReadInt32(3516))
        Me.AppearanceTabPage.Name = ResourceStrings.GetString(6078)
        Me.AppearanceTabPage.Padding = New System.Windows.Forms.Padding(EmbeddedResourceReader.ReadInt32(3520))
        Me.AppearanceTabPage.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3524), EmbeddedResourceReader.ReadInt32(3528))
        Me.AppearanceTabPage.TabIndex = EmbeddedResourceReader.ReadInt32(3532)
        Me.AppearanceTabPage.Text = ResourceStrings.GetString(6103)
        Me.AppearanceTabPage.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3536) <> 0
        '
        'ShowWarningsCheckBox
        '
        Me.ShowWarningsCheckBox.Appearance = CType(EmbeddedResourceReader.ReadInt32(3540), System.Windows.Forms.Appearance)
        Me.ShowWarningsCheckBox.AutoSize = EmbeddedResourceReader.ReadInt32(3544) <> 0
        Me.ShowWarningsCheckBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3548), CType(EmbeddedResourceReader.ReadInt32(3552), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3556), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3560)))
        Me.ShowWarningsCheckBox.ForeColor = InstanceHolder0684.Invoke()
        Me.ShowWarningsCheckBox.ImageAlign = CType(EmbeddedResourceReader.ReadInt32(3564), System.Drawing.ContentAlignment)
        Me.ShowWarningsCheckBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3568), EmbeddedResourceReader.ReadInt32(3572))
        Me.ShowWarningsCheckBox.Name = ResourceStrings.GetString(6124)
        Me.ShowWarningsCheckBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3576), EmbeddedResourceReader.ReadInt32(3580))
        Me.ShowWarningsCheckBox.TabIndex = EmbeddedResourceReader.ReadInt32(3584)
        Me.ShowWarningsCheckBox.Text = ResourceStrings.GetString(6161)
        Me.ShowWarningsCheckBox.TextImageRelation = CType(EmbeddedResourceReader.ReadInt32(3588), System.Windows.Forms.TextImageRelation)
        Me.ShowWarningsCheckBox.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3592) <> 0
        '
        'ColorLabel
        '
        Me.ColorLabel.AutoSize = EmbeddedResourceReader.ReadInt32(3596) <> 0
        Me.ColorLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3600), CType(EmbeddedResourceReader.ReadInt32(3604), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3608), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3612)))
        Me.ColorLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3616), EmbeddedResourceReader.ReadInt32(3620))
        Me.ColorLabel.Name = ResourceStrings.GetString(6188)
        Me.ColorLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3624), EmbeddedResourceReader.ReadInt32(3628))
        Me.ColorLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3632)
        Me.ColorLabel.Text = ResourceStrings.GetString(6229)
        '
        'ColorComboBox
        '
        Me.ColorComboBox.DropDownStyle = CType(EmbeddedResourceReader.ReadInt32(3636), System.Windows.Forms.ComboBoxStyle)
        Me.ColorComboBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3640), CType(EmbeddedResourceReader.ReadInt32(3644), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3648), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3652)))
        Me.ColorComboBox.FormattingEnabled = EmbeddedResourceReader.ReadInt32(3656) <> 0
        Me.ColorComboBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3660), EmbeddedResourceReader.ReadInt32(3664))
        Me.ColorComboBox.Name = ResourceStrings.GetString(6248)
        Me.ColorComboBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3668), EmbeddedResourceReader.ReadInt32(3672))
        Me.ColorComboBox.TabIndex = EmbeddedResourceReader.ReadInt32(3676)
        '
        'FontLabel
        '
        Me.FontLabel.AutoSize = EmbeddedResourceReader.ReadInt32(3680) <> 0
        Me.FontLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3684), CType(EmbeddedResourceReader.ReadInt32(3688), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3692), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3696)))
        Me.FontLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3700), EmbeddedResourceReader.ReadInt32(3704))
        Me.FontLabel.Name = ResourceStrings.GetString(6289)
        Me.FontLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3708), EmbeddedResourceReader.ReadInt32(3712))
        Me.FontLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3716)
        Me.FontLabel.Text = ResourceStrings.GetString(6316)
        '
        'HostTextBox
        '
        Me.HostTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3720), CType(EmbeddedResourceReader.ReadInt32(3724), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3728), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3732)))
        Me.HostTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3736), EmbeddedResourceReader.ReadInt32(3740))
        Me.HostTextBox.Name = ResourceStrings.GetString(6329)
        Me.HostTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3744), EmbeddedResourceReader.ReadInt32(3748))
        Me.HostTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(3752)
        '
        'PortLabel
        '
        Me.PortLabel.AutoSize = EmbeddedResourceReader.ReadInt32(3756) <> 0
        Me.PortLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3760), CType(EmbeddedResourceReader.ReadInt32(3764), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3768), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3772)))
        Me.PortLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3776), EmbeddedResourceReader.ReadInt32(3780))
        Me.PortLabel.Name = ResourceStrings.GetString(6356)
        Me.PortLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3784), EmbeddedResourceReader.ReadInt32(3788))
        Me.PortLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3792)
        Me.PortLabel.Text = ResourceStrings.GetString(6389)
        '
        'NetworkTabPage
        '
        Me.NetworkTabPage.Controls.Add(Me.AutoHideCheckBox)
        Me.NetworkTabPage.Controls.Add(Me.VersionLabel)
        Me.NetworkTabPage.Controls.Add(Me.VersionTextBox)
        Me.NetworkTabPage.Controls.Add(Me.DetectButton)
        Me.NetworkTabPage.Controls.Add(Me.LanguageLabel)
        Me.NetworkTabPage.Controls.Add(Me.LanguageTextBox)
        Me.NetworkTabPage.Controls.Add(Me.AutoConnectCheckBox)
        Me.NetworkTabPage.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3796), EmbeddedResourceReader.ReadInt32(3800))
        Me.NetworkTabPage.Name = ResourceStrings.GetString(6396)
        Me.NetworkTabPage.Padding = New System.Windows.Forms.Padding(EmbeddedResourceReader.ReadInt32(3804))
        Me.NetworkTabPage.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3808), EmbeddedResourceReader.ReadInt32(3812))
        Me.NetworkTabPage.TabIndex = EmbeddedResourceReader.ReadInt32(3816)
        Me.NetworkTabPage.Text = ResourceStrings.GetString(6417)
        Me.NetworkTabPage.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3820) <> 0
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = EmbeddedResourceReader.ReadInt32(3824) <> 0
        Me.VersionLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3828), CType(EmbeddedResourceReader.ReadInt32(3832), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3836), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3840)))
        Me.VersionLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3844), EmbeddedResourceReader.ReadInt32(3848))
        Me.VersionLabel.Name = ResourceStrings.GetString(6432)
        Me.VersionLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3852), EmbeddedResourceReader.ReadInt32(3856))
        Me.VersionLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3860)
        Me.VersionLabel.Text = ResourceStrings.GetString(6445)
        Me.VersionLabel.Visible = EmbeddedResourceReader.ReadInt32(3864) <> 0
        '
        'VersionTextBox
        '
        Me.VersionTextBox.Anchor = CType(EmbeddedResourceReader.ReadInt32(3868), System.Windows.Forms.AnchorStyles)
        Me.VersionTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3872), CType(EmbeddedResourceReader.ReadInt32(3876), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3880), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3884)))
        Me.VersionTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3888), EmbeddedResourceReader.ReadInt32(3892))
        Me.VersionTextBox.Name = ResourceStrings.GetString(6510)
        Me.VersionTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3896), EmbeddedResourceReader.ReadInt32(3900))
        Me.VersionTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(3904)
        Me.VersionTextBox.Visible = EmbeddedResourceReader.ReadInt32(3908) <> 0
        '
        'DetectButton
        '
        Me.DetectButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3912), CType(EmbeddedResourceReader.ReadInt32(3916), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3920), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3924)))
        Me.DetectButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3928), EmbeddedResourceReader.ReadInt32(3932))
        Me.DetectButton.Name = ResourceStrings.GetString(6555)
        Me.DetectButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3936), EmbeddedResourceReader.ReadInt32(3940))
        Me.DetectButton.TabIndex = EmbeddedResourceReader.ReadInt32(3944)
        Me.DetectButton.Text = ResourceStrings.GetString(6576)
        Me.DetectButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(3948) <> 0
        Me.DetectButton.Visible = EmbeddedResourceReader.ReadInt32(3952) <> 0
        '
        'LanguageLabel
        '
        Me.LanguageLabel.AutoSize = EmbeddedResourceReader.ReadInt32(3956) <> 0
        Me.LanguageLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3960), CType(EmbeddedResourceReader.ReadInt32(3964), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(3968), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(3972)))
        Me.LanguageLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(3976), EmbeddedResourceReader.ReadInt32(3980))
        Me.LanguageLabel.Name = ResourceStrings.GetString(6621)
        Me.LanguageLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(3984), EmbeddedResourceReader.ReadInt32(3988))
        Me.LanguageLabel.TabIndex = EmbeddedResourceReader.ReadInt32(3992)
        Me.LanguageLabel.Text = ResourceStrings.GetString(6648)
        '
        'LanguageTextBox
        '
        Me.LanguageTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(3996), CType(EmbeddedResourceReader.ReadInt32(4000), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4004), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4008)))
        Me.LanguageTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4012), EmbeddedResourceReader.ReadInt32(4016))
        Me.LanguageTextBox.Name = ResourceStrings.GetString(6681)
        Me.LanguageTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4020), EmbeddedResourceReader.ReadInt32(4024))
        Me.LanguageTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(4028)
        '
        'AutoConnectCheckBox
        '
        Me.AutoConnectCheckBox.Appearance = CType(EmbeddedResourceReader.ReadInt32(4032), System.Windows.Forms.Appearance)
        Me.AutoConnectCheckBox.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(4036), System.Windows.Forms.FlatStyle)
        Me.AutoConnectCheckBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4040), CType(EmbeddedResourceReader.ReadInt32(4044), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4048), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4052)))
        Me.AutoConnectCheckBox.ImageAlign = CType(EmbeddedResourceReader.ReadInt32(4056), System.Drawing.ContentAlignment)
        Me.AutoConnectCheckBox.ImageIndex = EmbeddedResourceReader.ReadInt32(4060)
        Me.AutoConnectCheckBox.ImageList = Me.IconImageList
        Me.AutoConnectCheckBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4064), EmbeddedResourceReader.ReadInt32(4068))
        Me.AutoConnectCheckBox.Name = ResourceStrings.GetString(6708)
        Me.AutoConnectCheckBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4072), EmbeddedResourceReader.ReadInt32(4076))
        Me.AutoConnectCheckBox.TabIndex = EmbeddedResourceReader.ReadInt32(4080)
        Me.AutoConnectCheckBox.Text = ResourceStrings.GetString(6753)
        Me.AutoConnectCheckBox.TextAlign = CType(EmbeddedResourceReader.ReadInt32(4084), System.Drawing.ContentAlignment)
        Me.AutoConnectCheckBox.TextImageRelation = CType(EmbeddedResourceReader.ReadInt32(4088), System.Windows.Forms.TextImageRelation)
        Me.AutoConnectCheckBox.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4092) <> 0
        '
        'IconImageList
        '
        Me.IconImageList.ImageStream = CType(resources.GetObject(ResourceStrings.GetString(6798)), System.Windows.Forms.ImageListStreamer)
        Me.IconImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconImageList.Images.SetKeyName(EmbeddedResourceReader.ReadInt32(4096), ResourceStrings.GetString(6843))
        Me.IconImageList.Images.SetKeyName(EmbeddedResourceReader.ReadInt32(4100), ResourceStrings.GetString(6864))
        '
        'KeyboardButton
        '
        Me.KeyboardButton.Anchor = CType(EmbeddedResourceReader.ReadInt32(4104), System.Windows.Forms.AnchorStyles)
        InstanceHolder0263.Invoke(Me.KeyboardButton, Nothing)
        Me.KeyboardButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4108), EmbeddedResourceReader.ReadInt32(4112))
        Me.KeyboardButton.Name = ResourceStrings.GetString(6887)
        Me.KeyboardButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4116), EmbeddedResourceReader.ReadInt32(4120))
        Me.KeyboardButton.TabIndex = EmbeddedResourceReader.ReadInt32(4124)
        '
        'OptionsTabControl
        '
        Me.OptionsTabControl.Anchor = CType(EmbeddedResourceReader.ReadInt32(4128), System.Windows.Forms.AnchorStyles)
        Me.OptionsTabControl.Appearance = CType(EmbeddedResourceReader.ReadInt32(4132), System.Windows.Forms.TabAppearance)
        Me.OptionsTabControl.Controls.Add(Me.NetworkTabPage)
        Me.OptionsTabControl.Controls.Add(Me.AppearanceTabPage)
        Me.OptionsTabControl.Controls.Add(Me.GeneralTabPage)
        Me.OptionsTabControl.Controls.Add(Me.AdvancedTabPage)
        Me.OptionsTabControl.ItemSize = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4136), EmbeddedResourceReader.ReadInt32(4140))
        Me.OptionsTabControl.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4144), EmbeddedResourceReader.ReadInt32(4148))
        Me.OptionsTabControl.Name = ResourceStrings.GetString(6910)
        Me.OptionsTabControl.SelectedIndex = EmbeddedResourceReader.ReadInt32(4152)
        Me.OptionsTabControl.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4156), EmbeddedResourceReader.ReadInt32(4160))
        Me.OptionsTabControl.SizeMode = CType(EmbeddedResourceReader.ReadInt32(4164), System.Windows.Forms.TabSizeMode)
        Me.OptionsTabControl.TabIndex = EmbeddedResourceReader.ReadInt32(4168)
        Me.OptionsTabControl.TabStop = EmbeddedResourceReader.ReadInt32(4172) <> 0
        '
        'AdvancedTabPage
        '
        Me.AdvancedTabPage.Controls.Add(Me.HotkeyGroupBox)
        Me.AdvancedTabPage.Controls.Add(Me.ScreenGroupBox)
        Me.AdvancedTabPage.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4176), EmbeddedResourceReader.ReadInt32(4180))
        Me.AdvancedTabPage.Name = ResourceStrings.GetString(6931)
        Me.AdvancedTabPage.Padding = New System.Windows.Forms.Padding(EmbeddedResourceReader.ReadInt32(4184))
        Me.AdvancedTabPage.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4188), EmbeddedResourceReader.ReadInt32(4192))
        Me.AdvancedTabPage.TabIndex = EmbeddedResourceReader.ReadInt32(4196)
        Me.AdvancedTabPage.Text = ResourceStrings.GetString(6954)
        Me.AdvancedTabPage.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4200) <> 0
        '
        'HotkeyGroupBox
        '
        Me.HotkeyGroupBox.Controls.Add(Me.HotkeyLabel)
        Me.HotkeyGroupBox.Controls.Add(Me.CancelButton)
        Me.HotkeyGroupBox.Controls.Add(Me.ConfirmValueTextBox)
        Me.HotkeyGroupBox.Controls.Add(Me.UserLabel)
        Me.HotkeyGroupBox.Controls.Add(Me.NewValueTextBox)
        Me.HotkeyGroupBox.Controls.Add(Me.PathLabel)
        Me.HotkeyGroupBox.Controls.Add(Me.ApiKeyTextBox)
        Me.HotkeyGroupBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4204), CType(EmbeddedResourceReader.ReadInt32(4208), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4212), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4216)))
        Me.HotkeyGroupBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4220), EmbeddedResourceReader.ReadInt32(4224))
        Me.HotkeyGroupBox.Name = ResourceStrings.GetString(6973)
        Me.HotkeyGroupBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4228), EmbeddedResourceReader.ReadInt32(4232))
        Me.HotkeyGroupBox.TabIndex = EmbeddedResourceReader.ReadInt32(4236)
        Me.HotkeyGroupBox.TabStop = EmbeddedResourceReader.ReadInt32(4240) <> 0
        Me.HotkeyGroupBox.Text = ResourceStrings.GetString(6992)
        '
        'HotkeyLabel
        '
        Me.HotkeyLabel.AutoSize = EmbeddedResourceReader.ReadInt32(4244) <> 0
        Me.HotkeyLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4248), CType(EmbeddedResourceReader.ReadInt32(4252), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4256), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4260)))
        Me.HotkeyLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4264), EmbeddedResourceReader.ReadInt32(4268))
        Me.HotkeyLabel.Name = ResourceStrings.GetString(7025)
        Me.HotkeyLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4272), EmbeddedResourceReader.ReadInt32(4276))
        Me.HotkeyLabel.TabIndex = EmbeddedResourceReader.ReadInt32(4280)
        Me.HotkeyLabel.Text = ResourceStrings.GetString(7062)
        '
        'CancelButton
        '
        Me.CancelButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4284), CType(EmbeddedResourceReader.ReadInt32(4288), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4292), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4296)))
        Me.CancelButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4300), EmbeddedResourceReader.ReadInt32(4304))
        Me.CancelButton.Name = ResourceStrings.GetString(7097)
        Me.CancelButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4308), EmbeddedResourceReader.ReadInt32(4312))
        Me.CancelButton.TabIndex = EmbeddedResourceReader.ReadInt32(4316)
        Me.CancelButton.Text = ResourceStrings.GetString(7132)
        Me.CancelButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4320) <> 0
        '
        'ConfirmValueTextBox
        '
        Me.ConfirmValueTextBox.Anchor = CType(EmbeddedResourceReader.ReadInt32(4324), System.Windows.Forms.AnchorStyles)
        Me.ConfirmValueTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4328), CType(EmbeddedResourceReader.ReadInt32(4332), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4336), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4340)))
        Me.ConfirmValueTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4344), EmbeddedResourceReader.ReadInt32(4348))
        Me.ConfirmValueTextBox.Name = ResourceStrings.GetString(7165)
        Me.ConfirmValueTextBox.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4352))
        Me.ConfirmValueTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4356), EmbeddedResourceReader.ReadInt32(4360))
        Me.ConfirmValueTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(4364)
        '
        'UserLabel
        '
        Me.UserLabel.AutoSize = EmbeddedResourceReader.ReadInt32(4368) <> 0
        Me.UserLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4372), CType(EmbeddedResourceReader.ReadInt32(4376), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4380), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4384)))
        Me.UserLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4388), EmbeddedResourceReader.ReadInt32(4392))
        Me.UserLabel.Name = ResourceStrings.GetString(7196)
        Me.UserLabel.RightToLeft = CType(EmbeddedResourceReader.ReadInt32(4396), System.Windows.Forms.RightToLeft)
        Me.UserLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4400), EmbeddedResourceReader.ReadInt32(4404))
        Me.UserLabel.TabIndex = EmbeddedResourceReader.ReadInt32(4408)
        Me.UserLabel.Text = ResourceStrings.GetString(7227)
        '
        'NewValueTextBox
        '
        Me.NewValueTextBox.Anchor = CType(EmbeddedResourceReader.ReadInt32(4412), System.Windows.Forms.AnchorStyles)
        Me.NewValueTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4416), CType(EmbeddedResourceReader.ReadInt32(4420), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4424), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4428)))
        Me.NewValueTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4432), EmbeddedResourceReader.ReadInt32(4436))
        Me.NewValueTextBox.Name = ResourceStrings.GetString(7272)
        Me.NewValueTextBox.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4440))
        Me.NewValueTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4444), EmbeddedResourceReader.ReadInt32(4448))
        Me.NewValueTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(4452)
        '
        'PathLabel
        '
        Me.PathLabel.AutoSize = EmbeddedResourceReader.ReadInt32(4456) <> 0
        Me.PathLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4460), CType(EmbeddedResourceReader.ReadInt32(4464), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4468), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4472)))
        Me.PathLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4476), EmbeddedResourceReader.ReadInt32(4480))
        Me.PathLabel.Name = ResourceStrings.GetString(7303)
        Me.PathLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4484), EmbeddedResourceReader.ReadInt32(4488))
        Me.PathLabel.TabIndex = EmbeddedResourceReader.ReadInt32(4492)
        Me.PathLabel.Text = ResourceStrings.GetString(7334)
        '
        'ApiKeyTextBox
        '
        Me.ApiKeyTextBox.Anchor = CType(EmbeddedResourceReader.ReadInt32(4496), System.Windows.Forms.AnchorStyles)
        Me.ApiKeyTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4500), CType(EmbeddedResourceReader.ReadInt32(4504), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4508), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4512)))
        Me.ApiKeyTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4516), EmbeddedResourceReader.ReadInt32(4520))
        Me.ApiKeyTextBox.Name = ResourceStrings.GetString(7361)
        Me.ApiKeyTextBox.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4524))
        Me.ApiKeyTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4528), EmbeddedResourceReader.ReadInt32(4532))
        Me.ApiKeyTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(4536)
        '
        'ScreenGroupBox
        '
        Me.ScreenGroupBox.Controls.Add(Me.WidthTextBox)
        Me.ScreenGroupBox.Controls.Add(Me.HeightTextBox)
        Me.ScreenGroupBox.Controls.Add(Me.WidthLabel)
        Me.ScreenGroupBox.Controls.Add(Me.XOffsetTextBox)
        Me.ScreenGroupBox.Controls.Add(Me.YOffsetLabel)
        Me.ScreenGroupBox.Controls.Add(Me.BrowseButton)
        Me.ScreenGroupBox.Controls.Add(Me.BrowseLabel)
        Me.ScreenGroupBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4540), CType(EmbeddedResourceReader.ReadInt32(4544), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4548), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4552)))
        Me.ScreenGroupBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4556), EmbeddedResourceReader.ReadInt32(4560))
        Me.ScreenGroupBox.Name = ResourceStrings.GetString(7398)
        Me.ScreenGroupBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4564), EmbeddedResourceReader.ReadInt32(4568))
        Me.ScreenGroupBox.TabIndex = EmbeddedResourceReader.ReadInt32(4572)
        Me.ScreenGroupBox.TabStop = EmbeddedResourceReader.ReadInt32(4576) <> 0
        Me.ScreenGroupBox.Text = ResourceStrings.GetString(7417)
        Me.ScreenGroupBox.Visible = EmbeddedResourceReader.ReadInt32(4580) <> 0
        '
        'WidthTextBox
        '
        Me.WidthTextBox.Anchor = CType(EmbeddedResourceReader.ReadInt32(4584), System.Windows.Forms.AnchorStyles)
        Me.WidthTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4588), CType(EmbeddedResourceReader.ReadInt32(4592), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4596), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4600)))
        Me.WidthTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4604), EmbeddedResourceReader.ReadInt32(4608))
        Me.WidthTextBox.Name = ResourceStrings.GetString(7464)
        Me.WidthTextBox.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4612))
        Me.WidthTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4616), EmbeddedResourceReader.ReadInt32(4620))
        Me.WidthTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(4624)
        '
        'HeightTextBox
        '
        Me.HeightTextBox.Anchor = CType(EmbeddedResourceReader.ReadInt32(4628), System.Windows.Forms.AnchorStyles)
        Me.HeightTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4632), CType(EmbeddedResourceReader.ReadInt32(4636), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4640), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4644)))
        Me.HeightTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4648), EmbeddedResourceReader.ReadInt32(4652))
        Me.HeightTextBox.Name = ResourceStrings.GetString(7503)
        Me.HeightTextBox.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4656))
        Me.HeightTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4660), EmbeddedResourceReader.ReadInt32(4664))
        Me.HeightTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(4668)
        '
        'WidthLabel
        '
        Me.WidthLabel.AutoSize = EmbeddedResourceReader.ReadInt32(4672) <> 0
        Me.WidthLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4676), CType(EmbeddedResourceReader.ReadInt32(4680), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4684), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4688)))
        Me.WidthLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4692), EmbeddedResourceReader.ReadInt32(4696))
        Me.WidthLabel.Name = ResourceStrings.GetString(7536)
        Me.WidthLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4700), EmbeddedResourceReader.ReadInt32(4704))
        Me.WidthLabel.TabIndex = EmbeddedResourceReader.ReadInt32(4708)
        Me.WidthLabel.Text = ResourceStrings.GetString(7062)
        '
        'XOffsetTextBox
        '
        Me.XOffsetTextBox.Anchor = CType(EmbeddedResourceReader.ReadInt32(4712), System.Windows.Forms.AnchorStyles)
        Me.XOffsetTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(2804), EmbeddedResourceReader.ReadSingle(4716), CType(EmbeddedResourceReader.ReadInt32(4720), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4724), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4728)))
        Me.XOffsetTextBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4732), EmbeddedResourceReader.ReadInt32(4736))
        Me.XOffsetTextBox.Name = ResourceStrings.GetString(7549)
        Me.XOffsetTextBox.PasswordChar = ChrW(EmbeddedResourceReader.ReadInt32(4740))
        Me.XOffsetTextBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4744), EmbeddedResourceReader.ReadInt32(4748))
        Me.XOffsetTextBox.TabIndex = EmbeddedResourceReader.ReadInt32(4752)
        '
        'YOffsetLabel
        '
        Me.YOffsetLabel.AutoSize = EmbeddedResourceReader.ReadInt32(4756) <> 0
        Me.YOffsetLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4760), CType(EmbeddedResourceReader.ReadInt32(4764), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4768), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4772)))
        Me.YOffsetLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4776), EmbeddedResourceReader.ReadInt32(4780))
        Me.YOffsetLabel.Name = ResourceStrings.GetString(7582)
        Me.YOffsetLabel.RightToLeft = CType(EmbeddedResourceReader.ReadInt32(4784), System.Windows.Forms.RightToLeft)
        Me.YOffsetLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4788), EmbeddedResourceReader.ReadInt32(4792))
        Me.YOffsetLabel.TabIndex = EmbeddedResourceReader.ReadInt32(4796)
        Me.YOffsetLabel.Text = ResourceStrings.GetString(7227)
        '
        'BrowseButton
        '
        Me.BrowseButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4800), CType(EmbeddedResourceReader.ReadInt32(4804), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4808), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4812)))
        Me.BrowseButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4816), EmbeddedResourceReader.ReadInt32(4820))
        Me.BrowseButton.Name = ResourceStrings.GetString(7595)
        Me.BrowseButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4824), EmbeddedResourceReader.ReadInt32(4828))
        Me.BrowseButton.TabIndex = EmbeddedResourceReader.ReadInt32(4832)
        Me.BrowseButton.Text = ResourceStrings.GetString(7132)
        Me.BrowseButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4836) <> 0
        '
        'BrowseLabel
        '
        Me.BrowseLabel.AutoSize = EmbeddedResourceReader.ReadInt32(4840) <> 0
        Me.BrowseLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4844), CType(EmbeddedResourceReader.ReadInt32(4848), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4852), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4856)))
        Me.BrowseLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4860), EmbeddedResourceReader.ReadInt32(4864))
        Me.BrowseLabel.Name = ResourceStrings.GetString(7632)
        Me.BrowseLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4868), EmbeddedResourceReader.ReadInt32(4872))
        Me.BrowseLabel.TabIndex = EmbeddedResourceReader.ReadInt32(4876)
        Me.BrowseLabel.Text = ResourceStrings.GetString(7334)
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType(EmbeddedResourceReader.ReadInt32(4880), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4884), CType(EmbeddedResourceReader.ReadInt32(4888), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4892), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4896)))
        Me.SaveButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4900), EmbeddedResourceReader.ReadInt32(4904))
        Me.SaveButton.Name = ResourceStrings.GetString(2838)
        Me.SaveButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4908), EmbeddedResourceReader.ReadInt32(4912))
        Me.SaveButton.TabIndex = EmbeddedResourceReader.ReadInt32(4916)
        Me.SaveButton.Text = ResourceStrings.GetString(2849)
        Me.SaveButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4920) <> 0
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = CType(EmbeddedResourceReader.ReadInt32(4924), System.Windows.Forms.AnchorStyles)
        Me.ResetButton.DialogResult = CType(EmbeddedResourceReader.ReadInt32(4928), System.Windows.Forms.DialogResult)
        Me.ResetButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(4932), CType(EmbeddedResourceReader.ReadInt32(4936), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(4940), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(4944)))
        Me.ResetButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(4948), EmbeddedResourceReader.ReadInt32(4952))
        Me.ResetButton.Name = ResourceStrings.GetString(2856)
        Me.ResetButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(4956), EmbeddedResourceReader.ReadInt32(4960))
        Me.ResetButton.TabIndex = EmbeddedResourceReader.ReadInt32(4964)
        Me.ResetButton.Text = ResourceStrings.GetString(2875)
        Me.ResetButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(4968) <> 0
        '
        'ButtonLayoutPanel
        '
        Me.ButtonLayoutPanel.ColumnCount = EmbeddedResourceReader.ReadInt32(4972)
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(EmbeddedResourceReader.ReadInt32(4976), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(4980)))
        Me.ButtonLayoutPanel.Controls.Add(Me.AlternateButton, EmbeddedResourceReader.ReadInt32(4984), EmbeddedResourceReader.ReadInt32(4988))
        Me.ButtonLayoutPanel.Controls.Add(Me.HelpButton, EmbeddedResourceReader.ReadInt32(4992), EmbeddedResourceReader.ReadInt32(4996))
        Me.ButtonLayoutPanel.Controls.Add(Me.TestButton, EmbeddedResourceReader.ReadInt32(5000), EmbeddedResourceReader.ReadInt32(5004))
        Me.ButtonLayoutPanel.Controls.Add(Me.DefaultButton, EmbeddedResourceReader.ReadInt32(5008), EmbeddedResourceReader.ReadInt32(5012))
        Me.ButtonLayoutPanel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5016), EmbeddedResourceReader.ReadInt32(5020))
        Me.ButtonLayoutPanel.Name = ResourceStrings.GetString(7645)
        Me.ButtonLayoutPanel.RowCount = EmbeddedResourceReader.ReadInt32(5024)
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5028), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5032)))
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5036), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5040)))
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5044), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5048)))
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5052), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5056)))
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5060), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5064)))
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5068), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5072)))
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(EmbeddedResourceReader.ReadInt32(5076), System.Windows.Forms.SizeType), EmbeddedResourceReader.ReadSingle(5080)))
        Me.ButtonLayoutPanel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5084), EmbeddedResourceReader.ReadInt32(5088))
        Me.ButtonLayoutPanel.TabIndex = EmbeddedResourceReader.ReadInt32(5092)
        '
        'AlternateButton
        '
        Me.AlternateButton.Dock = CType(EmbeddedResourceReader.ReadInt32(5096), System.Windows.Forms.DockStyle)
        Me.AlternateButton.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(5100), System.Windows.Forms.FlatStyle)
        Me.AlternateButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5104), CType(EmbeddedResourceReader.ReadInt32(5108), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5112), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5116)))
        Me.AlternateButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5120), EmbeddedResourceReader.ReadInt32(5124))
        Me.AlternateButton.Name = ResourceStrings.GetString(7660)
        Me.AlternateButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5128), EmbeddedResourceReader.ReadInt32(5132))
        Me.AlternateButton.TabIndex = EmbeddedResourceReader.ReadInt32(5136)
        Me.AlternateButton.Text = ResourceStrings.GetString(5761)
        Me.AlternateButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5140) <> 0
        Me.AlternateButton.Visible = EmbeddedResourceReader.ReadInt32(5144) <> 0
        '
        'HelpButton
        '
        Me.HelpButton.Dock = CType(EmbeddedResourceReader.ReadInt32(5148), System.Windows.Forms.DockStyle)
        Me.HelpButton.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(5152), System.Windows.Forms.FlatStyle)
        Me.HelpButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5156), CType(EmbeddedResourceReader.ReadInt32(5160), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5164), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5168)))
        Me.HelpButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5172), EmbeddedResourceReader.ReadInt32(5176))
        Me.HelpButton.Name = ResourceStrings.GetString(7687)
        Me.HelpButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5180), EmbeddedResourceReader.ReadInt32(5184))
        Me.HelpButton.TabIndex = EmbeddedResourceReader.ReadInt32(5188)
        Me.HelpButton.Text = ResourceStrings.GetString(7710)
        Me.HelpButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5192) <> 0
        '
        'TestButton
        '
        Me.TestButton.Dock = CType(EmbeddedResourceReader.ReadInt32(5196), System.Windows.Forms.DockStyle)
        Me.TestButton.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(5200), System.Windows.Forms.FlatStyle)
        Me.TestButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5204), CType(EmbeddedResourceReader.ReadInt32(5208), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5212), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5216)))
        Me.TestButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5220), EmbeddedResourceReader.ReadInt32(5224))
        Me.TestButton.Name = ResourceStrings.GetString(7727)
        Me.TestButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5228), EmbeddedResourceReader.ReadInt32(5232))
        Me.TestButton.TabIndex = EmbeddedResourceReader.ReadInt32(5236)
        Me.TestButton.Text = ResourceStrings.GetString(7752)
        Me.TestButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5240) <> 0
        '
        'DefaultButton
        '
        Me.DefaultButton.Dock = CType(EmbeddedResourceReader.ReadInt32(5244), System.Windows.Forms.DockStyle)
        Me.DefaultButton.FlatStyle = CType(EmbeddedResourceReader.ReadInt32(5248), System.Windows.Forms.FlatStyle)
        Me.DefaultButton.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5252), CType(EmbeddedResourceReader.ReadInt32(5256), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5260), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5264)))
        Me.DefaultButton.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5268), EmbeddedResourceReader.ReadInt32(5272))
        Me.DefaultButton.Name = ResourceStrings.GetString(7775)
        Me.DefaultButton.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5276), EmbeddedResourceReader.ReadInt32(5280))
        Me.DefaultButton.TabIndex = EmbeddedResourceReader.ReadInt32(5284)
        Me.DefaultButton.Text = ResourceStrings.GetString(6417)
        Me.DefaultButton.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5288) <> 0
        '
        'ShortcutLabel
        '
        Me.ShortcutLabel.Anchor = CType(EmbeddedResourceReader.ReadInt32(5292), System.Windows.Forms.AnchorStyles)
        Me.ShortcutLabel.AutoSize = EmbeddedResourceReader.ReadInt32(5296) <> 0
        Me.ShortcutLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5300), CType(EmbeddedResourceReader.ReadInt32(5304), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5308), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5312)))
        Me.ShortcutLabel.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5316), EmbeddedResourceReader.ReadInt32(5320))
        Me.ShortcutLabel.Name = ResourceStrings.GetString(7796)
        Me.ShortcutLabel.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5324), EmbeddedResourceReader.ReadInt32(5328))
        Me.ShortcutLabel.TabIndex = EmbeddedResourceReader.ReadInt32(5332)
        Me.ShortcutLabel.Text = ResourceStrings.GetString(7817)
        '
        'AutoHideCheckBox
        '
        Me.AutoHideCheckBox.AutoSize = EmbeddedResourceReader.ReadInt32(5336) <> 0
        Me.AutoHideCheckBox.Font = New System.Drawing.Font(ResourceStrings.GetString(3002), EmbeddedResourceReader.ReadSingle(5340), CType(EmbeddedResourceReader.ReadInt32(5344), System.Drawing.FontStyle), CType(EmbeddedResourceReader.ReadInt32(5348), System.Drawing.GraphicsUnit), CByte(EmbeddedResourceReader.ReadInt32(5352)))
        Me.AutoHideCheckBox.Location = New System.Drawing.Point(EmbeddedResourceReader.ReadInt32(5356), EmbeddedResourceReader.ReadInt32(5360))
        Me.AutoHideCheckBox.Name = ResourceStrings.GetString(7854)
        Me.AutoHideCheckBox.Size = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5364), EmbeddedResourceReader.ReadInt32(5368))
        Me.AutoHideCheckBox.TabIndex = EmbeddedResourceReader.ReadInt32(5372)
        Me.AutoHideCheckBox.Text = ResourceStrings.GetString(7871)
        Me.AutoHideCheckBox.UseVisualStyleBackColor = EmbeddedResourceReader.ReadInt32(5376) <> 0
        '
        'frmOptions
        '
        Me.AutoScaleMode = CType(EmbeddedResourceReader.ReadInt32(5380), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(EmbeddedResourceReader.ReadInt32(5384), EmbeddedResourceReader.ReadInt32(5388))
        Me.Controls.Add(Me.KeyboardButton)
        Me.Controls.Add(Me.ShortcutLabel)
        Me.Controls.Add(Me.ButtonLayoutPanel)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.OptionsTabControl)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.FormBorderStyle = CType(EmbeddedResourceReader.ReadInt32(5392), System.Windows.Forms.FormBorderStyle)
        Me.Icon = CType(resources.GetObject(ResourceStrings.GetString(3355)), System.Drawing.Icon)
        Me.MaximizeBox = EmbeddedResourceReader.ReadInt32(5396) <> 0
        Me.MinimizeBox = EmbeddedResourceReader.ReadInt32(5400) <> 0
        Me.Name = ResourceStrings.GetString(7946)
        Me.ShowInTaskbar = EmbeddedResourceReader.ReadInt32(5404) <> 0
        Me.StartPosition = CType(EmbeddedResourceReader.ReadInt32(5408), System.Windows.Forms.FormStartPosition)
        Me.Text = ResourceStrings.GetString(7967)
        Me.GeneralTabPage.ResumeLayout(EmbeddedResourceReader.ReadInt32(5412) <> 0)
        Me.GeneralTabPage.PerformLayout()
        Me.AppearanceTabPage.ResumeLayout(EmbeddedResourceReader.ReadInt32(5416) <> 0)
        Me.AppearanceTabPage.PerformLayout()
        Me.NetworkTabPage.ResumeLayout(EmbeddedResourceReader.ReadInt32(5420) <> 0)
        Me.NetworkTabPage.PerformLayout()
        Me.OptionsTabControl.ResumeLayout(EmbeddedResourceReader.ReadInt32(5424) <> 0)
        Me.AdvancedTabPage.ResumeLayout(EmbeddedResourceReader.ReadInt32(5428) <> 0)
        Me.HotkeyGroupBox.ResumeLayout(EmbeddedResourceReader.ReadInt32(5432) <> 0)
        Me.HotkeyGroupBox.PerformLayout()
        Me.ScreenGroupBox.ResumeLayout(EmbeddedResourceReader.ReadInt32(5436) <> 0)
        Me.ScreenGroupBox.PerformLayout()
        Me.ButtonLayoutPanel.ResumeLayout(EmbeddedResourceReader.ReadInt32(5440) <> 0)
        Me.ResumeLayout(EmbeddedResourceReader.ReadInt32(5444) <> 0)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
