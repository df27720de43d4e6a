' Keeps a label printer connected on a background thread and feeds it jobs that other threads
' queue. SendLabelFormat and CalibrateLabel wrap each job in a CtrlEvent, push it onto mEventQueue
' and raise mCurrentQueueCount. ThreadMain connects (IP address first, else serial port), sends
' the configured init string, then drains the queue through ProcessEvent and lowers the count
' after each job. Progress reaches listeners through the StatusChange, LabelPrinted and
' ConnectionStatusChanged events raised by the worker loop. While connected, the link is rechecked
' periodically; when a connect or check fails the worker disconnects and retries after a wait.
Imports System.Threading
Imports RenleTro
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.Logger
Imports RenleTro.Threading
Imports RenleTro.Utility

Namespace VisibilityStation
	''' <summary>
	''' StopEvent and ThreadMain come from ThreadManager; a stop is requested by signalling
	''' StopEvent, which the loop polls for 100 ms on each pass.
	''' </summary>
	Public Class PrinterControl
		Inherits ThreadManager

#Region " Class Variables "
		''' <summary>
		''' Used by the one-argument SetCommPort overload.
		''' </summary>
		Private Const BAUD_RATE_DEFAULT As Integer = 9600
#End Region

#Region " Classes "
		''' <summary>
		''' One queued job: EventId picks the branch in ProcessEvent and Data carries its argument,
		''' the label text for PrintLabel or a Boolean connected flag for PrinterError.
		''' </summary>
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
			''' Gives "PrintLabel: &lt;text&gt;" when Data is set, or just "Calibrate" when Data is
			''' Nothing.
			''' </summary>
			Public Overrides Function ToString() As String
				Dim Retval As String = Me.EventId.ToString()

				If Not (Me.Data Is Nothing) Then
					Retval &= ": " & Me.Data.ToString()
				End If

				Return Retval

			End Function
		End Class
#End Region

#Region " Enumerations "
		Public Enum CtrlState As Integer
			Idle			'' Idle state
			Initializing
			PrintingLabel
			Calibrating
			Stopped
			Faulted
		End Enum

		Public Enum CtrlEventId As Integer
			PrintLabel
			Calibrate
			PrinterError
		End Enum
#End Region

#Region " Events "
		Public Delegate Sub ConnectionStatusChangedDelegate(ByVal sender As PrinterControl, ByVal IsConnected As Boolean)
		Public Delegate Sub PrintQueueEmptyDelegate(ByVal sender As PrinterControl)
		Public Delegate Sub LabelPrintedDelegate(ByVal sender As PrinterControl, ByVal Status As Boolean, ByVal Reply As String)
		Public Delegate Sub StatusChangeDelegate(ByVal sender As PrinterControl, ByVal Status As PrinterControl.CtrlState)

		Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
		Public Event PrintQueueEmpty As PrintQueueEmptyDelegate
		Public Event LabelPrinted As LabelPrintedDelegate
		Public Event StatusChange As StatusChangeDelegate
#End Region

