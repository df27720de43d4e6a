Imports RenleTro.RFID.ThingMagic
Imports RenleTro.RFID.EPCglobal
Imports RenleTro.Logger

Imports RenleTro

Namespace VisibilityStation
Partial Public Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

#Region "Member Variables and Properties"
#End Region
#Region "Form Handlers"
    Private Sub UpdateStartButton()
        Try
            btnCancel.Visible = False
        Catch ex As Exception
            CabineTRACK.Omega.BusinessLogic.Logger.Write(LogLevel.Error, My.Resources.AppCatCriticalFormErrors, Me.Name, "failed to update the start button", ex.Message)
        End Try
    End Sub

    Private Sub UpdateButtons()
        Try
            btnUpdate.Visible = False
            btnCancel.Visible = False
        Catch ex As Exception
            CabineTRACK.Omega.BusinessLogic.Logger.Write(LogLevel.Error, My.Resources.AppCatCriticalFormErrors, Me.Name, "failed to update the buttons", ex.Message)
        End Try
    End Sub

    Private Sub HandleFormLoad(sender As Object, e As System.EventArgs)
        lblMsg.Text = String.Empty 'allows screen to display properly
        pnlErrorMsg.Visible = False
        pnlErrorMsg.BackColor = System.Drawing.Color.Red
        lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblError.Text = String.Empty
        Me.lblError.ForeColor = System.Drawing.Color.Black
        'Turn on the timer to listen for events
        Me.tmrMsg.Enabled = True
        LoadFormState()
    End Sub

#End Region

