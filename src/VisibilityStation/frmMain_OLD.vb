' Links an RFID reader found on the FTDI bus to a REST host connection, and only lets the
' processing dialog open once the host has authenticated and a scan has been recorded. On load the
' form finds the reader's FTDI serial number, saves it to configuration and builds a reader
' control. The reader's connection event starts host monitoring, using a station ID made from the
' FTDI serial and the serial the reader reports. Host and reader callbacks can arrive off the UI
' thread, so each one is re-posted with BeginInvoke before it touches any control. The host object
' sits in [Shared].Host, which this form creates, replaces and tears down, and which it hands to
' the log-on and process dialogs.
Imports System.Threading
Imports RenleTro.FTDI
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.Logger
Imports RenleTro.CabineTRACK.Omega
Imports App2

Namespace VisibilityStation
Public Class frmMain_OLD

#Region " Private Variables "

    Private mblnServerToUse As Boolean = False
    ''' <summary>
    ''' Reader control. InstantiateA5e replaces it, and DisposeA5eObject and FormClosing can set it
    ''' to Nothing, so callers check for Nothing before using it.
    ''' </summary>
    Private mM5eControl As New M5eControl
    ''' <summary>
    ''' FTDI serial number of the last matching device found by DiscoverDevicesandStatus, or empty
    ''' if none matched. It is saved as RG900_SerialNumber, assigned to the reader's SerialNumber
    ''' and forms the first half of the station ID.
    ''' </summary>
    Private mstrADevicePortID As String = String.Empty
    ''' <summary>
    ''' Serial number read from the reader when it connects, used as the second half of the station
    ''' ID. While it is blank, a disconnect triggers a new device search.
    ''' </summary>
    Private mstrADeviceSerialNumber As String = String.Empty
    Private mM5eControlState As M5eControl.CtrlState
    ''' <summary>
    ''' Set by the reader's connection event, and cleared in InstantiateA5e when a Disable call
    ''' succeeds.
    ''' </summary>
    Private mblnDeviceConnected As Boolean = False
    Private mblnA5eConnected As Boolean = False
    ''' <summary>
    ''' Station number from an authentication reply, passed to the log-on dialog as the previous
    ''' station, where 0 is sent as -1. It is reset to 0 after every log-on.
    ''' </summary>
    Private mintStationNumber As Integer = 0
#End Region

#Region " Properties "

    ''' <summary>
    ''' FTDI device ID matched in DiscoverDevicesandStatus, together with one other literal ID.
    ''' </summary>
    Public Const M6e_DevKit_PID As UInteger = &H403A62AUI
#End Region

    ''' <summary>
    ''' Must be True for the authentication handler to open the log-on dialog, and for the log-on to
    ''' go straight on to processing. It is cleared before the process dialog opens.
    ''' </summary>
    Private mblnLogOn As Boolean = False

    Public Sub New()
        InitializeComponent()
        WinFormsStartup.ApplyFormDefaults(Me)
    End Sub

