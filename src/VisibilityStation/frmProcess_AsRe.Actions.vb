' Lays out and drives the process screen: each display key gets a bold key label and a
' right-aligned value label by row, the status strip shows the host connection, and remake, rework
' and reject set an action that needs a reason from a dialog. [Shared].CurrentAction and
' _reworkRecord carry the chosen action and reason between clicks. LoadFormState is the common
' reset path for confirm and cancel; it clears value labels, sets CurrentAction to None and
' rebuilds the buttons. Value labels are found again by name, "lblValue" plus the key, so
' PlaceLabelAt and ClearControlTexts must agree on that prefix.
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.Logger
Imports App2

Namespace VisibilityStation
Partial Public Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

#Region " Class Level Declarations "

#End Region

#Region " Methods "

    Private Sub PlaceLabel(ByRef label As Label, ByVal key As String, ByVal row As Integer)
        Dim ex As Exception
        Try
            With label
                ' The name uses the raw key, before underscores and hyphens become spaces, so only
                ' the shown text changes; "Order_No" is named lblKeyOrder_No and shows "Order
                ' No:".
                .Name = "lblKey" & key
                .Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold)
                key = Replace(key, "_", " ")
                key = Replace(key, "-", " ")
                .AutoSize = False
                .Text = Trim(key) & ":"
                ' Rows are 1-based and stack below the station label and the remake button with a
                ' 5px gap.
                ' With spacing 25 and heights 20 and 30, row 3 gives 50+20+30+5=105.
                .Top = ((row - 1) * _rowSpacing) + lblStation.Height + btnRemake.Height + 5
            End With
        Catch ex1 As Exception
            ex = ex1
            log.Write(LogLevel.Error, "Error encountered in {0}.{1}: {2}", Me.Name, "PlaceLabel", ex.Message)
        End Try
    End Sub

    Private Sub PlaceLabelAt(ByRef label As Label, ByVal key As String, ByVal row As Integer, ByVal width As Integer)
        Dim ex As Exception
        Try
            With label
                ' ClearControlTexts finds this label by this prefix plus the key, compared without
                ' case.
                .Name = "lblValue" & key
                .Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular)
                .AutoSize = False
                .Width = width + 5
                .Top = ((row - 1) * _rowSpacing) + lblStation.Height + btnRemake.Height + 5
                .Text = " "
                ' Left is worked out after Width is set, so the right edge sits 20px inside the
                ' form; with form width 400 and width 100 the label is 105 wide at left 275.
                .Left = Me.Width - .Width - 20
            End With
        Catch ex1 As Exception
            ex = ex1
            log.Write(LogLevel.Error, "Error encountered in {0}.{1}: {2}", Me.Name, "PlaceLabelAt", ex.Message)
        End Try
    End Sub

    Private Sub RefreshHostStatus()
        ' This stays False when there is no host control, so the strip then reads "SQL:
        ' Disconnected" in white on red.
        Dim isConnected As Boolean = False
        Try
            If Not mHostCtrl Is Nothing Then
                isConnected = mHostCtrl.IsConnected
            End If
            Dim statusText As String = String.Format("SQL: {0}", If(isConnected, "Connected", "Disconnected"))
            ssHostStatus.Text = statusText
            ssHostStatus.BackColor = If(isConnected, Color.Green, Color.Red)
            ssHostStatus.ForeColor = If(isConnected, Color.Black, Color.White)
            If Not mHostCtrl Is Nothing Then
                ' The host counts as active only when the form's own _isConnected flag and the
                ' host's live connection are both true; all three flags then go to mbSetEnabled.
                If _isConnected And mHostCtrl.IsConnected Then
                    _isHostActive = True
                Else
                    _isHostActive = False
                End If
                Call mHostCtrl.mbSetEnabled(_isHostActive, mHostCtrl.IsConnected, _isConnected)
            End If
        Catch ex As Exception
            log.Write(LogLevel.Error, "Error encountered in {0}.{1}: {2}", "frmProcess_AsRe", "RefreshHostStatus", ex.Message)
        End Try
    End Sub

    Private Sub OnToolStatusClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The current text colour picks the state: black text switches to yellow on red, any
            ' other colour to black on green, so each click toggles.
            If ssReaderStatus.ForeColor = Color.Black Then
                ssReaderStatus.ForeColor = Color.Yellow
                ssReaderStatus.BackColor = Color.Red
                Return
            End If
            ssReaderStatus.ForeColor = Color.Black
            ssReaderStatus.BackColor = Color.Green
        Catch ex As Exception
            log.Write(LogLevel.Error, "Error encountered in {0}.{1}: {2}", Me.Name, "OnToolStatusClick", ex.Message)
        End Try
    End Sub

    Private Sub LoadFormState()
        Try
            pnlErrorMsg.Visible = False
            ' The form's Tag serves as a format string, with LastScan filling {0}.
            Me.Text = String.Format(CStr(Me.Tag), [Shared].LastScan)
            ' ClearControlTexts already runs ShowConfirmAndCancel, UpdateButtons and
            ' ApplyStationState; the calls below run again once CurrentAction has been set to
            ' None.
            Call ClearControlTexts()
            tmrMsg.Enabled = True
            lblMsg.Text = "Connecting..."
            [Shared].CurrentAction = [Shared].ScanAction.None
            ' Station 1 never offers remake, rework or reject: the three buttons are hidden and
            ' the action buttons disabled instead of taking the station's own state.
            If [Shared].CurrentStation.StationNum = 1 Then
                btnReject.Visible = False
                btnRemake.Visible = False
                btnRework.Visible = False
                Call DisableActionButtons()
                Call ShowConfirmAndCancel()
                Call UpdateButtons()
                Call UpdateStartButton()
            Else
                Call ApplyStationState()
                Call ShowConfirmAndCancel()
                Call UpdateButtons()
                Call UpdateStartButton()
            End If
            Call ApplySettings()
        Catch ex As Exception
            log.Write(LogLevel.Error, "Error encountered in {0}.{1}: {2}", Me.Name, "LoadFormState", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Remake, rework and reject: the action is set and a reason is chosen from the host's list.
    ''' Remake and rework are then confirmed with Next, reject with Update; Cancel drops the action.
    ''' </summary>
    Private Sub ChooseAction(ByVal action As [Shared].ScanAction)
        ' The action is current while the reason dialog is open and falls back to None when no
        ' reason row comes back.
        [Shared].CurrentAction = action
        Using reasons As New frmReasonWhy()
            reasons.HostControl = mHostCtrl
            reasons.ShowDialog(Me)
            ' The row is kept after the dialog is disposed; it is the only result read from the
            ' dialog.
            _reworkRecord = reasons.mCurrentReasonCodeRow
        End Using
        If _reworkRecord Is Nothing Then
            [Shared].CurrentAction = [Shared].ScanAction.None
            Return
        End If
        ' The enum name leads the message, e.g. "Remake: " followed by the reason's description.
        lblMsg.Text = action.ToString() & ": " & _reworkRecord.Description
        If action = [Shared].ScanAction.Reject Then
            ConfigureSkipAndCancel()
        Else
            ConfigureConfirmAndCancel()
        End If
    End Sub

    Private Sub RemakeClick(ByVal sender As Object, ByVal e As EventArgs)
        ChooseAction([Shared].ScanAction.Remake)
    End Sub

    Private Sub ReworkClick(ByVal sender As Object, ByVal e As EventArgs)
        ChooseAction([Shared].ScanAction.Rework)
    End Sub

    Private Sub RejectClick(ByVal sender As Object, ByVal e As EventArgs)
        ChooseAction([Shared].ScanAction.Reject)
    End Sub

    ''' <summary>
    ''' Next and Update confirm the action and the screen waits for the next tag; Cancel drops it.
    ''' </summary>
    Private Sub ConfirmClick(ByVal sender As Object, ByVal e As EventArgs)
        ' LoadFormState sets CurrentAction back to None but leaves _reworkRecord holding the
        ' chosen reason.
        LoadFormState()
    End Sub

    Private Sub CancelActionClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Cancel clears the chosen reason before the same reset that confirm uses.
        _reworkRecord = Nothing
        LoadFormState()
    End Sub

    Private Sub ClearScreenClick(ByVal sender As Object, ByVal e As EventArgs)
        ClearControlTexts()
        ' Unlike LoadFormState, this leaves CurrentAction, the title and the message timer as they
        ' are.
        lblMsg.Text = String.Empty
    End Sub

    Private Sub ExitClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    Private Sub ClearControlTexts()
        Dim key As String
        Dim ctl As Control
        Dim ex As Exception
        Try
            ' Each display key is checked against every control placed directly on the form;
            ' controls inside containers are not in Me.Controls and stay untouched.
            For Each key In [Shared].DisplayItems
                For Each ctl In Me.Controls
                    If String.Compare(ctl.Name, "lblValue" & key, True) = 0 Then
                        ctl.Text = String.Empty
                    End If
                Next
            Next
            ' After clearing, the buttons are rebuilt from the current station and action state.
            Call ShowConfirmAndCancel()
            Call UpdateButtons()
            Call ApplyStationState()
        Catch ex1 As Exception
            ex = ex1
            log.Write(LogLevel.Error, "Error encountered in {0}.{1}: {2}", Me.Name, "ClearControlTexts", ex.Message)
        End Try
    End Sub

#End Region

End Class

End Namespace