#Region "Base Form Routines"
    ''' <summary>
    ''' tmrFlash flashes the reader status; tmrErrorFlash flashes the error panel.
    ''' </summary>
    Private Sub FlashReaderStatus(ByVal sender As Object, ByVal e As EventArgs)
        ssReaderStatus.ForeColor = If(ssReaderStatus.ForeColor = Color.Maroon, Color.Red, Color.Maroon)
    End Sub

    Private Sub FlashErrorPanel(ByVal sender As Object, ByVal e As EventArgs)
        pnlErrorMsg.BackColor = If(pnlErrorMsg.BackColor = Color.Red, Color.Yellow, Color.Red)
    End Sub

    ''' <summary>
    ''' tmrMsg clears the message and the error panel shown after a scan.
    ''' </summary>
    Private Sub ClearMessage(ByVal sender As Object, ByVal e As EventArgs)
        tmrMsg.Enabled = False
        tmrErrorFlash.Enabled = False
        pnlErrorMsg.Visible = False
    End Sub

    ''' <summary>
    ''' Finds The Reader PID based on serial number.
    ''' </summary>
    ''' <remarks>This really doesnt belong here, it should be in a base form.</remarks>
    Private Sub LoadSerialNumber()

        ' Only devices whose product ID (the low 16 bits of ID) matches one of the two values are kept. When several match, the
        ' last one in the list wins. When none match, _deviceSerial keeps its previous value.
        Try
            Dim m_devList As List(Of FTDI.FTDI.DeviceInfo) = Nothing
            Dim m_retCode As FTDI.FTDI.StatusCode

            m_retCode = FTDI.FTDI.StatusCode.Success
            'After we initialize we pull down a device listing
            'This forces the reader to find the comport
            'Check if we found any devices
            If FTDI.FTDI.ListDevices(m_devList, m_retCode) Then
                'Loop through the list of devices
                For Each dev As FTDI.FTDI.DeviceInfo In m_devList
                    'Find the M5e Client
                    If (dev.ID And &HFFFF) = 24577 OrElse (dev.ID And &HFFFF) = 24593 Then
                        'Cache it locally
                        _deviceSerial = dev.SerialNumber
                    End If
                Next
            End If

        Catch ex As Exception
            CabineTRACK.Omega.BusinessLogic.Logger.Write(LogLevel.Error, My.Resources.AppCatCriticalFormErrors, Me.Name, "failed to load the Reader Pid", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Kills the reader and connects a new one
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConnectReader2()
        ' Any existing reader is disconnected and dropped before the new one is created, so the
        ' form holds one reader at a time.
        Try
            'Check that we have a gun instantiated
            If Not IsNothing(_m5eReader) Then
                'Disconnect the gun
                If _m5eReader.IsConnected Then
                    _m5eReader.Disable(1000)
                End If

                System.Threading.Thread.Sleep(250)
                AttachReaderEventsFallback()
                'Delete the gun
                _m5eReader = Nothing
            End If

            'Instantiate the gun
            _m5eReader = New M5eControl()
            'Setup the gun's event model
            AttachReaderEvents()
            ' If the new reader already reports a connection, both branches exit here, so serial,
            ' power, antenna and Connect() are skipped. _isConnected is only set when StopReading
            ' succeeds.
            If _m5eReader.IsConnected Then
                If _m5eReader.SetReadMode(0) Then
                    _isConnected = True
                    Exit Sub
                End If
                Exit Sub
            End If

            ' In VB, a string that is Nothing compares equal to String.Empty, so an uncached
            ' serial also leaves the reader's SerialNumber unset.
            If _deviceSerial <> String.Empty Then
                _m5eReader.SerialNumber = _deviceSerial
            End If
            ' Power comes from the application configuration. Power and antenna are set before
            ' Connect() is called.
            _m5eReader.TxPower = App.Configuration.RG900_TxPower_dBm
            _m5eReader.Antenna = Antennas.ONE
            _m5eReader.StartMonitoring()

        Catch ex As Exception
            CabineTRACK.Omega.BusinessLogic.Logger.Write(LogLevel.Error, My.Resources.AppCatCriticalFormErrors, Me.Name, "failed to kill the RTI Manager", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stops and releases the reader
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisconnectReader()
        Try
            If _controlState = M5eControl.CtrlState.ReadingTag Then
                ConnectReader()
            End If
            'Before we abandon the gun, remove the event subscriptions
            AttachReaderEventsFallback()
            If _m5eReader IsNot Nothing Then
                If _m5eReader.IsConnected Then
                    Dim stopped As Boolean = _m5eReader.SetReadMode(0)
                End If
                ' IsConnected is checked again because stopping the read may have dropped the link
                ' already.
                If _m5eReader.IsConnected Then
                    System.Threading.Thread.Sleep(250)
                    _m5eReader.Disable(1000)
                End If
                'Delete the gun
                _m5eReader = Nothing
            End If
        Catch ex As Exception
            CabineTRACK.Omega.BusinessLogic.Logger.Write(LogLevel.Error, My.Resources.AppCatCriticalFormErrors, Me.Name, "failed to disconnect the reader", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each call adds another subscription, so calling it twice on the same reader would run every
    ''' handler twice per event.
    ''' </summary>
    Private Sub AttachReaderEvents()
        Try
            AddHandler Me._m5eReader.ConnectionStatusChanged, New M5eControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged)
            AddHandler Me._m5eReader.RFIDTagsRead, New M5eControl.RFIDTagsReadDelegate(AddressOf OnTagsRead)
            AddHandler Me._m5eReader.StatusChange, New M5eControl.StatusChangeDelegate(AddressOf HandleStatusChange)
        Catch ex As Exception
            CabineTRACK.Omega.BusinessLogic.Logger.Write(LogLevel.Error, My.Resources.AppCatCriticalFormErrors, Me.Name, "failed to add the event handlers", ex.Message)
        End Try
    End Sub

    Private Sub AttachReaderEventsFallback()
        Try
            ' A fresh delegate still removes the earlier handler, because VB delegates compare
            ' equal when they share target and method.
            RemoveHandler Me._m5eReader.ConnectionStatusChanged, New M5eControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged)
            RemoveHandler Me._m5eReader.RFIDTagsRead, New M5eControl.RFIDTagsReadDelegate(AddressOf OnTagsRead)
            RemoveHandler Me._m5eReader.StatusChange, New M5eControl.StatusChangeDelegate(AddressOf HandleStatusChange)
        Catch ex As Exception
            CabineTRACK.Omega.BusinessLogic.Logger.Write(LogLevel.Error, My.Resources.AppCatCriticalFormErrors, Me.Name, "failed to remove the event handlers", ex.Message)
        End Try
    End Sub

    ''' <param name="connected"></param>
    ''' <remarks></remarks>
    Private Sub OnConnectionStatusChanged(connected As Boolean)

        Try
            If Me.InvokeRequired Then
                ' Reader events may arrive on another thread. This re-posts the call to the UI
                ' thread without waiting, since the status label may only be changed there.
                Me.BeginInvoke(New M5eControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged), New Object() {connected})
                Return
            ElseIf connected Then
                Me.ssReaderStatus.Text = CabineTRACK.Omega.BusinessLogic.Culture.GetFeedbackText("readerc")
                Me.ssReaderStatus.ForeColor = System.Drawing.Color.Lime
                _isConnected = True
                ' Settings are applied on connect only while _isInitialized is False.
                If Not _isInitialized Then ApplySettings()
            Else
                _isConnected = False
                Me.ssReaderStatus.Text = CabineTRACK.Omega.BusinessLogic.Culture.GetFeedbackText("readerd")
                Me.ssReaderStatus.ForeColor = System.Drawing.Color.Red
                ' The serial is only looked up again after a disconnect and only when none is
                ' cached, so a later connect can target the device by serial.
                If _deviceSerial Is Nothing OrElse String.IsNullOrEmpty(_deviceSerial.Trim()) Then
                    LoadSerialNumber()
                End If
            End If
            RefreshHostStatus()
        Catch ex As Exception
            CabineTRACK.Omega.BusinessLogic.Logger.Write(LogLevel.Error, My.Resources.AppCatCriticalFormErrors, Me.Name, "failed to process the reader's connection's callback", ex.Message)
        End Try
    End Sub
#End Region
End Class
End Namespace
