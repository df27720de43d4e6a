' Builds and positions the form's status labels in rows below lblStation, shows the vibration
' host's connection state in the status strip, and prepares the form when it loads. The row
' helpers share _rowSpacing and lblStation.Bottom. UpdateHostStatus combines mHostCtrl's online
' flag with _isConnected to set _isHostActive. Every method logs any exception through gLog and
' does not rethrow it, so a failure leaves the controls partly updated.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.Logger
Imports App2

Namespace VisibilityStation
Partial Public Class frmProcess
    Inherits Form

#Region "Load"
    ''' <summary>
    ''' Names the label after the settings text, shows that text trimmed, and lets the label size
    ''' itself to fit it.
    ''' </summary>
    Private Sub ConfigureStatusLabel(ByRef poLabel As Label, ByVal pcSettings As String, ByVal piSortOrder As Integer)
        Try
            With poLabel
                .Name = "" & pcSettings
                .Font = New Font(
                    cSETTINGSLABELPFFONT,
                    cSETTINGSLABELPFFONTSZ,
                    cSETTINGSLABELPFFONTSTYLE)
                pcSettings = Replace(pcSettings, "", "")
                pcSettings = Replace(pcSettings, "", "")
                .AutoSize = True
                .Text = Trim(pcSettings) & ""
                ' Rows stack below lblStation, and sort order 1 sits right at its bottom. For
                ' example, with a spacing of 25, order 3 sits 50 pixels lower.
                .Top = (piSortOrder - 1) * _rowSpacing + lblStation.Bottom
            End With
        Catch ex As Exception
            gLog.Log(LogLevel.Error, "", Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name,
                     ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Places a blank, fixed-width label in the row for the sort order, starting at the given
    ''' horizontal offset.
    ''' </summary>
    Private Sub ConfigureStatusLabelAtOffset(ByRef poLabel As Label, ByVal pcSettings As String, ByVal piSortOrder As Integer, ByVal piOffset As Integer)

        Try
            With poLabel
                .Name = "" & pcSettings
                .Font = New Font(
                    cSETTINGSLABELPFFONT,
                    cSETTINGSLABELPFFONTSZ,
                    cSETTINGSLABELPFFONTSTYLE)
                ' AutoSize must be off, or the Width set below would be overridden by the empty
                ' text.
                .AutoSize = False
                .Left = piOffset + 5
                .Top = (piSortOrder - 1) * _rowSpacing + lblStation.Bottom
                .Text = ""
                ' This uses the Left set above, so the order matters. For example, with a form
                ' width of 800 and an offset of 300, Left is 305 and Width is 475.
                .Width = Me.Width - .Left - 20
            End With
        Catch ex As Exception
            gLog.Log(LogLevel.Error, "", Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name,
                     ex.Message)
        End Try
    End Sub

#End Region
#Region "Vibration"
    ''' <summary>
    ''' With no mHostCtrl, the host shows OFFLINE and _isHostActive keeps its previous value.
    ''' </summary>
    Private Sub UpdateHostStatus()
        Dim isOnline As Boolean = False
        Try
            If mHostCtrl IsNot Nothing Then
                isOnline = mHostCtrl.VibrationControlOnline
            End If

            Dim lcMSG As String = If(isOnline, "ONLINE", "OFFLINE")

            ssHostStatus.Text = "Vibration" & " - " & lcMSG

            ssHostStatus.ForeColor = If(isOnline, Color.Green, Color.Red)
            ' The yellow background marks the offline state. Online restores the normal control
            ' colour.
            ssHostStatus.BackColor = If(isOnline, SystemColors.Control, Color.Yellow)

            ' enable if Mhostctrl is connected

            If mHostCtrl IsNot Nothing Then

                ' The host is active only when the form is connected and the host reports
                ' vibration control online.
                _isHostActive = If((_isConnected And
                     mHostCtrl.VibrationControlOnline), True, False)

                ' Passes the combined flag and both inputs, so the host can tell which condition
                ' failed.
                mHostCtrl.UsePLC(_isHostActive, mHostCtrl.VibrationControlOnline, _isConnected)
            End If

        Catch ex As Exception
            gLog.Log(LogLevel.Error, "", "", System.Reflection.MethodInfo.GetCurrentMethod.Name, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Any BackColor other than SystemColors.Control, including a custom one, switches the label
    ''' back to Control with green text.
    ''' </summary>
    Private Sub OnStatusLabelClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If ssReaderStatus.BackColor = SystemColors.Control Then
                ssReaderStatus.BackColor = Color.LightGray
                ssReaderStatus.ForeColor = Color.Red
            Else
                ssReaderStatus.BackColor = SystemColors.Control
                ssReaderStatus.ForeColor = Color.Green
            End If
        Catch ex As Exception
            gLog.Log(LogLevel.Error, "", Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ex.Message)
        End Try
    End Sub

#End Region

#Region "Form_Load"

    Private Sub InitializeForm()
        Try
            ' LastScan is appended to whatever title is present, so calling this twice appends it
            ' twice.
            Me.Text = Me.Text.Trim() & [Shared].LastScan

            ClearMatchingControlTexts()

            tmrMsg.Enabled = True
            pnlErrorMsg.Visible = True

            [Shared].CurrentAction = [Shared].ScanAction.None
        Catch ex As Exception
            gLog.Log(LogLevel.Error, "", Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name,
                     ex.Message)
        End Try
    End Sub

    Private Sub ClearMatchingControlTexts()
        Try
            ' An item that CStr cannot convert raises an exception, which stops all remaining
            ' items from being cleared.
            For Each item As Object In [Shared].DisplayItems
                Dim lcName As String = CStr(item)
                ' Only the form's top-level controls are searched, so labels placed inside
                ' pnlErrorMsg or another container are not blanked.
                For Each ctl As Control In Me.Controls
                    ' Under Option Compare Text this match ignores case, and every control with a
                    ' matching name is blanked.
                    If ctl.Name = "" & lcName Then
                        ctl.Text = String.Empty
                    End If
                Next
            Next
        Catch ex As Exception
            gLog.Log(LogLevel.Error, "", Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name,
                     ex.Message)
        End Try
    End Sub
#End Region
End Class
End Namespace
