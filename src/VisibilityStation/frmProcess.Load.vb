' Loads the station form: fills the labels, connects the reader, sets logging, builds the tag
' manager and display, then follows the host control's connection changes. Steps run in a fixed
' order inside one Try, so an exception skips every later step and is only logged as a warning.
' Connection-change events may arrive off the UI thread and are passed to it before the host
' status is redrawn.
Imports RenleTro
Imports RenleTro.Logger
Imports RenleTro.RFID.EPCglobal

Namespace VisibilityStation
Partial Public Class frmProcess
    Inherits System.Windows.Forms.Form

    Private Sub OnFormLoad(sender As Object, e As EventArgs)
        ' If any step throws, for example ConnectReader, the later steps such as logging setup and
        ' the host subscription never run.
        Try
            lblStation.Text = App2.[Shared].LastScan & "5618" & App2.[Shared].LastRecord
            lblVersion.Text = "Version " & My.Application.Info.Version.ToString

            'Legacy Layer 2 Code
            InitLegacySwitch()

            FindDeviceSerialNumber()
            ConnectReader()

            'Logging
            SetLoggingLevel()

            'initialize the tag manager and display
            _tagManager = New RFIDTagManager(3)
            UpdateVisibilityReadings()

            InitializeForm()

            'Hook into HostControl to stay in touch with disconnects
            If mHostCtrl IsNot Nothing Then
                ' The handler is attached only when the host control exists and is already
                ' running, so a host started later is not followed by this form.
                If mHostCtrl.IsRunning Then
                    SubscribeConnectionStatus()
                    UpdateHostStatus()
                End If
            End If

            'Calibration
            pnlErrorMsg.Visible = (App.Configuration.TraqDeviceCalOnStartup <> 0)
        Catch ex As Exception
            Logger.Log(LogLevel.Warn, Me.Name, "{0}.Form1_Load Exception -- {1}", New Object() {Me, ex})
        End Try
    End Sub

    ''' <summary>
    ''' Legacy layer-2 switch start-up: this station has no legacy switch to set up.
    ''' </summary>
    Private Sub InitLegacySwitch()
    End Sub

    Public Sub SetLoggingLevel()
        ' Default level is Info, and verbose configuration raises it to All; the appender writes
        ' to the tag log file.
        Dim lvl As LogLevel = LogLevel.Info

        Logger.Info()
        If VisibilityStation.App.Configuration.VerboseLoggingEnabled Then
            lvl = LogLevel.All
        End If
        Logger.SetLogLevel(Logger.Factory.CreateConsoleAppender(lvl, App2.[Shared].GetTagLogFile(), ""))
    End Sub


    '*************************
    '***                   ***
    '*** Host BackChannel ***
    '***                   ***
    '*************************
#Region "Host BackChannel"
    Private Sub SubscribeConnectionStatus()
        AddHandler mHostCtrl.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
    End Sub

    ''' <summary>
    ''' Each subscribe call adds one handler and this removes one, so the calls should be paired.
    ''' </summary>
    Private Sub UnsubscribeConnectionStatus()
        RemoveHandler mHostCtrl.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
    End Sub

    Private Sub OnConnectionStatusChanged(sender As Object, e As Boolean)
        ' BeginInvoke queues this same method on the UI thread without waiting; there
        ' InvokeRequired is False, so the second pass updates the host status.
        If InvokeRequired Then
            Me.BeginInvoke(New RenleTro.CabineTRACK.Omega.HostControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged), New Object() {sender, e})
        Else
            UpdateHostStatus()
        End If
    End Sub
#End Region

End Class
End Namespace
