' Event handlers for an options form: menu buttons switch their highlight and tab, an on-screen
' keyboard follows the edited text box and sits under the form, toggles change their look, and
' applying options saves a license key and reopens the reader. mReaderLicChk is shared across
' calls, and each apply replaces it. Tab-name offsets, image indexes, delays and the antenna all
' come from integers read through App2.EmbeddedResourceReader.
Imports Westwind.Utilities
Imports Westwind.Utilities.Configuration
Imports RenleTro.RFID.ThingMagic

Namespace VisibilityStation
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches depth-first with trimmed names and returns Nothing when no control matches. A
    ''' direct child always wins over a deeper match, even when that match sits under an earlier
    ''' sibling.
    ''' </summary>
    Private Function FindControlByName(ByVal parent As Control, ByVal controlName As String) As Control

        For Each child As Control In parent.Controls
            If child.Name.ToString().Trim() = controlName.Trim() Then
                Return child
            End If
        Next
        For Each container As Control In parent.Controls
            Dim found As Control = FindControlByName(container, controlName)
            If Not found Is Nothing Then
                Return found
            End If
        Next

        Return Nothing
    End Function

    Private Function FormatTabTitle(ByVal tabPage As TabPage) As String
        ' Substring throws ArgumentOutOfRangeException when the tab name is shorter than the
        ' offset that was read.
        Return App2.ResourceStrings.GetString(8434) & tabPage.Name.Substring(App2.EmbeddedResourceReader.ReadInt32(5604))
    End Function

    Private Sub HandleButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        ' A sender that is not a Button becomes Nothing, so all buttons are reset and none is
        ' selected.
        Dim clickedButton As Button = TryCast(sender, Button)
        UpdateButtonStates(clickedButton)
    End Sub

    Private Sub UpdateButtonStates(ByVal selectedButton As Button)
        ' Every child of tlpMenu must be a Button. Resetting them all first leaves at most one
        ' gold button.
        For Each layoutButton As Button In tlpMenu.Controls
            layoutButton.BackColor = Color.LightGray
        Next
        If Not selectedButton Is Nothing Then
            selectedButton.BackColor = Color.Gold
            SelectTabForButton(selectedButton)
        End If
    End Sub

    Private Shared Function ClampTimeSpan(ByVal value As TimeSpan) As TimeSpan
        ' Days and milliseconds are dropped and the seconds are replaced. For example,
        ' 1.02:30:45.500 keeps only 2 hours and 30 minutes.
        Return New TimeSpan(value.Hours, value.Minutes, App2.EmbeddedResourceReader.ReadInt32(5608))
    End Function

    Private Sub ApplyToggleState(ByVal sender As Object, ByVal e As EventArgs)
        If cbEnableVerboseLogging.Checked Then
            cbEnableVerboseLogging.ImageIndex = App2.EmbeddedResourceReader.ReadInt32(5612)
        Else
            cbEnableVerboseLogging.ImageIndex = App2.EmbeddedResourceReader.ReadInt32(5616)
        End If
    End Sub

    Private Sub OnConfigTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim senderBox As TextBox = DirectCast(sender, TextBox)
        ' The text box that raised the event becomes the keyboard's target.
        oskbOptions.ReadOnlyTextBox = sender
    End Sub


    Private Sub PositionKeyboardButton(ByVal sender As Object, ByVal e As EventArgs)
        ' The keyboard goes at the form's left edge, just below its bottom. For example, Top 100
        ' and Height 400 give y = 500.
        oskbOptions.SetKeyboardLocation(Left, Top + Height)
    End Sub

    Private Sub ApplyOptionsAndConnect(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Blank or whitespace-only input keeps the saved key; otherwise the untrimmed text is
            ' stored and written.
            If txtLicenseKey.Text.Trim() <> "" Then
                App.Configuration.LicenseKey = txtLicenseKey.Text
                App.Configuration.Write()
            End If
            ' The old reader is closed and released before a new one is made for the saved reader,
            ' so this method never leaves two controls open on it.
            If Not mReaderLicChk Is Nothing Then
                If mReaderLicChk.IsConnected Then
                    mReaderLicChk.Disable(1000)
                End If
                ' Pauses after disabling the reader and before dropping the reference.
                System.Threading.Thread.Sleep(App2.EmbeddedResourceReader.ReadInt32(5628))
                mReaderLicChk = Nothing
            End If

            'open reader and verify license
            mReaderLicChk = New M5eControl(App.Configuration.RG900_SerialNumber)
            System.Threading.Thread.Sleep(App2.EmbeddedResourceReader.ReadInt32(5632))

            ' The antenna is set before monitoring starts, so the license check runs on it.
            mReaderLicChk.Antenna = CType(App2.EmbeddedResourceReader.ReadInt32(5636), Antennas)
            mReaderLicChk.StartMonitoring()
            Dim licensed As Boolean = mReaderLicChk.IsLicensed
        Catch ex As Exception
            'no feedback to user here
        End Try
    End Sub

    Private Sub ApplyCheckBoxChoice(ByVal sender As Object, ByVal e As EventArgs)
        Dim box As CheckBox = TryCast(sender, CheckBox)
        If Not box Is Nothing Then
            If box.Checked Then
                box.BackColor = Color.LightGreen
            Else
                box.BackColor = SystemColors.Control
            End If
        End If
    End Sub
End Class
End Namespace
