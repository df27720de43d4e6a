' Implements the station's options dialog. On load it enables or disables the pages and opens one
' of them. It also lists the connected FTDI 2232H devices as RG900 serial numbers, creates a
' FormValidator and copies App.Configuration into the controls. Side buttons map to tab pages by
' name, and SelectTab remembers the open page in _selectedTab. OK validates the host address and
' the RG900 power, writes them back to App.Configuration and saves it. Both OK and Cancel hide the
' on-screen keyboard and disable a connected mReaderLicChk.
#Region " Options "

Option Strict On
Option Explicit On


#End Region

#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports RenleTro.Windows.Forms
Imports RenleTro.FTDI

#End Region

Namespace VisibilityStation
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region " Local Variables "

#End Region

#Region " Controls "

#End Region

    ''' <summary>
    ''' Pages are enabled only while _viewOnly is False.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Calling the base first raises the Load event for any other handlers before the form's
        ' own setup runs.
        MyBase.OnLoad(e)
        lblVersion.Text = "" & My.Application.Info.Version.ToString()

        For Each c As Control In tbcOptions.TabPages
            ' Disabling a TabPage disables every control on it, so in view-only mode the values
            ' stay visible but cannot be edited.
            c.Enabled = (_viewOnly = False)
        Next

        ' SelectTab skips a page equal to _selectedTab, so clearing it here makes sure the first
        ' selection below always takes effect.
        _selectedTab = Nothing
        ' ShowLicenseTab picks which side button, and its page, is active on open: btnActivation
        ' when set, btnGeneral otherwise.
        If Not ShowLicenseTab Then
            Call UpdateButtonStates(btnGeneral)
            Call SelectTabForButton(btnGeneral)
        Else
            Call UpdateButtonStates(btnActivation)
            Call SelectTabForButton(btnActivation)
        End If

        Call LoadListItems()
        Call cboRG900SerialNumber.Items.Clear()
        Dim locDevices As List(Of FTDI.DeviceInfo) = Nothing
        Dim locStatus As FTDI.StatusCode = FTDI.StatusCode.FT_OK
        ' locDevices is only walked when GetDeviceInfoList reports success.
        If FTDI.GetDeviceInfoList(locDevices, locStatus) Then
            For Each devInfo As FTDI.DeviceInfo In locDevices
                If devInfo.ID = FTDI.DeviceID.FTDI2232H Then
                    ' Items.Add returns the new item's index, so the selection ends on the last
                    ' 2232H device found. LoadSettingsIntoControls then replaces that selection
                    ' with the configured serial.
                    cboRG900SerialNumber.SelectedIndex = cboRG900SerialNumber.Items.Add(devInfo.SerialNumber)
                End If
            Next
        End If

        ' The validator must exist before LoadSettingsIntoControls registers the text box
        ' validations on it.
        Me._formValidator = New FormValidator()
        AddHandler Me._formValidator.MovingFocusToControl, AddressOf Me.mValidator_MovingFocusToControl
        Call LoadSettingsIntoControls()

    End Sub

