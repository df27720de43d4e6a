' Runs a station window that watches a USB RFID reader. Each newly seen tag's EPC is turned into
' an OMEGA128 id, shown in a short list, and reported to a host over net.tcp. On load the form
' finds the reader's serial number, builds and starts the reader, and then connects to the host
' with that serial; both the reader and the HostControl take the serial when they are built.
' Reader and host events arrive on other threads, so they are passed to the UI thread with
' BeginInvoke before they touch controls or shared fields. Closing stops the reader before it
' drops the host link.
Imports System.Threading
Imports RenleTro.Logger
Imports RenleTro.CabineTRACK.Omega

Namespace VisibilityStation
Public Class frmMain

#Region " Private Globals "
    ''' <summary>
    ''' Host link. It is built in CabineTRACK_Connect and set back to Nothing by
    ''' CabineTRACK_Disconnect, so a later connect builds a new one with the current address.
    ''' </summary>
    Private commLayer As HostControl
    ''' <summary>
    ''' Sent as the first flag of UpdateStatus. It is True only when both the reader and the host
    ''' are available.
    ''' </summary>
    Private _bButtonPressed As Boolean = False
    ''' <summary>
    ''' Set from reader events and Init5eReader, and read when the host status is synced.
    ''' </summary>
    Private readerAvailable As Boolean = False
#End Region  ' Private Globals

#Region " Units "
    ''' <summary>
    ''' Replaced by a new instance in Init5eReader and set to Nothing in CleanupReader.
    ''' </summary>
    Private m5e As New M5eControl()
    ''' <summary>
    ''' Matched against the FTDI device ID in FindReaderSerialNumber, together with one other
    ''' literal ID.
    ''' </summary>
    Public Const M6e_DevKit_PID As UInteger = &H403A62AUI
    ''' <summary>
    ''' Serial of the reader in use. It is filled at load and rescanned while it stays empty; it is
    ''' passed to both the reader and the HostControl.
    ''' </summary>
    Private m_strSerialNumber As String = String.Empty
    ' last M5e control status
    Private m_eM5eControllerState As M5eControl.CtrlState = M5eControl.CtrlState.Idle
    Private hostAvailable As Boolean = False
#End Region

