' Runs an RFID reader on a worker thread. Public calls such as StartReadTag, StartWriteTag and the
' stop methods only record a timeout and queue a CtrlEvent, and the reader work for those requests
' happens in ThreadMain. Each pass of ThreadMain either connects through ConnectToReader when the
' comm object is not initialized, or drains the queue through ProcessEvent and then waits on the
' exit event, the queue, the write-tag event and the poll event. ProcessEvent turns requests into
' state by setting or resetting mPollReaderEvent and mWriteTagEvent and by arming a one-shot
' timer, whose callback queues ProcessTimeout. Results leave only through events such as
' RFIDTagsRead, WriteDataResponse and StatusChange, which are raised on the worker thread.
Imports System.Threading
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.Threading
Imports RenleTro.Utility
Imports RenleTro.FTDI
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.Logger
Imports App2

Namespace VisibilityStation
''' <summary>
''' Settings such as TxPower, Antenna and the Gen2 values are sent to the reader only when StartRead
''' runs. That happens at connect time and at each read or write start.
''' </summary>
Public Class M5eControl
    Inherits ThreadManager

    Protected Const MIN_WAKEUP_INTERVAL_MS As Integer = 10000
    Protected Const MAX_WAKEUP_INTERVAL_MS As Integer = 60000
    Protected Const DEFAULT_WAKEUP_INTERVAL_MS As Integer = 60000
    ''' <summary>
    ''' Timeout for the wait in ThreadMain. When nothing else is signalled within it, the reader
    ''' temperature is read as a liveness check.
    ''' </summary>
    Protected mWakeupInterval As Integer = DEFAULT_WAKEUP_INTERVAL_MS

    Public Enum CtrlState
        Idle
        Initializing
        ReadingTag
        WritingTag
        Gen2Inventory
        Gen2AutoInventory
        GetReaderStatus
        Gen2WriteEPC
        Stopped
        Faulted
    End Enum

    ''' <summary>
    ''' Requests queued by the public methods and results queued by the worker and by the timeout
    ''' callback share one queue, so they are handled in arrival order.
    ''' </summary>
    Public Enum CtrlEventId
        ReadTagStart
        ReadTagStop
        ReadTag
        ReadTagWithTID
        TagRead
        WriteTagStart
        WriteTagStop
        ReWriteTagStart
        ReWriteTagStop
        TagWritten
        TagWriteFailed
        ProcessTimeout
        GetReaderStatus
    End Enum

    Public Class CtrlEvent
        Public EventId As CtrlEventId
        Public Data As Object
        Public Sub New(ByVal EventId As CtrlEventId)
            Me.New(EventId, Nothing)
        End Sub
        Public Sub New(ByVal EventId As CtrlEventId, ByVal Data As Object)
            Me.EventId = EventId
            Me.Data = Data
        End Sub
        ''' <summary>
        ''' Gives e.g. "TagWriteFailed: Write Tag Failed: command failure." when Data carries error
        ''' text, or just the id name when Data is Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim s As String = EventId.ToString
            If Data IsNot Nothing Then
                s = String.Concat(s, ": ", Data.ToString)
            End If
            Return s
        End Function

    End Class

    Public Delegate Sub LicenseValidationDelegate(ByVal IsValid As Boolean, ByVal ErrorMsg As String)
    Public Delegate Sub ConnectionStatusChangedDelegate(ByVal IsConnected As Boolean)
    Public Delegate Sub RFIDTagsReadDelegate(ByVal sender As M5eControl, ByVal TagList As List(Of C1G2.RFIDTag))
    Public Delegate Sub StatusChangeDelegate(ByVal sender As M5eControl, ByVal Status As CtrlState)
    Public Delegate Sub WriteDataResponseDelegate(ByVal sender As M5eControl, ByVal Status As Boolean, ByVal DataWritten As UShort(), ByVal FailedMsg As String)
    Public Delegate Sub RFIDProcessTimeoutDelegate(ByVal sender As M5eControl)
    Public Delegate Sub ReaderInformationChangeDelegate(ByVal sender As M5eControl, ByVal ReaderInfo As ReaderInformation)
    Public Delegate Sub ReaderChipIdChangeDelegate(ByVal sender As M5eControl, ByVal ChipID As UInteger)

    Public Event LicenseValidation As LicenseValidationDelegate
    Public ReadOnly Property IsLicensed As Boolean
        Get
            ' False when no guard object exists. Otherwise it is true only when its Options equal
            ' VALIDATION_OK.
            If mLic Is Nothing Then
                Return False
            Else
                Return mLic.Options = LicenseValidator.ValidationStatus.VALIDATION_OK
            End If
        End Get
    End Property
    Public ReadOnly Property Activationkey As String
        Get
            If mLic Is Nothing Then
                Return ""
            Else
                Return mLic.GetFingerprintText()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each connect attempt disposes and re-initializes this same instance. It is replaced only
    ''' when it is Nothing.
    ''' </summary>
    Protected mMercuryComm As New MercuryComm()
    Protected mComPort As String = ""
    Protected mSerialNumber As String = ""
    Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
    Public Event RFIDTagsRead As RFIDTagsReadDelegate
    Public Event StatusChange As StatusChangeDelegate
    Public Event WriteDataResponse As WriteDataResponseDelegate
    Public Event RFIDProcessTimeout As RFIDProcessTimeoutDelegate
    Public Event ReaderInformationChange As ReaderInformationChangeDelegate
    Public Event ReaderChipIdChange As ReaderChipIdChangeDelegate

    Protected mTempDegreesC As Byte
    Private mLicenseKey As String = Nothing
    Private mLic As AssemblyGuard

    Public Sub New(ByVal ReaderSn As String)
        Me.New()
        mSerialNumber = ReaderSn
    End Sub
    Public Sub New()
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Event Control Thread"
        End Get
    End Property

    ''' <summary>
    ''' ConnectToReader prefers the serial number, so setting the port clears it and setting
    ''' SerialNumber clears the port. The last one set decides how to connect.
    ''' </summary>
    Public Property ComPort As String
        Get
            Return mComPort
        End Get
        Set(ByVal Value As String)
            mComPort = Value
            mSerialNumber = Nothing
        End Set
    End Property
    Public Property SerialNumber As String
        Get
            Return mSerialNumber
        End Get
        Set(ByVal Value As String)
            mSerialNumber = Value
            mComPort = Nothing
        End Set
    End Property
    ''' <summary>
    ''' The serial number reported by the connected reader, not the configured mSerialNumber.
    ''' </summary>
    Public ReadOnly Property M5eSerialNumber As String
        Get
            Return mMercuryComm.SerialNumber
        End Get
    End Property
    Public ReadOnly Property IsConnected As Boolean
        Get
            ' Depends only on the comm object's IsInitialized. ThreadMain uses it to choose
            ' between connecting and servicing requests.
            Return If(mMercuryComm Is Nothing OrElse Not mMercuryComm.IsInitialized, False, True)
        End Get
    End Property
    Public ReadOnly Property IsIdle As Boolean
        Get
            Return mIsIdle
        End Get
    End Property
    Protected mUseMultiAntenna As Boolean
    Public Property UseMultiAntenna As Boolean
        Get
            Return mUseMultiAntenna
        End Get
        Set(ByVal Value As Boolean)
            ' PerformTagRead reads this flag on each call, so a change takes effect on the next
            ' poll.
            If Value = mUseMultiAntenna Then Exit Property
            mUseMultiAntenna = Value
            mConfigurationChangeEvent.Set()
        End Set
    End Property
    Protected mTxPower_dBm As Double = 0
    Public Property TxPower As Double
        Get
            Return mTxPower_dBm
        End Get
        Set(ByVal Value As Double)
            ' ValidateTxPower clamps Value in place through ByRef, so the comparison and the
            ' stored value use the clamped number. It reads the reader limits from mMercuryComm.
            ValidateTxPower(Value)
            If mTxPower_dBm <> Value Then
                mTxPower_dBm = Value
                Dim b As Boolean = mConfigurationChangeEvent.Set
            End If
        End Set
    End Property
    ''' <summary>
    ''' The defaults leave the station limits open, so only the reader limits apply until MinTxPower
    ''' or MaxTxPower is set.
    ''' </summary>
    Protected mMinTxPower As Double = Double.MinValue
    Protected mMaxTxPower As Double = Double.MaxValue
    ''' <summary>
    ''' Station limits on the transmit power, within the reader's own.
    ''' </summary>
    Public WriteOnly Property MinTxPower As Double
        Set(ByVal Value As Double)
            mMinTxPower = Value
        End Set
    End Property
    Public WriteOnly Property MaxTxPower As Double
        Set(ByVal Value As Double)
            mMaxTxPower = Value
        End Set
    End Property
    ''' <summary>
    ''' Clamps in place to the station limits, then to the limits reported by the comm object.
    ''' </summary>
    Private Sub ValidateTxPower(ByRef Value As Double)
        ' Example with station limits 10..25 and reader limits 5..30: 28 becomes 25 and 3 becomes
        ' 10.
        Value = Math.Min(Math.Max(Value, mMinTxPower), mMaxTxPower)
        ' Reader limits are applied second, so they win when the station range is wider. Station
        ' limits 0..40 with reader limits 5..30 turn 35 into 30.
        If Value < Me.MinTxPower_dBm Then
            Value = Me.MinTxPower_dBm
        ElseIf Value > Me.MaxTxPower_dBm Then
            Value = Me.MaxTxPower_dBm
        End If
    End Sub
    Protected mAntenna As Antennas = Antennas.Antenna1
    Public Property Antenna As Antennas
        Get
            Return mAntenna
        End Get
        Set(ByVal value As Antennas)
            mAntenna = value
        End Set
    End Property

    Protected mGen2Session As C1G2.Session = C1G2.Session.S0
    Public Property Gen2Session() As C1G2.Session
        Get
            Return mGen2Session
        End Get
        Set(ByVal value As C1G2.Session)
            mGen2Session = value
        End Set
    End Property
    Protected mGen2Target As C1G2.Target = C1G2.Target.A
    Public Property Gen2Target() As C1G2.Target
        Get
            Return mGen2Target
        End Get
        Set(ByVal value As C1G2.Target)
            mGen2Target = value
        End Set
    End Property
    Protected mGen2StartingQ As Byte = 0
    Public Property Gen2StartingQ() As Byte
        Get
            Return mGen2StartingQ
        End Get
        Set(ByVal Value As Byte)
            ' A Byte is never negative, so this only rejects values above 15. For example, 20 is
            ' ignored and the previous Q stays.
            If Value >= 0 AndAlso Value <= 15 Then
                mGen2StartingQ = Value
            End If
        End Set
    End Property

    Public Enum ActivityState
        IDLE
    End Enum
    ''' <summary>
    ''' Sets the reader's indicator output (0, IDLE, is off). False when the reader is not connected.
    ''' </summary>
    Public Function SetIndicator(ByVal State As ActivityState) As Boolean
        ' AndAlso keeps the comm object from being called while disconnected.
        Return IsConnected AndAlso mMercuryComm.SetIndicator(CInt(State))
    End Function

    ''' <summary>
    ''' Mode 1 starts reading until it is stopped and mode 0 stops it. False when the reader is not
    ''' connected.
    ''' </summary>
    Public Function SetReadMode(ByVal Mode As Integer) As Boolean
        If Not IsConnected Then Return False
        ' Any nonzero mode starts reading. Timeout.Infinite leaves the process timer disabled, so
        ' reading continues until mode 0 is set.
        If Mode = 0 Then
            StopReadTag()
        Else
            StartReadTag(Timeout.Infinite)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Starts reading until it is stopped, each polled read listening ReadTime_ms.
    ''' </summary>
    Public Sub M5eRead(ByVal ReadTime_ms As Integer)
        ' 250 ms becomes 250000 here and 250 again inside ReadTimeUS. The value is stored before
        ' the start request is queued.
        ReadTimeUS = ReadTime_ms * 1000
        SetReadMode(1)
    End Sub
    Protected mReadTime_ms As UShort = 500
    ''' <summary>
    ''' How long each polled read listens for tags, in microseconds (whole milliseconds are kept).
    ''' </summary>
    Public WriteOnly Property ReadTimeUS As Integer
        Set(ByVal Value As Integer)
            ' Integer division drops the sub-millisecond part, then the result is held between 1
            ' and 65535. So 1500 gives 1 ms, and 500 gives 0, which is raised to 1.
            mReadTime_ms = CUShort(Math.Min(UShort.MaxValue, Math.Max(1, Value \ 1000)))
        End Set
    End Property
    ''' <summary>
    ''' The baud rate tried first when connecting.
    ''' </summary>
    Public WriteOnly Property BaudRate As Integer
        Set(ByVal Value As Integer)
            ' Remove followed by Insert moves a listed rate to the front: 57600 gives {57600,
            ' 115200, 9600, 19200, 38400, 230400, 460800}. An unlisted rate is simply added at the
            ' front.
            BaudRateList.Remove(Value)
            BaudRateList.Insert(0, Value)
        End Set
    End Property

    Public Sub StartReadWithTID(ByVal Timeout_ms As Integer)
        mProcessTimeOut_ms = Timeout_ms
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReadTagWithTID))
    End Sub

    Public Sub StartReadTag(ByVal TimeOut_ms As Integer)
        ' The timeout is kept in a shared field rather than in the event. If two start requests
        ' are queued before the worker runs, both use the later timeout.
        mProcessTimeOut_ms = TimeOut_ms
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReadTagStart))
    End Sub
    Public Function StopReadTagWithWait(Optional ByVal Timeout_ms As Integer = 1500) As Boolean
        Dim TimeoutOccurred As Boolean = True
        ' Reset comes first so that an earlier Set, including the event's initial signalled state,
        ' cannot end the wait before this stop is processed.
        mReadTagStopped.Reset()
        StopReadTag()
        If mReadTagStopped.WaitOne(Timeout_ms, False) Then
            TimeoutOccurred = False
        Else
            _log.Log(LogLevel.FATAL, "M5e Control Data Thread Failed To Stop In A Reasonable Time.")
        End If
        ' True means the worker did not confirm the stop within Timeout_ms.
        Return TimeoutOccurred
    End Function
    Public Sub StopReadTag()
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReadTagStop), True)
    End Sub

    Public Sub StartWriteTag(ByVal TimeOut_ms As Integer, ByVal TagData As UShort())
        mProcessTimeOut_ms = TimeOut_ms
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.WriteTagStart, TagData))
    End Sub
    Public Sub StartReWriteTag(ByVal TimeOut_ms As Integer, ByVal TagData As UShort())
        mProcessTimeOut_ms = TimeOut_ms
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReWriteTagStart, TagData))
    End Sub
    Public Function StopWriteTagWithWait(Optional ByVal Timeout_ms As Integer = 1500) As Boolean
        Dim TimeoutOccurred As Boolean = True
        mWriteTagStopped.Reset()
        StopWriteTag()
        ' Same pattern as StopReadTagWithWait. The worker's WriteTagStop handling may block up to
        ' 1500 ms before it sets mWriteTagStopped, so a wait of the default length can return True
        ' before that set.
        If mWriteTagStopped.WaitOne(Timeout_ms, False) Then
            TimeoutOccurred = False
        Else
            _log.Log(LogLevel.FATAL, "M5e Control Data Thread Failed To Stop In A Reasonable Time.")
        End If
        Return TimeoutOccurred
    End Function
    Public Sub StopWriteTag()
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.WriteTagStop))
    End Sub

    ''' <summary>
    ''' All requests and results pass through this queue. ThreadMain drains it completely before
    ''' each wait.
    ''' </summary>
    Protected mEventQueue As New BlockingQueue(Of CtrlEvent)(100)
    Protected mIsIdle As Boolean = True

    ''' <summary>
    ''' Created disabled. ProcessEvent arms it once with mProcessTimeOut_ms at each read or write
    ''' start and disables it on stop.
    ''' </summary>
    Protected mProcessTimeOutTimer As New System.Threading.Timer(AddressOf ProcessTimerTimeOut, Nothing, Timeout.Infinite, Timeout.Infinite)
    Protected mProcessTimeOut_ms As Integer = 0

    ''' <summary>
    ''' Stop confirmations: the waiting caller resets them and the worker sets them when a stop is
    ''' handled.
    ''' </summary>
    Protected mReadTagStopped As New AutoResetEvent(True)
    Protected mWriteTagStopped As New AutoResetEvent(True)
    ''' <summary>
    ''' While set, each wait with nothing of lower index signalled returns index 3 and runs a tag
    ''' read. It starts signalled, so polling runs as soon as a connection exists, until a stop or
    ''' timeout resets it.
    ''' </summary>
    Protected mPollReaderEvent As New ManualResetEvent(True)
    ''' <summary>
    ''' While set, the wait returns index 2 and one write attempt runs. The worker resets it after
    ''' that attempt.
    ''' </summary>
    Protected mWriteTagEvent As New ManualResetEvent(False)
    ''' <summary>
    ''' Set by the UseMultiAntenna and TxPower setters and reset by StartRead when it applies the
    ''' settings.
    ''' </summary>
    Protected mConfigurationChangeEvent As New ManualResetEvent(True)

    Protected Const ThreadSleep As Integer = 250
    ''' <summary>
    ''' OpenByComPort and OpenByReaderSN try these rates in this order, and the first rate that
    ''' initializes the reader is kept.
    ''' </summary>
    Protected BaudRateList As New List(Of Integer)(New Integer() {115200, 9600, 19200, 38400, 57600, 230400, 460800})


    Protected Overloads Overrides Sub ThreadMain()
        Dim RetVal As Integer = WaitHandle.WaitTimeout
        Dim EventArray As WaitHandle() = New WaitHandle() {ThreadExitEvent, mEventQueue.WaitHandle, mWriteTagEvent, mPollReaderEvent}
        Dim StopFlag As Boolean = False
        Do
            Try
                ' Each pass first waits up to ThreadSleep ms on the exit event, which also paces
                ' the loop while disconnected or polling.
                If ThreadExitEvent.WaitOne(ThreadSleep, True) Then
                    StopFlag = True   'shut it down.
                    mWriteTagEvent.Reset()
                    mPollReaderEvent.Reset()
                    ' Continue Do jumps to the Loop Until test, so a set StopFlag ends the loop
                    ' without touching the reader.
                    Continue Do
                End If

                If IsConnected Then
                    ' Draining before the wait handles everything queued during the last pass.
                    ' This includes TagWritten and the WriteTagStop it queues in turn.
                    Do While Not mEventQueue.IsEmpty
                        ProcessEvent(mEventQueue.Dequeue())
                    Loop
                    ' WaitAny returns the lowest signalled index. Exit and queued events therefore
                    ' take precedence over a pending write, and a write takes precedence over
                    ' polling.
                    RetVal = WaitHandle.WaitAny(EventArray, mWakeupInterval, True)
                    Select Case RetVal
                        ' Nothing to do here: exit is caught at the top of the next pass, and
                        ' queued events are drained there.
                        Case 0  'exit
                        Case 1  'event queue
                        Case 2   'write tag event
                            Dim TagData As UShort() = Nothing
                            Dim ErrorMsg As String = Nothing
                            ' The result is queued rather than raised here, so the stop and the
                            ' WriteDataResponse event go through ProcessEvent on the next pass.
                            If CheckTagWriteData(mTagDataToWrite, TagData, ErrorMsg) Then
                                mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagWritten, TagData))
                            Else
                                mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagWriteFailed, ErrorMsg))
                            End If
                            ' Reset after one attempt, so each write start gets exactly one
                            ' attempt.
                            mWriteTagEvent.Reset()

                        Case 3    'poll reader event
                            PerformTagRead(1, mReadTime_ms)

                        Case WaitHandle.WaitTimeout
                            ' Reached only when no handle is signalled for mWakeupInterval ms, so
                            ' never while polling. A failed temperature read disposes the comm
                            ' object through CommError, which makes the next pass reconnect.
                            If Not mMercuryComm.GetTemp(mTempDegreesC) Then
                                RaiseEvent StatusChange(Me, CtrlState.Faulted)
                                Dim tmp As Integer = CommError()
                            End If
                    End Select
                Else
                    ConnectToReader()
                End If
            Catch ex As Exception
                ' Any exception is logged and reported as Faulted, and the loop then goes on with
                ' the next pass.
                RaiseEvent StatusChange(Me, CtrlState.Faulted)
                _log.Log(LogLevel.FATAL, "Event Control Thread Exception", ex.StackTrace, ex.Message)
                Debug.Assert(False)
            End Try
        Loop Until StopFlag

        ' Disposes the reader if it is still initialized and raises ConnectionStatusChanged(False)
        ' before the final Idle.
        CommError()    'just make sure
        RaiseEvent StatusChange(Me, CtrlState.Idle)
    End Sub
    Private Sub ProcessEvent(ByVal Evt As CtrlEvent)
        Select Case Evt.EventId
            Case CtrlEventId.ReadTagStart
                ' StartRead reapplies power, antenna and Gen2 settings, but its result is not
                ' checked here.
                StartRead()

                Dim s As Boolean = mPollReaderEvent.Set()   'start polling reader.
                mIsIdle = False
                RaiseEvent StatusChange(Me, CtrlState.ReadingTag)
                ' Arms the one-shot timer. Timeout.Infinite leaves it disabled, while 5000 queues
                ' ProcessTimeout after 5 s unless a stop disarms it first.
                Dim b As Boolean = mProcessTimeOutTimer.Change(mProcessTimeOut_ms, Timeout.Infinite)

            Case CtrlEventId.ReadTag
                PerformInventory()

            Case CtrlEventId.TagRead

            Case CtrlEventId.ReadTagStop
                Dim b As Boolean = mProcessTimeOutTimer.Change(Timeout.Infinite, Timeout.Infinite)
                mPollReaderEvent.Reset() 'stop polling reader
                RaiseEvent StatusChange(Me, CtrlState.Stopped)
                mIsIdle = True
                mReadTagStopped.Set()

            Case CtrlEventId.WriteTagStart, CtrlEventId.ReWriteTagStart
                ' Data is the array given to StartWriteTag or StartReWriteTag. A different type
                ' throws here, and ThreadMain's catch handles it.
                mTagDataToWrite = DirectCast(Evt.Data, UShort())
                ' CheckTagWriteData reads this flag to decide which tag type it expects.
                mTagRewrite = (Evt.EventId = CtrlEventId.ReWriteTagStart)
                mIsIdle = False
                RaiseEvent StatusChange(Me, CtrlState.WritingTag)

                Dim b As Boolean = StartRead()
                ' Setting this event makes the next ThreadMain wait run CheckTagWriteData on
                ' mTagDataToWrite.
                Dim w As Boolean = mWriteTagEvent.Set()
                b = mProcessTimeOutTimer.Change(mProcessTimeOut_ms, Timeout.Infinite)

            Case CtrlEventId.TagWritten
                ' Queues WriteTagStop, which the current drain loop handles right after this
                ' event.
                StopWriteTag()
                RaiseEvent WriteDataResponse(Me, True, TryCast(Evt.Data, UShort()), Nothing)

            Case CtrlEventId.TagWriteFailed
                StopWriteTag()
                Dim ErrorMsg As String = TryCast(Evt.Data, String)
                RaiseEvent WriteDataResponse(Me, False, Nothing, ErrorMsg)

            Case CtrlEventId.WriteTagStop, CtrlEventId.ReWriteTagStop
                Dim b As Boolean = mProcessTimeOutTimer.Change(Timeout.Infinite, Timeout.Infinite)
                Dim b2 As Boolean = mWriteTagEvent.Reset
                ' WaitOne returns False only when the poll event stayed reset for 1500 ms, meaning
                ' polling is off. Only then is the controller reported Stopped and idle. If
                ' polling is on, it reports Faulted and mIsIdle is left unchanged.
                If Not mPollReaderEvent.WaitOne(1500, True) Then    ' Wait for polling to stop
                    mIsIdle = True
                    RaiseEvent StatusChange(Me, CtrlState.Stopped)
                Else
                    RaiseEvent StatusChange(Me, CtrlState.Faulted)
                End If
                ' Set in both branches, so StopWriteTagWithWait gets its confirmation either way.
                mWriteTagStopped.Set()

            Case CtrlEventId.ProcessTimeout
                ' Clears both activity events so neither polling nor a pending write continues,
                ' then tells listeners the process ran out of time. The stop-confirmation events
                ' are not set here.
                mIsIdle = True
                Dim b1 As Boolean = mPollReaderEvent.Reset()
                Dim b2 As Boolean = mWriteTagEvent.Reset
                RaiseEvent StatusChange(Me, CtrlState.Stopped)
                RaiseEvent RFIDProcessTimeout(Me)

            Case CtrlEventId.GetReaderStatus
        End Select
    End Sub
    ''' <summary>
    ''' ThreadMain calls this on each pass while not connected. A failure simply leads to another
    ''' attempt after the sleep below.
    ''' </summary>
    Private Sub ConnectToReader()
        Dim c As String = Nothing
        ' Starts at 115200 and is overwritten through ByRef with the rate that opened the reader.
        Dim baudRate As Integer = 115200
        RaiseEvent StatusChange(Me, CtrlState.Initializing)
        If Not Utility.IsNullEmptyOrWhiteSpace(mSerialNumber) Then
            ' The serial number wins when both it and a port are set.
            c = OpenByReaderSN(mSerialNumber, baudRate)
        ElseIf Not Utility.IsNullEmptyOrWhiteSpace(mComPort) Then
            c = OpenByComPort(mComPort, baudRate)
        Else
            c = "No Com Port or Serial Number Specified"
        End If

        If Not Utility.IsNullEmptyOrWhiteSpace(c) Then
            RaiseEvent StatusChange(Me, CtrlState.Faulted)
            Thread.Sleep(1000)
        Else
            ' A reader that answered at another rate is asked to switch to 115200, and the result
            ' is not checked.
            If baudRate <> 115200 Then
                Dim b As Boolean = mMercuryComm.Set_uBaudRate(115200)
            End If
            If StartupReader() Then
                RaiseEvent ConnectionStatusChanged(True)
                RaiseEvent ReaderInformationChange(Me, mMercuryComm.ReaderInfo)
                RaiseEvent StatusChange(Me, CtrlState.Idle)
                mIsIdle = True
            ElseIf mMercuryComm.IsInitialized Then
                Dim tmp As Integer = CommError()
            End If
        End If
    End Sub
    Private Function OpenByComPort(ByVal ComPort As String, ByRef baudRate As UInteger) As String
        If mMercuryComm Is Nothing Then
            mMercuryComm = New MercuryComm()
        Else
            ' The same comm object is disposed and re-initialized rather than replaced, so any
            ' previous connection is closed before rates are tried.
            mMercuryComm.Dispose()
        End If
        Dim ErrorMsg As String = Nothing
        If Not Utility.IsNullEmptyOrWhiteSpace(ComPort) Then
            ' Rates are tried in BaudRateList order until Init leaves the comm object initialized.
            ' An empty port skips the loop and returns the error text.
            For Each Rate As Integer In BaudRateList
                mMercuryComm.Init(ComPort, Rate)
                If mMercuryComm.IsInitialized Then
                    baudRate = Rate
                    Exit For
                End If
            Next
        End If


        If Not mMercuryComm.IsInitialized Then
            ErrorMsg = "Failed to open MercuryFeed by ComPort."
        End If
        Return ErrorMsg
    End Function
    Private Function OpenByReaderSN(ByVal SerialNumber As String, ByRef baudRate As Integer) As String
        If mMercuryComm Is Nothing Then
            mMercuryComm = New MercuryComm()
        Else
            mMercuryComm.Dispose()
        End If
        Dim ErrorMsg As String = Nothing
        If Not Utility.IsNullEmptyOrWhiteSpace(SerialNumber) Then
            For Each Rate As Integer In BaudRateList
                ' A new FTDI connection with 8 data bits, no parity and one stop bit is built for
                ' each rate tried.
                Dim conn As New FTDIUSBConnection(SerialNumber, Rate, FTDI.Data_Bits.FT_BITS_8, FTDI.Parity.FT_PARITY_NONE, FTDI.Stop_Bits.FT_STOP_BITS_1)
                mMercuryComm.Init(conn)
                If mMercuryComm.IsInitialized Then
                    baudRate = Rate
                    Exit For
                End If
            Next
        End If


        If Not mMercuryComm.IsInitialized Then
            ErrorMsg = "Failed to open MercuryFeed by ComPort."
        End If
        Return ErrorMsg
    End Function

    ''' <summary>
    ''' Closes the reader if it is open and always raises ConnectionStatusChanged(False). The
    ''' callers shown ignore the returned CtrlState.Initializing value.
    ''' </summary>
    Private Function CommError() As Integer
        If mMercuryComm IsNot Nothing Then
            If mMercuryComm.IsInitialized Then
                mMercuryComm.Dispose()
            End If
        End If
        RaiseEvent ConnectionStatusChanged(False)

        Return CtrlState.Initializing
    End Function
    ''' <summary>
    ''' Runs after each successful open. Each step runs only if the previous one succeeded, ending
    ''' with StartRead, and a False result makes ConnectToReader drop the connection.
    ''' </summary>
    Private Function StartupReader() As Boolean
        Dim bRet As Boolean = True
        Dim Region As RegionCodes = RegionCodes.NORTH_AMERICA
        ' Region starts as NORTH_AMERICA, and GetRegion may overwrite it through the argument. The
        ' value is written back after the antenna configuration, and RegionRead is not checked.
        Dim RegionRead As Boolean = mMercuryComm.GetRegion(Region)
        bRet = mMercuryComm.set_AntennaConfig(2)
        If bRet Then
            bRet = mMercuryComm.SetRegion(Region)
        End If

        If bRet Then
            bRet = mMercuryComm.ConfigReaderOptions(ReaderConfigCode.CountryCode, 1)
        End If
        If bRet Then
            bRet = mMercuryComm.ConfigReaderOptions(ReaderConfigCode.HIGH_SPEED_tuning, 1)
        End If
        If bRet Then
            bRet = mMercuryComm.ConfigReaderOptions(ReaderConfigCode.AntennaDetection, 1)
        End If
        ' And does not short-circuit, so HardwareVersion is read even when bRet is False. The
        ' power-supply option is sent only for hardware version 6, and its result does not affect
        ' bRet.
        If bRet And mMercuryComm.ReaderInfo.HardwareVersion = 6 Then
            Dim tmp As Boolean = mMercuryComm.ConfigReaderOptions(ReaderConfigCode.PowerSupply, 1)
        End If
        If bRet Then
            bRet = StartRead()
        End If
        Return bRet
    End Function
    ''' <summary>
    ''' Called at startup and at each read or write start, so property changes made since the last
    ''' call take effect then.
    ''' </summary>
    Private Function StartRead() As Boolean
        Dim status As Boolean = True
        mConfigurationChangeEvent.Reset()

        ' Clamps the stored power in place, then sends it in hundredths of a dBm, so 25.5 dBm goes
        ' out as 2550. The same value is used for reading and writing.
        ValidateTxPower(mTxPower_dBm)
        status = mMercuryComm.SetReadTxPower(CUShort(mTxPower_dBm * 100))
        If status Then
            status = mMercuryComm.SetWriteTxPower(CUShort(mTxPower_dBm * 100))
        End If
        If status Then
            status = mMercuryComm.SetAntenna(mAntenna, mAntenna)
        End If

        Dim LinkFreqIndex As Byte? = Nothing

        ' Session, target-prime, inventory target and starting Q are set in that order, each only
        ' if everything before it succeeded.
        If status Then
            status = mMercuryComm.SetGen2Protocol(ProtocolValue.InventorySession, 0, LinkFreqIndex, CByte(mGen2Session))
        End If
        If status Then
            status = mMercuryComm.SetGen2Protocol(ProtocolValue.TgtPrime, 0, CByte(C1G2.Target.B), LinkFreqIndex)
        End If
        If status Then
            status = mMercuryComm.SetGen2Protocol(ProtocolValue.InventoryTarget, 0, CByte(0), CByte(mGen2Target))
        End If
        If status Then
            status = mMercuryComm.SetGen2Protocol(ProtocolValue.Q, 0, LinkFreqIndex, mGen2StartingQ)
        End If

        Return status
    End Function

    ''' <summary>
    ''' Single inventory of up to TimeOut_ms. RFIDTagsRead is raised on every call, with an empty
    ''' list when no tags were found or a step failed.
    ''' </summary>
    Private Sub PerformInventory(Optional ByVal TimeOut_ms As UShort = 500)
        Dim TagsFound As List(Of C1G2.RFIDTag) = C1G2.RFIDTag.CreateList()
        Dim TagSoFar As List(Of C1G2.RFIDTag) = C1G2.RFIDTag.CreateList()
        Dim NewTags As Byte
        Dim Status As Boolean = True
        Try
            Status = mMercuryComm.IsConnected
            Status = mMercuryComm.GetTagsFound(TimeOut_ms, NewTags)
            If Status Then
                If NewTags > 0 Then
                    Status = mMercuryComm.GetTagData(MetaDataFlags.All, TagsFound)
                    Debug.WriteLine("Tags Present: " & NewTags. _
                                       ToString & " Flags Found:" & mMercuryComm.MetaContent.ToString("X") _
                                       & " Total Tags Found: " & TagsFound.Count.ToString)
                End If
            End If
            If Status Then
            ElseIf mMercuryComm.CommError <> 0 Then
                RaiseEvent StatusChange(Me, CtrlState.Faulted)
            End If
            TagSoFar.AddRange(TagsFound)
        Catch ex As Exception
            _log.Log(LogLevel.FATAL, "Failure During Single Inventory", ex.StackTrace)
            RaiseEvent StatusChange(Me, CtrlState.Faulted)
        End Try
        RaiseEvent RFIDTagsRead(Me, TagSoFar)
    End Sub
    ''' <summary>
    ''' Runs on each poll pass. Like PerformInventory, it raises RFIDTagsRead every time, possibly
    ''' with an empty list.
    ''' </summary>
    Private Sub PerformTagRead(ByVal AntennaIndex As Byte, Optional ByVal TimeOut_ms As UShort = 500)

        Dim NewTags As Byte
        Dim Status As Boolean
        Dim TagsFound As List(Of C1G2.RFIDTag) = C1G2.RFIDTag.CreateList()
        Status = True

        ' Static keeps the last antenna across calls on this instance. With UseMultiAntenna on,
        ' reads alternate Antenna2, Antenna1, Antenna2 and so on, and turning it off resets to
        ' Automatic.
        Static AntSelection As AntennaSelection = AntennaSelection.Automatic

        If Not Me.UseMultiAntenna Then
            AntSelection = AntennaSelection.Automatic
        Else
            Select Case AntSelection
                Case AntennaSelection.Antenna1, AntennaSelection.Automatic
                    AntSelection = AntennaSelection.Antenna2
                Case AntennaSelection.Antenna2
                    AntSelection = AntennaSelection.Antenna1
            End Select
        End If

        Try
            Status = mMercuryComm.IsConnected
            ' The tag count comes back through NewTags, and tag data is fetched only when the
            ' count is above zero.
            Status = mMercuryComm.ReadSingleTagISO6B(AntSelection, C1G2.MemoryBank.Reserved, 0, AntennaIndex, TimeOut_ms, NewTags)
            If Status Then
                If NewTags > 0 Then
                    Status = mMercuryComm.GetTagData(MetaDataFlags.All, TagsFound)
                    If Status Then
                    Else
                        If mMercuryComm.CommError <> 0 Then
                            RaiseEvent StatusChange(Me, CtrlState.Faulted)
                        End If
                    End If
                End If
            Else
                If mMercuryComm.CommError <> 0 Then
                    RaiseEvent StatusChange(Me, CtrlState.Faulted)
                End If
            End If
        Catch ex As Exception
            _log.Log(LogLevel.FATAL, "Failure During ReadTag ISO6B", ex.StackTrace)
            RaiseEvent StatusChange(Me, CtrlState.Faulted)
        End Try
        RaiseEvent RFIDTagsRead(Me, TagsFound)

    End Sub

    Protected mTagDataToWrite As UShort()
    Protected mTagRewrite As Boolean
    ''' <summary>
    ''' Runs on the worker thread when mWriteTagEvent is set. It requires exactly one tag in the
    ''' field, checks the tag type against mTagRewrite and writes the array to the EPC bank. A False
    ''' result always comes with ErrorMsg set.
    ''' </summary>
    Private Function CheckTagWriteData(ByVal TagDataValues As UShort(), ByRef NewTagDataValue As UShort(), ByRef ErrorMsg As String) As Boolean
        Dim TagCount As Byte
        Try
            ' The output has the input's length. A Nothing input throws here and ends in the catch
            ' as "invalid data".
            NewTagDataValue = New UShort(TagDataValues.Length - 1) {}
            ErrorMsg = Nothing
            Dim Connected As Boolean = mMercuryComm.IsConnected
            Dim Status As Boolean = True
            Status = mMercuryComm.GetTagsFound(500, TagCount)
            If Not Status Then
                ErrorMsg = "Write Tag Failed: failure to get max tag data size supported by this reader."
                Return False
            End If
            ' Only a count from 1 to 12 continues; 0 or anything above 12 ends the attempt.
            If TagCount = 0 Then
                ErrorMsg = "Write Tag Failed: Reader does not support reading EPC data memory."
                Return False
            ElseIf TagCount > 12 Then
                ErrorMsg = "Write Tag Failed: Reader currently supports reading more than 12 bytes of data per epc tag.  This application has not been tested with this configuration."
                Return False
            End If
            Dim TagList As List(Of C1G2.RFIDTag) = Nothing
            Status = mMercuryComm.GetTagData(MetaDataFlags.Protocol Or MetaDataFlags.TxPower, TagList)
            If Not Status Then
                ErrorMsg = "Write Tag Failed: failure detecting current tag."
                Return False
            End If
            ' Exactly one tag must be reported, so two tags in the field stop the write instead of
            ' writing both.
            If (TagList Is Nothing) OrElse (TagList.Count = 0) Then
                ErrorMsg = "Write Tag Failed: failure detecting current tag."
                Return False
            ElseIf TagList.Count > 1 Then
                ErrorMsg = "Write Tag Failed: found more than one RFID tag present in the antenna control area."
                Return False
            End If
            Dim tagInfo As OMEGA128 = Nothing
            tagInfo = OMEGA128.GetTagInfo(TagList(0).Protocol)
            ' bPass is true when GetTagInfo recognizes the tag's protocol value. A normal write
            ' needs an unrecognized tag, and a rewrite needs a recognized one.
            Dim bPass As Boolean = (tagInfo Is Nothing) = False
            If bPass AndAlso (Not mTagRewrite) Then
                ErrorMsg = "Write Tag Failed: found incompatable tag"
                Return False
            ElseIf (Not bPass) AndAlso mTagRewrite Then
                ErrorMsg = "Write Tag Failed:  ReWrite Tag, unexpected tag type."
                Return False
            End If

            ' Copy data to array.
            Dim Ndx As Integer
            ' Only entries from index MemoryLocation.UserData onward are copied, so earlier
            ' entries stay zero in the written array.
            For Ndx = CInt(MemoryLocation.UserData) To TagDataValues.Length - 1
                NewTagDataValue(Ndx) = TagDataValues(Ndx)
            Next
            ' The whole new array goes to the EPC memory bank in one command.
            Status = mMercuryComm.WriteTagEpcHex(0, C1G2.MemoryBank.Epc, 2, NewTagDataValue)
            If Not Status Then
                ErrorMsg = "Write Tag Failed: command failure."
                Return False
            End If
        Catch ex As Exception
            ErrorMsg = "Write Tag Unknown error occured: invalid data"
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Refreshes reader information. Success raises ReaderInformationChange with the new data, and
    ''' failure raises Faulted.
    ''' </summary>
    Private Sub PollReader()
        If Not mMercuryComm.GetReaderInfo() Then
            RaiseEvent StatusChange(Me, CtrlState.Faulted)
        Else
            RaiseEvent ReaderInformationChange(Me, mMercuryComm.ReaderInfo)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a timer thread, so it only queues ProcessTimeout and leaves the state change to the
    ''' worker thread.
    ''' </summary>
    Private Sub ProcessTimerTimeOut(ByVal StateObj As Object)
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ProcessTimeout))
    End Sub

    ''' <summary>
    ''' Looks only at the first FTDI device (index 0). The return value depends only on whether
    ''' device info came back, not on GetDeviceByIndex's own result.
    ''' </summary>
    Public Shared Function DetectUSBReader(ByRef SerialNumber As String) As Boolean
        Dim info As FTDI.DeviceInfo = Nothing
        Dim result As Boolean = FTDI.GetDeviceByIndex(0, info)
        If info IsNot Nothing Then
            SerialNumber = info.SerialNumber
        End If
        Return (info Is Nothing) = False
    End Function
    ''' <summary>
    ''' Opens the port with the single-argument Init and reports whether it initialized. The
    ''' temporary object is disposed on both paths, and this controller's own comm object is not
    ''' touched.
    ''' </summary>
    Public Shared Function DetectReader(ByVal ComPort As String) As Boolean
        Dim rdr As MercuryComm
        Dim RetVal As Boolean = False
        rdr = New MercuryComm()
        Try
            rdr.Init(ComPort)
            RetVal = rdr.IsInitialized
            rdr.Dispose()
            rdr = Nothing
        Catch ex As Exception
            rdr.Dispose()
            RetVal = False
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Reader-reported limits read live from the comm object. ValidateTxPower applies them after
    ''' the station limits.
    ''' </summary>
    Public ReadOnly Property MinTxPower_dBm As Double
        Get
            Return mMercuryComm.MinTxPower_dBm
        End Get
    End Property
    Public ReadOnly Property MaxTxPower_dBm As Double
        Get
            Return mMercuryComm.MaxTxPower_dBm
        End Get
    End Property
End Class
End Namespace