#Region " Class Variables "
		''' <summary>
		''' Filled by LoadDisplayList with twelve strings, lbl_01 at index 0 through lbl_12 at index
		''' 11.
		''' </summary>
		Public alPrintList As ArrayList

		'' Timer vars
		Private Const mTimerPollInterval As Integer = 250000		'' in milliseconds
		''' <summary>
		''' After a failed open, ConnectToPrinter waits 10 s and ThreadMain then waits this 60 s, so
		''' retries come roughly 70 s apart; when only InitPrinter fails, just this 60 s applies.
		''' </summary>
		Private Const cPowerCycleWaitTime As Integer = 60 * 1000	'' in milliseconds
		Private Const cPostPowerCycleWaitTime As Integer = 10 * 1000
		''' <summary>
		''' Recheck period while connected, swapped to cPowerCycleWaitTime after a failed connect;
		''' 250000 ms is about 4 minutes 10 seconds.
		''' </summary>
		Private mTimerTimeoutMilliseconds As Integer = mTimerPollInterval
		Private mTimer As ManualResetEvent = New ManualResetEvent(False)
		Private mTimerCritSection As Object = New Object

		Private mThread As Thread

		Private mPreviouslyConnected As Boolean = False
		Private mPrinterInitialized As Boolean = False
		Private mContinuousStreamingInProgress As Boolean = False

		Protected mPrinter As ZebraComm
		Protected mIPAddress As String
		Protected mPortName As String
		Protected mBaudRate As Integer
		Protected mParity As System.IO.Ports.Parity = IO.Ports.Parity.None
		Protected mDataBits As Integer = 8
		Protected mStopBits As System.IO.Ports.StopBits = IO.Ports.StopBits.One
		Protected mHandshake As System.IO.Ports.Handshake = IO.Ports.Handshake.None
		Protected mConfig As ZebraConfig
		''' <summary>
		''' Written by SetState, so StatusChange fires once per actual change.
		''' </summary>
		Protected mCurrentState As CtrlState = CtrlState.Idle
		''' <summary>
		''' Shared between callers that enqueue jobs and the worker thread that dequeues them;
		''' mCurrentQueueCount counts the same jobs.
		''' </summary>
		Protected mEventQueue As BlockingQueue(Of CtrlEvent)
#End Region

		''' <summary>
		''' An IP address wins over a serial port: with an IP the baud rate stays 0 and mPortName
		''' stays Nothing, and with neither set both addresses stay Nothing, so ConnectToPrinter
		''' opens nothing. Parity, data bits, stop bits and handshake keep their field defaults.
		''' </summary>
		Public Sub New(ByVal Config As ZebraConfig)
			MyBase.New()
			If IsNull(Config.IPAddress) = False Then
				mIPAddress = Config.IPAddress
				mPortName = Nothing
			ElseIf IsNull(Config.CommPort) = False Then
				mIPAddress = Nothing
				mPortName = Config.CommPort
				mBaudRate = Config.BaudRate
			End If
			mConfig = Config
			mEventQueue = New BlockingQueue(Of CtrlEvent)
		End Sub

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Printer Control"
			End Get
		End Property

		''' <summary>
		''' False while no printer object exists, that is before the first connect attempt.
		''' </summary>
		Public ReadOnly Property IsConnected As Boolean
			Get
				If Not mPrinter Is Nothing AndAlso mPrinter.IsConnected Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property
		''' <summary>
		''' Same preference order as ConnectToPrinter: IP address first, else serial port name.
		''' </summary>
		Public ReadOnly Property PrinterAddress As String
			Get
				If Not IsNull(mIPAddress) Then
					Return mIPAddress
				Else
					Return mPortName
				End If
			End Get
		End Property

#Region " Printer Settings "
		''' <summary>
		''' Stores serial settings for the next OpenConnection; mIPAddress is left alone, so a
		''' configured IP address still takes precedence. Returns True in every case.
		''' </summary>
		Public Function SetCommPort(ByVal PortName As String, ByVal BaudRate As Integer, ByVal Parity As System.IO.Ports.Parity, ByVal DataBits As Integer, ByVal StopBits As System.IO.Ports.StopBits, ByVal Handshake As System.IO.Ports.Handshake) As Boolean
			mPortName = PortName
			mBaudRate = BaudRate
			mParity = Parity
			mDataBits = DataBits
			mStopBits = StopBits
			mHandshake = Handshake
			Return True
		End Function
		Public Function SetCommPort(ByVal PortName As String, ByVal BaudRate As Integer) As Boolean
			Return SetCommPort(PortName, BaudRate, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, IO.Ports.Handshake.None)
		End Function
		Public Function SetCommPort(ByVal PortName As String) As Boolean
			Return SetCommPort(PortName, BAUD_RATE_DEFAULT, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, IO.Ports.Handshake.None)
		End Function
