' Options dialog for a station, laid out on tabs for general settings, the RG900 RFID reader,
' security passwords and license activation, with menu buttons on the side. The constructor runs
' the designer setup, stores whether the dialog is view-only, and then attaches the form's handler
' methods to the controls' click, checked-changed and enter events. The four menu buttons share
' one click handler, several text boxes share one Enter handler, and moving the form triggers
' repositioning of the on-screen keyboard button. Dispose releases the designer's component
' container before the base form disposes.
Imports RenleTro
Imports RenleTro.RFID
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.Windows.Forms

Namespace VisibilityStation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls that InitializeComponent creates and places; they stay Nothing until that call has
    ''' run.
    ''' </summary>
    Friend WithEvents lblOptionName As System.Windows.Forms.Label
    Friend WithEvents lblSeparator As System.Windows.Forms.Label
    Friend WithEvents tabActivation As System.Windows.Forms.TabPage
    Friend WithEvents lblActivationCode As System.Windows.Forms.Label
    Friend WithEvents txtActivationCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseKey As System.Windows.Forms.TextBox
    Friend WithEvents lblLicenseKey As System.Windows.Forms.Label
    Friend WithEvents btnCheckLicense As System.Windows.Forms.Button
    Friend WithEvents tabRG900RFID As System.Windows.Forms.TabPage
    Friend WithEvents lblRG900SerialNumber As System.Windows.Forms.Label
    Friend WithEvents cboRG900SerialNumber As System.Windows.Forms.ComboBox
    Friend WithEvents lblRG900Power As System.Windows.Forms.Label
    Friend WithEvents txtRG900Power As System.Windows.Forms.TextBox
    Friend WithEvents lblRG900PowerUoM As System.Windows.Forms.Label
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tbcOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabSecurity As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurrentPassword As System.Windows.Forms.Label
    Friend WithEvents btnSetNewPassword As System.Windows.Forms.Button
    Friend WithEvents txtNewPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents lblNewPassword2 As System.Windows.Forms.Label
    Friend WithEvents txtNewPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents lblNewPassword1 As System.Windows.Forms.Label
    Friend WithEvents txtCurrentPassword As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword2Current As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword2New1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPassword2New2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSetNewPassword2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tlpMenu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSecurity As System.Windows.Forms.Button
    Friend WithEvents btnRG900RFID As System.Windows.Forms.Button
    Friend WithEvents btnGeneral As System.Windows.Forms.Button
    Friend WithEvents cbEnableVerboseLogging As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents oskbOptions As RenleTro.OnScreenKeyboardButton
    Friend WithEvents lblHostIPAdrs As System.Windows.Forms.Label
    Friend WithEvents txtHostIPAdrs As System.Windows.Forms.TextBox
    Friend WithEvents btnActivation As System.Windows.Forms.Button
    Friend WithEvents lblValidLicense As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSQLConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents btnSQLTest As System.Windows.Forms.Button
    Friend WithEvents cbxUseMultiAntenna As System.Windows.Forms.CheckBox
    Friend WithEvents chkReWMJ As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Protected so derived forms can reach it; nothing in the constructor assigns it, so it holds
    ''' Nothing until other code sets it.
    ''' </summary>
    Protected mReaderLicChk As M5eControl

    ''' <summary>
    ''' Starts as Nothing, meaning no tab has been recorded as selected when the form opens.
    ''' </summary>
    Private _selectedTab As System.Windows.Forms.TabPage = Nothing
    Private _viewOnly As Boolean = True

    ' added ReaderLicense check Bug #196 
    Private _formValidator As FormValidator

    ''' <summary>
    ''' A public field, so a caller sets it on the instance after construction; it is False unless
    ''' set.
    ''' </summary>
    Public ShowLicenseTab As Boolean = False


    ''' <summary>
    ''' InitializeComponent must come first, since every AddHandler below reads a control field that
    ''' would still be Nothing and throw a NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal ViewOnly As Boolean)

        ' This call is required by the designer.
        InitializeComponent()
        ' The ViewOnly flag is stored in _viewOnly. While InitializeComponent runs, the field
        ' still holds its True default, and this line replaces it.
        _viewOnly = ViewOnly
        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnOK.Click, AddressOf btnOK_Click
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
        AddHandler btnSetNewPassword.Click, AddressOf btnSetNewPassword_Click
        ' The license check button goes to ApplyOptionsAndConnect and not to a handler of its own.
        AddHandler btnCheckLicense.Click, AddressOf ApplyOptionsAndConnect
        ' btnSetNewPassword2 and btnSQLTest both go to the same handler.
        AddHandler btnSetNewPassword2.Click, AddressOf HandleNoOpClick
        AddHandler btnSQLTest.Click, AddressOf HandleNoOpClick
        ' One handler serves all four menu buttons, and it receives the clicked button as sender.
        For Each menuButton As Button In {btnActivation, btnSecurity, btnRG900RFID, btnGeneral}
            AddHandler menuButton.Click, AddressOf HandleButtonClick
        Next
        ' Verbose logging has its own handler, while the two checkboxes below share
        ' ApplyCheckBoxChoice.
        AddHandler cbEnableVerboseLogging.CheckedChanged, AddressOf ApplyToggleState
        AddHandler cbxUseMultiAntenna.CheckedChanged, AddressOf ApplyCheckBoxChoice
        AddHandler chkReWMJ.CheckedChanged, AddressOf ApplyCheckBoxChoice
        ' Enter fires when a box gains focus, not when its text changes. txtSQLConnectionString
        ' and the GroupBox2 password boxes are not in this list, so focusing them does not call
        ' this handler.
        For Each box As TextBox In {txtHostIPAdrs, txtRG900Power, txtLicenseKey, txtActivationCode, txtCurrentPassword, txtNewPassword1, txtNewPassword2}
            AddHandler box.Enter, AddressOf OnConfigTextChanged
        Next
        ' Moving the form calls PositionKeyboardButton each time its location changes.
        AddHandler Me.Move, AddressOf PositionKeyboardButton
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so the component container is
        ' released on that path alone and never from the finalizer.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base form is disposed in both cases, after the components have been released.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