#Region " CabineTRACK References "
    Private _OMEGA128 As OMEGA128
    Private _bAutoDetect As Boolean = True
    Private _bRemoveTagWhenOutOfView As Boolean = False
    Private _iTagRemovalTime As Integer = 30
    ''' <summary>
    ''' EPC of the last tag handled, compared case-insensitively so that repeated reads of the same
    ''' tag are skipped.
    ''' </summary>
    Private m_strLastTagLeft As String = String.Empty
    ''' <summary>
    ''' Passed as is to ReportTag for each reported tag.
    ''' </summary>
    Private _dRecord As DailyRecord = Nothing
#End Region

#Region " Form Events "

#Region " Constructor "
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks>
    ''' <para>
    ''' Call InitializeComponent().
    ''' </para>
    ''' </remarks>
    Public Sub New()
        InitializeComponent()

        ' Runs after InitializeComponent, so it receives the form with its controls already
        ' created.
        App2.WinFormsStartup.ApplyFormDefaults(Me)
    End Sub
#End Region  ' Constructor

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' The reader is released first. After that the host is told to switch its indicator
            ' off and is disposed, but only if it is still connected.
            CleanupReader()
            If (commLayer IsNot Nothing) Then
                If (commLayer.IsConnected) Then
                    CabineTRACK_Disconnect()
                End If
            End If
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", "frmMain", "FormClosing", ex.Message)
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Log.DeleteLogAtStart()

        ' A station name that is empty or only spaces is replaced with "Station".
        If String.IsNullOrEmpty(App.Configuration.StationName.Trim()) Then
            App.Configuration.StationName = "Station"
        End If

        ' The serial must be known before Init5eReader and CabineTRACK_Connect, because both hand
        ' it on when they build their objects. FindReaderSerialNumber may override what
        ' InitUSBReader found.
        InitUSBReader()

        FindReaderSerialNumber()
        Init5eReader()
        CabineTRACK_Connect()
    End Sub

#End Region  ' Form Events

#Region " CabineTRACK "
    Private Sub CabineTRACK_Connect()
        ' Connect to the remote server
        Dim tcpAddr As Uri = New Uri("net.tcp://" & App.Configuration.HostAddress & "/HostControl")

        ' A live link is reused. After CabineTRACK_Disconnect this builds a new HostControl with
        ' the address and serial as they are now.
        If (commLayer Is Nothing) Then commLayer = New HostControl(tcpAddr, m_strSerialNumber)

        AddHandler commLayer.ConnectionStatusChanged, AddressOf commLayer_ConnectionStatusChanged
        ' Reports all three flags as False until the link's own status event syncs the real
        ' values.
        commLayer.UpdateStatus(False, False, False)
        commLayer.Connect()
    End Sub

    Private Sub CabineTRACK_Disconnect()
        If (commLayer IsNot Nothing) Then
            ' Switches the host indicator off and removes the handler before disposing, so no
            ' status event reaches the form after the link is gone.
            commLayer.SetIndicator(0)
            RemoveHandler commLayer.ConnectionStatusChanged, AddressOf commLayer_ConnectionStatusChanged
            commLayer.Dispose()
        End If

        commLayer = Nothing
    End Sub

    Private Sub commLayer_ConnectionStatusChanged(sender As Object, isDirectConnect As Boolean)
        If InvokeRequired Then
            ' BeginInvoke does not wait, so the host thread is not held while the UI updates.
            BeginInvoke(New HostControl.ConnectionStatusChangedDelegate(AddressOf commLayer_ConnectionStatusChanged), sender, isDirectConnect)
        Else
            CabineTRACK_SyncConnectionStatus()
        End If
    End Sub

    Private Sub CabineTRACK_SyncConnectionStatus()
        Dim bAvailable As Boolean = False

        Try
            If (commLayer IsNot Nothing) Then
                bAvailable = commLayer.IsAvailable
            End If

            Dim reason As String = String.Format("{0}", If(bAvailable, "Connected", "Disconnected"))

            HostStatusLabel.Text = reason
            HostStatusLabel.BackColor = If(bAvailable, Color.Honeydew, Color.MistyRose)
            HostStatusLabel.ForeColor = If(bAvailable, Color.DarkGreen, Color.Maroon)

            If (commLayer IsNot Nothing) Then
                ' The pressed flag is derived, not taken from a button. For example, reader up and
                ' host up gives (True, True, True), while reader down and host up gives (False,
                ' True, False).
                If readerAvailable And commLayer.IsAvailable Then
                    _bButtonPressed = True
                Else
                    _bButtonPressed = False
                End If

                commLayer.UpdateStatus(_bButtonPressed, commLayer.IsAvailable, readerAvailable)
            End If
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", "frmMain", "SyncConnectionStatus", ex.Message)
        End Try
    End Sub

    Private Sub ReportScannedTag(ByVal omega As OMEGA128, ByVal tagId As String)
        Dim observation As TagObservation

        Try
            Log.Write(LogLevel.Info, "{0}.{1} - {2}", Me.Name, "ReportScannedTag", "Reporting tag observation")

            ' Builds a scanned observation with the current time, station number and tag id, with
            ' zero for both numeric fields.
            observation = New TagObservation(Now, omega, App2.[Shared].CurrentStation.StationNum, tagId, 0, 0, TagObservation.ObservationType.Scanned)
            commLayer.ReportObservation(observation)

            Log.Write(LogLevel.Info, "{0}.{1} - {2}", Me.Name, "ReportScannedTag", "Tag observation reported")
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Name, "ReportScannedTag", ex.Message)
        End Try
    End Sub
#End Region  ' CabineTRACK

#Region " RFID Reader Event handlers "
#Region " ThingMagic Reader API "
    ''' <summary>
    ''' With the RFID option on, takes the serial number of the first USB reader; with it off,
    ''' forgets the reader.
    ''' </summary>
    Private Sub InitUSBReader()
        If App.Configuration.IsRFID Then
            M5eControl.DetectUSBReader(m_strSerialNumber)
        Else
            m_strSerialNumber = String.Empty
        End If
    End Sub

    Private Sub FindReaderSerialNumber()
        Try
            Dim devices As List(Of RenleTro.FTDI.FTDI.DeviceInfo) = Nothing
            Dim status As RenleTro.FTDI.FTDI.StatusCode = RenleTro.FTDI.FTDI.StatusCode.OK

            ' If several devices match, the loop keeps overwriting the serial, so the last match
            ' in the list wins. If none match, the serial keeps its previous value.
            If RenleTro.FTDI.FTDI.GetDeviceList(devices, status) Then
                For Each device As RenleTro.FTDI.FTDI.DeviceInfo In devices
                    If device.ID = M6e_DevKit_PID OrElse device.ID = &H4036001 Then
                        m_strSerialNumber = device.SerialNumber
                    End If
                Next
            End If
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "FindReaderSerialNumber", ex.Message)
        End Try
    End Sub

    Private Sub Init5eReader()
        Try
            If m5e IsNot Nothing Then
                ' An existing reader is disabled and given 500 ms before its handlers are removed
                ' and it is dropped, so a new instance does not open a reader that is still busy.
                If (m5e.IsConnected) Then     ' make sure we are disconnected from all readers
                    m5e.Disable(1000)
                End If

                Thread.Sleep(500)
                DestroyReaderUI()
                m5e = Nothing
            End If

            m5e = New M5eControl()
            UpdateReaderUI()

            ' A reader that reports itself as connected straight after construction only gets its
            ' indicator cleared. It counts as available only if that call succeeds, and it skips
            ' the serial, power and antenna setup below.
            If (m5e.IsConnected) Then
                If m5e.SetIndicator(0) Then
                    readerAvailable = True
                End If
                Return
            End If

            ' A case-insensitive compare with the empty string, so the reader keeps its own serial
            ' unless one was found.
            If String.Compare(m_strSerialNumber, String.Empty, True) <> 0 Then
                m5e.SerialNumber = m_strSerialNumber
            End If

            m5e.TxPower = App.Configuration.RG900_TxPower_dBm
            m5e.Antenna = RenleTro.RFID.ThingMagic.Antennas.Antenna1
            ' From here on the reader reports through the three handlers wired in UpdateReaderUI.
            m5e.StartMonitoring()

        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "Init5eReader", ex.Message)
        End Try
    End Sub

    Private Sub CleanupReader()
        Try
            ' Reading is stopped first, while the handlers are still attached, so the state change
            ' can still reach the form.
            If m_eM5eControllerState = M5eControl.CtrlState.ReadingTag Then
                Stop5eRead()
            End If

            DestroyReaderUI()

            If m5e IsNot Nothing Then
                If m5e.IsConnected Then
                    m5e.SetIndicator(0)
                End If

                ' Connection is checked again after the indicator call. The reader is given 500 ms
                ' before it is disabled.
                If m5e.IsConnected Then
                    Thread.Sleep(500)
                    m5e.Disable(1000)
                End If

                m5e = Nothing
            End If
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "CleanupReader", ex.Message)
        End Try
    End Sub

    Private Sub UpdateReaderUI()
        Try
            ' Called once for each new M5eControl; DestroyReaderUI undoes it on the same instance
            ' before that instance is dropped.
            AddHandler m5e.ConnectionStatusChanged, AddressOf m5e_ConnectionStatusChanged
            AddHandler m5e.RFIDTagsRead, AddressOf m5e_TagsRead
            AddHandler m5e.StatusChange, AddressOf m5e_StatusChanged
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "UpdateReaderUI", ex.Message)
        End Try
    End Sub

    Private Sub DestroyReaderUI()
        Try
            ' If m5e is Nothing, the resulting exception is caught and logged here, so callers
            ' carry on.
            RemoveHandler m5e.ConnectionStatusChanged, AddressOf m5e_ConnectionStatusChanged
            RemoveHandler m5e.RFIDTagsRead, AddressOf m5e_TagsRead
            RemoveHandler m5e.StatusChange, AddressOf m5e_StatusChanged
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "DestroyReaderUI", ex.Message)
        End Try
    End Sub

    ' this is the callback for a change in the reader's connection status
    Private Sub m5e_ConnectionStatusChanged(ByVal available As Boolean)
        Try
            If InvokeRequired Then
                BeginInvoke(New M5eControl.ConnectionStatusChangedDelegate(AddressOf m5e_ConnectionStatusChanged), available)

            ElseIf (available = True) Then
                ReaderStatusLabel.Text = "Available"
                ReaderStatusLabel.ForeColor = Color.Green
                readerAvailable = True

                ' Each time the reader becomes available, reading restarts, unless the last known
                ' state is already ReadingTag.
                AutoReadTagsUHF()
            Else
                readerAvailable = False
                ReaderStatusLabel.Text = "Unavailable"
                ReaderStatusLabel.ForeColor = Color.Maroon

                ' The USB devices are rescanned only while no serial is known. A serial that is
                ' already known is kept across disconnects.
                If m_strSerialNumber Is Nothing OrElse String.IsNullOrEmpty(m_strSerialNumber.Trim()) Then
                    FindReaderSerialNumber()
                End If
            End If

        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "m5e_ConnectionStatusChanged", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' m5e Status Changed. 
    ''' </summary>
    ''' <param name="sender">Reader which generated the message.</param>
    ''' <param name="status">The new state of the reader.</param>
    Private Sub m5e_StatusChanged(sender As M5eControl, status As M5eControl.CtrlState)

        Try
            If InvokeRequired Then
                BeginInvoke(New M5eControl.StatusChangeDelegate(AddressOf m5e_StatusChanged), sender, status)

            Else
                ' The state is stored before the switch below, so AutoReadTagsUHF and
                ' CleanupReader see the newest value.
                If (m_eM5eControllerState <> status) Then
                    m_eM5eControllerState = status
                End If

                Select Case status
                    Case M5eControl.CtrlState.Idle
                        FlashTimer.Enabled = False
                        ReaderStatusLabel.ForeColor = Color.Green

                    Case M5eControl.CtrlState.Faulted
                        ' The flash timer makes the label blink between Maroon and Red while the
                        ' reader is faulted.
                        FlashTimer.Enabled = True
                        ReaderStatusLabel.ForeColor = Color.Maroon

                        If m_strSerialNumber Is Nothing OrElse String.IsNullOrEmpty(m_strSerialNumber.Trim()) Then
                            ' search for the reader
                            FindReaderSerialNumber()

                            ' A serial found by the scan is given to the reader only if the reader
                            ' has none of its own.
                            If m5e.SerialNumber Is Nothing OrElse String.IsNullOrEmpty(m5e.SerialNumber.Trim()) Then
                                m5e.SerialNumber = m_strSerialNumber
                            End If
                        End If

                    Case M5eControl.CtrlState.Stopped
                        FlashTimer.Enabled = False

                    Case M5eControl.CtrlState.ReadingTag
                        ReaderStatusLabel.ForeColor = Color.DarkGreen
                        FlashTimer.Enabled = False

                    Case M5eControl.CtrlState.WritingTag
                        FlashTimer.Enabled = False
                End Select
            End If

        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "m5e_StatusChanged", ex.Message)
        End Try
    End Sub

    Private Sub AutoReadTagsUHF()
        Try
            ' Guards against starting a second read while one is running. 250 is passed through to
            ' M5eRead unchanged.
            If (m_eM5eControllerState <> M5eControl.CtrlState.ReadingTag) Then
                m5e.M5eRead(250)
            End If
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "AutoReadTagsUHF", ex.Message)
        End Try
    End Sub

    Private Sub Stop5eRead()
        Try
            m5e.StopReadTag()
            FlashTimer.Enabled = False
            ' Gray marks a read stopped on purpose, as opposed to the green states set by status
            ' events.
            ReaderStatusLabel.ForeColor = Color.Gray
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "Stop5eRead", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles tag detected thing magic call back.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="args"></param>
    Private Sub m5e_TagsRead(sender As M5eControl, args As System.Collections.Generic.List(Of RenleTro.RFID.ThingMagic.C1G2.RFIDTag))
        Dim lastSeenTagId As String
        Dim bFirstPos As Boolean
        Dim listViewItem As ListViewItem

        Try
            If InvokeRequired Then
                ' Returns right after queuing, so the tag list is only handled on the UI thread.
                BeginInvoke(New M5eControl.RFIDTagsReadDelegate(AddressOf m5e_TagsRead), sender, args)
                Return
            End If

            lastSeenTagId = String.Empty
            bFirstPos = False

            For Each rfidTag As RenleTro.RFID.ThingMagic.C1G2.RFIDTag In args
                ' Only a change of EPC is processed. For example, reads A, A, B, A handle A, B, A,
                ' because only the previous EPC is remembered.
                If String.Compare(m_strLastTagLeft, rfidTag.EPCString, True) <> 0 Then
                    m_strLastTagLeft = rfidTag.EPCString
                    _OMEGA128 = Nothing
                    ' EPCs that OMEGA128 cannot parse are remembered as the last tag but never
                    ' listed or reported.
                    _OMEGA128 = OMEGA128.Parse(rfidTag.EPC)

                    If _OMEGA128 IsNot Nothing Then
                        bFirstPos = True
                        listViewItem = Nothing

                        ' Columns are the OMEGA128 id, the EPC and the local date and time. The
                        ' item's Name is the EPC, which is the key that ContainsKey below matches.
                        listViewItem = New ListViewItem(New String() {_OMEGA128.Id, rfidTag.EPCString, Now.ToShortDateString & " " & Now.ToLongTimeString})
                        listViewItem.Name = rfidTag.EPCString

                        ' A tag already in the list is neither reported nor added again. Once its
                        ' row drops off the list, a later read of that tag is handled as new.
                        If Not TagsListView.Items.ContainsKey(listViewItem.SubItems(1).Text) Then
                            If commLayer IsNot Nothing AndAlso commLayer.IsAvailable Then
                                If Not commLayer.ReportTag(_OMEGA128.Id, rfidTag.EPCString, _dRecord) Then
                                    ' A maroon row marks a tag the host rejected or could not
                                    ' receive because the link was down. The row is still added,
                                    ' so repeated reads do not resend it while it stays listed.
                                    listViewItem.ForeColor = Color.Maroon
                                End If
                            Else
                                listViewItem.ForeColor = Color.Maroon
                            End If

                            AddListItem(listViewItem)
                        End If
                    End If
                End If
            Next rfidTag

        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Text, "m5e_TagsRead", ex.Message)
            ' After an error, reading is restarted unless the stored state still says ReadingTag.
            AutoReadTagsUHF()
        End Try
    End Sub

    Private Sub AddListItem(ByVal item As ListViewItem)
        Try
            ' Keeps at most nine rows, newest first. With nine rows, the oldest (last) is removed
            ' and the new one is put on top, so the count stays nine.
            If TagsListView.Items.Count > 8 Then
                TagsListView.Items.RemoveAt(TagsListView.Items.Count - 1)
                TagsListView.Items.Insert(0, item)
            Else
                TagsListView.Items.Insert(0, item)
            End If
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Name, "AddListItem", ex.Message)
        End Try
    End Sub

