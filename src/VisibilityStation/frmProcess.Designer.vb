Namespace VisibilityStation
Partial Public Class frmProcess

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabelPrimary = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelSecondary = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelTertiary = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HostStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.DetailLabel3 = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.DetailLabel2 = New System.Windows.Forms.Label()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.PollTimer = New System.Windows.Forms.Timer(Me._components)
        Me.AnimationTimer = New System.Windows.Forms.Timer(Me._components)
        Me.StatusStrip.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabelPrimary, Me.StatusLabelSecondary, Me.StatusLabelTertiary, Me.HostStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 538)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(800, 22)
        Me.StatusStrip.TabIndex = 0
        '
        'StatusLabelPrimary
        '
        Me.StatusLabelPrimary.Name = "StatusLabelPrimary"
        Me.StatusLabelPrimary.Text = "RFID:"
        '
        'StatusLabelSecondary
        '
        Me.StatusLabelSecondary.Name = "StatusLabelSecondary"
        Me.StatusLabelSecondary.Text = "Connection Status: Not Connected"
        '
        'StatusLabelTertiary
        '
        Me.StatusLabelTertiary.Name = "StatusLabelTertiary"
        Me.StatusLabelTertiary.Text = "Host:"
        '
        'HostStatusLabel
        '
        Me.HostStatusLabel.Name = "HostStatusLabel"
        Me.HostStatusLabel.Text = "Vibration - OFFLINE"
        '
        'InfoLabel
        '
        Me.InfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.InfoLabel.Location = New System.Drawing.Point(12, 9)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(776, 30)
        Me.InfoLabel.TabIndex = 1
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLabel.Location = New System.Drawing.Point(12, 450)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(660, 30)
        Me.HeaderLabel.TabIndex = 2
        '
        'ActionButton
        '
        Me.ActionButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ActionButton.Location = New System.Drawing.Point(688, 485)
        Me.ActionButton.Name = "ActionButton"
        Me.ActionButton.Size = New System.Drawing.Size(100, 45)
        Me.ActionButton.TabIndex = 3
        Me.ActionButton.Text = "Exit"
        '
        'DetailLabel3
        '
        Me.DetailLabel3.AutoSize = True
        Me.DetailLabel3.Location = New System.Drawing.Point(12, 510)
        Me.DetailLabel3.Name = "DetailLabel3"
        Me.DetailLabel3.TabIndex = 4
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.Red
        Me.ContentPanel.Controls.Add(Me.DetailLabel2)
        Me.ContentPanel.Location = New System.Drawing.Point(100, 150)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(600, 160)
        Me.ContentPanel.TabIndex = 5
        Me.ContentPanel.Visible = False
        '
        'DetailLabel2
        '
        Me.DetailLabel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.DetailLabel2.Name = "DetailLabel2"
        Me.DetailLabel2.TabIndex = 0
        Me.DetailLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 500
        '
        'PollTimer
        '
        Me.PollTimer.Interval = 1000
        '
        'AnimationTimer
        '
        Me.AnimationTimer.Interval = 500
        '
        'frmProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.DetailLabel3)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.StatusStrip)
        Me.Name = "frmProcess"
        Me.Text = "Process - Station "
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
        AddHandler Me.Load, AddressOf Me.OnFormLoad
        AddHandler Me.Shown, AddressOf Me.HandleShown
        AddHandler Me.FormClosing, AddressOf Me.HandleFormClosing
        AddHandler Me.StatusLabelSecondary.Click, AddressOf Me.OnStatusLabelClick
        AddHandler Me.ContentPanel.Click, AddressOf Me.ResetStatusDisplay
        AddHandler Me.DetailLabel2.Click, AddressOf Me.ResetStatusDisplay
        AddHandler Me.ActionButton.Click, AddressOf Me.HandleExitClick
        AddHandler Me.RefreshTimer.Tick, AddressOf Me.HandleRefreshTick
        AddHandler Me.PollTimer.Tick, AddressOf Me.HandlePollTick
        AddHandler Me.AnimationTimer.Tick, AddressOf Me.HandlePanelTick
    End Sub

End Class
End Namespace
