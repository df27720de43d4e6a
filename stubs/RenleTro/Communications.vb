' Replaces the RenleTro communications library (RenleTro.Communications): byte-stream links over
' TCP (EthernetConnection) and a serial port (SerialConnection), and the printer settings
' (ZebraConfig). Written from their callers in src/.
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace RenleTro

    ''' <summary>How to reach a Zebra printer: an IP address (port 9100) or a serial port.</summary>
    Public Class ZebraConfig
        Public IPAddress As String
        Public CommPort As String
        Public BaudRate As Integer = 9600
        ''' <summary>Sent to the printer after each connect.</summary>
        Public InitString As String
    End Class

End Namespace

Namespace RenleTro.Communications

    Public MustInherit Class ByteStreamIO
        Public Event ConnectionStatusChanged(c As ByteStreamIO, newStatus As Boolean)
        Public Event DataRx(c As ByteStreamIO, data As Byte(), length As Integer)

        Public MustOverride ReadOnly Property IsConnected As Boolean
        Public MustOverride Sub Connect()
        Public MustOverride Sub Disconnect()
        Protected MustOverride Function Write(data As Byte()) As Boolean

        ''' <summary>Sends the text (one byte a character) on the connection; True when it was sent (nothing to send counts).</summary>
        Public Shared Function PutBytes(c As ByteStreamIO, data As String) As Boolean
            If c Is Nothing OrElse Not c.IsConnected Then Return False
            If String.IsNullOrEmpty(data) Then Return True
            Return c.Write(Encoding.GetEncoding(28591).GetBytes(data))
        End Function

        Protected Sub OnConnectionStatusChanged(status As Boolean)
            RaiseEvent ConnectionStatusChanged(Me, status)
        End Sub

        Protected Sub OnDataRx(data As Byte(), length As Integer)
            RaiseEvent DataRx(Me, data, length)
        End Sub
    End Class

    ''' <summary>A TCP client link; received bytes are raised by a reader thread.</summary>
    Public Class EthernetConnection
        Inherits ByteStreamIO

        Private ReadOnly mPort As Integer
        Private mClient As TcpClient
        Private mStream As NetworkStream

        Public Sub New(ipAddress As String, port As Integer)
            Me.IPAddress = ipAddress
            mPort = port
        End Sub

        Public ReadOnly Property IPAddress As String

        Public Overrides ReadOnly Property IsConnected As Boolean
            Get
                Return mStream IsNot Nothing
            End Get
        End Property

        Public Overrides Sub Connect()
            Dim client As New TcpClient()
            Try
                If Not client.ConnectAsync(IPAddress, mPort).Wait(3000) Then
                    client.Close()
                    Return
                End If
            Catch ex As Exception
                client.Close()
                Return
            End Try
            mClient = client
            mStream = client.GetStream()
            Dim reader As New Thread(AddressOf ReadLoop) With {.IsBackground = True, .Name = "EthernetConnection " & IPAddress}
            reader.Start(mStream)
            OnConnectionStatusChanged(True)
        End Sub

        Private Sub ReadLoop(state As Object)
            Dim stream = DirectCast(state, NetworkStream)
            Dim buffer(4095) As Byte
            Try
                Do
                    Dim n = stream.Read(buffer, 0, buffer.Length)
                    If n <= 0 Then Exit Do
                    OnDataRx(buffer, n)
                Loop
            Catch ex As Exception
            End Try
            If stream Is mStream Then Disconnect()
        End Sub

        Public Overrides Sub Disconnect()
            Dim stream = mStream
            If stream Is Nothing Then Return
            mStream = Nothing
            stream.Close()
            mClient.Close()
            OnConnectionStatusChanged(False)
        End Sub

        Protected Overrides Function Write(data As Byte()) As Boolean
            Try
                mStream.Write(data, 0, data.Length)
                Return True
            Catch ex As Exception
                Disconnect()
                Return False
            End Try
        End Function
    End Class

    ''' <summary>A serial-port link.</summary>
    Public Class SerialConnection
        Inherits ByteStreamIO

        Private ReadOnly mPort As SerialPort

        Public Sub New(comPort As String, baudRate As Integer, parity As Parity, dataBits As Integer, stopBits As StopBits, handshake As Handshake)
            Me.ComPort = comPort
            mPort = New SerialPort(comPort, baudRate, parity, dataBits, stopBits) With {.Handshake = handshake}
            AddHandler mPort.DataReceived, AddressOf PortDataReceived
        End Sub

        Public ReadOnly Property ComPort As String

        Public Overrides ReadOnly Property IsConnected As Boolean
            Get
                Return mPort.IsOpen
            End Get
        End Property

        Public Overrides Sub Connect()
            Try
                mPort.Open()
                OnConnectionStatusChanged(True)
            Catch ex As Exception
            End Try
        End Sub

        Public Overrides Sub Disconnect()
            If Not mPort.IsOpen Then Return
            mPort.Close()
            OnConnectionStatusChanged(False)
        End Sub

        Protected Overrides Function Write(data As Byte()) As Boolean
            Try
                mPort.Write(data, 0, data.Length)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Sub PortDataReceived(sender As Object, e As SerialDataReceivedEventArgs)
            Dim buffer(mPort.BytesToRead - 1) As Byte
            Dim n = mPort.Read(buffer, 0, buffer.Length)
            If n > 0 Then OnDataRx(buffer, n)
        End Sub
    End Class

End Namespace
