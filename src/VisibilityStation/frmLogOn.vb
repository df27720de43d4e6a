' A log-on dialog that finds a station by the number typed in and, on success, publishes it into
' the shared [Shared] state and closes. Load builds the captions from LogOnType, and the lookup
' goes through HostControl, so both should be set before the form is shown. If PrevStationNbr is
' set, Load fills the text box and runs the lookup at once. Log off clears the shared station
' state but leaves the dialog open.
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.Logger
Imports App2

Namespace VisibilityStation
Public Class frmLogOn
    Private _LogOnType As String = String.Empty
    ''' <summary>
    ''' Text placed into the captions of the labels and the look up button
    ''' </summary>
    Public Property LogOnType() As String
        Get
            Return _LogOnType
        End Get
        Set(ByVal value As String)
            _LogOnType = value
        End Set
    End Property

    Private _HostControl As HostControl
    ''' <summary>
    ''' Sets the host control
    ''' </summary>
    Public Property HostControl As HostControl
        Get
            Return _HostControl
        End Get
        Set(ByVal value As HostControl)
            _HostControl = value
        End Set
    End Property

    Private mStation As Station

    ''' <summary>
    ''' -1 means no previous station; any other value triggers an automatic lookup during Load.
    ''' </summary>
    Private _prevStationNbr As Integer = -1
    ''' <summary>Set PrevStationNbr to not default to look up that station during logon</summary>
    Public Property PrevStationNbr As Integer
        Get
            Return _prevStationNbr
        End Get
        Set(ByVal value As Integer)
            _prevStationNbr = value
        End Set
    End Property

    Private Sub frmLogOn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Drops the reference so the closed form no longer holds the host control.
        _HostControl = Nothing
    End Sub

    Private Sub frmLogOn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Each Tag holds a format string; a Tag of "Enter {0} Id" with LogOnType "Station"
            ' gives "Enter Station Id". A missing Tag makes String.Format throw, which the Catch
            ' logs.
            EnterIdLabel.Text = String.Format(CStr(EnterIdLabel.Tag), _LogOnType)
            LookUpButton.Text = String.Format(CStr(LookUpButton.Tag), _LogOnType)
            NameLabel.Text = String.Format(CStr(NameLabel.Tag), _LogOnType)
            NameValueLabel.Text = String.Empty

            ' look up the previous station if one was given
            If _prevStationNbr <> -1 Then
                UserIdTextBox.Text = _prevStationNbr.ToString
                ' Reuses the click handler directly; on a match it closes the form while it is
                ' still loading.
                LookUpButton_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            LogError(LogLevel.Error, "Error in {0}.  Message: {1}: {2}", Me.Name, "Could not open", ex.Message)
        End Try

    End Sub

    Private Sub frmLogOn_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Focus is set here rather than in Load because controls cannot take focus before the form
        ' is visible.
        UserIdTextBox.Focus()
        UserIdTextBox.SelectAll()
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Close()
    End Sub

    Private Sub LookUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LookUpButton.Click

        Try
            ' Cleared first so a failed lookup cannot leave a station from an earlier call in the
            ' ByRef result.
            mStation = Nothing
            If _HostControl.LookupStation(UserIdTextBox.Text.Trim, mStation) Then
                [Shared].CurrentStation = mStation
                [Shared].LastRecord = [Shared].CurrentStation.Name
                [Shared].LastScan = [Shared].CurrentStation.StationNum.ToString
                ' Scales misc_int2 by 1000, so a value of 5 gives a RetryCount of 5000.
                [Shared].RetryCount = [Shared].CurrentStation.misc_int2 * 1000
                NameValueLabel.Text = [Shared].LastRecord
                [Shared].FillDisplayList(mStation)
                Me.Close()
                Return
            End If

            ' station look up failed
            Dim result As MsgBoxResult = MsgBox("Station not found.", MsgBoxStyle.Exclamation, "Log On")
            ' A failed lookup clears the shown name and the shared station so no earlier station
            ' stays active.
            NameValueLabel.Text = String.Empty
            [Shared].LastRecord = String.Empty
            [Shared].LastScan = String.Empty
            [Shared].CurrentStation = Nothing
            UserIdTextBox.Focus()
            UserIdTextBox.SelectAll()

        Catch ex As Exception
            LogError(LogLevel.Error, "Error in {0}.  Message: {1}: {2}", Me.Name, "Could not open", ex.Message)
        End Try
    End Sub

    Private Sub LogOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffButton.Click

        Try
            ' Log off resets the shared state, including RetryCount, and shows "-" as the name.
            [Shared].CurrentStation = Nothing
            [Shared].LastRecord = String.Empty
            [Shared].LastScan = String.Empty
            [Shared].RetryCount = 0
            NameValueLabel.Text = "-"
        Catch ex As Exception
            LogError(LogLevel.Error, "Error in {0}.  Message: {1}: {2}", Me.Name, "Could not open", ex.Message)
        End Try
    End Sub

End Class
End Namespace
