Imports RenleTro.Logger
Imports RenleTro.Utility
Imports RenleTro.RFID.ThingMagic

Namespace VisibilityStation
Partial Public Class frmProcess
    Inherits System.Windows.Forms.Form

    ' -- [Private Member Variables] -- '
    ' -- State Machine Related -- '

    ' -[Private Functions] - '
    Private Sub SubscribeEvents()
        Try
            ' Setup event handlers for the RFID reader
            AddHandler _reader.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
            AddHandler _reader.RFIDTagsRead, AddressOf HandleTagsRead
            AddHandler _reader.StatusChange, AddressOf OnStatusChanged
        Catch ex As Exception
            LogError("Failure in " & Me.ToString & ". " & ex.ToString)
        End Try
    End Sub

    Private Sub SubscribeFallbackEvents()
        Try
            ' Remove event handlers for the RFID reader
            RemoveHandler _reader.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
            RemoveHandler _reader.RFIDTagsRead, AddressOf HandleTagsRead
            RemoveHandler _reader.StatusChange, AddressOf OnStatusChanged
        Catch ex As Exception
            LogError("Failure in " & Me.ToString & ". " & ex.ToString)
        End Try
    End Sub

    ' -[RFIDReader Event Handlers] - '
    Private Sub OnConnectionStatusChanged(ByVal connected As Boolean)
        Try
            If (Me.InvokeRequired) Then
                Dim d As M5eControl.ConnectionStatusChangedDelegate
                d = New M5eControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged)
                ' Re-enters this handler on the UI thread without waiting. The reader's thread
                ' returns at once, and the label, flag and host status updates happen on the second
                ' call.
                Me.BeginInvoke(d, New Object() {connected})
                Return
            ElseIf (connected) Then
                ssReaderStatus.Text = "Connection Status: Connected"
                ssReaderStatus.ForeColor = Color.Green
                _isConnected = True
                Call ApplyAntennaSetting()
            Else
                _isConnected = False
                ssReaderStatus.Text = "Connection Status: Not Connected"
                ssReaderStatus.ForeColor = Color.Red
                ' The device search runs only while no device serial number is held, so a value
                ' already known is reused.
                If _deviceSerial Is Nothing OrElse String.IsNullOrEmpty(_deviceSerial.Trim()) Then
                    Call FindDeviceSerialNumber()
                End If
            End If
            Call UpdateHostStatus()
        Catch ex As Exception
            LogError("Failure in " & Me.ToString & ". " & ex.ToString)
        End Try
    End Sub

    Private Sub OnStatusChanged(ByVal oReader As M5eControl, ByVal oReaderStatus As M5eControl.CtrlState)
        Try
            If (Me.InvokeRequired) Then
                Dim d As M5eControl.StatusChangeDelegate
                d = New M5eControl.StatusChangeDelegate(AddressOf OnStatusChanged)
                ' Same marshalling as the connection handler. The array must list both arguments
                ' in the delegate's parameter order.
                Me.BeginInvoke(d, New Object() {oReader, oReaderStatus})
            Else
                ' Set the state members to the new reader status.
                If (_readerState <> oReaderStatus) Then
                    _readerState = oReaderStatus
                    LogDebug(Me.ToString & ".Reader_StatusChangedHandler() - New ReaderStatus = " & Convert.ToString(oReaderStatus))
                End If
                Select Case (oReaderStatus)
                    ' The Reader's transitioned to a new state.
                    Case (M5eControl.CtrlState.Idle)
                        tmrFlash.Enabled = True
                        LogDebug(Me.ToString & ".Reader_StatusChangedHandler() - New ReaderStatus = IDLE")
                        ApplyAntennaSetting()
                    Case (M5eControl.CtrlState.Faulted)
                        tmrFlash.Enabled = True
                        If _deviceSerial Is Nothing OrElse String.IsNullOrEmpty(_deviceSerial.Trim()) Then
                            FindDeviceSerialNumber()
                            ' A port that is already set is kept. The device serial number only
                            ' fills in a blank port.
                            If _reader.SerialNumber Is Nothing OrElse String.IsNullOrEmpty(_reader.SerialNumber.Trim()) Then
                                _reader.SerialNumber = _deviceSerial
                            End If
                        End If
                        DisconnectReader()
                        ' This runs on the UI thread, so the form stops responding for the
                        ' one-second pause between disconnect and reconnect.
                        System.Threading.Thread.Sleep(1000)
                        ConnectReader()
                    Case (M5eControl.CtrlState.Stopped)
                        tmrFlash.Enabled = True
                        DisconnectReader()
                        System.Threading.Thread.Sleep(1000)
                        ConnectReader()
                    Case (M5eControl.CtrlState.ReadingTag)
                        ' The refresh timer stays off while a tag operation is in progress. Any
                        ' idle, faulted or stopped report turns it back on.
                        tmrFlash.Enabled = False
                    Case (M5eControl.CtrlState.WritingTag)
                        tmrFlash.Enabled = False
                End Select
            End If
        Catch ex As Exception
            LogError("Failure in " & Me.ToString & ". " & ex.ToString)
        End Try
    End Sub

    ' -[Private State Machine Functions] - '
    Private Sub ApplyAntennaSetting()
        Try
            If (_readerState = M5eControl.CtrlState.Idle) Then
                _reader.SetIndicator(M5eControl.ActivityState.IDLE)
            End If
        Catch ex As Exception
            LogError("Failure in " & Me.ToString & ". " & ex.ToString)
        End Try
    End Sub

    Private Sub InitializeView()
        Try
            _reader.StopReadTag()
            ' The timer stays off until the reader reports its first state.
            tmrFlash.Enabled = False
            ssReaderStatus.ForeColor = SystemColors.ControlText
            ssReaderStatus.BackColor = SystemColors.Control
        Catch ex As Exception
            LogError("Failure in " & Me.ToString & ". " & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
