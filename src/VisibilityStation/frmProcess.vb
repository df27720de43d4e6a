' Declares the field-and-control part of a Windows Forms form that shows RFID reader and host
' status and a grid of caption/value labels. The fields hold a reader control, a host control,
' connection and startup flags, the current tag, a tag manager, a daily record and a sound player.
' Several integer, boolean and enum fields take their starting values from
' App2.EmbeddedResourceReader.ReadInt32 at fixed offsets. The constructor builds the controls
' first and then applies shared form defaults, and Dispose releases the component container before
' the base form.
Imports System.Threading
Imports RFID = RenleTro.RFID.EPCglobal
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.CabineTRACK.Omega
Imports System.ComponentModel
Imports System.Media

Namespace VisibilityStation
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for the form's non-visual components. Dispose releases it only when it is not
    ''' Nothing.
    ''' </summary>
    Private _components As IContainer
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents sslblRFID As ToolStripStatusLabel
    Friend WithEvents ssReaderStatus As ToolStripStatusLabel
    Friend WithEvents sslblHost As ToolStripStatusLabel
    Friend WithEvents ssHostStatus As ToolStripStatusLabel
    Friend WithEvents lblStation As Label
    Friend WithEvents tmrFlash As System.Windows.Forms.Timer
    Friend WithEvents tmrMsg As System.Windows.Forms.Timer
    Friend WithEvents lblMsg As Label
    Friend WithEvents btnExit As Button
    Friend WithEvents lblVersion As Label
    Friend WithEvents pnlErrorMsg As Panel
    Friend WithEvents lblError As Label
    Friend WithEvents tmrErrorFlash As System.Windows.Forms.Timer
    ''' <summary>
    ''' Twenty caption/value label pairs: lblDnn is the caption and lblValDnn holds the matching
    ''' value.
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

    ''' <summary>
    ''' Field initializers run before the constructor body, so these values are set before
    ''' InitializeComponent is called.
    ''' </summary>
    Private _rowSpacing As Integer = App2.EmbeddedResourceReader.ReadInt32(6980)
    Public mHostCtrl As HostControl
    ''' <summary>
    ''' Each boolean field read this way is True when the stored integer is nonzero and False when
    ''' it is zero.
    ''' </summary>
    Private _isHostActive As Boolean = App2.EmbeddedResourceReader.ReadInt32(6984) <> 0
    Private _reader As M5eControl = New M5eControl()
    Private _isConnected As Boolean = App2.EmbeddedResourceReader.ReadInt32(6988) <> 0
    Private _hasLogOption As Boolean = App2.EmbeddedResourceReader.ReadInt32(6992) <> 0
    Private _deviceSerial As String = String.Empty
    ''' <summary>
    ''' The integer read is cast straight to CtrlState, with no check that it matches a defined
    ''' member of the enum.
    ''' </summary>
    Private _readerState As M5eControl.CtrlState = CType(App2.EmbeddedResourceReader.ReadInt32(6996), M5eControl.CtrlState)
    Private _isStartupComplete As Boolean = App2.EmbeddedResourceReader.ReadInt32(7000) <> 0
    ''' <summary>
    ''' _currentTag, _tagManager, _dailyRecord and _soundPlayer start as Nothing, so code must
    ''' assign them before using them.
    ''' </summary>
    Private _currentTag As OMEGA128
    Private _tagManager As RFIDTagManager = Nothing
    Private _readCount As Integer = App2.EmbeddedResourceReader.ReadInt32(7004)
    Private _isTagReadEnabled As Boolean = App2.EmbeddedResourceReader.ReadInt32(7008) <> 0
    Private _clearScrnDisplay As Integer = App2.EmbeddedResourceReader.ReadInt32(7012)
    Private _lastTagId As String = String.Empty
    Private _dailyRecord As DailyRecord
    Private _soundPlayer As SoundPlayer

    ''' <summary>
    ''' These are public compile-time constants, unlike the resource-read fields above. Other code
    ''' can read them without creating a form.
    ''' </summary>
    Public Const GEMINI_UHF_PID As UInteger = 67348009UI
    Public Const M6e_DevKit_PID As UInteger = 67348010UI

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so that the controls already exist when the form is
        ' passed in.
        App2.WinFormsStartup.ApplyFormDefaults(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit dispose (disposing True), not when
            ' called from finalization.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
