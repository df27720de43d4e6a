' Sets the text, size, position, visibility and drawing order of this form's labels and action
' buttons from the current daily record, the current station and integer values read from embedded
' resources. Visibility is always derived by testing whether a stored integer is nonzero, so no
' flag is hard-coded here. Each method catches its own exceptions and logs them at error level
' with the form name and a message of its own, then returns. The methods share no fields apart
' from the form's controls, so when two of them set the same button, whichever runs last decides
' its state.
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.Logger
Imports App2

Namespace VisibilityStation
Partial Public Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

    Private Sub ApplyDailyRecord()
        ' Declared outside the loops so that the inner For Each reuses one variable for every
        ' control.
        Dim b As Control
        Try
            ' Every display item is checked against every control on the form, so the cost grows
            ' with the number of items times the number of controls.
            For Each ah As String In [Shared].DisplayItems
                For Each b In Me.Controls
                    ' The inner Try lets one failing control be logged and skipped without
                    ' stopping the rest of the scan.
                    Try
                        ' The Like test uses a pattern built from a resource string followed by
                        ' the item name; its result is compared with a stored flag, so the flag
                        ' decides whether matching or non-matching controls are updated.
                        If (b.Name Like ResourceStrings.GetString(8786) & ah) = (EmbeddedResourceReader.ReadInt32(8384) <> 0) Then
                            b.Text = [Shared].GetRecordField(ah, _dailyRecord)
                            ' Integer scaling of the width the control would need for its new
                            ' text, so a preferred width of 40 with a factor of 2 gives 80.
                            b.Width = b.PreferredSize.Width * EmbeddedResourceReader.ReadInt32(8388)
                        End If
                    Catch ex As Exception
                        log(LogLevel.ERR, ResourceStrings.GetString(4069), Me.Name, ResourceStrings.GetString(9050), ex.Message)
                    End Try
                Next
            Next
        Catch ex As Exception
            ' Reached only when enumerating the display items fails, because each control's own
            ' errors are handled by the inner catch.
            log(LogLevel.ERR, ResourceStrings.GetString(4069), Me.Name, ResourceStrings.GetString(8851), ex.Message)
        End Try
    End Sub

    Private Sub ApplyStationState()
        Try
            ' With no current station, nothing changes and the buttons keep whatever state they
            ' had before.
            If [Shared].CurrentStation IsNot Nothing Then
                ' These three assignments set default visibility first; each station flag below
                ' can then move its button and set its visibility again.
                btnReject.Visible = EmbeddedResourceReader.ReadInt32(8432) <> 0
                btnRemake.Visible = EmbeddedResourceReader.ReadInt32(8436) <> 0
                btnRework.Visible = EmbeddedResourceReader.ReadInt32(8440) <> 0
                With [Shared].CurrentStation
                    If .remake Then
                        btnRemake.Left = EmbeddedResourceReader.ReadInt32(8444)
                        btnRemake.Width = EmbeddedResourceReader.ReadInt32(8448)
                        btnRemake.Top = EmbeddedResourceReader.ReadInt32(8452)
                        btnRemake.Height = EmbeddedResourceReader.ReadInt32(8456)
                        btnRemake.Visible = EmbeddedResourceReader.ReadInt32(8460) <> 0
                        ' Draws the button above any overlapping control at its new bounds.
                        btnRemake.BringToFront()
                    End If
                    If .rework Then
                        btnRework.Left = EmbeddedResourceReader.ReadInt32(8464)
                        btnRework.Width = EmbeddedResourceReader.ReadInt32(8468)
                        btnRework.Top = EmbeddedResourceReader.ReadInt32(8472)
                        btnRework.Height = EmbeddedResourceReader.ReadInt32(8476)
                        btnRework.Visible = EmbeddedResourceReader.ReadInt32(8480) <> 0
                        btnRework.BringToFront()
                    End If
                    If .reject Then
                        btnReject.Left = EmbeddedResourceReader.ReadInt32(8484)
                        btnReject.Width = EmbeddedResourceReader.ReadInt32(8488)
                        btnReject.Top = EmbeddedResourceReader.ReadInt32(8492)
                        btnReject.Height = EmbeddedResourceReader.ReadInt32(8496)
                        btnReject.Visible = EmbeddedResourceReader.ReadInt32(8500) <> 0
                        btnReject.BringToFront()
                    End If
                End With
            End If
        Catch ex As Exception
            log(LogLevel.ERR, ResourceStrings.GetString(4069), Me.Name, ResourceStrings.GetString(10936), ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only Visible is changed here; the Enabled property and the bounds are left as they are.
    ''' </summary>
    Private Sub DisableActionButtons()
        Try
            btnRemake.Visible = EmbeddedResourceReader.ReadInt32(8524) <> 0
            btnRework.Visible = EmbeddedResourceReader.ReadInt32(8528) <> 0
            btnReject.Visible = EmbeddedResourceReader.ReadInt32(8532) <> 0
        Catch ex As Exception
            log(LogLevel.ERR, ResourceStrings.GetString(4069), Me.Name, ResourceStrings.GetString(10963), ex.Message)
        End Try
    End Sub

    Private Sub ConfigureConfirmAndCancel()
        Try
            ' The bounds and visibility of both buttons come from consecutive stored integers, in
            ' the order left, width, top, height, visibility.
            With btnNext
                .Left = EmbeddedResourceReader.ReadInt32(8556)
                .Width = EmbeddedResourceReader.ReadInt32(8560)
                .Top = EmbeddedResourceReader.ReadInt32(8564)
                .Height = EmbeddedResourceReader.ReadInt32(8568)
                .Visible = EmbeddedResourceReader.ReadInt32(8572) <> 0
                .BringToFront()
            End With
            With btnCancel
                .Left = EmbeddedResourceReader.ReadInt32(8576)
                .Width = EmbeddedResourceReader.ReadInt32(8580)
                .Top = EmbeddedResourceReader.ReadInt32(8584)
                .Height = EmbeddedResourceReader.ReadInt32(8588)
                .Visible = EmbeddedResourceReader.ReadInt32(8592) <> 0
                .BringToFront()
            End With
        Catch ex As Exception
            log(LogLevel.ERR, ResourceStrings.GetString(4069), Me.Name, ResourceStrings.GetString(10984), ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Bounds are not touched, so the buttons reappear wherever the last Configure method placed
    ''' them.
    ''' </summary>
    Private Sub ShowConfirmAndCancel()
        Try
            btnNext.Visible = EmbeddedResourceReader.ReadInt32(8616) <> 0
            btnNext.BringToFront()
            btnCancel.Visible = EmbeddedResourceReader.ReadInt32(8620) <> 0
            btnCancel.BringToFront()
        Catch ex As Exception
            log(LogLevel.ERR, ResourceStrings.GetString(4069), Me.Name, ResourceStrings.GetString(11009), ex.Message)
        End Try
    End Sub

    Private Sub ConfigureSkipAndCancel()
        Try
            ' btnUpdate follows the same stored layout pattern as btnNext in
            ' ConfigureConfirmAndCancel.
            With btnUpdate
                .Left = EmbeddedResourceReader.ReadInt32(8644)
                .Width = EmbeddedResourceReader.ReadInt32(8648)
                .Top = EmbeddedResourceReader.ReadInt32(8652)
                .Height = EmbeddedResourceReader.ReadInt32(8656)
                .Visible = EmbeddedResourceReader.ReadInt32(8660) <> 0
                .BringToFront()
            End With
            ' btnCancel gets different bounds here than in ConfigureConfirmAndCancel, and the
            ' later call wins.
            With btnCancel
                .Left = EmbeddedResourceReader.ReadInt32(8664)
                .Width = EmbeddedResourceReader.ReadInt32(8668)
                .Top = EmbeddedResourceReader.ReadInt32(8672)
                .Height = EmbeddedResourceReader.ReadInt32(8676)
                .Visible = EmbeddedResourceReader.ReadInt32(8680) <> 0
                .BringToFront()
            End With
        Catch ex As Exception
            ' As in the other catch blocks, a failure partway through leaves the assignments
            ' already made in place.
            log(LogLevel.ERR, ResourceStrings.GetString(4069), Me.Name, ResourceStrings.GetString(11028), ex.Message)
        End Try
    End Sub
End Class
End Namespace
