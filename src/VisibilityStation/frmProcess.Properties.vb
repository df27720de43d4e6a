' Exposes a host control reference, an integer display setting and a read-only reader connection
' check. On closing, the form disconnects the reader, unsubscribes from connection status and
' drops its host control reference, logging any exception.
#Region " Imports "

Imports RenleTro.Logger
Imports RenleTro.Logger.Utilities

Imports RenleTro.CabineTRACK.Omega


#End Region ' Imports 

Namespace VisibilityStation

Partial Public Class frmProcess
    Inherits System.Windows.Forms.Form

#Region " Privates "

    Public Property HostControl As HostControl
        Get
            Return Me.mHostCtrl
        End Get
        Set(ByVal value As HostControl)
            Me.mHostCtrl = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the _clearScrnDisplay field with no range check, so zero or negative values are
    ''' stored as given.
    ''' </summary>
    Public Property ClearScrnDisplay As Integer
        Get
            Return Me._clearScrnDisplay
        End Get
        Set(value As Integer)
            Me._clearScrnDisplay = value
        End Set
    End Property

    ''' <summary>
    ''' Gives False when no reader exists, and otherwise the reader's own IsConnected value, so
    ''' callers need no null check.
    ''' </summary>
    Private ReadOnly Property IsSessionActive As Boolean
        Get
            Return If(Me._reader _
                            Is Nothing, False, Me._reader.IsConnected)
        End Get
    End Property

#End Region ' Privates 

#Region " Methods "

#Region " Form Events "

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        Try
            Dim sw = Stopwatch.StartNew

            ' The reader is disconnected while the connection status subscription is still in
            ' place.
            Me.DisconnectReader()
            Me.UnsubscribeConnectionStatus()

            If Me.mHostCtrl IsNot Nothing Then

                Me.mHostCtrl = Nothing

            End If

        Catch ex As Exception
            ' Any exception in the shutdown steps is logged, not rethrown, so the handler returns
            ' normally and the steps after the failing one are skipped.
            ReportError(LogLevel.Error, "Production.frmProcess", _
                Me, "Exception in {0} in Form_FormClosing: {1}", _
                    ex)
        End Try

    End Sub

#End Region ' Form Events

#End Region ' Methods 

End Class

#Region " Global Utilities "

#End Region ' Global Utilities

#Region " Enumerations "



#End Region ' Enumerations

End Namespace
