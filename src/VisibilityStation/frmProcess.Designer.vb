Namespace VisibilityStation
Partial Public Class frmProcess

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sslblRFID = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssReaderStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblHost = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssHostStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStation = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.pnlErrorMsg = New System.Windows.Forms.Panel()
        Me.lblError = New System.Windows.Forms.Label()
        Me.tmrFlash = New System.Windows.Forms.Timer(Me._components)
        Me.tmrMsg = New System.Windows.Forms.Timer(Me._components)
        Me.tmrErrorFlash = New System.Windows.Forms.Timer(Me._components)
        Me.StatusStrip1.SuspendLayout()
        Me.pnlErrorMsg.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblRFID, Me.ssReaderStatus, Me.sslblHost, Me.ssHostStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 538)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(800, 22)
        Me.StatusStrip1.TabIndex = 0
        '
        'sslblRFID
        '
        Me.sslblRFID.Name = "sslblRFID"
        Me.sslblRFID.Text = "RFID:"
        '
        'ssReaderStatus
        '
        Me.ssReaderStatus.Name = "ssReaderStatus"
        Me.ssReaderStatus.Text = "Connection Status: Not Connected"
        '
        'sslblHost
        '
        Me.sslblHost.Name = "sslblHost"
        Me.sslblHost.Text = "Host:"
        '
        'ssHostStatus
        '
        Me.ssHostStatus.Name = "ssHostStatus"
        Me.ssHostStatus.Text = "Vibration - OFFLINE"
        '
        'lblStation
        '
        Me.lblStation.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblStation.Location = New System.Drawing.Point(12, 9)
        Me.lblStation.Name = "lblStation"
        Me.lblStation.Size = New System.Drawing.Size(776, 30)
        Me.lblStation.TabIndex = 1
        Me.lblStation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMsg
        '
        Me.lblMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblMsg.Location = New System.Drawing.Point(12, 450)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(660, 30)
        Me.lblMsg.TabIndex = 2
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.Location = New System.Drawing.Point(688, 485)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 45)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "Exit"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(12, 510)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.TabIndex = 4
        '
        'pnlErrorMsg
        '
        Me.pnlErrorMsg.BackColor = System.Drawing.Color.Red
        Me.pnlErrorMsg.Controls.Add(Me.lblError)
        Me.pnlErrorMsg.Location = New System.Drawing.Point(100, 150)
        Me.pnlErrorMsg.Name = "pnlErrorMsg"
        Me.pnlErrorMsg.Size = New System.Drawing.Size(600, 160)
        Me.pnlErrorMsg.TabIndex = 5
        Me.pnlErrorMsg.Visible = False
        '
        'lblError
        '
        Me.lblError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblError.Name = "lblError"
        Me.lblError.TabIndex = 0
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrFlash
        '
        Me.tmrFlash.Interval = 500
        '
        'tmrMsg
        '
        Me.tmrMsg.Interval = 1000
        '
        'tmrErrorFlash
        '
        Me.tmrErrorFlash.Interval = 500
        '
        'frmProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.pnlErrorMsg)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblStation)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "frmProcess"
        Me.Text = "Process - Station "
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnlErrorMsg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
        AddHandler Me.Load, AddressOf Me.OnFormLoad
        AddHandler Me.Shown, AddressOf Me.HandleShown
        AddHandler Me.FormClosing, AddressOf Me.HandleFormClosing
        AddHandler Me.ssReaderStatus.Click, AddressOf Me.OnStatusLabelClick
        AddHandler Me.pnlErrorMsg.Click, AddressOf Me.ResetStatusDisplay
        AddHandler Me.lblError.Click, AddressOf Me.ResetStatusDisplay
        AddHandler Me.btnExit.Click, AddressOf Me.HandleExitClick
        AddHandler Me.tmrFlash.Tick, AddressOf Me.HandleFlashTick
        AddHandler Me.tmrMsg.Tick, AddressOf Me.HandlePollTick
        AddHandler Me.tmrErrorFlash.Tick, AddressOf Me.HandlePanelTick
    End Sub

End Class
End Namespace
