' Runs the form's load and close lifecycle and relays host connection changes to the screen. On
' load it starts the RFID system and sets up the printer when the station has one. It then
' connects the reader, creates the tag manager, and hooks host events only if a host control was
' assigned and is already connected. On close it disconnects the reader, detaches the host handler
' and drops the host reference. Status events from other threads are posted back to the UI thread
' before the display is refreshed.
Imports RenleTro.UI.WinForms.Rendering
Imports RenleTro.UI.WinForms.Controls
Imports RenleTro.RFID.EPCglobal
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports System.Threading
Imports System.Data.SqlClient
Imports RenleTro.Common
Imports RenleTro.Database
Imports RenleTro.Exceptions
Imports RenleTro.Logger
Imports System.Media
Namespace VisibilityStation
Partial Public Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be assigned before the form loads; otherwise host status events are never registered.
    ''' </summary>
    Public Property HostControl() As RenleTro.CabineTRACK.Omega.HostControl
        Get
            Return mHostCtrl
        End Get
        Set(ByVal value As RenleTro.CabineTRACK.Omega.HostControl)
            mHostCtrl = value
        End Set
    End Property

    Public Property ClearScrnDisplay() As Integer
        Get
            Return _clearScrnDisplay
        End Get
        Set(ByVal value As Integer)
            _clearScrnDisplay = value
        End Set
    End Property

    ''' <summary>
    ''' False when no reader object exists; otherwise mirrors the reader's own connection state.
    ''' </summary>
    Private ReadOnly Property IsM5eReady() As Boolean
        Get
            If (_m5eReader Is Nothing) Then
                Return False

            Else
                Return _m5eReader.IsConnected

            End If
        End Get
    End Property

    Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
            DisconnectReader()
            ' Guarded because removing a handler from a Nothing host control would throw.
            If (Not mHostCtrl Is Nothing) Then UnregisterHostEvents()

            If (Not App2.Shared.Printer Is Nothing) Then
                SubscribePrinterStatus()
            End If
            If (Not mHostCtrl Is Nothing) Then
                mHostCtrl = Nothing
            End If

        Catch ex As Exception
            ' Exceptions are logged at Info level and swallowed so the form can still close.
            Log.Write(LogLevel.Info, "{0}: Could not finish {1} {0}", Me, "", ex)
        End Try

    End Sub

    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            lblStation.Text = App2.Shared.LastScan & "" & App2.Shared.LastRecord
            lblVersion.Text = "" & My.Application.Info.Version.ToString()

            Initializer.StartupRFIDSystem()

            ' Trim turns Nothing into an empty string, so a missing, blank or whitespace-only
            ' printer setting hides the printer status labels and calibrate button.
            If (Not String.IsNullOrEmpty(Trim(App2.Shared.CurrentStation.stn_prt))) Then
                ' The station's printer address is saved to the configuration before the status
                ' subscription and connection use it.
                App.Configuration.PrinterIPAddress = App2.Shared.CurrentStation.stn_prt
                Dim saved As Boolean = App.Configuration.Write()
                SubscribePrinterStatus()
                ' Blocks the UI thread for one second before InitializeConnection runs.
                Thread.Sleep(1000)
                InitializeConnection()
                sslblPrinter.Visible = True
                sslblPrinterStatus.Visible = True
                btnCalibratePrinter.Visible = True
            Else
                sslblPrinter.Visible = False
                sslblPrinterStatus.Visible = False
                btnCalibratePrinter.Visible = False
            End If

            LoadSerialNumber()
            ConnectReader2()

            Startup.InitializeRFIDSystem(Me)

            _tagManager = New RFIDTagManager(0)
            RefreshVisibilityLabels()
            LoadFormState()

            ' Host events are hooked only when the host is already connected at load time.
            If (Not mHostCtrl Is Nothing) Then
                If (mHostCtrl.IsConnected) Then
                    RegisterHostEvents()
                    RefreshHostStatus()

                End If
            End If

            pnlErrorMsg.Visible = True

            'Start Sound Player
            _beepSound = New SoundPlayer(My.Computer.FileSystem.CombinePath(App2.Shared.GetNoteLogFile(), My.Resources.CmdSound))
            ' Each sound file path joins the folder from GetNoteLogFile with a resource file name;
            ' the players are created last, so an earlier exception leaves them unset.
            _alarmSoundPlayer = New SoundPlayer(My.Computer.FileSystem.CombinePath(App2.Shared.GetNoteLogFile(), My.Resources.RFIDSound))
            _alertSound = New SoundPlayer(My.Computer.FileSystem.CombinePath(App2.Shared.GetNoteLogFile(), My.Resources.TimeOut))

        Catch ex As Exception
            ' Any failure stops the remaining load steps, and is only logged.
            Log.Write(LogLevel.Info, "{0}: Could not finish {1} {0}", Me, "", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the current log entry, writing to the tag log file at Info level, or at Debug level
    ''' when verbose logging is enabled.
    ''' </summary>
    Public Sub SetLoggingLevel()
        Dim level As LogLevel = LogLevel.Info
        Log.DestroyLogEntry()
        If (App.Configuration.VerboseLoggingEnabled) Then
            level = LogLevel.Debug
        End If
        Log.UpdateLogEntry(Log.CreateNewLogEntry(level, App2.Shared.GetTagLogFile(), "SetLoggingLevel"))
    End Sub

    ''' <summary>
    ''' The same AddressOf target is used in both methods so RemoveHandler detaches exactly this
    ''' handler.
    ''' </summary>
    Private Sub RegisterHostEvents()
        AddHandler mHostCtrl.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
    End Sub
    Private Sub UnregisterHostEvents()
        RemoveHandler mHostCtrl.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
    End Sub

    Private Sub OnConnectionStatusChanged(ByVal sender As Object, ByVal isStatus As Boolean)
        ' The event may arrive on a worker thread; BeginInvoke re-posts this method asynchronously
        ' to the UI thread, where the Else branch refreshes the status.
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(New RenleTro.CabineTRACK.Omega.HostControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged), _
                           sender, isStatus)
        Else
            RefreshHostStatus()
        End If
    End Sub

End Class
End Namespace
