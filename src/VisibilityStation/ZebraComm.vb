' Talks to a label printer over a byte-stream connector, either Ethernet or serial, and turns its
' STX/ETX-framed answers into strings. Connect attaches the connector's status and receive events.
' Each received byte then passes through DataReceived: text framed by STX and ETX becomes a reply
' in ReplyQueue, and printable text outside a frame is collected separately. Query methods clear
' the queue, send a command, and then pull replies with GetReply, which polls until a timer runs
' out. IsConnected depends on the result of the most recent live status query. RxHistoryLogger
' keeps the recent raw bytes and can write them out as a hex dump.
Imports System.Text
Namespace VisibilityStation
Public Class ZebraComm
    Private Const DEFAULT_PORT As Integer = 9100

    Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
    Private Const DEFAULT_BAUD_RATE As Integer = 9600

    Public ReadOnly Property IsConnected As Boolean
        Get
            ' Reading this property sends nothing to the printer. It combines the connector's own
            ' state with the cached outcome of the last CheckIsConnected call.
            Return (Not ConnectorInstance Is Nothing AndAlso ConnectorInstance.IsConnected AndAlso _IsConnected)
        End Get
    End Property

    Private Function CheckIsConnected() As Boolean
        Dim ErrMessage As String = Nothing
        If ConnectorInstance IsNot Nothing AndAlso ConnectorInstance.IsConnected Then
            ' A live ~HS query decides the cached state. If that query fails, the connector is
            ' closed, so IsConnected reads False afterwards.
            _IsConnected = CheckStatus(Me, ErrMessage)
            If Not _IsConnected Then
                ConnectorInstance.Disconnect()
            End If
        Else
            _IsConnected = False
        End If

        Return _IsConnected
    End Function

    Public Sub Connect(ByVal Connector As RenleTro.Communications.ByteStreamIO)
        ' The old connector's handlers are removed before the field is replaced, so replies only
        ' ever come from the current connector.
        Disconnect()
        ConnectorInstance = Connector

        AddHandler ConnectorInstance.ConnectionStatusChanged, AddressOf c_ConnectionStatusChanged
        AddHandler ConnectorInstance.DataRx, AddressOf c_DataRx

        ' A connector may be passed in already open, so it is only opened when it is not.
        If Not ConnectorInstance.IsConnected Then
            ConnectorInstance.Connect()
        End If

        ' The handlers must already be attached at this point, because the status replies reach
        ' ReplyQueue only through c_DataRx.
        CheckIsConnected()
    End Sub

    Public Function ConnectEthernet(ByVal IPAddress As String, Optional ByVal Port As Integer = DEFAULT_PORT) As Boolean
        Dim NewConnector = New RenleTro.Communications.EthernetConnection(IPAddress, Port)
        Connect(NewConnector)
        ' The result is the outcome of the status query made inside Connect, not just whether the
        ' link opened.
        Return IsConnected
    End Function

    Public Function ConnectSerial(ByVal ComPort As String, ByVal BaudRate As Integer, Optional ByVal Parity As System.IO.Ports.Parity = System.IO.Ports.Parity.None, Optional ByVal DataBits As Integer = 8, Optional ByVal StopBits As System.IO.Ports.StopBits = System.IO.Ports.StopBits.One, Optional ByVal Handshake As System.IO.Ports.Handshake = System.IO.Ports.Handshake.None) As Boolean
        Dim NewConnector = New RenleTro.Communications.SerialConnection(ComPort, BaudRate, Parity, DataBits, StopBits, Handshake)
        Connect(NewConnector)
        Return IsConnected
    End Function

    Public Sub Disconnect()
        If Not ConnectorInstance Is Nothing Then
            RemoveHandler ConnectorInstance.ConnectionStatusChanged, AddressOf c_ConnectionStatusChanged
            RemoveHandler ConnectorInstance.DataRx, AddressOf c_DataRx
            ConnectorInstance.Disconnect()
        End If
        ConnectorInstance = Nothing
    End Sub

    Public Function GetHostId(ByRef HostId As String) As Boolean
        Dim Returned As Boolean = False
        HostId = Nothing

        ' Clearing the queue first drops stale replies, so the first reply dequeued answers this
        ' command. The same pattern is used before every query below.
        ReplyQueue.Clear()
        If SendData(RenleTro.Ascii.STX & "~HI" & RenleTro.Ascii.ETX) Then
            HostId = GetReply()
            ' A timeout (Nothing) and an empty reply both give False.
            Returned = Not (RenleTro.Str.IsNullOrEmpty(HostId))
        End If

        Return Returned
    End Function

    Public Function GetHostStatus(ByRef HostStatus As String) As Boolean
        HostStatus = Nothing
        Dim FirstStatus As String = Nothing
        Dim SecondStatus As String = Nothing
        Dim ThirdStatus As String = Nothing

        ' This check itself sends ~HS and consumes its replies before the second ~HS below is
        ' sent.
        If Not CheckIsConnected() Then Return False
        ReplyQueue.Clear()
        If SendData(RenleTro.Ascii.STX & "~HS" & RenleTro.Ascii.ETX) Then
            'get the first string back
            FirstStatus = GetReply()
            ' Each later reply is only awaited if the one before it arrived. A silent printer
            ' therefore costs one 2000 ms timeout instead of three.
            If Not FirstStatus Is Nothing Then
                SecondStatus = GetReply()
            End If
            If Not SecondStatus Is Nothing Then
                ThirdStatus = GetReply()
            End If
        End If
        If Not FirstStatus Is Nothing Then
            ' The parts are joined with NULLTERM separators. String.Concat treats a missing second
            ' or third part as empty.
            HostStatus = String.Concat(FirstStatus, RenleTro.Ascii.NULLTERM, SecondStatus, RenleTro.Ascii.NULLTERM, ThirdStatus)
        End If

        Return (RenleTro.Str.IsNullOrEmpty(HostStatus) = False)
    End Function

    ''' <summary>
    ''' A status check: the printer must answer the host-status query (three replies).
    ''' </summary>
    Private Shared Function CheckStatus(ByVal Printer As ZebraComm, ByRef ErrorMessage As String) As Boolean
        Printer.ReplyQueue.Clear()
        If Not Printer.SendData(RenleTro.Ascii.STX & "~HS" & RenleTro.Ascii.ETX) Then
            ErrorMessage = "Printer status query could not be sent"
            Return False
        End If
        ' The first wait is 2000 ms and the other two are 500 ms each. Only the first reply
        ' decides the result, but reading all three keeps leftovers out of the queue. With no
        ' answer at all, the call takes about 3000 ms.
        Dim Replies = {Printer.GetReply(), Printer.GetReply(500), Printer.GetReply(500)}
        If Replies(0) Is Nothing Then
            ErrorMessage = "Printer did not answer the status query"
            Return False
        End If
        Return True
    End Function

    Public Function GetIPAddress(ByRef IPAddress As String) As Boolean
        IPAddress = Nothing
        ' The result is False both when the printer is not connected and when the connector is
        ' serial.
        If IsConnected AndAlso TypeOf ConnectorInstance Is RenleTro.Communications.EthernetConnection Then
            IPAddress = DirectCast(ConnectorInstance, RenleTro.Communications.EthernetConnection).IPAddress
        End If
        Return IPAddress IsNot Nothing
    End Function

    Public Function GetSerialCommPort(ByRef PortName As String) As Boolean
        PortName = Nothing
        If IsConnected AndAlso TypeOf ConnectorInstance Is RenleTro.Communications.SerialConnection Then
            PortName = DirectCast(ConnectorInstance, RenleTro.Communications.SerialConnection).ComPort
        End If
        Return PortName IsNot Nothing
    End Function

    ''' <summary>
    ''' Unlike the other queries, this one throws when the printer is not connected. Any failure
    ''' after that is swallowed and gives Nothing.
    ''' </summary>
    Public Function GetConfig() As String
        Dim ConfigString As String = Nothing
        If Not IsConnected Then
            Throw New Exception("Printer is not connected")
        Else
            Try
                ReplyQueue.Clear()
                ' The command is sent without STX/ETX framing. Only STX-framed text can come back
                ' through GetReply.
                SendData(RenleTro.Ascii.ESC & "HS")
                ConfigString = GetReply()
            Catch ex As Exception
            End Try
        End If

        Return ConfigString
    End Function

    Public Function SendData(ByVal data As String) As Boolean
        ' The connector is passed to the shared PutBytes, and it is Nothing after Disconnect.
        Return RenleTro.Communications.ByteStreamIO.PutBytes(ConnectorInstance, data)
    End Function

    Private Sub TimeUpCallBack(ByVal state As Object)
        Dim AutoReset As Threading.AutoResetEvent = TryCast(state, Threading.AutoResetEvent)

        If Not AutoReset Is Nothing Then
            AutoReset.[Set]()
        End If
    End Sub

    ''' <summary>
    ''' A one-shot timer sets the event when the timeout expires, and the loop checks the queue
    ''' every 50 ms. For example, with the 2000 ms default, a reply queued at 120 ms is returned at
    ''' the check near 150 ms. Nothing is returned if the event fires first. Each call dequeues one
    ''' reply, in arrival order.
    ''' </summary>
    Public Function GetReply(Optional ByVal millisecondsTimeout As Integer = 2000) As String
        Dim AutoReset As New Threading.AutoResetEvent(False)
        ' A period of Infinite makes the timer fire only once.
        Dim TimerInstance As New Threading.Timer(New Threading.TimerCallback(AddressOf TimeUpCallBack), AutoReset, millisecondsTimeout, Threading.Timeout.Infinite)
        While ReplyQueue.Count = 0
            If AutoReset.WaitOne(50, True) Then
                TimerInstance.Dispose()
                Return Nothing
            End If
        End While
        TimerInstance.Dispose()
        Return ReplyQueue.Dequeue
    End Function

    Private Sub c_ConnectionStatusChanged(ByVal c As RenleTro.Communications.ByteStreamIO, ByVal NewStatus As Boolean)
        ' Only loss of connection is logged and passed on. Connect notifications are ignored here.
        If NewStatus = False Then
            If TypeOf c Is RenleTro.Communications.SerialConnection Then
                RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Diagnostic, "Connection status to port changed", New Object() {DirectCast(c, RenleTro.Communications.SerialConnection).ComPort, If(NewStatus, "True", "False")})
            ElseIf TypeOf c Is RenleTro.Communications.EthernetConnection Then
                RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Diagnostic, "Connection status to port changed", New Object() {DirectCast(c, RenleTro.Communications.EthernetConnection).IPAddress, If(NewStatus, "True", "False")})
            Else
                RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Diagnostic, "Connection status TEST changed", New Object() {If(NewStatus, "True", "False")})
            End If
            ' Subscribers run on whatever thread the connector raises its own event on.
            RaiseEvent ConnectionStatusChanged(Me, NewStatus)
        End If
    End Sub

    ''' <summary>
    ''' This is the cached outcome of the last status query, and IsConnected reads it.
    ''' </summary>
    Dim _IsConnected As Boolean = False
    Dim ConnectorInstance As RenleTro.Communications.ByteStreamIO
    ''' <summary>
    ''' This is non-Nothing only while inside an STX frame, and it holds that frame's text.
    ''' </summary>
    Dim StartedReading As StringBuilder = Nothing
    ''' <summary>
    ''' This collects printable bytes that arrive outside any frame, until a 0x18 or 0x15 ends them.
    ''' </summary>
    Dim PrinterConfig As StringBuilder = Nothing
    Dim HostStatus As String = Nothing
    ' Filled on the connector's receive thread and read on the caller's, so every call is locked.
    Dim ReplyQueue As Queue = Queue.Synchronized(New Queue(100))

    ''' <summary>
    ''' Exceptions from parsing are logged here and not passed back to the connector.
    ''' </summary>
    Private Sub c_DataRx(ByVal c As RenleTro.Communications.ByteStreamIO, ByVal data As Byte(), ByVal length As Integer)
        Try
            DataReceived(data, length)
        Catch ex As Exception
            RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Warning, "Error handling received data", New Object() {ex.Message})
        End Try
    End Sub

    ''' <summary>
    ''' Keeps a bounded FIFO of raw received bytes for diagnostic dumps.
    ''' </summary>
    Public Class RxHistoryLogger
        Private Const RxHistoryMaxLength As Integer = 5000
        Private RxHistory As New Queue(Of Byte)
        Public Sub Store(ByVal b As Byte)
            ' The oldest bytes are dropped first, so the queue keeps the most recent traffic.
            While RxHistory.Count > RxHistoryMaxLength
                RxHistory.Dequeue()
            End While
            RxHistory.Enqueue(b)
        End Sub
        Public Sub WriteToFile()
            ' A snapshot is copied on the caller's thread, so the pool worker formats a fixed
            ' array while Store keeps changing the queue.
            Dim ToWrite = New Byte(RxHistory.Count - 1) {}
            RxHistory.CopyTo(ToWrite, 0)
            Threading.ThreadPool.QueueUserWorkItem((AddressOf DataToFileCallBack), ToWrite)
        End Sub
        Private Sub DataToFileCallBack(ByVal state As Object)
            Dim ToWrite As Byte() = TryCast(state, Byte())
            If ToWrite Is Nothing Then
                Exit Sub
            End If
            Dim d As DateTime
            Dim DirectoryPath As String
            Dim FilePrefix As String
            Dim fileName As String
            Dim OutputBuilder As String
            Dim LineBuilder As String
            Dim AsciiBuilder As String
            Dim Writer As IO.StreamWriter
            Try
                DirectoryPath = "ZebraPrinterComm"
                FilePrefix = "CommHistory"
                d = DateTime.Now
                ' Timestamps to ten-thousandths of a second keep dumps taken in quick succession
                ' in separate files.
                fileName = String.Concat(FilePrefix, " ", d.ToString("yyyy-MM-dd HH-mm-ss-ffff"), ".txt")
                OutputBuilder = ""
                LineBuilder = ""
                AsciiBuilder = ""
                OutputBuilder = String.Concat(OutputBuilder, "Zebra printer communication history, written ", d.ToString("yyyy-MM-dd HH:mm:ss.ffff"), vbCrLf & vbCrLf)
                Dim ei As Integer = 0
                ' Each line shows 16 bytes as "XX " hex, then " | ", then ASCII with '.' for
                ' non-printables. For example, bytes 02 41 give "02 41 " and ".A".
                While ei < ToWrite.Length
                    ' A line is flushed when byte 16, 32 and so on starts. The ei <> 0 test keeps
                    ' an empty line from being written first.
                    If (ei Mod 16) = 0 AndAlso (ei <> 0) Then
                        ' New line
                        OutputBuilder = String.Concat(OutputBuilder, LineBuilder, " | ", AsciiBuilder, RenleTro.Ascii.LF)
                        LineBuilder = ""
                        AsciiBuilder = ""
                    End If
                    Dim aByte = ToWrite(ei)
                    LineBuilder = String.Concat(LineBuilder, aByte.ToString("X2"), " ")
                    If &H20 <= aByte AndAlso (&H7F > aByte) Then
                        AsciiBuilder = AsciiBuilder & Convert.ToChar(aByte)
                    Else
                        AsciiBuilder = AsciiBuilder & "."
                    End If
                    ei = ei + 1
                End While
                ' The last, partial line is padded to 48 characters (16 × 3) so its ASCII column
                ' lines up with the full lines.
                LineBuilder = LineBuilder.PadRight(16 * 3, " "c)
                OutputBuilder = String.Concat(OutputBuilder, LineBuilder, " | ", AsciiBuilder, RenleTro.Ascii.LF)
                ' The folder name is relative, so it resolves against the process's current
                ' directory.
                If Not DirectoryPath.Contains("\") Then
                    DirectoryPath = DirectoryPath & "\"
                End If
                If Not IO.Directory.Exists(DirectoryPath) Then
                    IO.Directory.CreateDirectory(DirectoryPath)
                End If
                ' This is a Static local in an instance method, so one lock exists per logger. It
                ' serializes file creation from overlapping pool work items.
                Static WriteLock As New Object
                SyncLock WriteLock
                    Writer = IO.File.CreateText(DirectoryPath & fileName)
                    Writer.Write(OutputBuilder)
                    Writer.Close()
                    Writer = Nothing
                End SyncLock
            Catch e As Exception
                RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Warning, "Error Writing Comm History to File: " & e.Message, New Object(-1) {})
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' This is a byte-level state machine. STX opens a frame, ETX closes it and queues its text,
    ''' and printable bytes go either to the open frame or to PrinterConfig.
    ''' </summary>
    Private Sub DataReceived(ByVal d As Byte(), ByVal Length As Integer)
        Dim START_OF_MEMORY As Integer = 0
        For i As Integer = START_OF_MEMORY To Length - 1
            Dim c As Byte = d(i)

            RxHistory.Store(c)
            Select Case c
                Case &H2
                    ' An STX that arrives while a frame is still open queues the partial text as a
                    ' reply instead of dropping it.
                    If Not StartedReading Is Nothing Then
                        HandleReply(StartedReading.ToString)
                    End If
                    StartedReading = New StringBuilder
                Case &H3
                    If Not StartedReading Is Nothing Then
                        HandleReply(StartedReading.ToString)
                    End If
                    StartedReading = Nothing
                ' Inside a frame these bytes are kept as text. Outside a frame they end the
                ' unframed text, which becomes HostStatus.
                Case &H18, &H15
                    If Not StartedReading Is Nothing Then
                        'We are reading a reply.  Add this char to it
                        StartedReading.Append(Convert.ToChar(c))

                    ElseIf Not PrinterConfig Is Nothing Then
                        HostStatus = PrinterConfig.ToString
                        PrinterConfig = Nothing
                        OnHostStatusChanged(HostStatus)
                    End If
                ' Byte values not listed in these cases, such as CR and LF, are skipped entirely.
                Case &H20 To &H7E
                    If Not StartedReading Is Nothing Then
                        'We are reading a reply.  Add this char to it
                        StartedReading.Append(Convert.ToChar(c))
                    Else
                        'Append the chars to the buffer.  When a
                        'character outside this range comes in we'll stop reading
                        If PrinterConfig Is Nothing Then
                            PrinterConfig = New StringBuilder
                        End If
                        PrinterConfig.Append(Convert.ToChar(c))
                    End If
            End Select
        Next
    End Sub

    Private Sub HandleReply(ByVal sReply As String)
        ' The queue is capped at 100 replies, and the oldest one is dropped to make room.
        If ReplyQueue.Count >= 100 Then
            Dim DiscardThis = ReplyQueue.Dequeue
        End If
        ReplyQueue.Enqueue(sReply)
    End Sub

    Private Sub OnHostStatusChanged(ByVal sHostStatus As String)
        ' The only checks are a length of at least 24 and a leading "05/" or "02/". The result
        ' goes to debug output only, and nothing is stored or raised.
        If sHostStatus.Length < 24 Then
            ' We have not received a complete status code
            System.Diagnostics.Debug.WriteLine("Got less than 24 chars: " & sHostStatus.Length & ": " & sHostStatus)
        ElseIf sHostStatus.Substring(0, 3) <> "05/" AndAlso sHostStatus.Substring(0, 3) <> "02/" Then
            ' We don't understand this first part
            System.Diagnostics.Debug.WriteLine("Invalid host status string: " & sHostStatus)
        End If
    End Sub

    ''' <summary>
    ''' There is one logger per instance, and DataReceived feeds it every received byte before
    ''' decoding that byte.
    ''' </summary>
    Private RxHistory As New RxHistoryLogger

    Public Delegate Sub ConnectionStatusChangedDelegate(ByVal sender As ZebraComm, ByVal IsConnected As Boolean)
End Class
End Namespace
