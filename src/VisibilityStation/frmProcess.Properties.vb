#Region " Imports "

Imports RenleTro.Logger
Imports RenleTro.Logger.Utilities

Imports RenleTro.CabineTRACK.Omega


#End Region ' Imports 

Namespace VisibilityStation

Partial Public Class frmProcess
    Inherits System.Windows.Forms.Form

#Region " Designer Variables "

    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents StatusLabelPrimary As ToolStripStatusLabel
    Friend WithEvents StatusLabelSecondary As ToolStripStatusLabel
    Friend WithEvents StatusLabelTertiary As ToolStripStatusLabel
    Friend WithEvents HostStatusLabel As ToolStripStatusLabel
    Friend WithEvents InfoLabel As Label
    Friend WithEvents RefreshTimer As Timer
    Friend WithEvents PollTimer As Timer
    Friend WithEvents HeaderLabel As Label
    Friend WithEvents ActionButton As Button
    Friend WithEvents DetailLabel3 As Label
    Friend WithEvents ContentPanel As Panel
    Friend WithEvents DetailLabel2 As Label
    Friend WithEvents AnimationTimer As Timer
    Friend WithEvents PercentLabel As Label
    Friend WithEvents CountLabel As Label
    Friend WithEvents NameLabel As Label
    Friend WithEvents PathLabel As Label
    Friend WithEvents SizeLabel As Label
    Friend WithEvents TimeLabel As Label
    Friend WithEvents StateLabel As Label
    Friend WithEvents SpeedLabel As Label
    Friend WithEvents RateLabel As Label
    Friend WithEvents TotalLabel As Label
    Friend WithEvents RemainingLabel As Label
    Friend WithEvents ElapsedLabel As Label
    Friend WithEvents ErrorLabel As Label
    Friend WithEvents WarningLabel As Label
    Friend WithEvents InfoLabel2 As Label
    Friend WithEvents DetailLabel As Label
    Friend WithEvents OwnerLabel As Label
    Friend WithEvents ModeLabel As Label
    Friend WithEvents VersionLabel As Label
    Friend WithEvents IdLabel As Label
    Friend WithEvents HostLabel As Label
    Friend WithEvents PortLabel As Label
    Friend WithEvents UserLabel As Label
    Friend WithEvents MessageLabel As Label
    Friend WithEvents StatusMessageLabel As Label
    Friend WithEvents TitleDetailLabel As Label
    Friend WithEvents NoteLabel As Label
    Friend WithEvents FooterLabel As Label
    Friend WithEvents HintLabel As Label
    Friend WithEvents BannerLabel As Label
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents SourceLabel As Label
    Friend WithEvents TargetLabel As Label
    Friend WithEvents FileLabel As Label
    Friend WithEvents FolderLabel As Label
    Friend WithEvents ResultLabel As Label
    Friend WithEvents SummaryLabel As Label
    Friend WithEvents GroupLabel As Label
    Friend WithEvents ItemLabel As Label
    Friend WithEvents CodeLabel As Label

#End Region ' Designer Variables 

#Region " Privates "

    ''' <summary>
    ''' Accepts Nothing, and reads Nothing after the form has closed.
    ''' </summary>
    Public Property HostControl As HostControl
        Get
            Return Me.mHostCtrl
        End Get
        Set(ByVal value As HostControl)
            Me.mHostCtrl = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the _recordLimit field with no range check, so zero or negative values are
    ''' stored as given.
    ''' </summary>
    Public Property ClearScrnDisplay As Integer
        Get
            Return Me._recordLimit
        End Get
        Set(value As Integer)
            Me._recordLimit = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False when no reader exists, so callers can test the session without a null check.
    ''' </summary>
    Private ReadOnly Property IsSessionActive As Boolean
        Get
            Return If(Me._reader _
                            Is Nothing, False, Me._reader.IsConnected)
        End Get
    End Property

#End Region ' Privates 

#Region " Methods "

#Region " Form Events "

    ''' <summary>
    ''' Disconnects the reader before stopping status updates. e.Cancel is never set, so the close
    ''' always goes ahead.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' Any exception in the shutdown steps is logged and not rethrown, so a failed disconnect
        ' cannot keep the form open. A failure also skips the later steps.
        Try
            Dim sw = Stopwatch.StartNew

            Me.DisconnectReader()
            Me.UnsubscribeConnectionStatus()

            If Me.mHostCtrl IsNot Nothing Then

                ' This only drops the form's reference. The host object itself is not disposed
                ' here.
                Me.mHostCtrl = Nothing

            End If

        Catch ex As Exception
            ReportError(LogLevel.Error, "Production.frmProcess", _
                Me, "Exception in {0} in Form_FormClosing: {1}", _
                    ex)
        End Try

    End Sub

#End Region ' Form Events

#End Region ' Methods 

End Class

#Region " Global Utilities "

#End Region ' Global Utilities

#Region " Enumerations "



#End Region ' Enumerations

End Namespace
