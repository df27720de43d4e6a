' Reacts to RFID reader events on the processing form. Each batch of read tags is moved onto the
' UI thread, decoded into Omega128 records by UID and saved as cargo through the host control. At
' station 1, each tag is also checked against the daily record before an observation is recorded.
' Failures are shown on a flashing error panel, and unexpected exceptions are logged and answered
' with a sound. Timer handlers poll the reader to start reading and alternate the colors of the
' status label and the error panel, while small helpers turn hex UIDs into bytes and play sound
' files.
Imports RenleTro.RFID.EPCglobal
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.RFID.ThingMagic.C1G2
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.CabineTRACK.Omega.HostControl
Imports RenleTro.FTDI
Imports RenleTro.Logger
Imports Westwind.Utilities.Configuration


Namespace VisibilityStation
Partial Public Class frmProcess
    Inherits System.Windows.Forms.Form

#Region " Data Declarations "

#End Region


#Region " Event Handlers "

    Private Sub HandleTagsRead(ByVal ReaderControl As M5eControl, ByVal pRFIDTags As List(Of RFIDTag))
        Try
            ' Reader events can arrive off the UI thread, so Invoke re-enters this method on the
            ' form's thread with the same arguments and blocks until it finishes; the controls
            ' below are therefore only touched on the UI thread.
            If Me.InvokeRequired Then
                Dim d As New M5eControl.RFIDTagsReadDelegate(AddressOf HandleTagsRead)
                Me.Invoke(d, New Object() {ReaderControl, pRFIDTags})
            Else
                Dim sTagRead As String = String.Empty
                Dim bFoundEligibleTag As Boolean = (1 = 1)

                For Each oTag As RFIDTag In pRFIDTags
                    If (oTag Is Nothing) Then Continue For

                    Dim sTagId As String = String.Empty
                    ' A blank tag_id leaves sTagId empty, and that empty value still flows into
                    ' the comparison and the save below.
                    If (Not String.IsNullOrWhiteSpace(oTag.tag_id)) Then
                        sTagId = oTag.tag_id
                        LogEntry(LogLevel.Information, "Read the 'UID' value of an Omega128 tag.", LogToArgument(Me), "HandleTagsRead")
                    End If

                    ' Work happens only when the id differs from the previous one, so a tag read
                    ' again in the same or a later batch is ignored until another id is read.
                    ' Because _lastTagId is updated before the lookup and save, a failed lookup or
                    ' save for that tag is not retried on its repeat reads.
                    If (_lastTagId <> sTagId) Then
                        lblMsg.BackColor = SystemColors.Control
                        lblMsg.Text = "Reading tag..."
                        InitializeForm()
                        _lastTagId = sTagId

                        _currentTag = Nothing
                        ' The lookup uses the tag's UID, not sTagId; a malformed UID throws and
                        ' lands in the Catch below.
                        _currentTag = GetOmegaRecordByUID(oTag.UID)

                        If (_currentTag IsNot Nothing) Then
                            LogEntry(LogLevel.Debug, "Retrieved the Omega from the 'Omega128s.sqlce' DB.", LogToArgument(Me), "HandleTagsRead")

                            bFoundEligibleTag = (1 = 1)

                            If (HostControlHelper.SaveNewCargo(mHostCtrl, RFIDTagHelper.GetOmega128_tag_id(_currentTag), sTagId, _dailyRecord)) Then
                                ClearMatchingControlTexts()
                                UpdateControlsForTags()
                                PlaySavedSound()

                                _readCount = _tagManager.GetReadCount(sTagId)

                                ' Only station 1 checks project ownership, and only while the read
                                ' count is below 2: counts 0 and 1 are checked, while a count of 2
                                ' skips the check entirely.
                                If (App2.[Shared].CurrentStation.StationNum = 1) And _readCount < 2 Then
                                    If String.IsNullOrWhiteSpace(Trim(_dailyRecord.tag_id)) Then
                                        lblError.Text = "No project assigned for tag " & RFIDTagHelper.GetOmega128_tag_id(_currentTag)
                                        ' Every alert path shows the panel and starts both timers.
                                        ' tmrErrorFlash makes it flash.
                                        pnlErrorMsg.Visible = True
                                        tmrErrorFlash.Enabled = True
                                        tmrMsg.Enabled = True
                                    ElseIf (_dailyRecord.tag_id <> sTagId) Then
                                        lblError.Text = "Tag belongs to another project: " & RFIDTagHelper.GetOmega128_tag_id(_currentTag)
                                        pnlErrorMsg.Visible = True
                                        tmrErrorFlash.Enabled = True
                                        tmrMsg.Enabled = True
                                    Else
                                        LogEntry(LogLevel.Information, "Recording an observation for the current tag.", LogToArgument(Me), "HandleTagsRead")
                                        RecordObservation(_currentTag, sTagId)
                                    End If
                                End If
                            Else
                                lblError.Text = "Unable to save cargo for tag " & RFIDTagHelper.GetOmega128_tag_id(_currentTag)
                                pnlErrorMsg.Visible = True
                                tmrErrorFlash.Enabled = True
                                tmrMsg.Enabled = True
                            End If
                        Else
                            lblError.Text = "No tag data"
                            pnlErrorMsg.Visible = True
                            tmrErrorFlash.Enabled = True
                            tmrMsg.Enabled = True
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' just swallow the exception and continue, assuming it's a fluke; even if it's not, we should refrain from exposing odd UI explanations
            LogEntry(LogLevel.Exception, "Unexpected exception.", LogToArgument(Me), "HandleTagsRead", LogExceptionToArgument(ex))
            ' Recovery re-applies the antenna setting and plays the brake sound rather than
            ' showing an error on the panel.
            ApplyAntennaSetting()
            PlayBrakeSound()
        End Try
    End Sub

    ''' <summary>
    ''' The Omega128 record of a tag by its UID, the EPC in hex; Nothing when the tag is not an
    ''' Omega128 tag.
    ''' </summary>
    Private Function GetOmegaRecordByUID(ByVal UID As String) As OMEGA128
        ' Each pair of hex characters becomes one byte, so "0A1F" gives {&H0A, &H1F}; with an odd
        ' length, integer division drops the last character.
        Dim epc(UID.Length \ 2 - 1) As Byte
        For i As Integer = 0 To epc.Length - 1
            epc(i) = Convert.ToByte(UID.Substring(i * 2, 2), 16)
        Next
        Return OMEGA128.Parse(epc)
    End Function

    ''' <summary>
    ''' Plays a sound file from the sound folder; a missing file or sound device is only logged.
    ''' </summary>
    Private Sub PlaySound(ByVal FileName As String)
        Try
            ' The path joins the folder returned by App2.Shared.GetNoteLogFile() with FileName,
            ' and Play starts playback without waiting for it to finish.
            _soundPlayer = New System.Media.SoundPlayer(My.Computer.FileSystem.CombinePath(App2.Shared.GetNoteLogFile(), FileName))
            _soundPlayer.Play()
        Catch ex As Exception
            LogEntry(LogLevel.Warning, "Sound not played.", LogToArgument(Me), FileName, LogExceptionToArgument(ex))
        End Try
    End Sub

    Private Sub PlaySavedSound()
        ' The resource string serves as the file name under the sound folder.
        PlaySound(My.Resources.RFIDSound)
    End Sub

    Private Sub PlayBrakeSound()
        ' Played after unexpected exceptions in the tag handler and the panel timer.
        PlaySound(My.Resources.TimeOut)
    End Sub

    Private Sub HandleExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Flashes the reader status while the reader is faulted, stopped or idle.
    ''' </summary>
    Private Sub HandleFlashTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any color other than Maroon goes to Maroon first, after which the label alternates
        ' between Red and Maroon on each tick.
        If ssReaderStatus.ForeColor = Color.Maroon Then
            ssReaderStatus.ForeColor = Color.Red
        Else
            ssReaderStatus.ForeColor = Color.Maroon
        End If
    End Sub

    ''' <summary>
    ''' Tag polling: starts reading when the reader is connected and not reading.
    ''' </summary>
    Private Sub HandlePollTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Skipping the call while the state is ReadingTag keeps each tick from restarting a read
        ' already in progress; a missing or disconnected reader makes the tick do nothing.
        If _reader IsNot Nothing AndAlso _reader.IsConnected AndAlso _readerState <> M5eControl.CtrlState.ReadingTag Then
            _reader.SetReadMode(1)
        End If
    End Sub

    Private Sub HandleShown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Activate brings the form to the front and gives it focus.
        Me.Activate()
    End Sub

    Private Sub HandlePanelTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' A panel starting in any color other than Red turns Red on the first tick, then
            ' alternates with Yellow.
            If (pnlErrorMsg.BackColor = Color.Red) Then
                pnlErrorMsg.BackColor = Color.Yellow
            Else
                pnlErrorMsg.BackColor = Color.Red
            End If
        Catch ex As Exception
            ' just swallow the exception and continue, assuming it's a fluke; even if it's not, we should refrain from exposing odd UI explanations
            LogEntry(LogLevel.Exception, "Unexpected exception.", LogToArgument(Me), "HandlePanelTick", LogExceptionToArgument(ex))
            ' The exception is only logged and sounded, so the timer keeps ticking.
            PlayBrakeSound()
        End Try
    End Sub

#End Region

End Class
End Namespace
