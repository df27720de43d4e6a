' Handles state reports from an M5eControl reader on this form. HandleStatusChange stores the new
' state in _controlState and logs it when it changes, sets tmrFlash for each state, and rebuilds
' the reader connection on Faulted or Stopped through DisconnectReader, an InstanceHolder0243 call
' and ConnectReader2. Idle calls ApplySettings while _isInitialized is False, and ApplySettings
' assigns that flag, which ties the two methods together. Each method catches its own exceptions
' and logs them through InstanceHolder82, so nothing is rethrown to the caller.
Imports App2

Namespace VisibilityStation
Partial Public Class frmProcess_AsRe
    Inherits System.Windows.Forms.Form

#Region "Globals"
#End Region

    ''' <summary>
    ''' Takes the same arguments as M5eControl.StatusChangeDelegate, so it can wrap itself in that
    ''' delegate for the re-dispatch below.
    ''' </summary>
    Private Sub HandleStatusChange(ByVal reader As M5eControl, ByVal state As M5eControl.CtrlState)
        Try
            ' When this check on the form is true, the same reader and state are passed back
            ' through InstanceHolder0563 with a delegate to this method, and this call returns
            ' without touching any state.
            If InstanceHolder392.Invoke(Me) Then
                Dim invokeArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(8948) - 1) {}
                invokeArgs(EmbeddedResourceReader.ReadInt32(8952)) = reader
                invokeArgs(EmbeddedResourceReader.ReadInt32(8956)) = state
                InstanceHolder0563.Invoke(Me, New M5eControl.StatusChangeDelegate(AddressOf HandleStatusChange), invokeArgs)
                Return
            End If

            ' Only a real transition is stored and logged, so a repeated report of the same state
            ' writes no log entry but still runs the Select below.
            If _controlState <> state Then
                _controlState = state
                Dim changeLevel As Integer = EmbeddedResourceReader.ReadInt32(8960)
                Dim changeMessage As String = ResourceStrings.GetString(9099)
                Dim changeArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(8964) - 1) {}
                changeArgs(EmbeddedResourceReader.ReadInt32(8968)) = InstanceHolder1353.Invoke(Me)
                changeArgs(EmbeddedResourceReader.ReadInt32(8972)) = ResourceStrings.GetString(4665)
                changeArgs(EmbeddedResourceReader.ReadInt32(8976)) = InstanceHolder1374.Invoke(state)
                InstanceHolder021.Execute(CType(changeLevel, RenleTro.Logger.LogLevel), changeMessage, changeArgs)
            End If

            ' Runs on every report, including repeats, so a repeated Faulted or Stopped report
            ' reconnects again.
            Select Case state
                Case M5eControl.CtrlState.Idle
                    InstanceHolder0253.Invoke(tmrFlash, EmbeddedResourceReader.ReadInt32(8980) <> 0)
                    Dim idleLevel As Integer = EmbeddedResourceReader.ReadInt32(8984)
                    Dim idleMessage As String = ResourceStrings.GetString(9164)
                    Dim idleArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(8988) - 1) {}
                    idleArgs(EmbeddedResourceReader.ReadInt32(8992)) = InstanceHolder1353.Invoke(Me)
                    idleArgs(EmbeddedResourceReader.ReadInt32(8996)) = ResourceStrings.GetString(4665)
                    InstanceHolder021.Execute(CType(idleLevel, RenleTro.Logger.LogLevel), idleMessage, idleArgs)
                    ' Settings are applied on Idle only while the flag is still False, because
                    ' ApplySettings is what assigns the flag.
                    If Not _isInitialized Then
                        ApplySettings()
                    End If

                Case M5eControl.CtrlState.Faulted
                    InstanceHolder0253.Invoke(tmrFlash, EmbeddedResourceReader.ReadInt32(9000) <> 0)
                    ' The serial is reloaded only when _deviceSerial is Nothing or fails the
                    ' InstanceHolder1055 check. It is then pushed to _m5eReader only if the
                    ' reader's own value is Nothing or fails the same check, so a serial the
                    ' reader already holds is not overwritten.
                    If _deviceSerial Is Nothing OrElse InstanceHolder1055.Execute(InstanceHolder0452.Invoke(_deviceSerial)) Then
                        LoadSerialNumber()
                        If InstanceHolder0322.Invoke(_m5eReader) Is Nothing OrElse InstanceHolder1055.Execute(InstanceHolder0452.Invoke(InstanceHolder0322.Invoke(_m5eReader))) Then
                            InstanceHolder0883.Invoke(_m5eReader, _deviceSerial)
                        End If
                    End If
                    ' Fixed order: drop the connection, run the InstanceHolder0243 call with a
                    ' resource value, then connect again through ConnectReader2.
                    DisconnectReader()
                    InstanceHolder0243.Execute(EmbeddedResourceReader.ReadInt32(9004))
                    ConnectReader2()

                ' Same reconnect sequence as Faulted, but without the serial refresh.
                Case M5eControl.CtrlState.Stopped
                    InstanceHolder0253.Invoke(tmrFlash, EmbeddedResourceReader.ReadInt32(9008) <> 0)
                    DisconnectReader()
                    InstanceHolder0243.Execute(EmbeddedResourceReader.ReadInt32(9012))
                    ConnectReader2()

                ' The reading and writing states only set the flash timer and leave the connection
                ' alone.
                Case M5eControl.CtrlState.ReadingTag
                    InstanceHolder0253.Invoke(tmrFlash, EmbeddedResourceReader.ReadInt32(9016) <> 0)

                Case M5eControl.CtrlState.WritingTag
                    InstanceHolder0253.Invoke(tmrFlash, EmbeddedResourceReader.ReadInt32(9020) <> 0)
            End Select
        Catch ex As Exception
            ' Logs the form value, a resource string and the exception value through
            ' InstanceHolder82, and does not rethrow, so a failed reconnect ends silently apart
            ' from the log entry.
            Dim errorLevel As Integer = EmbeddedResourceReader.ReadInt32(9024)
            Dim errorMessage As String = ResourceStrings.GetString(4069)
            Dim errorArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(9028) - 1) {}
            errorArgs(EmbeddedResourceReader.ReadInt32(9032)) = InstanceHolder1353.Invoke(Me)
            errorArgs(EmbeddedResourceReader.ReadInt32(9036)) = ResourceStrings.GetString(4665)
            errorArgs(EmbeddedResourceReader.ReadInt32(9040)) = SingletonHolder47.Invoke(ex)
            InstanceHolder82.Execute(CType(errorLevel, RenleTro.Logger.LogLevel), errorMessage, errorArgs)
        End Try
    End Sub

    Private Sub ApplySettings()
        Try
            ' The flag is assigned before the reader call, so an exception from Holder009 leaves
            ' it already set, and the Idle branch will not retry.
            _isInitialized = EmbeddedResourceReader.ReadInt32(9044) <> 0
            ' Compares the current state with a resource value and makes the reader call only when
            ' they differ.
            If _controlState <> EmbeddedResourceReader.ReadInt32(9048) Then
                Holder009.Invoke(_m5eReader, EmbeddedResourceReader.ReadInt32(9052))
            End If
        Catch ex As Exception
            Dim errorLevel As Integer = EmbeddedResourceReader.ReadInt32(9056)
            Dim errorMessage As String = ResourceStrings.GetString(4069)
            Dim errorArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(9060) - 1) {}
            errorArgs(EmbeddedResourceReader.ReadInt32(9064)) = InstanceHolder1353.Invoke(Me)
            errorArgs(EmbeddedResourceReader.ReadInt32(9068)) = ResourceStrings.GetString(4706)
            errorArgs(EmbeddedResourceReader.ReadInt32(9072)) = SingletonHolder47.Invoke(ex)
            InstanceHolder82.Execute(CType(errorLevel, RenleTro.Logger.LogLevel), errorMessage, errorArgs)
        End Try
    End Sub

    ''' <summary>
    ''' Calls Holder057 on _m5eReader, sets tmrFlash, and then passes two values to ssReaderStatus.
    ''' An exception at any step skips the steps after it and is logged.
    ''' </summary>
    Private Sub ConnectReader()
        Try
            Holder057.Invoke(_m5eReader)
            InstanceHolder0253.Invoke(tmrFlash, EmbeddedResourceReader.ReadInt32(9076) <> 0)
            InstanceHolder1282.Invoke(ssReaderStatus, Holder109.Execute())
            InstanceHolder1262.Invoke(ssReaderStatus, InstanceHolder0033.Execute())
        Catch ex As Exception
            Dim errorLevel As Integer = EmbeddedResourceReader.ReadInt32(9080)
            Dim errorMessage As String = ResourceStrings.GetString(4069)
            Dim errorArgs As Object() = New Object(EmbeddedResourceReader.ReadInt32(9084) - 1) {}
            errorArgs(EmbeddedResourceReader.ReadInt32(9088)) = InstanceHolder1353.Invoke(Me)
            errorArgs(EmbeddedResourceReader.ReadInt32(9092)) = ResourceStrings.GetString(4745)
            errorArgs(EmbeddedResourceReader.ReadInt32(9096)) = SingletonHolder47.Invoke(ex)
            InstanceHolder82.Execute(CType(errorLevel, RenleTro.Logger.LogLevel), errorMessage, errorArgs)
        End Try
    End Sub

End Class
End Namespace