#End Region

		''' <summary>
		''' True only when the printer reports both an IP address and a serial port; if the port
		''' lookup fails, the IP out-value is reset to Nothing.
		''' </summary>
		Private Function ValidatePrinter(ByVal cPrinter As ZebraComm, ByRef cIPAddress As String, ByRef cPortName As String) As Boolean
			Dim Retval As Boolean = False

			If (Not cPrinter Is Nothing) Then
				If cPrinter.GetIPAddress(cIPAddress) Then
					If cPrinter.GetSerialCommPort(cPortName) Then
						Retval = True
					Else
						cIPAddress = Nothing
					End If
				End If
			End If

			Return Retval

		End Function

		Public Sub SendLabelFormat(ByVal LabelFormat As String)
			Logger.Log(LogLevel.Verbose, "Printer Control Sending new label format")
			' The count goes up before the enqueue so the worker, which decrements after handling
			' the job, can't push it below zero and make WaitForIdle see an idle queue too early.
			Interlocked.Increment(mCurrentQueueCount)
			mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.PrintLabel, LabelFormat))
		End Sub

		Public Sub CalibrateLabel()
			Interlocked.Increment(mCurrentQueueCount)
			mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.Calibrate))
		End Sub


		''' <summary>
		''' A job counts until ProcessEvent returns for it. While disconnected nothing is drained,
		''' so the count stays above zero.
		''' </summary>
		Public Function GetQueueCount() As Integer
			Return mCurrentQueueCount
		End Function


		Private mCurrentQueueCount As Integer = 0

		''' <summary>
		''' Waits until every queued label and command has been handled; False when that takes
		''' longer than Timeout_ms.
		''' </summary>
		Public Function WaitForIdle(ByVal Timeout_ms As Integer) As Boolean
			' Polls every 50 ms, so it returns up to about 50 ms after the queue empties; with
			' Timeout_ms of 0 and jobs pending it returns False after the first sleep.
			Dim Waited As Stopwatch = Stopwatch.StartNew()
			Do While GetQueueCount() > 0
				If Waited.ElapsedMilliseconds > Timeout_ms Then Return False
				Thread.Sleep(50)
			Loop
			Return True
		End Function

		''' <summary>
		''' Rebuilds alPrintList in place from the twelve label fields, reusing the list object when
		''' it exists. Null fields are written back into pStation as empty strings before being
		''' added, so the caller's object changes too. Any exception, including a Nothing pStation,
		''' is logged and leaves the list cleared or partly filled.
		''' </summary>
		Public Sub LoadDisplayList(ByVal pStation As Station)
			Try
				If Not (alPrintList Is Nothing) Then
					alPrintList.Clear()
				Else
					alPrintList = New ArrayList
				End If
				Logger.Log(LogLevel.Verbose, "Printer Control Loading display from DB.  Received params (shortened): {0}", pStation.lbl_01)
				'  For displays with NOTHING NAMED it just means that that slot is always blank.
				With pStation
					If IsNull(.lbl_01) Then .lbl_01 = String.Empty

					Dim x As Integer = alPrintList.Add(.lbl_01)

					If IsNull(.lbl_02) Then .lbl_02 = String.Empty

					alPrintList.Add(.lbl_02)

					If IsNull(.lbl_03) Then .lbl_03 = String.Empty

					Dim xyz As Integer = alPrintList.Add(.lbl_03)

					If IsNull(.lbl_04) Then .lbl_04 = String.Empty

					Dim one As Integer = alPrintList.Add(.lbl_04)

					If IsNull(.lbl_05) Then .lbl_05 = String.Empty

					Dim two As Integer = alPrintList.Add(.lbl_05)

					If IsNull(.lbl_06) Then .lbl_06 = String.Empty

					Dim thr As Integer = alPrintList.Add(.lbl_06)

					If IsNull(.lbl_07) Then .lbl_07 = String.Empty

					alPrintList.Add(.lbl_07)

					If IsNull(.lbl_08) Then .lbl_08 = String.Empty

					Dim four As Integer = alPrintList.Add(.lbl_08)

					If IsNull(.lbl_09) Then .lbl_09 = String.Empty

					Dim five As Integer = alPrintList.Add(.lbl_09)

					If IsNull(.lbl_10) Then .lbl_10 = String.Empty

					Dim six As Integer = alPrintList.Add(.lbl_10)

					If IsNull(.lbl_11) Then .lbl_11 = String.Empty

					alPrintList.Add(.lbl_11)

					If IsNull(.lbl_12) Then .lbl_12 = String.Empty

					Dim seven As Integer = alPrintList.Add(.lbl_12)

				End With
			Catch ex As Exception
				Logger.Log(LogLevel.Warning, "Failure to load in the latest data from database.  Will not be able to update displays.  Reason: {0}", ex.ToString())
			End Try
		End Sub

		''' <summary>
		''' Exceptions are logged and mark the state Faulted but don't end the loop; only StopEvent
		''' does.
		''' </summary>
		Protected Overrides Sub ThreadMain()
			Dim Timer As Stopwatch
			Dim IPAddress As String = Nothing
			Dim ExitThread As Boolean
			Dim WaitHandles As WaitHandle() = New WaitHandle() {StopEvent, mEventQueue.WaitHandle}

			ExitThread = False
			Timer = New Stopwatch

			Do
				Try
					If StopEvent.WaitOne(100, False) Then
						ExitThread = True
						Continue Do
					End If

					' Not connected: try once, then on success start the link-check timer, on
					' failure back off.
					If Not IsConnected Then
						ConnectToPrinter()
						If IsConnected Then
							mTimerTimeoutMilliseconds = mTimerPollInterval
							Timer.Start()
						Else
							Logger.Log(LogLevel.Warning, "Printer Control unable to connect to the printer")
							mTimerTimeoutMilliseconds = cPowerCycleWaitTime
							' Waits up to cPowerCycleWaitTime (60 s) before the next connect
							' attempt, or until a stop is requested.
							Dim Signaled As Boolean = StopEvent.WaitOne(mTimerTimeoutMilliseconds, False)
						End If
					Else
						' Drains every queued job before checking the link; jobs enqueued during
						' the drain are handled in the same pass.
						Do While Not mEventQueue.IsEmpty
							ProcessEvent(mEventQueue.Dequeue())
							Interlocked.Decrement(mCurrentQueueCount)
						Loop

						If IsConnected Then
							' The link is checked by asking the printer for its IP address; Reset
							' zeroes the timer so the next check comes a full period later, and a
							' failed check marks Stopped and disconnects so the next pass
							' reconnects.
							If Timer.ElapsedMilliseconds > mTimerTimeoutMilliseconds Then
								Timer.Reset()
								Logger.Log(LogLevel.Verbose, "Printer Control checking the printer connection")
								If Not mPrinter.GetIPAddress(IPAddress) Then
									SetState(CtrlState.Stopped)
									DisconnectPrinter()
								Else
									Timer.Start()
								End If
							End If
						End If
					End If
				Catch ex As Exception
					SetState(CtrlState.Faulted)
					Logger.Log(LogLevel.Warning, "Printer Control thread failure.  Reason: {0}", ex.Message)
				End Try
			Loop While Not ExitThread

			' Reached only after StopEvent is set; reports ConnectionStatusChanged False even when
			' no connection was open.
			DisconnectPrinter()
			SetState(CtrlState.Stopped)
		End Sub

		''' <summary>
		''' Each branch sets the state for its job; no branch here sets it back afterwards.
		''' </summary>
		Private Sub ProcessEvent(ByVal Evt As CtrlEvent)
			Select Case Evt.EventId
				Case CtrlEventId.PrintLabel
					SetState(CtrlState.PrintingLabel)
					Dim Reply As String = Nothing
					Logger.Log(LogLevel.Verbose, "Printer Control printing label")
					' Data is expected to be the label text; anything else becomes Nothing through
					' TryCast. Status is True once the text was sent, even if no reply came.
					Dim Status As Boolean = SendLabel(TryCast(Evt.Data, String), Reply)
					RaiseEvent LabelPrinted(Me, Status, Reply)

				Case CtrlEventId.Calibrate
					SetState(CtrlState.Calibrating)
					Dim CalibrateReply As String = Nothing
					' Sent through SendLabel like label text; its status and reply are not passed
					' on through any event.
					Dim CalibrateCommand As String = "~JC"
					Dim CalibrateStatus As Boolean = SendLabel(CalibrateCommand, CalibrateReply)

				Case CtrlEventId.PrinterError
					SetState(CtrlState.Faulted)
					' Data must convert to Boolean; Nothing converts to False and so closes the
					' connection.
					HandlePrinterError(CBool(Evt.Data))
			End Select
		End Sub

		''' <summary>
		''' StatusChange fires before mCurrentState is updated, so a handler reading the state still
		''' sees the old one; setting the same state again raises nothing.
		''' </summary>
		Protected Sub SetState(ByVal NewState As CtrlState)
			If mCurrentState <> NewState Then
				RaiseEvent StatusChange(Me, NewState)
			End If
			mCurrentState = NewState
		End Sub

#Region " Connecting to, identifying, and initializing the printer "
		''' <summary>
		''' ConnectionStatusChanged True is raised only after InitPrinter succeeds; when the open
		''' works but init fails, the link is closed without the 10 s wait below.
		''' </summary>
		Private Sub ConnectToPrinter()
			SetState(CtrlState.Initializing)
			Dim Connected As Boolean = False

			If Not IsNull(mIPAddress) Then
				Connected = OpenConnection(mIPAddress)
			ElseIf Not IsNull(mPortName) Then
				Connected = OpenConnection(mPortName, mBaudRate)
			End If

			' Marks Stopped and waits 10 s, or until a stop is requested.
			If Not Connected Then
				SetState(CtrlState.Stopped)
				StopEvent.WaitOne(cPostPowerCycleWaitTime, False)
				Return
			End If

			If InitPrinter() Then
				mPreviouslyConnected = True
				RaiseEvent ConnectionStatusChanged(Me, True)
				SetState(CtrlState.Idle)
			Else
				DisconnectPrinter()
			End If
		End Sub

		''' <summary>
		''' One printer object is reused across reconnects, closing any old link first; the status
		''' handler is attached only when the object is created.
		''' </summary>
		Private Function OpenConnection(ByVal IPAddress As String) As Boolean
			If mPrinter Is Nothing Then
				mPrinter = New ZebraComm
				AddHandler mPrinter.ConnectionStatusChanged, AddressOf Printer_ConnectionStatusChanged
			Else
				mPrinter.Disconnect()
			End If
			Return mPrinter.ConnectEthernet(IPAddress, 9100)
		End Function

		Private Function OpenConnection(ByVal PortName As String, ByVal BaudRate As Integer) As Boolean
			If mPrinter Is Nothing Then
				mPrinter = New ZebraComm
				AddHandler mPrinter.ConnectionStatusChanged, AddressOf Printer_ConnectionStatusChanged
			Else
				mPrinter.Disconnect()
			End If
			' The serial link uses the settings SetCommPort keeps: 8 data bits, no parity and one
			' stop bit unless it was given others.
			Return mPrinter.ConnectSerial(PortName, BaudRate, mParity, mDataBits, mStopBits, mHandshake)
		End Function

		''' <summary>
		''' Raises ConnectionStatusChanged False on each call, whether or not a link was open, then
		''' detaches the handler; mPrinter itself is kept for the next OpenConnection.
		''' </summary>
		Private Sub DisconnectPrinter()
			RaiseEvent ConnectionStatusChanged(Me, False)
			mPreviouslyConnected = False
			If Not mPrinter Is Nothing Then
				RemoveHandler mPrinter.ConnectionStatusChanged, AddressOf Printer_ConnectionStatusChanged
				If mPrinter.IsConnected Then
					mPrinter.Disconnect()
				End If
			End If
		End Sub

		Protected Function InitPrinter() As Boolean
			Dim Retval As Boolean = SendCommand(mConfig.InitString)
			Return Retval
		End Function
#End Region

		''' <summary>
		''' Returns False without sending when no link is open; send exceptions are logged and also
		''' give False, so callers only ever see a Boolean.
		''' </summary>
		Private Function SendCommand(ByVal Command As String) As Boolean
			Dim Retval As Boolean = False
			Try
				Retval = IsConnected
				If Retval Then
					Retval = mPrinter.SendData(Command)
				End If
			Catch ex As Exception
				Logger.Log(LogLevel.Warning, "Printer Control failed to send a command to the printer.  Reason: {0}", ex.Message)
				Retval = False
			End Try
			Return Retval
		End Function

		''' <summary>
		''' Reply stays Nothing when the send fails; on success it holds whatever GetReply(1000)
		''' returns, which may itself be empty.
		''' </summary>
		Private Function SendLabel(ByVal Command As String, ByRef Reply As String) As Boolean
			Reply = Nothing
			Logger.Log(LogLevel.Verbose, "Printer Control sending: " & Command)
			If SendCommand(Command) Then
				Reply = mPrinter.GetReply(1000)
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' An error with the connection still up is only logged; a lost connection is closed so
		''' ThreadMain reconnects. The log shows mIPAddress, which is Nothing for a serial printer.
		''' </summary>
		Private Sub HandlePrinterError(ByVal Connected As Boolean)
			If Connected Then
			Else
				DisconnectPrinter()
			End If
			Logger.Log(LogLevel.Warning, "Printer {0} reported an error, connection {1}", mIPAddress, If(Connected, "OK", "lost"))
		End Sub

		Private Sub Printer_ConnectionStatusChanged(ByVal sender As ZebraComm, ByVal Connected As Boolean)
		End Sub

		Private Sub OnPrintQueueEmpty()
			RaiseEvent PrintQueueEmpty(Me)
		End Sub
	End Class
End Namespace
