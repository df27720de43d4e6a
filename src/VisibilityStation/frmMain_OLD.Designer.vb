Namespace VisibilityStation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain_OLD
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain_OLD))
        Me.OmegaPicture = New System.Windows.Forms.PictureBox()
        Me.LogOnButton = New System.Windows.Forms.Button()
        Me.ProcessButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.HostLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HostStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StationLabel = New System.Windows.Forms.Label()
        Me.ConfigButton = New System.Windows.Forms.Button()
        Me.PrinterLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PrinterStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.OmegaPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'OmegaPicture
        '
        Me.OmegaPicture.Image = Global.My.Resources.Resources.imgOmega
        Me.OmegaPicture.InitialImage = Global.My.Resources.Resources.imgOmega
        Me.OmegaPicture.Location = New System.Drawing.Point(-1, -8)
        Me.OmegaPicture.Name = "picOmega"
        Me.OmegaPicture.Size = New System.Drawing.Size(244, 77)
        Me.OmegaPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.OmegaPicture.TabIndex = 0
        Me.OmegaPicture.TabStop = False
        '
        'LogOnButton
        '
        Me.LogOnButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogOnButton.Location = New System.Drawing.Point(11, 74)
        Me.LogOnButton.Name = "btnLogOn"
        Me.LogOnButton.Size = New System.Drawing.Size(225, 69)
        Me.LogOnButton.TabIndex = 1
        Me.LogOnButton.Text = "LogOn"
        Me.LogOnButton.UseVisualStyleBackColor = True
        '
        'ProcessButton
        '
        Me.ProcessButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProcessButton.Location = New System.Drawing.Point(11, 149)
        Me.ProcessButton.Name = "btnProcess"
        Me.ProcessButton.Size = New System.Drawing.Size(110, 69)
        Me.ProcessButton.TabIndex = 2
        Me.ProcessButton.Text = "Process"
        Me.ProcessButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(11, 298)
        Me.ExitButton.Name = "btnExit"
        Me.ExitButton.Size = New System.Drawing.Size(225, 69)
        Me.ExitButton.TabIndex = 4
        Me.ExitButton.Tag = ""
        Me.ExitButton.Text = "Exit"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'StatusBar
        '
        Me.StatusBar.AutoSize = False
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HostLabel, Me.HostStatusLabel, Me.PrinterLabel, Me.PrinterStatusLabel})
        Me.StatusBar.Location = New System.Drawing.Point(0, 370)
        Me.StatusBar.Name = "StatusStrip1"
        Me.StatusBar.Size = New System.Drawing.Size(240, 24)
        Me.StatusBar.TabIndex = 6
        Me.StatusBar.Text = "StatusStrip1"
        '
        'HostLabel
        '
        Me.HostLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.HostLabel.Name = "sslblHost"
        Me.HostLabel.Size = New System.Drawing.Size(20, 19)
        Me.HostLabel.Text = "Host:"
        '
        'HostStatusLabel
        '
        Me.HostStatusLabel.BackColor = System.Drawing.Color.Red
        Me.HostStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HostStatusLabel.Name = "ssHostStatus"
        Me.HostStatusLabel.Size = New System.Drawing.Size(20, 19)
        Me.HostStatusLabel.Text = "Offline"
        '
        'StationLabel
        '
        Me.StationLabel.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.StationLabel.Location = New System.Drawing.Point(2, 228)
        Me.StationLabel.Name = "lblStation"
        Me.StationLabel.Size = New System.Drawing.Size(237, 68)
        Me.StationLabel.TabIndex = 15
        Me.StationLabel.Text = "Station"
        Me.StationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ConfigButton
        '
        Me.ConfigButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfigButton.Location = New System.Drawing.Point(126, 149)
        Me.ConfigButton.Name = "btnConfig"
        Me.ConfigButton.Size = New System.Drawing.Size(110, 69)
        Me.ConfigButton.TabIndex = 16
        Me.ConfigButton.Tag = ""
        Me.ConfigButton.Text = "Config"
        Me.ConfigButton.UseVisualStyleBackColor = True
        '
        'PrinterLabel
        '
        Me.PrinterLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PrinterLabel.Name = "sslblPrinter"
        Me.PrinterLabel.Size = New System.Drawing.Size(20, 19)
        Me.PrinterLabel.Text = "Printer:"
        '
        'PrinterStatusLabel
        '
        Me.PrinterStatusLabel.BackColor = System.Drawing.Color.Red
        Me.PrinterStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.PrinterStatusLabel.Name = "sslblPrinterStatus"
        Me.PrinterStatusLabel.Size = New System.Drawing.Size(20, 19)
        Me.PrinterStatusLabel.Text = "Offline"
        '
        'frmMain_OLD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 394)
        Me.Controls.Add(Me.ConfigButton)
        Me.Controls.Add(Me.StationLabel)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.ProcessButton)
        Me.Controls.Add(Me.LogOnButton)
        Me.Controls.Add(Me.OmegaPicture)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain_OLD"
        Me.Text = "Visibility Station"
        CType(Me.OmegaPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OmegaPicture As System.Windows.Forms.PictureBox
    Friend WithEvents LogOnButton As System.Windows.Forms.Button
    Friend WithEvents ProcessButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents HostLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HostStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StationLabel As System.Windows.Forms.Label
    Friend WithEvents ConfigButton As System.Windows.Forms.Button
    Friend WithEvents PrinterLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PrinterStatusLabel As System.Windows.Forms.ToolStripStatusLabel

End Class
End Namespace
