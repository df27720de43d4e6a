' Keeps this form connected to the station printer shared through App2.[Shared].Printer and shows
' its state on the status strip. InitializeConnection builds a PrinterControl from the configured
' IP address, subscribes to its connection-status event, loads the current station's display list
' and paints the first status. Status events are marshalled to the UI thread and repaint the label
' from IsConnected. SubscribePrinterStatus does the reverse: it unhooks the event, lets a
' connected printer go idle, disables it and clears the shared reference.
Option Explicit On

Imports RenleTro.Data
Imports System.Drawing.Printing
Imports RenleTro.Data.BusinessObjects
Imports VisibilityStation.frmScan
Imports VisibilityStation.Scanning
Imports RenleTro
Imports RenleTro.Utilities
Imports RenleTro.ControlObjects
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.RFID.Util
Imports System.Xml.Serialization
Imports VisibilityStation.Printing

Namespace VisibilityStation
Partial Public Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

#Region " Local Variables "
#End Region

#Region " Printing "
    Private Sub SubscribePrinterStatus()
        Try
            Try
                ' The inner Try absorbs the failure when the shared printer is already Nothing, so
                ' the rest of the release still runs.
                RemoveHandler App2.[Shared].Printer.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
            Catch ex As Exception
            End Try

            If App2.[Shared].Printer IsNot Nothing Then
                If App2.[Shared].Printer.IsConnected Then
                    ' Gives pending jobs up to 5000 ms to finish before the printer is disabled.
                    Dim idle As Boolean = App2.[Shared].Printer.WaitForIdle(5000)
                End If
            End If
            Threading.Thread.Sleep(500)
            If App2.[Shared].Printer IsNot Nothing Then
                If App2.[Shared].Printer.IsConnected Then
                    App2.[Shared].Printer.Disable(5000)
                End If
            End If
            ' With the reference cleared, the calls in OnFormShown and CalibrateClick do nothing
            ' and UpdateStatusDisplay reports not ready.
            App2.[Shared].Printer = Nothing
        Catch err As Exception
            ' On a failure the release stops here, so the shared reference is left as it was.
            Logger.LogMessage(Logger.LogLevel.Error, "Failed to release printer {0} in module {1}: {2}", Me.Name, "SubscribePrinterStatus", err.Message)
        End Try
    End Sub

    Private Sub OnConnectionStatusChanged(ByVal thePrinter As PrinterControl, ByVal IsReady As Boolean)

        ' The event can be raised on the printer's own thread; BeginInvoke queues the call without
        ' blocking that thread.
        If InvokeRequired Then
            'We've been called on the wrong thread, reinvoke this call on the correct thread.
            BeginInvoke(New PrinterControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged), thePrinter, IsReady)
        Else
            ' The IsReady argument is not used; the display reads IsConnected again instead.
            UpdateStatusDisplay()
        End If

    End Sub

    Private Sub UpdateStatusDisplay()
        Try
            Dim IsReady As Boolean = False
            If App2.[Shared].Printer IsNot Nothing Then
                ' A missing printer counts as not ready.
                IsReady = App2.[Shared].Printer.IsConnected
            End If

            sslblPrinterStatus.Text = If(IsReady, ControlResources.Printer_ReadyText, ControlResources.Printer_NotReadyText)
            sslblPrinterStatus.Image = If(IsReady, My.Resources.Resources.PrinterReady, My.Resources.Resources.PrinterNotReady)

        Catch err As Exception
            Logger.LogMessage(Logger.LogLevel.Error, "Failed to select printer {0} in module {1}: {2}", Me.Name, "UpdateStatusDisplay", err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the printer control for the station's printer, follows its status and loads the
    ''' station's print list. OnFormShown starts it.
    ''' </summary>
    Private Sub InitializeConnection()
        App2.[Shared].Printer = New PrinterControl(New ZebraConfig With {.IPAddress = App.Configuration.PrinterIPAddress})
        AddHandler App2.[Shared].Printer.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
        App2.[Shared].Printer.LoadDisplayList(App2.[Shared].CurrentStation)
        UpdateStatusDisplay()
    End Sub

    Private Sub OnFormShown(ByVal sender As Object, ByVal e As EventArgs)
        ' Needs App2.[Shared].Printer to be set before the form is shown; a station without a
        ' printer has none.
        App2.[Shared].Printer?.StartMonitoring()
    End Sub

    Private Sub CalibrateClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Does nothing when the station has no printer set.
        App2.[Shared].Printer?.CalibrateLabel()
    End Sub

#End Region


End Class
End Namespace
