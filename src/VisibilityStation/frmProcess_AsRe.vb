' Holds the designer-side half of a Windows Forms window: its constructor, its Dispose override,
' the control fields, and the instance state the rest of the class works with. The controls
' include a status strip with reader, host and printer labels; four timers; a set of action
' buttons; and twenty caption/value label pairs. Field initializers run before the constructor
' body, so every state field below already holds its starting value when InitializeComponent
' builds the controls. ApplyFormDefaults then runs on a form whose controls already exist.
Namespace VisibilityStation
Partial Public Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must come first because ApplyFormDefaults receives the form after its
    ''' controls have been created and added.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        App2.WinFormsStartup.ApplyFormDefaults(Me)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose runs even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True), not when the
            ' runtime finalizes the form.
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses elsewhere in the class bind to
    ''' them, and assigning a new control to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents sslblRFID As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssReaderStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sslblHost As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssHostStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblStation As System.Windows.Forms.Label
    ''' <summary>
    ''' These four timers drive the flashing and message behaviour; each one raises Tick only while
    ''' it is enabled.
    ''' </summary>
    Friend WithEvents tmrFlash As System.Windows.Forms.Timer
    Friend WithEvents tmrMsg As System.Windows.Forms.Timer
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents pnlErrorMsg As System.Windows.Forms.Panel
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents tmrErrorFlash As System.Windows.Forms.Timer
    Friend WithEvents tmrClearLastTag As System.Windows.Forms.Timer
    Friend WithEvents btnRemake As System.Windows.Forms.Button
    Friend WithEvents btnRework As System.Windows.Forms.Button
    Friend WithEvents btnReject As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnClearScreen As System.Windows.Forms.Button
    Friend WithEvents sslblPrinter As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sslblPrinterStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnCalibratePrinter As System.Windows.Forms.Button
    ''' <summary>
    ''' There are twenty lblDnn/lblValDnn pairs, numbered 01 to 20, one pair per display row.
    ''' </summary>
    Friend WithEvents lblD01 As System.Windows.Forms.Label
    Friend WithEvents lblValD01 As System.Windows.Forms.Label
    Friend WithEvents lblD02 As System.Windows.Forms.Label
    Friend WithEvents lblValD02 As System.Windows.Forms.Label
    Friend WithEvents lblD03 As System.Windows.Forms.Label
    Friend WithEvents lblValD03 As System.Windows.Forms.Label
    Friend WithEvents lblD04 As System.Windows.Forms.Label
    Friend WithEvents lblValD04 As System.Windows.Forms.Label
    Friend WithEvents lblD05 As System.Windows.Forms.Label
    Friend WithEvents lblValD05 As System.Windows.Forms.Label
    Friend WithEvents lblD06 As System.Windows.Forms.Label
    Friend WithEvents lblValD06 As System.Windows.Forms.Label
    Friend WithEvents lblD07 As System.Windows.Forms.Label
    Friend WithEvents lblValD07 As System.Windows.Forms.Label
    Friend WithEvents lblD08 As System.Windows.Forms.Label
    Friend WithEvents lblValD08 As System.Windows.Forms.Label
    Friend WithEvents lblD09 As System.Windows.Forms.Label
    Friend WithEvents lblValD09 As System.Windows.Forms.Label
    Friend WithEvents lblD10 As System.Windows.Forms.Label
    Friend WithEvents lblValD10 As System.Windows.Forms.Label
    Friend WithEvents lblD11 As System.Windows.Forms.Label
    Friend WithEvents lblValD11 As System.Windows.Forms.Label
    Friend WithEvents lblD12 As System.Windows.Forms.Label
    Friend WithEvents lblValD12 As System.Windows.Forms.Label
    Friend WithEvents lblD13 As System.Windows.Forms.Label
    Friend WithEvents lblValD13 As System.Windows.Forms.Label
    Friend WithEvents lblD14 As System.Windows.Forms.Label
    Friend WithEvents lblValD14 As System.Windows.Forms.Label
    Friend WithEvents lblD15 As System.Windows.Forms.Label
    Friend WithEvents lblValD15 As System.Windows.Forms.Label
    Friend WithEvents lblD16 As System.Windows.Forms.Label
    Friend WithEvents lblValD16 As System.Windows.Forms.Label
    Friend WithEvents lblD17 As System.Windows.Forms.Label
    Friend WithEvents lblValD17 As System.Windows.Forms.Label
    Friend WithEvents lblD18 As System.Windows.Forms.Label
    Friend WithEvents lblValD18 As System.Windows.Forms.Label
    Friend WithEvents lblD19 As System.Windows.Forms.Label
    Friend WithEvents lblValD19 As System.Windows.Forms.Label
    Friend WithEvents lblD20 As System.Windows.Forms.Label
    Friend WithEvents lblValD20 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Each ReadInt32 initializer takes its starting value from an integer key, and every key in
    ''' this block is distinct.
    ''' </summary>
    Private _rowSpacing As Integer = App2.EmbeddedResourceReader.ReadInt32(9604)
    Public mHostCtrl As RenleTro.CabineTRACK.Omega.HostControl
    ''' <summary>
    ''' A Boolean field here is True for any nonzero value that is read, so a value of 1 gives True
    ''' and 0 gives False.
    ''' </summary>
    Private _isHostActive As Boolean = App2.EmbeddedResourceReader.ReadInt32(9608) <> 0
    ''' <summary>
    ''' The reader object is created with the form instance itself, unlike the Omega reader fields,
    ''' which are only assigned later.
    ''' </summary>
    Private _m5eReader As New M5eControl
    Private _isConnected As Boolean = App2.EmbeddedResourceReader.ReadInt32(9612) <> 0
    Private _savedFlagC As Boolean = App2.EmbeddedResourceReader.ReadInt32(9616) <> 0
    Private _deviceSerial As String = String.Empty
    ''' <summary>
    ''' CType converts the integer to the enum without a range check, so a value that matches no
    ''' named CtrlState member is still stored.
    ''' </summary>
    Private _controlState As M5eControl.CtrlState = CType(App2.EmbeddedResourceReader.ReadInt32(9620), M5eControl.CtrlState)
    Private _savedFlagD As Boolean = App2.EmbeddedResourceReader.ReadInt32(9624) <> 0
    Private _omegaReader As RenleTro.CabineTRACK.Omega.OMEGA128
    ''' <summary>
    ''' Both _tagManager and _backupReader start as Nothing, so code that uses them has to handle
    ''' the case where they were never assigned.
    ''' </summary>
    Private _tagManager As RFIDTagManager = Nothing
    Private _savedLevel As Integer = App2.EmbeddedResourceReader.ReadInt32(9628)
    Private _savedFlagE As Boolean = App2.EmbeddedResourceReader.ReadInt32(9632) <> 0
    Private _isInitialized As Boolean = App2.EmbeddedResourceReader.ReadInt32(9636) <> 0
    Private _clearScrnDisplay As Integer = App2.EmbeddedResourceReader.ReadInt32(9640)
    Private _reworkRecord As RenleTro.CabineTRACK.Omega.WhyReworkRecord
    Private _currentStation As RenleTro.CabineTRACK.Omega.OMEGA128
    Private _backupReader As RenleTro.CabineTRACK.Omega.OMEGA128 = Nothing
    ''' <summary>
    ''' These strings start as String.Empty rather than Nothing, so their members can be called
    ''' before any other assignment.
    ''' </summary>
    Private _serialText As String = String.Empty
    Private _observationSource As String = String.Empty
    Private _lastMessage As String = String.Empty
    Private _dailyRecord As RenleTro.CabineTRACK.Omega.DailyRecord
    ''' <summary>
    ''' The three sound players have no initializer and stay Nothing until they are assigned.
    ''' </summary>
    Private _beepSound As System.Media.SoundPlayer
    Private _alarmSoundPlayer As System.Media.SoundPlayer
    Private _alertSound As System.Media.SoundPlayer
    ''' <summary>
    ''' These Public Const values are compile-time UInteger constants (the UI suffix types the
    ''' literals), so other code can refer to them through the class name without an instance.
    ''' </summary>
    Public Const GEMINI_UHF_PID As UInteger = 67348009UI
    Public Const M6e_DevKit_PID As UInteger = 67348010UI
End Class
End Namespace
