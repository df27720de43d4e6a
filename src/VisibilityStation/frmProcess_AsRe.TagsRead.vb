' Handles RFID tag reads at the station: each new Omega128 tag is reported to the host for its
' daily record, checked, and then recorded as a process observation, with an optional printout.
' OnTagsRead moves each batch onto the UI thread and skips repeats of the tag in _lastTagEpc until
' ClearLastTag empties it. _dailyRecord is set in OnTagsRead and then read by RunVisibilityCheck
' and RecordObservation, so those must run after a successful report. RunVisibilityCheck may call
' ConfirmStationRead to ask for an ID before RecordObservation writes the observation and reloads
' the form state.
Imports System.IO.Ports
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Media
Imports RenleTro
Imports RenleTro.Logger
Imports RenleTro.FTDI
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.CabineTRACK.Omega
Imports App2

Namespace VisibilityStation
Partial Public Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form


    'Member variables ==========================================================================================================



#Region "EPC Scanning"
    ''' <summary>
    ''' Holds the EPC string of the last tag handled, so reads of a tag that stays in the field are
    ''' skipped; an empty value skips nothing.
    ''' </summary>
    Private _lastTagEpc As String = String.Empty

    ''' <summary>
    ''' Handles each batch of tags from the reader on the UI thread. A new Omega128 tag is reported
    ''' to the host, its daily record is shown and the visibility check records it. The same tag is
    ''' handled again only after tmrClearLastTag has cleared the last tag.
    ''' </summary>
    Private Sub OnTagsRead(ByVal sender As M5eControl, ByVal tags As List(Of RFID.ThingMagic.C1G2.RFIDTag))
        Try
            ' Reader events may come on another thread, so BeginInvoke posts the same call to the
            ' UI thread without blocking. The Return keeps the body from also running here.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New M5eControl.RFIDTagsReadDelegate(AddressOf OnTagsRead), New Object() {sender, tags})
                Return
            End If
            For Each tag As RFID.ThingMagic.C1G2.RFIDTag In tags
                Dim omega As OMEGA128 = OMEGA128.Parse(tag.EPC)
                ' The comparison ignores case, so a read of "abc" right after "ABC" is skipped.
                If omega Is Nothing OrElse String.Compare(tag.EPCString, _lastTagEpc, True) = 0 Then Continue For
                _lastTagEpc = tag.EPCString
                ' Enabling the timer starts the wait after which ClearLastTag lets this tag
                ' through again.
                tmrClearLastTag.Enabled = True
                ' Cleared first so a failed report cannot leave the previous tag's record for
                ' ApplyDailyRecord or the check.
                _dailyRecord = Nothing
                ' ReportTag fills _dailyRecord, and both a False result and a missing record count
                ' as failure.
                If Not mHostCtrl.ReportTag(omega.Id, tag.EPCString, _dailyRecord) OrElse _dailyRecord Is Nothing Then
                    lblError.Text = "No daily record for tag " & omega.Id
                    pnlErrorMsg.Visible = True
                    tmrErrorFlash.Enabled = True
                    ' The batch goes on with its next tag while the error panel stays up.
                    Continue For
                End If
                ApplyDailyRecord()
                RunVisibilityCheck(omega, tag.EPCString)
            Next
        Catch ex As Exception
            ' An exception ends the rest of the batch and is only logged.
            Logger.LogError(Logger.LogLevel.Error, "", Me.Name, "OnTagsRead", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes a caption and a value label for each display item of the station, one row each. As in
    ''' frmProcess, the row spacing is taken from the first label.
    ''' </summary>
    Private Sub RefreshVisibilityLabels()
        ' Counts only non-empty keys, so blank entries leave no gap between rows.
        Dim row As Integer = 0
        For Each key As String In [Shared].DisplayItems
            If String.IsNullOrEmpty(key) Then Continue For
            row += 1
            Dim caption As New Label()
            Dim value As New Label()
            PlaceLabel(caption, key, row)
            If row = 1 Then _rowSpacing = caption.Height
            ' Value labels start at half the form width, so a form 801 pixels wide puts them at x
            ' = 400 by integer division.
            PlaceLabelAt(value, key, row, Me.Width \ 2)
            Me.Controls.Add(caption)
            Me.Controls.Add(value)
        Next
    End Sub

    ''' <summary>
    ''' Empties the last tag so its next read is handled, and disables the timer so it fires once
    ''' per tag.
    ''' </summary>
    Private Sub ClearLastTag(ByVal sender As Object, ByVal e As EventArgs)
        _lastTagEpc = String.Empty
        tmrClearLastTag.Enabled = False
    End Sub


#End Region

#Region "REsulting Procedure Record Scan"
    Private Sub RunVisibilityCheck(ByVal usbRecord As OMEGA128, ByVal fullEpcId As String)
        Try


            DisableActionButtons()

            ' Starts True, so a confirmation is asked only when the station has a location, a
            ' daily record exists and its user_def5 matches the Select list. Otherwise the
            ' observation is recorded at once.
            Dim isResultingProcedureAllowed As Boolean = True

#Region "RE Related"
            If Not String.IsNullOrEmpty([Shared].CurrentStation.Location.Trim()) Then

                If Me._dailyRecord IsNot Nothing Then

                    Logger.LogInfo(Logger.LogLevel.Info, "", Me.Name, "ReScanOuiEpc()+", "Is result procedure allowed:")

                    If Not String.IsNullOrEmpty(_dailyRecord.user_def5) Then

                        ' Upper-cased so the Select Case match ignores case.
                        Dim nextProcedureName As String = _dailyRecord.user_def5.ToUpper()

                        'Check if the next procedure requires a confirmation
                        Select Case nextProcedureName
                            Case "", "", "", "", ""
                                isResultingProcedureAllowed = ConfirmStationRead()
                        End Select

                    End If

                End If

            End If

#End Region


            Logger.LogInfo(Logger.LogLevel.Info, "", Me.Name, "ReScanOuiEpc()+", "Is CAS key OK: ")


            ' A refused confirmation warns the user and reloads the form state without recording
            ' anything.
            If isResultingProcedureAllowed Then
                'Scanned tag
                RecordObservation(usbRecord, fullEpcId)
            Else
                MsgBox("", MsgBoxStyle.Exclamation, "")
                LoadFormState()
            End If


        Catch ex As Exception
            Logger.LogError(Logger.LogLevel.Error, "", Me.Name, "ReScanOuiEpc()-", ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Asks for an ID and checks if its record allows the last scanned station.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConfirmStationRead() As Boolean
        ' Stays False unless an entered ID's record lists the last scanned station.
        Dim isConfirmed As Boolean = False
        Dim enteredId As String
        Dim isDone As Boolean
        Dim inspector As RenleTro.CabineTRACK.Omega.InspectdrRecord
        Dim sPrevStn As String()
        Dim i As Integer

        Try

            enteredId = String.Empty
            isDone = False

            ' Only the warning branch asks again; an empty entry, which InputBox also returns on
            ' Cancel, ends the loop unconfirmed.
            While Not isDone

                enteredId = InputBox("", "", "")

                If String.IsNullOrEmpty(enteredId) Then
                    isDone = True

                ElseIf enteredId = "" Then
                    MsgBox("", MsgBoxStyle.Exclamation, "")

                Else
                    isDone = True
                    inspector = Nothing

                    ' The ID is upper-cased before lookup, and a failed lookup ends the loop
                    ' unconfirmed.
                    If mHostCtrl.TryGetInspectorRecord(enteredId.ToUpper(), inspector) AndAlso inspector IsNot Nothing Then

                        'The record lists the stations it is valid for.
                        sPrevStn = inspector.valid_stn.Split(","c)
                        If sPrevStn.Count() > 0 Then

                            For i = 0 To sPrevStn.Count() - 1

                                ' Both sides are trimmed, so a list "A, B" matches a last scan of
                                ' "B".
                                If [Shared].LastScan.Trim() = sPrevStn(i).Trim() Then
                                    isConfirmed = True
                                    Exit For
                                End If

                            Next

                        End If

                    End If

                End If

            End While

        Catch ex As Exception
            ' An exception here returns False, so the procedure is refused.
            Logger.LogError(Logger.LogLevel.Error, "", Me.Name, "ReScanOuiEpc()-", ex.Message)
        End Try

        Return isConfirmed
    End Function


    Private Sub RecordObservation(ByVal record As OMEGA128 _
                                        , ByVal fullEpcId As String)
        Try

            ' Builds a Process observation for the current user, station number and full EPC.
            Dim eventData = HostControl.CreateEpcTagObservation(
                  SysUser.id _
                  , record _
                  , [Shared].CurrentStation.StationNum _
                  , fullEpcId _
                  , 0 _
                  , 0 _
                  , RenleTro.CabineTRACK.Omega.TagObservation.ObservationType.Process)

            ' Sound, printing and the form reload happen only when the host accepts the
            ' observation.
            If mHostCtrl.AddEpcTagObservation(eventData) Then

                lblMsg.Text = "Scan a Tag"

                Try
                    ' A sound failure is ignored so it cannot stop the recording steps that
                    ' follow.
                    _alarmSoundPlayer.Play()
                Catch ex As Exception
                End Try

                ' Lets the updated label repaint before the blocking work below.
                Application.DoEvents()

                'Check for Success
                Logger.LogInfo(Logger.LogLevel.Info, "", Me.Name, "SUCCESS: EPC observation recorded by RFID reader. ",
                               "Reader: " & [Shared].CurrentStation.stn_prt.Trim())


                ' Printing is tried only when the station has an stn_prt value.
                If Not String.IsNullOrEmpty([Shared].CurrentStation.stn_prt.Trim()) Then

                    Dim errMessage As String = "OK"

                    PrintHelper.Station = [Shared].CurrentStation
                    PrintHelper.Record = _dailyRecord
                    ' errMessage starts as "OK" and is shown in the error label when printing
                    ' fails.
                    If Not PrintHelper.TryPrintList(errMessage) Then    'Failure

                        lblError.Text = "" & errMessage & _currentStation.ToString()
                        pnlErrorMsg.Visible = True
                        tmrMsg.Enabled = True
                        lblMsg.Text = ""

                    Else

                        lblMsg.Text = ""

                    End If

                    Application.DoEvents()

                End If

                ' Blocks the UI thread for _clearScrnDisplay milliseconds so the result stays on
                ' screen before the form is reset.
                Thread.Sleep(_clearScrnDisplay)
                LoadFormState()

            Else
                ' On failure the form state is not reloaded, and the host's LastError is shown.
                MsgBox("ERROR: TAG SCAN RECORD FAILED" & vbNewLine & "The EPC ID could not be recorded by the RFID reader. " & vbNewLine & mHostCtrl.LastError,
                       MsgBoxStyle.Critical, "")


            End If

        Catch ex As Exception
            Logger.LogError(Logger.LogLevel.Error, "", Me.Name, "ReScanOuiEpc()-", ex.Message)
        End Try
    End Sub

#End Region
End Class
End Namespace