#Region " Event Handlers "

    ''' <summary>
    ''' Each object gets a timed Disable(1000). It is disposed and set to Nothing only if it still
    ''' reports enabled afterwards; an object that disabled cleanly is left in place.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not [Shared].Host Is Nothing Then
            If [Shared].Host.IsEnabled Then
                [Shared].Host.Disable(1000)
                If [Shared].Host.IsEnabled Then
                    [Shared].Host.Dispose()
                    [Shared].Host = Nothing
                End If
            End If
        End If

        ' Same pattern for the reader control.
        If Not mM5eControl Is Nothing Then
            If mM5eControl.IsEnabled Then
                mM5eControl.Disable(1000)
                If mM5eControl.IsEnabled Then
                    mM5eControl.Dispose()
                    mM5eControl = Nothing
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Device discovery must run before InstantiateA5e, because the new reader control takes its
    ''' SerialNumber from mstrADevicePortID.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            ' If no password is stored, an encrypted default is written, so ConfigButton_Click's
            ' CheckPassword always has a configured value to check against.
            If String.IsNullOrEmpty(App.Configuration.Password) Then
                App.Configuration.Password = Encryption.Encrypt("DEFAULT_PASSWORD_PLACEHOLDER")
                App.Configuration.Write()
            End If

            'Enable / Disable some controls
            LogOnButton.Enabled = True
            ' Process stays disabled until UpdateScreen finds a recorded scan.
            ProcessButton.Enabled = False
            PrinterLabel.Visible = False
            PrinterStatusLabel.Visible = False

            ' Look for the reader attached to the M6e Development Kit.
            DiscoverDevicesandStatus()

            'Save the device found
            If Not String.IsNullOrEmpty(mstrADevicePortID) Then
                ' Written only when a device matched, so a previously saved serial is kept when
                ' none is found.
                App.Configuration.RG900_SerialNumber = mstrADevicePortID
                App.Configuration.Write()
            End If

            'Create the RFID Object
            InstantiateA5e()

            'Reset the shared scan data
            [Shared].LastScan = String.Empty
            ' Clearing LastScan makes UpdateScreen show the "Bad Host URL" text and keep Process
            ' disabled until a scan is recorded.
            [Shared].LastRecord = String.Empty
            [Shared].CurrentStation = Nothing

            Me.Refresh()

            'Log Startup message.
            Dim args() As Object

            ' One-element argument array that fills {0} in the startup message with the
            ' application version.
            ReDim args(0)
            args(0) = My.Application.Info.Version.ToString
            Logger.Log(LogLevel.Information, "SYSTEM STARTUP - Visibility Station v{0} is starting.", args)

            ' Lets pending paint messages and any queued BeginInvoke calls run before Load
            ' returns.
            Application.DoEvents()
        Catch ex As Exception
            ' Load errors are logged at the Unhandled level and flushed at once rather than left
            ' in the queue.
            Logger.Write(LogLevel.Unhandled, "The following error occurred in {0}.{1}(): {2}", New Object() {Me.Text, "frmMain_Load", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()

        End Try

    End Sub

    Private Sub StartMonitoring()
        Dim strStationID As String
        ' Building the Uri throws for a host address that does not form a valid URI, before any
        ' host object is created; the factory is still given the raw HostAddress string.
        Dim uriHost As Uri = New Uri("http://" & App.Configuration.HostAddress & "/")

        ' For example, FTDI serial "A1" and reader serial "B2" give "A1-B2"; if the reader serial
        ' is still unknown, the ID ends in "-".
        strStationID = mstrADevicePortID & "-" & mstrADeviceSerialNumber

        'Create the host control object
        If [Shared].Host Is Nothing Then
            ' A host is created only when none exists, so an existing host keeps its original
            ' address and station ID. ConfigButton_Click calls StopMonitoring first to force a
            ' rebuild.
            [Shared].Host = HostControlFactory.CreateHostControlREST(App.Configuration.HostAddress, App.Configuration.UserName, strStationID)
        End If

        'Set callback event procedure for HostStatusChanged
        [Shared].Host.AddConnectionStatusChangedHandler(New HostControl.ConnectionStatusChangedDelegate(AddressOf Me.HostControl_ConnectionChanged))

        'Set callback event procedure for AuthenticationChanged
        [Shared].Host.AddAuthenticationChangedHandler(New HostControl.AuthenticationChangedDelegate(AddressOf Me.HostControl_AuthenticationChanged))

        'Start monitoring
        [Shared].Host.SetOptions(False, True, True)
        ' The second SetOptions flag starts as True here; InstantiateHostControlObject later sets
        ' it to the host's IsAuthenticated value.
        [Shared].Host.StartMonitoring()

    End Sub

    Private Sub StopMonitoring()
        If Not [Shared].Host Is Nothing Then
            ' The host is disabled and its handlers removed, but it is not disposed. Host is
            ' cleared even when it was already Nothing, so the next StartMonitoring builds a fresh
            ' one.
            [Shared].Host.Disable(1000)
            [Shared].Host.RemoveConnectionStatusChangedHandler(New HostControl.ConnectionStatusChangedDelegate(AddressOf Me.HostControl_ConnectionChanged))
            [Shared].Host.RemoveAuthenticationChangedHandler(New HostControl.AuthenticationChangedDelegate(AddressOf Me.HostControl_AuthenticationChanged))
        End If

        [Shared].Host = Nothing

    End Sub

    ''' <summary>This method is called from the HostControl when the host connection status changed.
    ''' It checks to see if the call is on the UI thread and if not, "pushes" the 
    ''' procedure onto the UI thread to update the UI.</summary>
    Private Sub HostControl_ConnectionChanged(ByVal sender As Object, ByVal e As Boolean)
        If Me.InvokeRequired Then
            ' BeginInvoke does not wait; the same handler runs again on the UI thread with the
            ' same arguments.
            Me.BeginInvoke(New HostControl.ConnectionStatusChangedDelegate(AddressOf Me.HostControl_ConnectionChanged), New Object() {sender, e})
        Else
            ' The status flag e is not used; the refresh reads the host's current state.
            InstantiateHostControlObject()
        End If

    End Sub

    Private Sub HostControl_AuthenticationChanged(ByVal sender As Object, ByVal reply As AuthenticationReply)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New HostControl.AuthenticationChangedDelegate(AddressOf Me.HostControl_AuthenticationChanged), New Object() {sender, reply})
        ElseIf (reply.AssignedStationNumber < 100) = True And mblnLogOn = True Then

            mintStationNumber = reply.AssignedStationNumber
            LogOnButton_Click(Nothing, Nothing)
        Else

            StationLabel.Text = "Bad Host URL"
            ProcessButton.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Creates nothing; it syncs the log-on button and host status label with [Shared].Host. With
    ''' no host, blnAuthenticated stays False and the label shows red "Not Authenticated".
    ''' </summary>
    Private Sub InstantiateHostControlObject()
        Dim blnAuthenticated As Boolean = False

        Try
            If Not [Shared].Host Is Nothing Then
                blnAuthenticated = [Shared].Host.IsAuthenticated
                If Not [Shared].Host.IsAuthenticated Then
                    LogOnButton.Enabled = False
                    ' Log On stays disabled while unauthenticated; a message box appears only for
                    ' the invalid-password and invalid-user-name failure codes.
                    If [Shared].Host.LoginFailureCode = AuthenticationFailureCodes.InvalidPassword Or [Shared].Host.LoginFailureCode = AuthenticationFailureCodes.InvalidUserName Then
                        MsgBox(String.Format("Invalid user name or password: {0}", [Shared].Host.LastAuthenticationMessage), MsgBoxStyle.OkOnly, "Invalid User Name / Password")
                    End If
                Else
                    LogOnButton.Enabled = True
                End If
            End If

            'Display the host status
            Dim strStatus As String = String.Format("Host: {0}", If(blnAuthenticated, "Authenticated", "Not Authenticated"))
            HostStatusLabel.Text = strStatus
            HostStatusLabel.ForeColor = If(blnAuthenticated, Color.Black, Color.White)
            HostStatusLabel.BackColor = If(blnAuthenticated, Color.LimeGreen, Color.Red)

            If Not [Shared].Host Is Nothing Then
                ' The second option follows authentication, so it is False again once the host
                ' loses authentication.
                [Shared].Host.SetOptions(False, [Shared].Host.IsAuthenticated, True)
            End If

        Catch ex As Exception
            Logger.Write(LogLevel.Error, "The following error occurred in {0}.{1}(): {2}", New Object() {"frmMain", "InstantiateHostControlObject", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()
        End Try
    End Sub


    Private Sub DiscoverDevicesandStatus()
        'See if any controllers are connected
        Dim devices As List(Of FTDI.DeviceInfo)
        Dim EnumerationStatus As FTDI.StatusCode

        Try
            devices = Nothing
            EnumerationStatus = FTDI.StatusCode.FT_OK

            ' ListDevices fills the list by reference, and the list is read only when it returns
            ' True.
            If FTDI.ListDevices(devices, EnumerationStatus) Then
                For Each DInfo As FTDI.DeviceInfo In devices
                    Select Case DInfo.ID
                        ' Each matching device overwrites the stored serial, so the last match
                        ' wins; with no match the previous value is kept.
                        Case M6e_DevKit_PID, &H4036001UI
                            mstrADevicePortID = DInfo.SerialNumber
                    End Select
                Next
            End If
        Catch ex As Exception
            Logger.Write(LogLevel.Unhandled, "The following error occurred in {0}.{1}(): {2}", New Object() {Me.Name, "DiscoverDevicesandStatus", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the reader control. The event handler is attached before StartMonitoring, so the
    ''' first connection event is caught.
    ''' </summary>
    Private Sub InstantiateA5e()

        Try
            If Not mM5eControl Is Nothing Then
                If mM5eControl.IsEnabled Then
                    mM5eControl.Dispose()
                End If
                ' Blocks the UI thread for half a second, even when the old control was not
                ' enabled.
                Thread.Sleep(500)

                mM5eControl = Nothing
            End If
            mM5eControl = New M5eControl
            SetUpDevice()

            ' If the new control already reports enabled, it is disabled and the method returns
            ' without starting monitoring.
            If mM5eControl.IsEnabled Then
                If mM5eControl.Disable(1000) Then
                    mblnDeviceConnected = False
                End If
                Return
            End If

            ' SerialNumber is set only when discovery found a device; otherwise the control keeps
            ' its own default.
            If mstrADevicePortID <> String.Empty Then
                mM5eControl.SerialNumber = mstrADevicePortID
            End If

            'Match settings in App.Config File.
            mM5eControl.MaxTxPower = App.Configuration.MaxTxDbmValue
            mM5eControl.MinTxPower = App.Configuration.MinTxDbmValue
            mM5eControl.Antenna = Antennas.Antenna1

            mM5eControl.StartMonitoring()

        Catch ex As Exception
            Logger.Write(LogLevel.Unhandled, "The following error occurred in {0}.{1}(): {2}", New Object() {Me.Name, "InstantiateA5e", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()
        End Try

    End Sub

    ''' <summary>
    ''' Detaches the connection handler before the timed disable, so no connection events reach the
    ''' form during teardown. Dispose runs only if the reader is still enabled, and the reference is
    ''' cleared unless an exception occurs first.
    ''' </summary>
    Private Sub DisposeA5eObject()

        Try
            'Detaching Handlers
            StopMonitoringDevice()

            If mM5eControl.IsEnabled Then
                mM5eControl.Disable(1000)
            End If

            'Disposing Connection
            If mM5eControl.IsEnabled Then
                Thread.Sleep(500)
                mM5eControl.Dispose()
            End If
            mM5eControl = Nothing
        Catch ex As Exception
            Logger.Write(LogLevel.Unhandled, "The following error occurred in {0}.{1}(): {2}", New Object() {Me.Name, "DisposeA5eObject", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()
        End Try

    End Sub

    ''' <summary>
    ''' Adds one subscription per call, so two calls on the same control deliver each event twice;
    ''' StopMonitoringDevice removes it.
    ''' </summary>
    Private Sub SetUpDevice()

        Try

            ' Attach to the M6e's connection status changed event.
            AddHandler mM5eControl.ConnectionStatusChanged, New M5eControl.ConnectionStatusChangedDelegate(AddressOf Me.harrModule1_ConnectionStatusChanged)

        Catch ex As Exception
            Logger.Write(LogLevel.Unhandled, "The following error occurred in {0}.{1}(): {2}", New Object() {Me.Name, "SetUpDevice", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()
        End Try

    End Sub

    Private Sub StopMonitoringDevice()

        Try

            'Detaching Handlers
            RemoveHandler mM5eControl.ConnectionStatusChanged, New M5eControl.ConnectionStatusChangedDelegate(AddressOf Me.harrModule1_ConnectionStatusChanged)

        Catch ex As Exception
            Logger.Write(LogLevel.Unhandled, "The following error occurred in {0}.{1}(): {2}", New Object() {Me.Name, "StopMonitoringDevice", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()
        End Try

    End Sub

    Private Sub harrModule1_ConnectionStatusChanged(ByVal connected As Boolean)
        Try
            ' Verify that the caller is on the UI thread.
            If Me.InvokeRequired Then
                ' Re-posts to the UI thread and exits, so the state changes below always run on
                ' the UI thread.
                Me.BeginInvoke(New M5eControl.ConnectionStatusChangedDelegate(AddressOf Me.harrModule1_ConnectionStatusChanged), New Object() {connected})
                Exit Sub
            End If

            ' If the reader connected - make available
            If connected = True Then
                ' Must come before StartMonitoring, which builds the station ID from this serial.
                mstrADeviceSerialNumber = mM5eControl.M5eSerialNumber
                ' Starts host monitoring only if there is no host or it is disabled, so a
                ' reconnect does not rebuild a running host.
                If [Shared].Host Is Nothing OrElse Not [Shared].Host.IsEnabled Then
                    StartMonitoring()
                End If

                ' Set flag
                mblnDeviceConnected = True

            Else
                ' Set flag
                mblnDeviceConnected = False

                ' Look for the device again if its serial number is unknown
                If mstrADeviceSerialNumber Is Nothing OrElse String.IsNullOrEmpty(mstrADeviceSerialNumber.Trim) Then
                    ' A known serial skips rediscovery, so mstrADevicePortID keeps its value
                    ' across the disconnect.
                    DiscoverDevicesandStatus()
                End If

            End If
        Catch ex As Exception
            Logger.Write(LogLevel.Unhandled, "The following error occurred in {0}.{1}(): {2}", New Object() {Me.Name, "harrModule1_ConnectionStatusChanged", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()

        End Try

    End Sub

    Private Sub LogOnButton_Click(sender As Object, e As System.EventArgs) Handles LogOnButton.Click
        Dim frmLogOn1 As frmLogOn

        frmLogOn1 = New frmLogOn
        Try
            ' Example: a stored 42 is passed as 42, while 0 (no station yet) is passed as -1.
            frmLogOn1.PrevStationNbr = If(mintStationNumber = 0, -1, mintStationNumber)
            ' The dialog works on the same shared host the form monitors.
            frmLogOn1.HostControl = [Shared].Host
            frmLogOn1.LogOnType = "LogOn"

            'Now open the frmLogOn Form
            frmLogOn1.ShowDialog()

        Finally
            If Not frmLogOn1 Is Nothing Then
                frmLogOn1.Dispose()
            End If
        End Try

        'Reset the station number
        mintStationNumber = 0

        'Update Screen
        UpdateScreen()

        'Go to the process screen after a log on
        If ProcessButton.Enabled = True And mblnLogOn = True Then
            ' Cleared before processing opens, so a later authentication reply does not reopen the
            ' log-on dialog.
            mblnLogOn = False
            Call ProcessButton_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Closes the log before reopening it; the level is Warning, or Debug when verbose logging is
    ''' on, written to "VisibilityStation.log" in the GetTagLogFile location.
    ''' </summary>
    Public Sub SetLoggingLevel()

        ' Set default log level
        Dim level As LogLevel = LogLevel.Warning

        ' Close the current log
        Logger.Close()

        ' Change log level if development mode enabled.
        If (App.Configuration.VerboseLoggingEnabled) Then
            level = LogLevel.Debug
        End If

        ' Open the log with the new level.
        Logger.Open(New LoggerSettings(level, [Shared].GetTagLogFile(), "VisibilityStation.log"))

    End Sub


    Private Sub UpdateScreen()

        Try

            'Enable / Disable the ProcessButton so requests for codes are not done too early.
            ProcessButton.Enabled = False

            'Display the last scan
            If Not String.IsNullOrEmpty([Shared].LastScan) Then
                ' Example: LastScan "S1" and LastRecord "R9" display "S1 - R9" and enable Process.
                StationLabel.Text = [Shared].LastScan & " - " & [Shared].LastRecord
                ProcessButton.Enabled = True
                Return
            End If

            StationLabel.Text = "Bad Host URL"
            ProcessButton.Enabled = False
            ' Throws when Host is Nothing; the exception is caught below and logged.
            [Shared].Host.Refresh()

        Catch ex As Exception
            Logger.Log(LogLevel.Unhandled, "An error occurred in {0}.{1}(): {2}", New Object() {Me.Name, "UpdateScreen", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()
        End Try


    End Sub

    Private Sub ExitButton_Click(sender As Object, e As System.EventArgs) Handles ExitButton.Click
        ' Closing runs FormClosing, which tears down the host and reader.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Releases the reader and detaches the host connection handler while a modal process dialog
    ''' runs, then reattaches the handler afterwards.
    ''' </summary>
    Private Sub ProcessButton_Click(sender As Object, e As System.EventArgs) Handles ProcessButton.Click

        ' See if any connected
        If Not mM5eControl Is Nothing Then

            ' Disconnect from the device.
            If mM5eControl.IsEnabled Then
                ' Only an enabled reader is released.
                DisposeA5eObject()
            End If

        End If

        'Stop listening for host status changes while processing
        [Shared].Host.RemoveConnectionStatusChangedHandler(New HostControl.ConnectionStatusChangedDelegate(AddressOf Me.HostControl_ConnectionChanged))

        ' Configuration chooses the dialog type; both get the same host and retry count.
        If App.Configuration.RunStationAsReWMJ Then

            'Open Process Form
            Dim ProcessForm As frmProcess_AsRe = New frmProcess_AsRe
            Try
                'Set HostCtrl object
                ProcessForm.mHostCtrl = [Shared].Host
                ' ClearScrnDisplay receives [Shared].RetryCount.
                ProcessForm.ClearScrnDisplay = [Shared].RetryCount

                'Showing process form
                ProcessForm.ShowDialog()
            Finally
                If Not ProcessForm Is Nothing Then
                    ProcessForm.Dispose()
                End If
            End Try

        Else

            'Open Process Form
            Dim ProcessForm As frmProcess = New frmProcess
            Try
                'Set HostCtrl object
                ProcessForm.mHostCtrl = [Shared].Host
                ProcessForm.ClearScrnDisplay = [Shared].RetryCount

                'Showing process form
                ProcessForm.ShowDialog()
            Finally
                If Not ProcessForm Is Nothing Then
                    ProcessForm.Dispose()
                End If
            End Try

        End If

        'Listen for host status changes again
        [Shared].Host.AddConnectionStatusChangedHandler(New HostControl.ConnectionStatusChangedDelegate(AddressOf Me.HostControl_ConnectionChanged))
    End Sub

    Private Sub ConfigButton_Click(sender As Object, e As System.EventArgs) Handles ConfigButton.Click
        Dim strHostURL As String
        Dim blnDevelopmentMode As Boolean
        Dim frmOptions1 As frmOptions

        Try
            ' A failed password check returns without opening options or changing anything.
            If Not [Shared].CheckPassword(App.Configuration.Password) Then
                Return
            End If

            ' Logging mode and host address are saved before the dialog, so changes made in it can
            ' be detected afterwards.
            blnDevelopmentMode = App.Configuration.VerboseLoggingEnabled
            strHostURL = App.Configuration.HostAddress

            frmOptions1 = New frmOptions(True)
            Try
                frmOptions1.Left = Me.Left
                ' Places the options dialog at the form's left edge, 20 pixels below its top.
                frmOptions1.Top = Me.Top + 20
                frmOptions1.ShowDialog()
            Finally
                If Not frmOptions1 Is Nothing Then
                    frmOptions1.Dispose()
                End If
            End Try

            'Reopen the log if the development mode changed
            If blnDevelopmentMode <> App.Configuration.VerboseLoggingEnabled Then
                Logger.Close()
                If App.Configuration.VerboseLoggingEnabled Then
                    ' Reopened with only a level, whereas SetLoggingLevel also passes a file
                    ' location and name.
                    Logger.Open(New LoggerSettings(LogLevel.Debug))
                Else
                    Logger.Open(New LoggerSettings(LogLevel.Warning))
                End If
                Logger.Write(LogLevel.Information, "Debug level logging is {0}.", New Object() {If(App.Configuration.VerboseLoggingEnabled, "ON", "OFF")})
            End If

            'Restart the host monitoring if the host changed
            If App.Configuration.HostAddress <> strHostURL Then
                ' The host is disabled and its options reset, then torn down and rebuilt for the
                ' new address.
                [Shared].Host.Disable(1000)
                [Shared].Host.SetOptions(False, False, True)
                StopMonitoring()
                ' Builds the new host with the same device serials, so only the address changes.
                StartMonitoring()
            End If

        Catch ex As Exception
            ' Any step's failure is logged at Unhandled level with the form's title as the source.
            Logger.Write(LogLevel.Unhandled, "The following error occurred in {0}.{1}(): {2}", New Object() {Me.Text, "ConfigButton_Click", ex.Message})

            ' Flush the Logger queue
            Logger.Flush()
        End Try

    End Sub

#End Region

End Class
End Namespace
