Imports System.IO
Imports System.Threading
Imports RenleTro.FTDI
Imports RenleTro.RFID.ThingMagic

''' <summary>
''' xUnit creates a new instance for each test, so every test gets its own reader, field file and
''' event state. Dispose undoes all three.
''' </summary>
Public Class M5eControlTests
    Implements IDisposable

    Private ReadOnly mField As String = Path.Combine(Path.GetTempPath(), "vs-field-" & Guid.NewGuid().ToString("N") & ".txt")
    Private ReadOnly mReader As New M5eControl()
    Private ReadOnly mConnected As New ManualResetEvent(False)
    Private ReadOnly mStates As New List(Of M5eControl.CtrlState)
    Private mLastTags As List(Of String)
    Private ReadOnly mRead As New AutoResetEvent(False)

    Public Sub New()
        Environment.SetEnvironmentVariable("VS_RFID_FIELD", mField)
        ' Only a True status sets the event. Being a ManualResetEvent, it then stays set for the
        ' rest of the test.
        AddHandler mReader.ConnectionStatusChanged, Sub(connected) If connected Then mConnected.Set()
        AddHandler mReader.StatusChange, Sub(sender, state)
                                             ' StatusChange can be raised off the test thread, so
                                             ' mStates is locked here and where
                                             ' WithNoDeviceItFaultsAndRetries counts it.
                                             SyncLock mStates
                                                 mStates.Add(state)
                                             End SyncLock
                                         End Sub
        ' Each read replaces mLastTags and pulses the AutoResetEvent. The event resets when a
        ' waiter wakes, so each NextRead waits for one new read.
        AddHandler mReader.RFIDTagsRead, Sub(sender, tags)
                                             mLastTags = tags.Select(Function(t) t.EPCString).ToList()
                                             mRead.Set()
                                         End Sub
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the reader before its field file is deleted and the variable cleared.
        mReader.Disable(2000)
        File.Delete(mField)
        Environment.SetEnvironmentVariable("VS_RFID_FIELD", Nothing)
    End Sub

    Private Sub Connect(ParamArray epcs As String())
        ' The field is written before StartMonitoring, so the first read already sees these EPCs.
        ' The test fails if no connection is reported within 5 s.
        File.WriteAllLines(mField, epcs)
        mReader.SerialNumber = FTDI.ReaderSerial
        mReader.StartMonitoring()
        Assert.True(mConnected.WaitOne(5000))
    End Sub

    Private Function NextRead() As List(Of String)
        Assert.True(mRead.WaitOne(5000))
        Return mLastTags
    End Function

    <Fact>
    Public Sub ReadsTheTagsInTheField()
        Connect("4F4D0000000000000000000000001234", "E2003412AB")
        mReader.StartReadTag(Timeout.Infinite)
        Assert.Equal({"4F4D0000000000000000000000001234", "E2003412AB"}, NextRead())
        Assert.Contains(M5eControl.CtrlState.ReadingTag, mStates)
        File.WriteAllLines(mField, {"E2003412AB"})
        ' One read is skipped, because a read begun before the rewrite may still list both tags.
        ' The read after it must show only E2003412AB.
        NextRead()
        Assert.Equal({"E2003412AB"}, NextRead())
        Assert.False(mReader.IsLicensed)
    End Sub

    <Fact>
    Public Sub WithNoDeviceItFaultsAndRetries()
        ' Nothing has created mField yet, so the reader finds no device and should fault.
        mReader.SerialNumber = FTDI.ReaderSerial
        mReader.StartMonitoring()
        Thread.Sleep(1600)
        SyncLock mStates
            ' Within 1.6 s at least two Faulted states must appear, which shows the control
            ' retries after a fault.
            Assert.True(mStates.Where(Function(s) s = M5eControl.CtrlState.Faulted).Count() >= 2)
        End SyncLock
        ' Stopping must succeed even though no read was ever started.
        Assert.True(mReader.StopReadTagWithWait(300))
        ' Creating the field file, even empty, lets a later retry connect within 5 s.
        File.WriteAllText(mField, "")
        Assert.True(mConnected.WaitOne(5000))
    End Sub

    <Fact>
    Public Sub WritesTheOneTagInTheField()
        Dim response As New ManualResetEvent(False)
        Dim ok As Boolean, message As String = Nothing
        AddHandler mReader.WriteDataResponse, Sub(sender, status, data, failed)
                                                  ok = status
                                                  message = failed
                                                  response.Set()
                                              End Sub
        Connect("E2003412AB000000")
        ' After connecting, no WriteDataResponse may arrive until a write is started.
        Assert.False(response.WaitOne(700))
        ' Four 16-bit words become 16 hex digits: 4F4D, 0000, 0000, 0042 give "4F4D000000000042",
        ' which replaces the EPC in the field.
        mReader.StartWriteTag(5000, {&H4F4DUS, 0, 0, &H42US})
        Assert.True(response.WaitOne(5000))
        Assert.True(ok, message)
        Assert.Equal("4F4D000000000042", File.ReadAllText(mField).Trim())

        response.Reset()
        ' With two tags in the field, the write must be refused with a message naming more than
        ' one tag.
        File.WriteAllLines(mField, {"E2003412AB000000", "E2003412AB000001"})
        mReader.StartWriteTag(5000, {1US})
        Assert.True(response.WaitOne(5000))
        Assert.False(ok)
        Assert.Contains("more than one RFID tag", message)
    End Sub

End Class
