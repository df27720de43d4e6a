' The CabineTRACK host replacement: an HTTP server on 127.0.0.1 that the HostControl stand-in talks
' to. Its data are tab-separated text files in one folder, read at every request so edits take
' effect at once; the first line of each names the record's fields:
'   users.txt       user, password, station (the REST client's password is its station id)
'   stations.txt    the Station fields (StationNum, Name, Location, stn_prt, remake, ..., DisplayList_01.., lbl_01..)
'   daily.txt       the DailyRecord fields; tag_id is the Omega128 tag id the record belongs to
'   reasons.txt     Why, Description
'   inspectors.txt  id, valid_stn
' Every observation, tag report, saved cargo and status/indicator call is appended to received.log.
Imports System.IO
Imports System.Net
Imports System.Text
Imports RenleTro.CabineTRACK.Omega

Namespace Servers
    Public Class HostServer
        Private ReadOnly mListener As New HttpListener()
        Private ReadOnly mFolder As String

        Public Sub New(port As Integer, dataFolder As String)
            mFolder = dataFolder
            mListener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        End Sub

        Public Sub Start()
            mListener.Start()
            mListener.BeginGetContext(AddressOf OnRequest, Nothing)
        End Sub

        Public Sub [Stop]()
            mListener.Close()
        End Sub

        Private Sub OnRequest(result As IAsyncResult)
            Dim context As HttpListenerContext
            Try
                context = mListener.EndGetContext(result)
                mListener.BeginGetContext(AddressOf OnRequest, Nothing)
            Catch ex As Exception
                Return
            End Try
            Dim status = 200
            Dim reply As String
            Try
                reply = Handle(context.Request, status)
            Catch ex As Exception
                status = 500
                reply = ex.Message
            End Try
            Dim data = Encoding.UTF8.GetBytes(reply)
            context.Response.StatusCode = status
            context.Response.ContentType = "text/plain; charset=utf-8"
            context.Response.ContentLength64 = data.Length
            context.Response.OutputStream.Write(data, 0, data.Length)
            context.Response.Close()
        End Sub

        Private Function Handle(request As HttpListenerRequest, ByRef status As Integer) As String
            Dim q = request.QueryString
            Dim path = request.Url.AbsolutePath.Trim("/"c)
            Select Case path
                Case "status"
                    Return New DirectoryInfo(mFolder).Name
                Case "authenticate"
                    Dim user = Table("users.txt").FirstOrDefault(Function(r) r("user") = q("user"))
                    If user Is Nothing Then
                        status = 401
                        Return "code=InvalidUserName" & vbLf & "message=unknown user " & q("user") & vbLf
                    ElseIf user("password") <> q("password") Then
                        status = 401
                        Return "code=InvalidPassword" & vbLf & "message=wrong password for " & q("user") & vbLf
                    End If
                    Return "AssignedStationNumber=" & user("station") & vbLf
                Case "station"
                    Return Lookup(Of Station)("stations.txt", "StationNum", q("id"), status)
                Case "inspector"
                    Return Lookup(Of InspectdrRecord)("inspectors.txt", "id", q("id"), status)
                Case "reasons"
                    Return String.Join("--" & vbLf, Table("reasons.txt").Select(Function(r) ToText(ToRecord(Of WhyReworkRecord)(r))))
                Case "observation"
                    Dim observation = FromText(Of TagObservation)(New StreamReader(request.InputStream, Encoding.UTF8).ReadToEnd())
                    Append("OBSERVATION station={0} tag={1} epc={2} type={3} user={4} counts={5},{6}", observation.StationNum, observation.TagId,
                           observation.Epc, observation.Type, observation.UserId, observation.Count1, observation.Count2)
                    Return "OK"
                Case "tag"
                    Append("TAG omega={0} epc={1} reader={2}", q("omega"), q("epc"), q("reader"))
                    Dim unused = 200
                    Dim record = Lookup(Of DailyRecord)("daily.txt", "tag_id", q("omega"), unused)
                    Return If(unused = 200, record, "")
                Case "cargo"
                    Dim record = Lookup(Of DailyRecord)("daily.txt", "tag_id", q("omega"), status)
                    If status = 200 Then Append("CARGO omega={0} tag={1}", q("omega"), q("tag"))
                    Return record
                Case Else
                    If path.StartsWith("call/") Then
                        Append("{0} reader={1} args={2}", path.Substring(5), q("reader"), q("args"))
                        Return "OK"
                    End If
                    status = 404
                    Return "unknown request " & path
            End Select
        End Function

        Private Function Lookup(Of T As New)(file As String, key As String, value As String, ByRef status As Integer) As String
            Dim row = Table(file).FirstOrDefault(Function(r) r.ContainsKey(key) AndAlso String.Equals(r(key).Trim(), If(value, "").Trim(), StringComparison.OrdinalIgnoreCase))
            If row Is Nothing Then
                status = 404
                Return "not found: " & value
            End If
            Return ToText(ToRecord(Of T)(row))
        End Function

        Private Shared Function ToRecord(Of T As New)(row As Dictionary(Of String, String)) As T
            Dim record As New T
            SetFields(record, row)
            Return record
        End Function

        ''' <summary>The rows of a data file as field-name to value maps (blank lines and # lines skipped).</summary>
        Private Function Table(file As String) As List(Of Dictionary(Of String, String))
            Dim rows As New List(Of Dictionary(Of String, String))
            Dim path = IO.Path.Combine(mFolder, file)
            If Not IO.File.Exists(path) Then Return rows
            Dim lines = IO.File.ReadAllLines(path).Where(Function(l) l.Trim().Length > 0 AndAlso Not l.StartsWith("#")).ToList()
            If lines.Count = 0 Then Return rows
            Dim header = lines(0).Split(ControlChars.Tab).Select(Function(h) h.Trim()).ToArray()
            For Each line In lines.Skip(1)
                Dim cells = line.Split(ControlChars.Tab)
                Dim row As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For i = 0 To header.Length - 1
                    row(header(i)) = If(i < cells.Length, cells(i), "")
                Next
                rows.Add(row)
            Next
            Return rows
        End Function

        Private Sub Append(format As String, ParamArray args As Object())
            SyncLock Me
                IO.File.AppendAllText(IO.Path.Combine(mFolder, "received.log"), Date.Now.ToString("yyyy-MM-dd HH:mm:ss ") & String.Format(format, args) & Environment.NewLine)
            End SyncLock
        End Sub
    End Class
End Namespace
