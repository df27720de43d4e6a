' Replaces the RenleTro message texts and small form-side helpers the process screens call:
' LocalizedStrings, ControlResources, the business-layer logger and feedback texts, the label font
' settings and the RFID system start-up. Written from their callers in src/.
Imports RenleTro.Logger

Namespace RenleTro

    Public Class LocalizedStrings
        Public Shared ReadOnly ERR_NotSameHopperTagScanned As String = "Observation for a tag scanned at {0}"
        Public Shared ReadOnly TXT_LatestEPC As String = "Latest EPC not recorded at site "
        Public Shared ReadOnly ERR_TagEPC As String = "Tag manager could not release EPC {0}"
        Public Shared ReadOnly ERR_HandleNewProcess As String = "Failed to handle the new process: "
    End Class

End Namespace

Namespace RenleTro.ControlObjects

    Public Class ControlResources
        Public Shared ReadOnly Printer_ReadyText As String = "Printer Ready"
        Public Shared ReadOnly Printer_NotReadyText As String = "Printer Not Ready"
    End Class

End Namespace

Namespace RenleTro.CabineTRACK.Omega

    ''' <summary>The font of the labels the process screen makes for its display list.</summary>
    Public Module LabelSettings
        Public Const cSETTINGSLABELPFFONT As String = "Microsoft Sans Serif"
        Public Const cSETTINGSLABELPFFONTSZ As Single = 9.75F
        Public Const cSETTINGSLABELPFFONTSTYLE As FontStyle = FontStyle.Bold
    End Module

End Namespace

Namespace RenleTro.CabineTRACK.Omega.BusinessLogic

    Public Class Logger
        ''' <summary>Writes an entry under a category, followed by its arguments.</summary>
        Public Shared Sub Write(level As LogLevel, category As String, ParamArray args As Object())
            RenleTro.Logger.Logger.Log(level, category, args)
        End Sub
    End Class

    Public Class Culture
        Private Shared ReadOnly Texts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"readerc", "Reader connected"}, {"readerd", "Reader disconnected"}}

        ''' <summary>The feedback text for a key; the key itself when there is none.</summary>
        Public Shared Function GetFeedbackText(key As String) As String
            Dim text As String = Nothing
            Return If(Texts.TryGetValue(key, text), text, key)
        End Function
    End Class

End Namespace

Namespace RenleTro.RFID.EPCglobal

    Public Class Initializer
        ''' <summary>Starts the RFID system: lists the readers on the USB bus in the log.</summary>
        Public Shared Sub StartupRFIDSystem()
            Dim devices As List(Of RenleTro.FTDI.FTDI.DeviceInfo) = Nothing
            RenleTro.FTDI.FTDI.ListDevices(devices, Nothing)
            RenleTro.Logger.Logger.Log(LogLevel.Info, "RFID system started: {0} reader(s) on the USB bus: {1}", devices.Count,
                                       String.Join(", ", devices.Select(Function(d) d.SerialNumber)))
        End Sub
    End Class

    Public Class Startup
        ''' <summary>Ties the RFID system to the screen that uses it (logged).</summary>
        Public Shared Sub InitializeRFIDSystem(owner As Form)
            RenleTro.Logger.Logger.Log(LogLevel.Info, "RFID system initialized for {0}", owner.Name)
        End Sub
    End Class

End Namespace
