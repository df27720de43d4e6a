Namespace VisibilityStation
Partial Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ProcessStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusCountLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents D18LabelControl As System.Windows.Forms.Label
    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ConnectionLabel As System.Windows.Forms.Label
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents D17LabelControl As System.Windows.Forms.Label
    Friend WithEvents BusyPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents ElapsedTimer As System.Windows.Forms.Timer
    Friend WithEvents RefreshTimer2 As System.Windows.Forms.Timer
    Friend WithEvents PauseButton As System.Windows.Forms.Button
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents RejectButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabelLeft As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ItemStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ActionButton As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ProcessStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusCountLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelLeft = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ItemStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.D18LabelControl = New System.Windows.Forms.Label()
        Me.D17LabelControl = New System.Windows.Forms.Label()
        Me.ConnectionLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.BusyPanel = New System.Windows.Forms.Panel()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.PauseButton = New System.Windows.Forms.Button()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.RejectButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.PollTimer = New System.Windows.Forms.Timer(Me._components)
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ElapsedTimer = New System.Windows.Forms.Timer(Me._components)
        Me.RefreshTimer2 = New System.Windows.Forms.Timer(Me._components)
        Me.StatusStrip.SuspendLayout()
        Me.BusyPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcessStatusLabel, Me.StatusLabel, Me.StatusCountLabel, Me.StatusLabel2, Me.StatusLabelLeft, Me.ItemStatusLabel})
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(800, 22)
        Me.StatusStrip.TabIndex = 0
        '
        'ProcessStatusLabel
        '
        Me.ProcessStatusLabel.Name = "ProcessStatusLabel"
        Me.ProcessStatusLabel.Text = "RFID:"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "Reader disconnected"
        '
        'StatusCountLabel
        '
        Me.StatusCountLabel.Name = "StatusCountLabel"
        Me.StatusCountLabel.Text = "Host:"
        '
        'StatusLabel2
        '
        Me.StatusLabel2.Name = "StatusLabel2"
        Me.StatusLabel2.Text = "SQL: Disconnected"
        '
        'StatusLabelLeft
        '
        Me.StatusLabelLeft.Name = "StatusLabelLeft"
        Me.StatusLabelLeft.Text = "Printer:"
        '
        'ItemStatusLabel
        '
        Me.ItemStatusLabel.Name = "ItemStatusLabel"
        Me.ItemStatusLabel.Text = "Printer Not Ready"
        '
        'D18LabelControl
        '
        Me.D18LabelControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.D18LabelControl.Location = New System.Drawing.Point(12, 9)
        Me.D18LabelControl.Name = "D18LabelControl"
        Me.D18LabelControl.Size = New System.Drawing.Size(660, 30)
        Me.D18LabelControl.TabIndex = 1
        '
        'D17LabelControl
        '
        Me.D17LabelControl.AutoSize = True
        Me.D17LabelControl.Location = New System.Drawing.Point(12, 510)
        Me.D17LabelControl.Name = "D17LabelControl"
        Me.D17LabelControl.TabIndex = 2
        '
        'ConnectionLabel
        '
        Me.ConnectionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ConnectionLabel.Location = New System.Drawing.Point(12, 450)
        Me.ConnectionLabel.Name = "ConnectionLabel"
        Me.ConnectionLabel.Size = New System.Drawing.Size(550, 30)
        Me.ConnectionLabel.TabIndex = 3
        '
        'BusyPanel
        '
        Me.BusyPanel.BackColor = System.Drawing.Color.Red
        Me.BusyPanel.Controls.Add(Me.DetailLabel)
        Me.BusyPanel.Location = New System.Drawing.Point(60, 150)
        Me.BusyPanel.Name = "BusyPanel"
        Me.BusyPanel.Size = New System.Drawing.Size(560, 160)
        Me.BusyPanel.TabIndex = 4
        Me.BusyPanel.Visible = False
        '
        'DetailLabel
        '
        Me.DetailLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.DetailLabel.Name = "DetailLabel"
        Me.DetailLabel.TabIndex = 0
        Me.DetailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StartButton
        '
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StartButton.Location = New System.Drawing.Point(688, 485)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(100, 45)
        Me.StartButton.TabIndex = 5
        Me.StartButton.Text = "Exit"
        '
        'PauseButton
        '
        Me.PauseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.PauseButton.Location = New System.Drawing.Point(688, 50)
        Me.PauseButton.Name = "PauseButton"
        Me.PauseButton.Size = New System.Drawing.Size(100, 45)
        Me.PauseButton.TabIndex = 6
        Me.PauseButton.Text = "Remake"
        '
        'StopButton
        '
        Me.StopButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StopButton.Location = New System.Drawing.Point(688, 105)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(100, 45)
        Me.StopButton.TabIndex = 7
        Me.StopButton.Text = "Rework"
        '
        'RejectButton
        '
        Me.RejectButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RejectButton.Location = New System.Drawing.Point(688, 160)
        Me.RejectButton.Name = "RejectButton"
        Me.RejectButton.Size = New System.Drawing.Size(100, 45)
        Me.RejectButton.TabIndex = 8
        Me.RejectButton.Text = "Reject"
        '
        'CancelButton
        '
        Me.CancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CancelButton.Location = New System.Drawing.Point(688, 215)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(100, 45)
        Me.CancelButton.TabIndex = 9
        Me.CancelButton.Text = "Next"
        '
        'CancelButton2
        '
        Me.CancelButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CancelButton2.Location = New System.Drawing.Point(688, 270)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(100, 45)
        Me.CancelButton2.TabIndex = 10
        Me.CancelButton2.Text = "Cancel"
        '
        'ClearButton
        '
        Me.ClearButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ClearButton.Location = New System.Drawing.Point(688, 325)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(100, 45)
        Me.ClearButton.TabIndex = 11
        Me.ClearButton.Text = "Update"
        '
        'HelpButton
        '
        Me.HelpButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HelpButton.Location = New System.Drawing.Point(688, 380)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(100, 45)
        Me.HelpButton.TabIndex = 12
        Me.HelpButton.Text = "Clear Screen"
        '
        'ActionButton
        '
        Me.ActionButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ActionButton.Location = New System.Drawing.Point(576, 485)
        Me.ActionButton.Name = "ActionButton"
        Me.ActionButton.Size = New System.Drawing.Size(100, 45)
        Me.ActionButton.TabIndex = 13
        Me.ActionButton.Text = "Calibrate Printer"
        '
        'PollTimer
        '
        Me.PollTimer.Interval = 500
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 5000
        '
        'ElapsedTimer
        '
        Me.ElapsedTimer.Interval = 500
        '
        'RefreshTimer2
        '
        Me.RefreshTimer2.Interval = 5000
        '
        'frmProcess_AsRe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.BusyPanel)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.PauseButton)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.RejectButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.ConnectionLabel)
        Me.Controls.Add(Me.D17LabelControl)
        Me.Controls.Add(Me.D18LabelControl)
        Me.Controls.Add(Me.StatusStrip)
        Me.Name = "frmProcess_AsRe"
        Me.Tag = "Process - Station {0}"
        Me.Text = "Process"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.BusyPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
        AddHandler Me.Load, AddressOf Me.OnFormLoad
        AddHandler Me.Shown, AddressOf Me.OnFormShown
        AddHandler Me.FormClosing, AddressOf Me.OnFormClosing
        AddHandler Me.StatusLabel.Click, AddressOf Me.OnToolStatusClick
        AddHandler Me.PauseButton.Click, AddressOf Me.RemakeClick
        AddHandler Me.StopButton.Click, AddressOf Me.ReworkClick
        AddHandler Me.RejectButton.Click, AddressOf Me.RejectClick
        AddHandler Me.CancelButton.Click, AddressOf Me.ConfirmClick
        AddHandler Me.ClearButton.Click, AddressOf Me.ConfirmClick
        AddHandler Me.CancelButton2.Click, AddressOf Me.CancelActionClick
        AddHandler Me.HelpButton.Click, AddressOf Me.ClearScreenClick
        AddHandler Me.StartButton.Click, AddressOf Me.ExitClick
        AddHandler Me.ActionButton.Click, AddressOf Me.CalibrateClick
        AddHandler Me.PollTimer.Tick, AddressOf Me.FlashReaderStatus
        AddHandler Me.RefreshTimer.Tick, AddressOf Me.ClearMessage
        AddHandler Me.ElapsedTimer.Tick, AddressOf Me.FlashErrorPanel
        AddHandler Me.RefreshTimer2.Tick, AddressOf Me.ClearLastTag
    End Sub
End Class
End Namespace