#Region " Methods / Functions "

    Private Sub LoadListItems()
        Dim locNames() As String
        locNames = IO.Ports.SerialPort.GetPortNames()
        ' Sorts the array in place with culture-aware string order; for example, COM10 sorts
        ' before COM2.
        Call Array.Sort(locNames, StringComparer.CurrentCulture)
    End Sub

    Private Sub btnSetNewPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Only hashes are compared and stored, so the configuration never receives the plain-text
        ' password.
        If PasswordHasher.HashPassword(txtCurrentPassword.Text) = App.Configuration.Password Then
            If txtNewPassword1.Text = txtNewPassword2.Text Then
                App.Configuration.Password = PasswordHasher.HashPassword(txtNewPassword1.Text)
                Dim locSaved As Boolean = App.Configuration.Write()
                ' Clears all three password fields once the new hash has been written.
                txtCurrentPassword.Text = Nothing
                txtNewPassword1.Text = Nothing
                txtNewPassword2.Text = Nothing
            Else
                Call MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            End If
        Else
            Dim locResult As System.Windows.Forms.DialogResult = MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End If

    End Sub

    Private Sub HandleNoOpClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Nothing is saved and the dialog stays open unless every validated field passes.
        If ValidateInputs() Then
            Call SaveSettings()
            Call oskbOptions.HideKeyboard()
            ' Setting DialogResult on a modal form closes it.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' The reader is disabled, with an argument of 1000, only while it is connected. The
            ' reference is dropped in every case.
            If mReaderLicChk IsNot Nothing AndAlso mReaderLicChk.IsConnected Then
                Call mReaderLicChk.Disable(1000)
            End If
            mReaderLicChk = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Cancel writes nothing to App.Configuration, so all edits made in the dialog are discarded.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call oskbOptions.HideKeyboard()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        If mReaderLicChk IsNot Nothing Then
            If mReaderLicChk.IsConnected Then
                Call mReaderLicChk.Disable(1000)
            End If
        End If
        mReaderLicChk = Nothing
    End Sub

    ''' <summary>
    ''' Handles the MovingFocusToControl event of the Validator control.
    ''' </summary>
    ''' <param name="Ctrl">The ctrl.</param>
    Public Sub mValidator_MovingFocusToControl(ByVal Ctrl As Control)

        ' If the control's parent is not a TabPage, TryCast yields Nothing and SelectTab does
        ' nothing. Passing no button makes SelectTab look the button up from the page title.
        Call SelectTab(TryCast(Ctrl.Parent, TabPage), Nothing)

    End Sub

    ''' <summary>
    ''' Loads the settings into the controls and configures the validation.
    ''' </summary>
    Private Sub LoadSettingsIntoControls()

        Me._formValidator.AddTextBoxStringValidation(txtHostIPAdrs, App.Configuration.HostIPAdrs)
        cbEnableVerboseLogging.Checked = App.Configuration.VerboseLoggingEnabled
        chkReWMJ.Checked = App.Configuration.RunStationAsReWMJ
        ' FindStringExact returns -1 when the configured serial is not in the list, for example
        ' when the device is unplugged, which leaves nothing selected.
        cboRG900SerialNumber.SelectedIndex = cboRG900SerialNumber.FindStringExact(App.Configuration.RG900_SerialNumber)
        Me._formValidator.AddTextBoxIntegerValidation(txtRG900Power, App.Configuration.RG900_TxPower_dBm, 1.0, 1000000.0, 0, False, True)
        cbxUseMultiAntenna.Checked = App.Configuration.UseMultiAntenna

    End Sub

    ''' <summary>
    ''' Loads the server settings.
    ''' </summary>
    Private Sub LoadServerSettings()

        Try
            txtActivationCode.Text = App.Configuration.ActivationKey
            txtLicenseKey.Text = App.Configuration.LicenseKey

        Catch generalException As Exception
            ' Any exception while reading the keys is shown to the user with its message instead
            ' of being raised.
            Dim locResult As MsgBoxResult = MsgBox("" & generalException.Message, MsgBoxStyle.YesNo, "")
        End Try

    End Sub

    ''' <summary>
    ''' Validates the form fields.
    ''' </summary>
    Private Function ValidateInputs() As Boolean

        ' Fields are checked in order, and the first failure returns False, so only one warning is
        ' shown per attempt.
        If Me._formValidator.Validate(txtHostIPAdrs) = False Then
            Dim locResult As System.Windows.Forms.DialogResult = MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

            ' Select the tab with the errors
            tbcOptions.SelectedTab = tbcOptions.TabPages("")
            txtHostIPAdrs.Focus()
            Return False
        End If

        If Me._formValidator.Validate(txtRG900Power) = False Then
            Dim locResult As System.Windows.Forms.DialogResult = MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

            ' Select the tab with the errors
            tbcOptions.SelectedTab = tbcOptions.TabPages("")
            txtRG900Power.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Saves the form data.
    ''' </summary>
    Private Sub SaveSettings()

        App.Configuration.HostIPAdrs = txtHostIPAdrs.Text
        App.Configuration.VerboseLoggingEnabled = cbEnableVerboseLogging.Checked
        App.Configuration.RunStationAsReWMJ = chkReWMJ.Checked
        ' Uses Text rather than SelectedItem, so an empty selection is saved as an empty serial.
        App.Configuration.RG900_SerialNumber = cboRG900SerialNumber.Text
        ' CInt is reached only from btnOK_Click after ValidateInputs has accepted txtRG900Power
        ' with its integer check.
        App.Configuration.RG900_TxPower_dBm = CInt(txtRG900Power.Text)
        App.Configuration.UseMultiAntenna = cbxUseMultiAntenna.Checked
        App.Configuration.Write()

    End Sub

    Private Sub SelectTabForButton(ByVal locButton As Button)
        If locButton Is Nothing Then Exit Sub

        ' Drops the first three characters of the button name to get the page name, so btnGeneral
        ' maps to a page named General. A name shorter than three characters would throw.
        Dim locTabPage As TabPage = TryCast(FindControlByName(Me.tbcOptions, "" & locButton.Name.Substring(3)), TabPage)

        Call SelectTab(locTabPage, locButton)

    End Sub

    Private Sub SelectTab(ByVal tabPage As TabPage, ByVal locButton As Button)

        If tabPage Is Nothing Then Exit Sub

        ' Object.Equals also handles a _selectedTab of Nothing, so selecting the same page twice
        ' does no work.
        If Object.Equals(tabPage, _selectedTab) Then
            Exit Sub
        End If

        Me.tbcOptions.SelectedTab = tabPage
        _selectedTab = tabPage

        If locButton Is Nothing Then
            ' When called from the validator, the matching side button in tlpMenu is found from
            ' the page's formatted title so the header can still show its caption.
            locButton = FindButtonByName(tlpMenu, FormatTabTitle(tabPage))
        End If

        If locButton IsNot Nothing Then
            lblOptionName.Text = locButton.Text & ""
        Else
            lblOptionName.Text = ""
        End If

    End Sub

    Private Function FindButtonByName(ByVal locPanel As TableLayoutPanel, ByVal locName As String) As Button
        ' A missing panel, or a match that is not a Button, both return Nothing.
        If locPanel Is Nothing Then Return Nothing
        Return TryCast(FindControlByName(locPanel, locName), Button)

    End Function

#End Region

End Class
End Namespace
