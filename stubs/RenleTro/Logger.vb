' Replaces the RenleTro logging library (RenleTro.Logger): a log file written where the callers
' say, entries below the set level left out. Written from its callers in src/.
Imports System.IO
Imports System.Text

Namespace RenleTro.Logger

    ''' <summary>Log target: a level and the file the entries go to.</summary>
    Public Class LoggerSettings
        Public Level As LogLevel
        Public FilePath As String

        Public Sub New(level As LogLevel)
            Me.New(level, Nothing, Nothing)
        End Sub

        Public Sub New(level As LogLevel, folder As String, fileName As String)
            Me.Level = level
            If String.IsNullOrEmpty(fileName) Then fileName = DefaultFileName()
            Me.FilePath = If(String.IsNullOrEmpty(folder), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName), Path.Combine(folder, fileName))
        End Sub

        Friend Shared Function DefaultFileName() As String
            Dim entry = Reflection.Assembly.GetEntryAssembly()
            Return If(entry Is Nothing, "VisibilityStation", entry.GetName().Name) & ".log"
        End Function
    End Class

    ''' <summary>The object-style facade, reached as Log.Write(...), Log.Error(...) and so on.</summary>
    Public Class LogFacade
        Public Sub Write(level As LogLevel, format As String, ParamArray args As Object())
            Logger.Log(level, format, args)
        End Sub

        Public Sub [Error](format As String, ParamArray args As Object())
            Logger.Log(LogLevel.Error, format, args)
        End Sub

        Public Sub Debug(format As String, ParamArray args As Object())
            Logger.Log(LogLevel.Debug, format, args)
        End Sub

        ''' <summary>Deletes the log file, so the log only covers the current session.</summary>
        Public Sub DeleteLogAtStart()
            SyncLock Logger.Sync
                If File.Exists(Logger.Settings.FilePath) Then File.Delete(Logger.Settings.FilePath)
            End SyncLock
        End Sub

        Public Function ToFilter(level As LogLevel) As LogLevel
            Return level
        End Function

        Public Sub SetLevel(filter As LogLevel)
            Logger.Settings.Level = filter
        End Sub

        Public Sub DestroyLogEntry()
            Logger.Close()
        End Sub

        Public Function CreateNewLogEntry(level As LogLevel, folder As String, name As String) As LoggerSettings
            Return New LoggerSettings(level, folder, name)
        End Function

        Public Sub UpdateLogEntry(entry As LoggerSettings)
            Logger.Open(entry)
        End Sub
    End Class

    ''' <summary>Makes log targets (Logger.Factory.CreateConsoleAppender).</summary>
    Public Class LogFactory
        Public Function CreateConsoleAppender(level As LogLevel, folder As String, name As String) As LoggerSettings
            Return New LoggerSettings(level, folder, name)
        End Function
    End Class

    ''' <summary>A logger handed to a component (ThreadManager._log, gLog); entries go to the log file.</summary>
    Public Class ComponentLog
        Private ReadOnly mSource As String

        Public Sub New(source As String)
            mSource = source
        End Sub

        Public Sub Log(level As LogLevel, format As String, ParamArray args As Object())
            Logger.Log(level, If(String.IsNullOrEmpty(mSource), format, mSource & ": " & format), args)
        End Sub
    End Class

    Public Module Logger

        Public Enum LogLevel
            All = 0
            Verbose = 1
            Debug = 2
            Diagnostic = 3
            Info = 4
            Information = 4
            Warn = 5
            Warning = 5
            Err = 6
            [Error] = 6
            Exception = 7
            Unhandled = 8
            Fatal = 9
        End Enum

        Friend ReadOnly Sync As New Object
        Friend Settings As New LoggerSettings(LogLevel.Info)
        Private ReadOnly mFacade As New LogFacade
        Private ReadOnly mFactory As New LogFactory
        Public ReadOnly gLog As New ComponentLog("")

        ''' <summary>The object-style facade: Log.Write(...) binds here.</summary>
        Public Function Log() As LogFacade
            Return mFacade
        End Function

        ''' <summary>Writes one entry when level is at or above the set level.</summary>
        Public Sub Log(level As LogLevel, format As String, ParamArray args As Object())
            If level < Settings.Level Then Return
            Dim line = String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}", Date.Now, level, FormatEntry(format, args))
            SyncLock Sync
                Try
                    Dim folder = Path.GetDirectoryName(Settings.FilePath)
                    If Not String.IsNullOrEmpty(folder) Then Directory.CreateDirectory(folder)
                    File.AppendAllText(Settings.FilePath, line & Environment.NewLine)
                Catch ex As IOException
                Catch ex As UnauthorizedAccessException
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Fills the format's placeholders from args; args with no placeholder of their own (and a
        ''' nested Object() passed as one argument) are added after it.
        ''' </summary>
        Private Function FormatEntry(format As String, args As Object()) As String
            Dim flat As New List(Of Object)
            If args IsNot Nothing Then
                For Each a In args
                    If TypeOf a Is Object() Then flat.AddRange(DirectCast(a, Object())) Else flat.Add(a)
                Next
            End If
            Dim text As New StringBuilder(If(format, ""))
            Dim used = 0
            For i = 0 To flat.Count - 1
                If text.ToString().Contains("{" & i) Then used = i + 1
            Next
            If used > 0 Then
                Try
                    text = New StringBuilder(String.Format(format, flat.ToArray()))
                Catch ex As FormatException
                End Try
            End If
            For i = used To flat.Count - 1
                text.Append(" | ").Append(flat(i))
            Next
            Return text.ToString()
        End Function

        Public Sub Write(level As LogLevel, format As String, ParamArray args As Object())
            Log(level, format, args)
        End Sub

        ''' <summary>Entries are written as they come, so there is nothing queued.</summary>
        Public Sub Flush()
        End Sub

        ''' <summary>Closes the current log: nothing is written until the next Open.</summary>
        Public Sub Close()
            SyncLock Sync
                Settings = New LoggerSettings(CType(Integer.MaxValue, LogLevel), Nothing, Nothing)
            End SyncLock
        End Sub

        Public Sub Open(settings As LoggerSettings)
            SyncLock Sync
                Logger.Settings = settings
            End SyncLock
        End Sub

        Public Sub Info()
        End Sub

        Public Sub SetLogLevel(appender As LoggerSettings)
            Open(appender)
        End Sub

        Public ReadOnly Property Factory As LogFactory
            Get
                Return mFactory
            End Get
        End Property

        Public Sub LogInfo(level As LogLevel, format As String, ParamArray args As Object())
            Log(level, format, args)
        End Sub

        Public Sub LogError(level As LogLevel, format As String, ParamArray args As Object())
            Log(level, format, args)
        End Sub

        Public Sub LogError(message As String)
            Log(LogLevel.Error, message)
        End Sub

        Public Sub LogMessage(level As LogLevel, format As String, ParamArray args As Object())
            Log(level, format, args)
        End Sub

        Public Sub LogDebug(message As String)
            Log(LogLevel.Debug, message)
        End Sub

        Public Sub ErrorLog(level As LogLevel, category As String, source As String, context As String, message As String)
            Log(level, category, source, context, message)
        End Sub

        Public Sub LogEntry(level As LogLevel, message As String, source As Object, method As String, ParamArray extra As Object())
            Log(level, "{0}.{1}: {2}", source, method, message, extra)
        End Sub

        Public Function LogToArgument(value As Object) As Object
            Return If(TypeOf value Is Control, DirectCast(value, Control).Name, value)
        End Function

        Public Function LogExceptionToArgument(ex As Exception) As Object
            Return ex.ToString()
        End Function

        Public Sub ReportError(level As LogLevel, source As String, sender As Object, format As String, ex As Exception)
            Log(level, source & ": " & format, LogToArgument(sender), ex)
        End Sub

    End Module

End Namespace
