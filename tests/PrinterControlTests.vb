Imports System.IO
Imports System.Collections
Imports RenleTro

Public Class PrinterControlTests

    <Fact>
    Public Sub LabelsAndCalibrationReachThePrinter()
        Using stations As New Stations()
            ' No printer server is running yet, so this control must stay disconnected after a
            ' second of monitoring.
            Dim offline As New PrinterControl(New ZebraConfig With {.IPAddress = "127.0.0.1"})
            offline.StartMonitoring()
            Threading.Thread.Sleep(1000)
            Assert.False(offline.IsConnected)
            Assert.False(New ZebraComm().GetHostStatus(Nothing))
            Assert.True(offline.SetCommPort("COM9", 19200))
            Assert.True(offline.Disable(2000))

            Dim labels = stations.StartPrinter()
            Dim states As New Concurrent.ConcurrentQueue(Of Boolean)
            Dim printer As New PrinterControl(New ZebraConfig With {.IPAddress = "127.0.0.1"})
            ' Statuses are queued in a concurrent queue, since the handler and WaitFor's polling
            ' may run on different threads.
            AddHandler printer.ConnectionStatusChanged, Sub(sender, connected) states.Enqueue(connected)
            printer.StartMonitoring()
            Assert.True(Stations.WaitFor(Function() states.Contains(True)))
            Assert.True(printer.IsConnected)

            printer.SendLabelFormat(PrinterLabel.BuildLabelFormat("L1001", "K12", "7", "3", "9", "Shaker^", "2", "Maple", "Natural", "Square", "Door", "1234"))
            printer.CalibrateLabel()
            ' Waits until queued sends finish before the label file is read.
            Assert.True(printer.WaitForIdle(5000))
            Dim printed = File.ReadAllText(labels)
            Assert.Contains("^FDL1001^FS", printed)
            ' The "Shaker^" field arrives as "Shaker ", because ^ starts a ZPL command and is
            ' replaced by a space.
            Assert.Contains("^FDShaker ^FS", printed)
            Assert.Contains("^FD1234^FS", printed)
            ' ~JC is ZPL's media calibration command. It comes last because CalibrateLabel was
            ' called after the format was sent.
            Assert.EndsWith("~JC", printed)
            printer.Disable(5000)
            Assert.False(printer.IsConnected)
        End Using
    End Sub

End Class
