Namespace VisibilityStation
Partial Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sslblRFID = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssReaderStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblHost = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ssHostStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblPrinter = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblPrinterStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStation = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.pnlErrorMsg = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnRemake = New System.Windows.Forms.Button()
        Me.btnRework = New System.Windows.Forms.Button()
        Me.btnReject = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnClearScreen = New System.Windows.Forms.Button()
        Me.btnCalibratePrinter = New System.Windows.Forms.Button()
        Me.tmrFlash = New System.Windows.Forms.Timer(Me._components)
        Me.tmrMsg = New System.Windows.Forms.Timer(Me._components)
        Me.tmrErrorFlash = New System.Windows.Forms.Timer(Me._components)
        Me.tmrClearLastTag = New System.Windows.Forms.Timer(Me._components)
        Me.StatusStrip1.SuspendLayout()
        Me.pnlErrorMsg.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblRFID, Me.ssReaderStatus, Me.sslblHost, Me.ssHostStatus, Me.sslblPrinter, Me.sslblPrinterStatus})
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
        Me.ssReaderStatus.Text = "Reader disconnected"
        '
        'sslblHost
        '
        Me.sslblHost.Name = "sslblHost"
        Me.sslblHost.Text = "Host:"
        '
        'ssHostStatus
        '
        Me.ssHostStatus.Name = "ssHostStatus"
        Me.ssHostStatus.Text = "SQL: Disconnected"
        '
        'sslblPrinter
        '
        Me.sslblPrinter.Name = "sslblPrinter"
        Me.sslblPrinter.Text = "Printer:"
        '
        'sslblPrinterStatus
        '
        Me.sslblPrinterStatus.Name = "sslblPrinterStatus"
        Me.sslblPrinterStatus.Text = "Printer Not Ready"
        '
        'lblStation
        '
        Me.lblStation.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblStation.Location = New System.Drawing.Point(12, 9)
        Me.lblStation.Name = "lblStation"
        Me.lblStation.Size = New System.Drawing.Size(660, 30)
        Me.lblStation.TabIndex = 1
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(12, 510)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.TabIndex = 2
        '
        'lblMsg
        '
        Me.lblMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblMsg.Location = New System.Drawing.Point(12, 450)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(550, 30)
        Me.lblMsg.TabIndex = 3
        '
        'pnlErrorMsg
        '
        Me.pnlErrorMsg.BackColor = System.Drawing.Color.Red
        Me.pnlErrorMsg.Controls.Add(Me.lblError)
        Me.pnlErrorMsg.Location = New System.Drawing.Point(60, 150)
        Me.pnlErrorMsg.Name = "pnlErrorMsg"
        Me.pnlErrorMsg.Size = New System.Drawing.Size(560, 160)
        Me.pnlErrorMsg.TabIndex = 4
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
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnExit.Location = New System.Drawing.Point(688, 485)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 45)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "Exit"
        '
        'btnRemake
        '
        Me.btnRemake.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnRemake.Location = New System.Drawing.Point(688, 50)
        Me.btnRemake.Name = "btnRemake"
        Me.btnRemake.Size = New System.Drawing.Size(100, 45)
        Me.btnRemake.TabIndex = 6
        Me.btnRemake.Text = "Remake"
        '
        'btnRework
        '
        Me.btnRework.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnRework.Location = New System.Drawing.Point(688, 105)
        Me.btnRework.Name = "btnRework"
        Me.btnRework.Size = New System.Drawing.Size(100, 45)
        Me.btnRework.TabIndex = 7
        Me.btnRework.Text = "Rework"
        '
        'btnReject
        '
        Me.btnReject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnReject.Location = New System.Drawing.Point(688, 160)
        Me.btnReject.Name = "btnReject"
        Me.btnReject.Size = New System.Drawing.Size(100, 45)
        Me.btnReject.TabIndex = 8
        Me.btnReject.Text = "Reject"
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnNext.Location = New System.Drawing.Point(688, 215)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(100, 45)
        Me.btnNext.TabIndex = 9
        Me.btnNext.Text = "Next"
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(688, 270)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 45)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'btnUpdate
        '
        Me.btnUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnUpdate.Location = New System.Drawing.Point(688, 325)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(100, 45)
        Me.btnUpdate.TabIndex = 11
        Me.btnUpdate.Text = "Update"
        '
        'btnClearScreen
        '
        Me.btnClearScreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClearScreen.Location = New System.Drawing.Point(688, 380)
        Me.btnClearScreen.Name = "btnClearScreen"
        Me.btnClearScreen.Size = New System.Drawing.Size(100, 45)
        Me.btnClearScreen.TabIndex = 12
        Me.btnClearScreen.Text = "Clear Screen"
        '
        'btnCalibratePrinter
        '
        Me.btnCalibratePrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCalibratePrinter.Location = New System.Drawing.Point(576, 485)
        Me.btnCalibratePrinter.Name = "btnCalibratePrinter"
        Me.btnCalibratePrinter.Size = New System.Drawing.Size(100, 45)
        Me.btnCalibratePrinter.TabIndex = 13
        Me.btnCalibratePrinter.Text = "Calibrate Printer"
        '
        'tmrFlash
        '
        Me.tmrFlash.Interval = 500
        '
        'tmrMsg
        '
        Me.tmrMsg.Interval = 5000
        '
        'tmrErrorFlash
        '
        Me.tmrErrorFlash.Interval = 500
        '
        'tmrClearLastTag
        '
        Me.tmrClearLastTag.Interval = 5000
        '
        'frmProcess_AsRe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.pnlErrorMsg)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnRemake)
        Me.Controls.Add(Me.btnRework)
        Me.Controls.Add(Me.btnReject)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnClearScreen)
        Me.Controls.Add(Me.btnCalibratePrinter)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblStation)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "frmProcess_AsRe"
        Me.Tag = "Process - Station {0}"
        Me.Text = "Process"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnlErrorMsg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
        AddHandler Me.Load, AddressOf Me.OnFormLoad
        AddHandler Me.Shown, AddressOf Me.OnFormShown
        AddHandler Me.FormClosing, AddressOf Me.HandleFormClosing
        AddHandler Me.ssReaderStatus.Click, AddressOf Me.OnToolStatusClick
        AddHandler Me.btnRemake.Click, AddressOf Me.RemakeClick
        AddHandler Me.btnRework.Click, AddressOf Me.ReworkClick
        AddHandler Me.btnReject.Click, AddressOf Me.RejectClick
        AddHandler Me.btnNext.Click, AddressOf Me.ConfirmClick
        AddHandler Me.btnUpdate.Click, AddressOf Me.ConfirmClick
        AddHandler Me.btnCancel.Click, AddressOf Me.CancelActionClick
        AddHandler Me.btnClearScreen.Click, AddressOf Me.ClearScreenClick
        AddHandler Me.btnExit.Click, AddressOf Me.ExitClick
        AddHandler Me.btnCalibratePrinter.Click, AddressOf Me.CalibrateClick
        AddHandler Me.tmrFlash.Tick, AddressOf Me.FlashReaderStatus
        AddHandler Me.tmrMsg.Tick, AddressOf Me.ClearMessage
        AddHandler Me.tmrErrorFlash.Tick, AddressOf Me.FlashErrorPanel
        AddHandler Me.tmrClearLastTag.Tick, AddressOf Me.ClearLastTag
    End Sub
End Class
End Namespace
