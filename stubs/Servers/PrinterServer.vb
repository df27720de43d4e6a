' The Zebra printer stand-in: a TCP server on 127.0.0.1 (port 9100 by default) that answers the
' host-status query (STX ~HS ETX) with three status strings and appends everything else it
' receives (labels, calibrate and setup commands) to a file.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace Servers
    Public Class PrinterServer
        Private ReadOnly mListener As TcpListener
        Private ReadOnly mLabelFile As String
        Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
        Private Const StatusQuery As String = ChrW(2) & "~HS" & ChrW(3)

        Public Sub New(port As Integer, labelFile As String)
            mListener = New TcpListener(IPAddress.Loopback, port)
            mLabelFile = labelFile
        End Sub

        Public Sub Start()
            mListener.Start()
            Dim accept As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
            accept.Start()
        End Sub

        Public Sub [Stop]()
            mListener.Stop()
        End Sub

        Private Sub AcceptLoop()
            Try
                Do
                    Dim client = mListener.AcceptTcpClient()
                    Dim worker As New Thread(AddressOf Serve) With {.IsBackground = True}
                    worker.Start(client)
                Loop
            Catch ex As SocketException
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Private Sub Serve(state As Object)
            Using client = DirectCast(state, TcpClient), stream = client.GetStream()
                Dim buffer(4095) As Byte
                Dim pending As New StringBuilder
                Try
                    Do
                        Dim n = stream.Read(buffer, 0, buffer.Length)
                        If n <= 0 Then Exit Do
                        pending.Append(Latin1.GetString(buffer, 0, n))
                        Dim text = pending.ToString()
                        Dim query = text.IndexOf(StatusQuery, StringComparison.Ordinal)
                        While query >= 0
                            Store(text.Substring(0, query))
                            ' Every query gets the same three fixed strings, whereas a real
                            ' printer's host-status answer reflects its current state. Nothing is
                            ' printed; everything else received is only appended to the file.
                            Dim reply = Latin1.GetBytes(Frame("030,0,0,1234,000,0,0,0,000,0,0,0") & Frame("000,0,0,0,0,2,4,0,00000000,1,000") & Frame("1234,0"))
                            stream.Write(reply, 0, reply.Length)
                            text = text.Substring(query + StatusQuery.Length)
                            query = text.IndexOf(StatusQuery, StringComparison.Ordinal)
                        End While
                        ' A partial query at the end waits for the rest; everything else is stored now.
                        Dim keep = 0
                        For k = Math.Min(StatusQuery.Length - 1, text.Length) To 1 Step -1
                            If StatusQuery.StartsWith(text.Substring(text.Length - k), StringComparison.Ordinal) Then
                                keep = k
                                Exit For
                            End If
                        Next
                        Store(text.Substring(0, text.Length - keep))
                        pending.Clear().Append(text.Substring(text.Length - keep))
                    Loop
                Catch ex As Exception
                End Try
            End Using
        End Sub

        Private Shared Function Frame(text As String) As String
            Return ChrW(2) & text & ChrW(3) & vbCrLf
        End Function

        Private Sub Store(text As String)
            If text.Length = 0 Then Return
            SyncLock Me
                IO.File.AppendAllText(mLabelFile, text, Latin1)
            End SyncLock
        End Sub
    End Class
End Namespace
