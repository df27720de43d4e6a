' Replaces the CabineTRACK host client (RenleTro.CabineTRACK.Omega.HostControl): a real HTTP client of
' the host replacement in stubs/Servers (started as "Stubs.exe host PORT DATAFOLDER"). A monitoring
' thread watches the host, signs the REST client in, and raises the connection and authentication
' events. Written from its callers in src/.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports RenleTro.Logger

Namespace RenleTro.CabineTRACK.Omega

    ''' <summary>Records as text: one "Field=Value" line a field; records of a list are separated by a "--" line.</summary>
    Public Module HostWire
        Public Function ToText(record As Object) As String
            Dim text As New StringBuilder
            For Each f In record.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                Dim value = f.GetValue(record)
                If value Is Nothing Then Continue For
                text.Append(f.Name).Append("="c).Append(If(TypeOf value Is Date, CDate(value).ToString("o"), Convert.ToString(value, CultureInfo.InvariantCulture)).Replace(vbCr, " ").Replace(vbLf, " ")).Append(vbLf)
            Next
            Return text.ToString()
        End Function

        ''' <summary>Sets the fields of record named in values (case-insensitive); others keep their value.</summary>
        Public Sub SetFields(record As Object, values As IEnumerable(Of KeyValuePair(Of String, String)))
            For Each pair In values
                Dim f = record.GetType().GetField(pair.Key, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                If f Is Nothing Then Continue For
                Dim type = f.FieldType
                Dim text = pair.Value.Trim()
                If type Is GetType(String) Then
                    f.SetValue(record, pair.Value)
                ElseIf text.Length = 0 Then
                    Continue For
                ElseIf type.IsEnum Then
                    f.SetValue(record, [Enum].Parse(type, text, True))
                ElseIf type Is GetType(Boolean) Then
                    f.SetValue(record, text = "1" OrElse text.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse text.Equals("yes", StringComparison.OrdinalIgnoreCase))
                ElseIf type Is GetType(Date) Then
                    f.SetValue(record, Date.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind))
                Else
                    f.SetValue(record, Convert.ChangeType(text, type, CultureInfo.InvariantCulture))
                End If
            Next
        End Sub

        Public Function FromText(Of T As New)(text As String) As T
            Dim record As New T
            SetFields(record, Pairs(text))
            Return record
        End Function

        Public Function ListFromText(Of T As New)(text As String) As List(Of T)
            Return text.Split(New String() {vbLf & "--" & vbLf}, StringSplitOptions.RemoveEmptyEntries).
                Where(Function(block) block.Trim().Length > 0).Select(Function(block) FromText(Of T)(block)).ToList()
        End Function

        Private Function Pairs(text As String) As IEnumerable(Of KeyValuePair(Of String, String))
            Return text.Split(ChrW(10)).Where(Function(l) l.Contains("=")).
                Select(Function(l) New KeyValuePair(Of String, String)(l.Substring(0, l.IndexOf("="c)), l.Substring(l.IndexOf("="c) + 1).TrimEnd(ChrW(13))))
        End Function
    End Module

    Public Class HostControlFactory
        ''' <summary>A client of the host at url ("host:port") that signs in as userName with the station id as its password.</summary>
        Public Shared Function CreateHostControlREST(url As String, userName As String, stationId As String) As HostControl
            Return New HostControl("http://" & url & "/", userName, stationId)
        End Function
    End Class

    Public Class HostControlHelper
        ''' <summary>Saves the scanned cargo on the host; True with the tag's daily record when the host knows the tag.</summary>
        Public Shared Function SaveNewCargo(host As HostControl, omegaTagId As String, tagId As String, ByRef record As DailyRecord) As Boolean
            Dim reply As String = Nothing
            If host.Send("POST", "cargo?omega=" & Uri.EscapeDataString(If(omegaTagId, "")) & "&tag=" & Uri.EscapeDataString(If(tagId, "")), Nothing, reply) <> 200 Then Return False
            record = FromText(Of DailyRecord)(reply)
            Return True
        End Function
    End Class

    Public Class HostControl
        Inherits RenleTro.Utility.ThreadManager

        Public Delegate Sub ConnectionStatusChangedDelegate(sender As Object, e As Boolean)
        Public Delegate Sub AuthenticationChangedDelegate(sender As Object, reply As AuthenticationReply)

        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Private Event AuthenticationChanged As AuthenticationChangedDelegate

        Private Const PollInterval_ms As Integer = 1000
        Private ReadOnly mBase As String
        Private ReadOnly mUser As String
        Private ReadOnly mPassword As String
        Private ReadOnly mRest As Boolean
        Private ReadOnly mWake As New AutoResetEvent(False)
        Private mConnected, mAuthenticated, mReauthenticate, mVerbose As Boolean
        Private mAutoReconnect As Boolean = True
        Private mSite As String = String.Empty

        ''' <summary>A client for the endpoint at address (its host and port), identified by the reader serial.</summary>
        Public Sub New(address As Uri, serialNumber As String)
            mBase = "http://" & address.Authority & "/"
            mUser = serialNumber
        End Sub

        Friend Sub New(baseUrl As String, userName As String, password As String)
            mBase = baseUrl
            mUser = userName
            mPassword = password
            mRest = True
        End Sub

        Public ReadOnly Property LoginFailureCode As AuthenticationFailureCodes
        Public ReadOnly Property LastAuthenticationMessage As String = String.Empty
        Public ReadOnly Property LastError As String = String.Empty

        Public Overrides ReadOnly Property Name As String
            Get
                Return "HostControl"
            End Get
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return IsEnabled
            End Get
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mConnected
            End Get
        End Property

        Public ReadOnly Property IsAvailable As Boolean
            Get
                Return mConnected
            End Get
        End Property

        Public ReadOnly Property IsAuthenticated As Boolean
            Get
                Return mConnected AndAlso mAuthenticated
            End Get
        End Property

        ''' <summary>The vibration controller is driven through the host, so it is online while the host is.</summary>
        Public ReadOnly Property VibrationControlOnline As Boolean
            Get
                Return mConnected
            End Get
        End Property

        Public ReadOnly Property RFIDCollectionSiteId As String
            Get
                Return mSite
            End Get
        End Property

        Public Sub AddConnectionStatusChangedHandler(handler As ConnectionStatusChangedDelegate)
            AddHandler ConnectionStatusChanged, handler
        End Sub

        Public Sub RemoveConnectionStatusChangedHandler(handler As ConnectionStatusChangedDelegate)
            RemoveHandler ConnectionStatusChanged, handler
        End Sub

        Public Sub AddAuthenticationChangedHandler(handler As AuthenticationChangedDelegate)
            AddHandler AuthenticationChanged, handler
        End Sub

        Public Sub RemoveAuthenticationChangedHandler(handler As AuthenticationChangedDelegate)
            RemoveHandler AuthenticationChanged, handler
        End Sub

        ''' <summary>
        ''' verbose: log every call; authenticated: False signs the client out, so it signs in again
        ''' at the next check; autoReconnect: go on watching after the host is lost.
        ''' </summary>
        Public Sub SetOptions(verbose As Boolean, authenticated As Boolean, autoReconnect As Boolean)
            mVerbose = verbose
            If Not authenticated AndAlso mAuthenticated Then mReauthenticate = True
            mAutoReconnect = autoReconnect
            mWake.Set()
        End Sub

        Public Sub Connect()
            StartMonitoring()
        End Sub

        ''' <summary>Checks the host again now.</summary>
        Public Sub Refresh()
            mReauthenticate = mRest AndAlso Not mAuthenticated
            mWake.Set()
        End Sub

        ''' <summary>Watches the host; the first check raises the connection event.</summary>
        Protected Overrides Sub ThreadMain()
            mConnected = False
            mAuthenticated = False
            Do
                Dim site As String = Nothing
                Dim up = Send("GET", "status", Nothing, site) = 200
                If up AndAlso (Not mConnected OrElse mReauthenticate) Then
                    mSite = site.Trim()
                    If mRest Then Authenticate()
                End If
                If up <> mConnected Then
                    mConnected = up
                    If Not up Then mAuthenticated = False
                    RaiseEvent ConnectionStatusChanged(Me, up)
                    If Not up AndAlso Not mAutoReconnect Then Exit Do
                End If
            Loop Until WaitHandle.WaitAny(New WaitHandle() {ThreadExitEvent, mWake}, PollInterval_ms) = 0
        End Sub

        Private Sub Authenticate()
            mReauthenticate = False
            Dim text As String = Nothing
            Dim status = Send("GET", "authenticate?user=" & Uri.EscapeDataString(If(mUser, "")) & "&password=" & Uri.EscapeDataString(If(mPassword, "")), Nothing, text)
            Dim reply As New AuthenticationReply With {.AssignedStationNumber = -1}
            If status = 200 Then
                reply = FromText(Of AuthenticationReply)(text)
                _LoginFailureCode = AuthenticationFailureCodes.None
                _LastAuthenticationMessage = String.Empty
                SysUser.id = mUser
                mAuthenticated = True
            ElseIf status <> 0 Then
                Dim failure = FromText(Of AuthenticationFailure)(text)
                _LoginFailureCode = failure.code
                _LastAuthenticationMessage = failure.message
                mAuthenticated = False
            Else
                mAuthenticated = False
            End If
            RaiseEvent AuthenticationChanged(Me, reply)
        End Sub

        Private Class AuthenticationFailure
            Public code As AuthenticationFailureCodes
            Public message As String
        End Class

        Public Function LookupStation(stationId As String, ByRef station As Station) As Boolean
            Dim text As String = Nothing
            If Send("GET", "station?id=" & Uri.EscapeDataString(If(stationId, "")), Nothing, text) <> 200 Then Return False
            station = FromText(Of Station)(text)
            Return True
        End Function

        Public Function GetWhyReworkRecords(records As List(Of WhyReworkRecord)) As Boolean
            Dim text As String = Nothing
            If Send("GET", "reasons", Nothing, text) <> 200 Then Return False
            records.AddRange(ListFromText(Of WhyReworkRecord)(text))
            Return True
        End Function

        Public Function TryGetInspectorRecord(id As String, ByRef record As InspectdrRecord) As Boolean
            Dim text As String = Nothing
            If Send("GET", "inspector?id=" & Uri.EscapeDataString(If(id, "")), Nothing, text) <> 200 Then Return False
            record = FromText(Of InspectdrRecord)(text)
            Return True
        End Function

        Public Sub ReportObservation(observation As TagObservation)
            PublishTagObservation(observation)
        End Sub

        Public Function PublishTagObservation(observation As TagObservation) As Boolean
            Return Send("POST", "observation", ToText(observation), Nothing) = 200
        End Function

        Public Shared Function CreateEpcTagObservation(userId As String, omega As OMEGA128, stationNum As Integer, epc As String,
                                                       count1 As Integer, count2 As Integer, type As TagObservation.ObservationType) As TagObservation
            Return New TagObservation(Date.Now, omega, stationNum, epc, count1, count2, type) With {.UserId = userId}
        End Function

        Public Function AddEpcTagObservation(observation As TagObservation) As Boolean
            Return PublishTagObservation(observation)
        End Function

        ''' <summary>Reports a scanned tag; record is the tag's daily record when the host has one.</summary>
        Public Function ReportTag(omegaId As String, epc As String, ByRef record As DailyRecord) As Boolean
            Dim text As String = Nothing
            If Send("POST", "tag?omega=" & Uri.EscapeDataString(If(omegaId, "")) & "&epc=" & Uri.EscapeDataString(If(epc, "")) &
                    "&reader=" & Uri.EscapeDataString(If(mUser, "")), Nothing, text) <> 200 Then Return False
            record = If(text.Trim().Length = 0, Nothing, FromText(Of DailyRecord)(text))
            Return True
        End Function

        Public Sub UpdateStatus(ready As Boolean, hostAvailable As Boolean, readerAvailable As Boolean)
            SendCall("UpdateStatus", ready, hostAvailable, readerAvailable)
        End Sub

        Public Sub SetIndicator(value As Integer)
            SendCall("SetIndicator", value)
        End Sub

        Public Sub UsePLC(enable As Boolean, online As Boolean, autoRestart As Boolean)
            SendCall("UsePLC", enable, online, autoRestart)
        End Sub

        Public Sub mbSetEnabled(active As Boolean, hostConnected As Boolean, readerConnected As Boolean)
            SendCall("mbSetEnabled", active, hostConnected, readerConnected)
        End Sub

        Private Sub SendCall(name As String, ParamArray args As Object())
            Send("POST", "call/" & name & "?reader=" & Uri.EscapeDataString(If(mUser, "")) & "&args=" & Uri.EscapeDataString(String.Join(",", args)), Nothing, Nothing)
        End Sub

        ''' <summary>One HTTP request; the status code, or 0 when the host did not answer (LastError then says why).</summary>
        Friend Function Send(method As String, path As String, body As String, ByRef reply As String) As Integer
            Try
                Dim request = CType(WebRequest.Create(mBase & path), HttpWebRequest)
                request.Method = method
                request.Timeout = 3000
                request.Proxy = Nothing
                request.KeepAlive = False
                If method = "POST" Then
                    Dim data = Encoding.UTF8.GetBytes(If(body, ""))
                    request.ContentType = "text/plain; charset=utf-8"
                    request.ContentLength = data.Length
                    Using stream = request.GetRequestStream()
                        stream.Write(data, 0, data.Length)
                    End Using
                End If
                Using response = CType(request.GetResponse(), HttpWebResponse)
                    Return ReadReply(response, reply)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Using response = CType(ex.Response, HttpWebResponse)
                    Dim status = ReadReply(response, reply)
                    _LastError = reply
                    Return status
                End Using
            Catch ex As Exception
                _LastError = ex.Message
                If mVerbose Then Logger.Logger.Log(LogLevel.Debug, "HostControl {0} {1}: {2}", method, path, ex.Message)
                reply = Nothing
                Return 0
            End Try
        End Function

        Private Shared Function ReadReply(response As HttpWebResponse, ByRef reply As String) As Integer
            Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                reply = reader.ReadToEnd()
            End Using
            Return CInt(response.StatusCode)
        End Function
    End Class

End Namespace
