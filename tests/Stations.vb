Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Servers

''' <summary>
''' Test helpers: the host replacement on a free port with a copy of the example data, the printer
''' stand-in, a reader field file, the station's settings pointed at them, and a UI pump.
''' </summary>
Public Class Stations
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own temp folder holding the copied host data, the field file,
    ''' labels.txt and the host's received.log.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "vs-test-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Binding to port 0 lets the system choose a free port. The listener is stopped again so
    ''' HostServer can bind to it.
    ''' </summary>
    Public ReadOnly HostPort As Integer = FreePort()
    Public ReadOnly Field As String
    Private mHost As HostServer
    Private mPrinter As PrinterServer
    Private ReadOnly mSettings As String = StationConfiguration.ROOT_DRIVE_NAME & StationConfiguration.STATION_CFG_FILE_NAME_XML
    Private ReadOnly mSavedSettings As String

    ''' <summary>
    ''' Data and field are prepared and the settings pointed at loopback before the host starts, so
    ''' the host never runs without its data in place.
    ''' </summary>
    Public Sub New(ParamArray epcs As String())
        Directory.CreateDirectory(Folder)
        For Each file In Directory.GetFiles(Path.Combine(RepoRoot(), "stubs", "host-data"))
            IO.File.Copy(file, Path.Combine(Folder, Path.GetFileName(file)))
        Next
        Field = Path.Combine(Folder, "field.txt")
        IO.File.WriteAllLines(Field, epcs)
        Environment.SetEnvironmentVariable("VS_RFID_FIELD", Field)
        ' Saved before App.Configuration is changed, so Dispose can put the file back, or delete
        ' it if there was none.
        mSavedSettings = If(IO.File.Exists(mSettings), IO.File.ReadAllText(mSettings), Nothing)
        App.Configuration.HostIPAdrs = "127.0.0.1"
        App.Configuration.HostPort = HostPort
        App.Configuration.UserName = "station"
        App.Configuration.PrinterIPAddress = "127.0.0.1"
        ' The process screens play their sounds from the program's sound folder.
        Dim sounds = App2.[Shared].GetNoteLogFile()
        Directory.CreateDirectory(sounds)
        For Each wav In Directory.GetFiles(Path.Combine(RepoRoot(), "src", "Resources"), "*.wav")
            ' Overwrite is on, so files already copied by an earlier test don't make the copy
            ' fail.
            IO.File.Copy(wav, Path.Combine(sounds, Path.GetFileName(wav)), True)
        Next
        StartHost()
    End Sub

    ''' <summary>
    ''' Walks up from the test binaries to the first folder containing stubs/host-data. At the
    ''' file-system root, Parent is Nothing and FullName then throws.
    ''' </summary>
    Public Shared Function RepoRoot() As String
        Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(dir.FullName, "stubs", "host-data"))
            dir = dir.Parent
        End While
        Return dir.FullName
    End Function

    Private Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = DirectCast(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    Public Sub StartHost()
        mHost = New HostServer(HostPort, Folder)
        mHost.Start()
    End Sub

    Public Sub StopHost()
        mHost.Stop()
    End Sub

    Public Function StartPrinter() As String
        Dim labels = Path.Combine(Folder, "labels.txt")
        ' Uses the fixed raw printing port 9100, since the printer tests give ZebraConfig only an
        ' address.
        mPrinter = New PrinterServer(9100, labels)
        mPrinter.Start()
        Return labels
    End Function

    Public Sub StopPrinter()
        mPrinter.Stop()
    End Sub

    ''' <summary>What the host received so far.</summary>
    Public Function Received() As String
        Dim file = Path.Combine(Folder, "received.log")
        ' Gives "" until the host has logged its first request.
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    ''' <summary>Runs the UI until the condition holds; False after the timeout.</summary>
    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional timeout_ms As Integer = 8000) As Boolean
        ' Polls about every 20 ms and pumps messages, so forms update and Forms timers tick. A
        ' condition that already holds returns True at once.
        Dim watch = Stopwatch.StartNew()
        While Not condition()
            If watch.ElapsedMilliseconds > timeout_ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

    ''' <summary>Each time a form of type T opens modally, runs the action on it (on the UI thread).</summary>
    Public Shared Function OnDialog(Of T As Form)(action As Action(Of T)) As Timer
        ' A Windows Forms Timer ticks on the UI thread, even inside the modal loop of ShowDialog,
        ' so the action runs while the caller's PerformClick is blocked. The caller disposes the
        ' returned timer.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' The list is copied because the action may close forms. Every
                                   ' tick acts on each visible form again, so the action should
                                   ' finish or close its dialog.
                                   For Each open In Application.OpenForms.OfType(Of T)().ToList()
                                       If open.Visible Then action(open)
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>Closes every message box that opens; their texts are collected.</summary>
    Public Shared Function DismissMessages(texts As List(Of String)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' Message boxes are found by type name. Their control texts are
                                   ' joined with "|" and the caption is appended last, which tests
                                   ' check with EndsWith.
                                   For Each open In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name.Contains("MessageBox")).ToList()
                                       texts.Add(String.Join("|", open.Controls.Cast(Of Control)().Select(Function(c) c.Text)) & "|" & open.Text)
                                       open.Close()
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Undoes the constructor: stops the servers, clears the field variable, resets the shared
        ' host and station, and restores the settings file.
        mHost.Stop()
        If mPrinter IsNot Nothing Then mPrinter.Stop()
        Environment.SetEnvironmentVariable("VS_RFID_FIELD", Nothing)
        App2.[Shared].Host = Nothing
        App2.[Shared].CurrentStation = Nothing
        If mSavedSettings Is Nothing Then IO.File.Delete(mSettings) Else IO.File.WriteAllText(mSettings, mSavedSettings)
    End Sub
End Class
