Namespace VisibilityStation
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmMain
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Override for Dispose().
        ''' </summary>
        ''' <remarks>
        ''' <para>
        ''' Free resources.
        ''' </para>
        ''' </remarks>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        ''' <summary>
        ''' Required by Windows Form Designer
        ''' </summary>
        ''' <remarks>Do not modify</remarks>
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Required method for Designer support - do not modify
        ''' the contents of this method with the code editor.
        ''' </summary>
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
            Me.StationLabel = New System.Windows.Forms.Label()
            Me.MainStatusStrip = New System.Windows.Forms.StatusStrip()
            Me.RfidStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
            Me.ReaderStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
            Me.HostLabel = New System.Windows.Forms.ToolStripStatusLabel()
            Me.HostStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
            Me.FlashTimer = New System.Windows.Forms.Timer(Me.components)
            Me.TagsListView = New System.Windows.Forms.ListView()
            Me.Column1Header = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
            Me.Column2Header = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
            Me.Column3Header = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
            Me.ExitButton = New System.Windows.Forms.Button()
            Me.ConfigButton = New System.Windows.Forms.Button()
            Me.ClearListButton = New System.Windows.Forms.Button()
            Me.FailedLabel = New System.Windows.Forms.Label()
            Me.MainStatusStrip.SuspendLayout()
            Me.SuspendLayout()
            '
            'StationLabel
            '
            Me.StationLabel.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Underline)
            Me.StationLabel.Location = New System.Drawing.Point(3, 3)
            Me.StationLabel.Name = "lblStation"
            Me.StationLabel.Size = New System.Drawing.Size(176, 33)
            Me.StationLabel.TabIndex = 0
            Me.StationLabel.Text = "Emergency"
            Me.StationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'MainStatusStrip
            '
            Me.MainStatusStrip.AutoSize = False
            Me.MainStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RfidStatusLabel, Me.ReaderStatusLabel, Me.HostLabel, Me.HostStatusLabel})
            Me.MainStatusStrip.Location = New System.Drawing.Point(0, 330)
            Me.MainStatusStrip.Name = "StatusStrip1"
            Me.MainStatusStrip.Size = New System.Drawing.Size(418, 22)
            Me.MainStatusStrip.TabIndex = 1
            Me.MainStatusStrip.Text = "StatusStrip1"
            '
            'RfidStatusLabel
            '
            Me.RfidStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
            Me.RfidStatusLabel.Name = "sslblRFID"
            Me.RfidStatusLabel.Size = New System.Drawing.Size(52, 17)
            Me.RfidStatusLabel.Text = "Reader:"
            '
            'ReaderStatusLabel
            '
            Me.ReaderStatusLabel.ForeColor = System.Drawing.Color.Maroon
            Me.ReaderStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
            Me.ReaderStatusLabel.Name = "ssReaderStatus"
            Me.ReaderStatusLabel.Size = New System.Drawing.Size(51, 17)
            Me.ReaderStatusLabel.Text = "Offline"
            '
            'HostLabel
            '
            Me.HostLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
            Me.HostLabel.Name = "sslblHost"
            Me.HostLabel.Size = New System.Drawing.Size(36, 17)
            Me.HostLabel.Text = "Host:"
            '
            'HostStatusLabel
            '
            Me.HostStatusLabel.ForeColor = System.Drawing.Color.Maroon
            Me.HostStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
            Me.HostStatusLabel.Name = "ssHostStatus"
            Me.HostStatusLabel.Size = New System.Drawing.Size(70, 17)
            Me.HostStatusLabel.Text = "Unavailable"
            '
            'FlashTimer
            '
            Me.FlashTimer.Interval = 500
            '
            'TagsListView
            '
            Me.TagsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Column1Header, Me.Column2Header, Me.Column3Header})
            Me.TagsListView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.TagsListView.Location = New System.Drawing.Point(184, 3)
            Me.TagsListView.Name = "lvTagsRead"
            Me.TagsListView.Size = New System.Drawing.Size(231, 285)
            Me.TagsListView.TabIndex = 7
            Me.TagsListView.UseCompatibleStateImageBehavior = False
            Me.TagsListView.View = System.Windows.Forms.View.Details
            '
            'Column1Header
            '
            Me.Column1Header.Text = ">===<"
            Me.Column1Header.Width = 30
            '
            'Column2Header
            '
            Me.Column2Header.Text = "Tag ID"
            Me.Column2Header.Width = 125
            '
            'Column3Header
            '
            Me.Column3Header.Text = "Hits Last"
            Me.Column3Header.Width = 70
            '
            'ExitButton
            '
            Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ExitButton.Location = New System.Drawing.Point(184, 293)
            Me.ExitButton.Name = "btnExit"
            Me.ExitButton.Size = New System.Drawing.Size(71, 34)
            Me.ExitButton.TabIndex = 8
            Me.ExitButton.Text = "E&xit"
            Me.ExitButton.UseVisualStyleBackColor = True
            '
            'ConfigButton
            '
            Me.ConfigButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ConfigButton.Location = New System.Drawing.Point(261, 293)
            Me.ConfigButton.Name = "btnConfig"
            Me.ConfigButton.Size = New System.Drawing.Size(71, 34)
            Me.ConfigButton.TabIndex = 9
            Me.ConfigButton.Text = "&Config"
            Me.ConfigButton.UseVisualStyleBackColor = True
            '
            'ClearListButton
            '
            Me.ClearListButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ClearListButton.Location = New System.Drawing.Point(338, 293)
            Me.ClearListButton.Name = "btnClearList"
            Me.ClearListButton.Size = New System.Drawing.Size(77, 34)
            Me.ClearListButton.TabIndex = 10
            Me.ClearListButton.Text = "Clear List"
            Me.ClearListButton.UseVisualStyleBackColor = True
            '
            'FailedLabel
            '
            Me.FailedLabel.ForeColor = System.Drawing.Color.Maroon
            Me.FailedLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FailedLabel.Location = New System.Drawing.Point(-7, 139)
            Me.FailedLabel.Name = "lblFailed"
            Me.FailedLabel.Size = New System.Drawing.Size(178, 29)
            Me.FailedLabel.TabIndex = 11
            Me.FailedLabel.Text = "Failed"
            Me.FailedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'frmMain
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(418, 352)
            Me.Controls.Add(Me.FailedLabel)
            Me.Controls.Add(Me.ClearListButton)
            Me.Controls.Add(Me.ConfigButton)
            Me.Controls.Add(Me.ExitButton)
            Me.Controls.Add(Me.TagsListView)
            Me.Controls.Add(Me.MainStatusStrip)
            Me.Controls.Add(Me.StationLabel)
            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Name = "frmMain"
            Me.Text = "EMT/Field Med Visibility"
            Me.MainStatusStrip.ResumeLayout(False)
            Me.MainStatusStrip.PerformLayout()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents StationLabel As System.Windows.Forms.Label
        Friend WithEvents MainStatusStrip As System.Windows.Forms.StatusStrip
        Friend WithEvents RfidStatusLabel As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents ReaderStatusLabel As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents HostLabel As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents HostStatusLabel As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents FlashTimer As System.Windows.Forms.Timer
        Friend WithEvents TagsListView As System.Windows.Forms.ListView
        Friend WithEvents Column1Header As System.Windows.Forms.ColumnHeader
        Friend WithEvents Column2Header As System.Windows.Forms.ColumnHeader
        Friend WithEvents Column3Header As System.Windows.Forms.ColumnHeader
        Friend WithEvents ExitButton As System.Windows.Forms.Button
        Friend WithEvents ConfigButton As System.Windows.Forms.Button
        Friend WithEvents ClearListButton As System.Windows.Forms.Button
        Friend WithEvents FailedLabel As System.Windows.Forms.Label
    End Class
End Namespace
