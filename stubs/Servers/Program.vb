' Starts the stand-in servers of stubs/ as their own processes on 127.0.0.1:
'   Stubs.exe host PORT DATAFOLDER     the CabineTRACK host replacement (HostServer)
'   Stubs.exe printer PORT LABELFILE   the Zebra printer stand-in (PrinterServer)
' Each runs until the process is ended.
Imports System.Threading

Namespace Servers
    Public Module Program
        Public Function Main(args As String()) As Integer
            If args.Length < 3 Then
                Console.Error.WriteLine("usage: Stubs.exe host PORT DATAFOLDER | printer PORT LABELFILE")
                Return 2
            End If
            Dim port = Integer.Parse(args(1))
            Select Case args(0).ToLowerInvariant()
                Case "host"
                    Dim server As New HostServer(port, args(2))
                    server.Start()
                    Console.WriteLine("host listening on 127.0.0.1:{0}, data in {1}", port, args(2))
                Case "printer"
                    Dim server As New PrinterServer(port, args(2))
                    server.Start()
                    Console.WriteLine("printer listening on 127.0.0.1:{0}, labels to {1}", port, args(2))
                Case Else
                    Console.Error.WriteLine("unknown server: " & args(0))
                    Return 2
            End Select
            Thread.Sleep(Timeout.Infinite)
            Return 0
        End Function
    End Module
End Namespace