#End Region  ' ThingMagic Reader API
#End Region  ' RFID Reader Event handlers

#Region " Control Buttons "

    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigButton.Click
        Dim origAD As String
        Dim bRFID As Boolean

        Try
            Using cfgForm As New frmOptions(False)
                ' store existing settings
                bRFID = App.Configuration.IsRFID
                ' Settings are captured before the dialog, so changes can be found by comparison
                ' afterwards. The dialog's result is not used, so the checks run whether the
                ' dialog was confirmed or not.
                origAD = App.Configuration.HostAddress

                ' Reading is stopped while the dialog is open. It is restarted below, either by
                ' AutoReadTagsUHF or through Init5eReader.
                If m_eM5eControllerState = M5eControl.CtrlState.ReadingTag Then
                    Stop5eRead()
                End If

                cfgForm.Left = Me.Left
                ' The dialog opens at the main window's left edge, 150 pixels below its top.
                cfgForm.Top = Me.Top + 150
                Dim result As DialogResult = cfgForm.ShowDialog()

                If bRFID <> App.Configuration.IsRFID Then
                    InitUSBReader()
                    If App.Configuration.IsRFID Then
                        ' Turning RFID on raises logging to Debug; turning it off lowers logging
                        ' to Error.
                        Log.SetLevel(Log.ToFilter(LogLevel.Debug))
                    Else
                        Log.SetLevel(Log.ToFilter(LogLevel.Error))
                    End If
                    Log.Write(LogLevel.Info, "RFID option {0}", If(App.Configuration.IsRFID, "enabled", "disabled"))
                End If

                ' A host address change that differs only in letter case is ignored. A real change
                ' clears the old host's indicator and status before the reconnect below.
                If String.Compare(App.Configuration.HostAddress, origAD, True) <> 0 Then
                    commLayer.SetIndicator(0)
                    commLayer.UpdateStatus(False, False, False)
                End If

                If m5e.IsConnected Then
                    ' A connected reader is disabled when its serial (case-insensitive) or its
                    ' transmit power differs from the saved settings, so the branch below rebuilds
                    ' it.
                    If String.Compare(m5e.SerialNumber, App.Configuration.RG900_SerialNumber, True) <> 0 OrElse m5e.TxPower <> App.Configuration.RG900_TxPower_dBm Then
                        ' reset the reader when its settings changed
                        m5e.Disable(1000)
                    End If
                End If

                ' A reader that is not connected is rebuilt by Init5eReader; a connected one
                ' simply resumes reading.
                If Not m5e.IsConnected Then
                    FindReaderSerialNumber()
                    m5e.SerialNumber = App.Configuration.RG900_SerialNumber
                    m5e.TxPower = App.Configuration.RG900_TxPower_dBm
                    Init5eReader()
                Else
                    AutoReadTagsUHF()
                End If

                ' The host link is always rebuilt, so a new address or serial takes effect even
                ' when nothing else changed.
                CabineTRACK_Disconnect()

                CabineTRACK_Connect()
            End Using
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Name, "btnConfig_Click", ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Close()
    End Sub

    Private Sub btnClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearListButton.Click
        If TagsListView IsNot Nothing Then
            If TagsListView.Items.Count > 0 Then
                TagsListView.Items.Clear()
            End If
        End If
    End Sub
#End Region

#Region " Flash Timers "

    Private Sub tmrFlash_Tick(sender As Object, e As System.EventArgs) Handles FlashTimer.Tick
        Try
            ' Any color other than Maroon goes to Maroon first, so the label settles into a Maroon
            ' and Red cycle.
            If ReaderStatusLabel.ForeColor = Color.Maroon Then
                ReaderStatusLabel.ForeColor = Color.Red
            Else
                ReaderStatusLabel.ForeColor = Color.Maroon
            End If
        Catch ex As Exception
            Log.Write(LogLevel.Error, "{0}.{1}: {2}", Me.Name, "tmrFlash_Tick", ex.Message)
        End Try
    End Sub

#End Region  ' Flash Timers

End Class
End Namespace
