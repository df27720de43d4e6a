Namespace VisibilityStation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogOn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogOn))
        Me.EnterIdLabel = New System.Windows.Forms.Label
        Me.NameLabel = New System.Windows.Forms.Label
        Me.NameValueLabel = New System.Windows.Forms.Label
        Me.UserIdTextBox = New System.Windows.Forms.TextBox
        Me.LookUpButton = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.LogOffButton = New System.Windows.Forms.Button
        Me.KeyboardButton = New RenleTro.OnScreenKeyboardButton
        Me.SuspendLayout()
        '
        'EnterIdLabel
        '
        Me.EnterIdLabel.Font = New System.Drawing.Font("Arial", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnterIdLabel.Location = New System.Drawing.Point(14, 4)
        Me.EnterIdLabel.Name = "lblEnterID"
        Me.EnterIdLabel.Size = New System.Drawing.Size(250, 43)
        Me.EnterIdLabel.TabIndex = 201
        Me.EnterIdLabel.Tag = "Enter your {0} ID"
        Me.EnterIdLabel.Text = "Enter your ID"
        Me.EnterIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Font = New System.Drawing.Font("Arial", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.Location = New System.Drawing.Point(14, 49)
        Me.NameLabel.Name = "lblName"
        Me.NameLabel.Size = New System.Drawing.Size(187, 33)
        Me.NameLabel.TabIndex = 202
        Me.NameLabel.Tag = "{0} Name:"
        Me.NameLabel.Text = "Name:"
        '
        'NameValueLabel
        '
        Me.NameValueLabel.Font = New System.Drawing.Font("Arial", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameValueLabel.Location = New System.Drawing.Point(7, 101)
        Me.NameValueLabel.Name = "lblNameValu"
        Me.NameValueLabel.Size = New System.Drawing.Size(446, 39)
        Me.NameValueLabel.TabIndex = 203
        Me.NameValueLabel.Text = "-"
        Me.NameValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserIdTextBox
        '
        Me.UserIdTextBox.Font = New System.Drawing.Font("Arial", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserIdTextBox.Location = New System.Drawing.Point(270, 4)
        Me.UserIdTextBox.Name = "txtUserID"
        Me.UserIdTextBox.Size = New System.Drawing.Size(247, 43)
        Me.UserIdTextBox.TabIndex = 204
        '
        'LookUpButton
        '
        Me.LookUpButton.Font = New System.Drawing.Font("Arial", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LookUpButton.Location = New System.Drawing.Point(14, 147)
        Me.LookUpButton.Name = "btnLookUp"
        Me.LookUpButton.Size = New System.Drawing.Size(132, 60)
        Me.LookUpButton.TabIndex = 207
        Me.LookUpButton.Tag = "Look up {0}"
        Me.LookUpButton.Text = "Look up"
        Me.LookUpButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Font = New System.Drawing.Font("Arial", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(380, 147)
        Me.ExitButton.Name = "btnExit"
        Me.ExitButton.Size = New System.Drawing.Size(132, 60)
        Me.ExitButton.TabIndex = 205
        Me.ExitButton.Tag = ""
        Me.ExitButton.Text = "Close"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'LogOffButton
        '
        Me.LogOffButton.Font = New System.Drawing.Font("Arial", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogOffButton.Location = New System.Drawing.Point(196, 147)
        Me.LogOffButton.Name = "btnLogOff"
        Me.LogOffButton.Size = New System.Drawing.Size(180, 60)
        Me.LogOffButton.TabIndex = 206
        Me.LogOffButton.Tag = ""
        Me.LogOffButton.Text = "Log Off"
        Me.LogOffButton.UseVisualStyleBackColor = True
        '
        'KeyboardButton
        '
        Me.KeyboardButton.Image = Nothing
        Me.KeyboardButton.Location = New System.Drawing.Point(88, 217)
        Me.KeyboardButton.Name = "OnScreenKeyboardButton1"
        Me.KeyboardButton.Size = New System.Drawing.Size(322, 34)
        Me.KeyboardButton.TabIndex = 208
        '
        'frmLogOn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(527, 258)
        Me.Controls.Add(Me.KeyboardButton)
        Me.Controls.Add(Me.LogOffButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.LookUpButton)
        Me.Controls.Add(Me.UserIdTextBox)
        Me.Controls.Add(Me.NameValueLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.EnterIdLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLogOn"
        Me.Text = "Log On"
        Me.TopMost = True
        Me.ResumeLayout()

    End Sub
    Friend WithEvents EnterIdLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameValueLabel As System.Windows.Forms.Label
    Friend WithEvents UserIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LookUpButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents LogOffButton As System.Windows.Forms.Button
    Friend WithEvents KeyboardButton As RenleTro.OnScreenKeyboardButton
End Class
End Namespace
