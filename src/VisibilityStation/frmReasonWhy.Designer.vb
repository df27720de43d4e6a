Namespace VisibilityStation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReasonWhy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReasonWhy))
        Me.WhyTextBox = New System.Windows.Forms.TextBox
        Me.ReasonsListView = New System.Windows.Forms.ListView
        Me.ColumnCode = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnDescription = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.WhyLabel = New System.Windows.Forms.Label
        Me.CancelButton = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'WhyTextBox
        '
        Me.WhyTextBox.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.WhyTextBox.Location = New System.Drawing.Point(12, 46)
        Me.WhyTextBox.Name = "txtWhy"
        Me.WhyTextBox.Size = New System.Drawing.Size(432, 26)
        Me.WhyTextBox.TabIndex = 11
        '
        'ReasonsListView
        '
        Me.ReasonsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnCode, Me.ColumnDescription})
        Me.ReasonsListView.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ReasonsListView.FullRowSelect = True
        Me.ReasonsListView.Location = New System.Drawing.Point(10, 103)
        Me.ReasonsListView.Name = "lsvReasons"
        Me.ReasonsListView.Size = New System.Drawing.Size(433, 286)
        Me.ReasonsListView.TabIndex = 10
        Me.ReasonsListView.UseCompatibleStateImageBehavior = False
        Me.ReasonsListView.View = System.Windows.Forms.View.Details
        '
        'ColumnCode
        '
        Me.ColumnCode.Text = "CODE"
        Me.ColumnCode.Width = 100
        '
        'ColumnDescription
        '
        Me.ColumnDescription.Text = "DESCRIPTION"
        Me.ColumnDescription.Width = 320
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(14, 6)
        Me.TitleLabel.Name = "lblTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(427, 21)
        Me.TitleLabel.TabIndex = 14
        Me.TitleLabel.Text = "REWORK REASON"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WhyLabel
        '
        Me.WhyLabel.AutoSize = True
        Me.WhyLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WhyLabel.Location = New System.Drawing.Point(19, 34)
        Me.WhyLabel.Name = "Label1"
        Me.WhyLabel.Size = New System.Drawing.Size(212, 20)
        Me.WhyLabel.TabIndex = 15
        Me.WhyLabel.Text = "WHY"
        '
        'CancelButton
        '
        Me.CancelButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.Location = New System.Drawing.Point(313, 395)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(130, 34)
        Me.CancelButton.TabIndex = 13
        Me.CancelButton.Text = "BACK"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.Location = New System.Drawing.Point(10, 395)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(130, 34)
        Me.OkButton.TabIndex = 12
        Me.OkButton.Text = "ENTER"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'frmReasonWhy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(456, 433)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.WhyLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ReasonsListView)
        Me.Controls.Add(Me.WhyTextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReasonWhy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "REWORK REASON"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WhyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ReasonsListView As System.Windows.Forms.ListView
    Friend WithEvents ColumnCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents WhyLabel As System.Windows.Forms.Label
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
End Class
End Namespace
