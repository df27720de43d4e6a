' Records tag scans as process observations, refreshes the form's device group boxes from the
' daily record, and opens and closes the M5e RFID reader. Observations are published through
' mHostCtrl. On a failed publish, the EPC is dropped from _tagManager and lblMsg turns red.
' FindDeviceSerialNumber fills _deviceSerial, which ConnectReader applies to a new reader only
' when it is non-empty, so it should run first. ConnectReader and DisconnectReader share _reader,
' and each one drops the current instance before replacing or releasing it.
Imports App2
Imports RenleTro
Imports RenleTro.CabineTRACK.Omega
Imports RenleTro.RFID.ThingMagic

Namespace VisibilityStation
Partial Public Class frmProcess
	Inherits System.Windows.Forms.Form

    Private Sub RecordObservation(ByVal serialNumber As OMEGA128, ByVal epc As String)

        Try

            ' the process station does not publish its own observations
			If [Shared].CurrentStation.StationNum <> 2 Then

				Logger.Log(Logger.LogLevel.Error, LocalizedStrings.ERR_NotSameHopperTagScanned, _
                    Me.Name, "", "")

                ' The observation is stamped with the local time when it is built here, with its
                ' rule and task set to Ignore.
                Dim obs = TagObservation.CreateTagObservation(DateTime.Now, serialNumber, [Shared].CurrentStation.StationNum, epc, TagObservation.Rules.Ignore, TagObservation.Tasks.Ignore, TagObservation.ObservationType.Process)
				If mHostCtrl.PublishTagObservation(obs) Then

                    lblMsg.ForeColor = SystemColors.ControlText
                    lblMsg.Text = ""

                    ' DoEvents lets the cleared label repaint before control returns.
                    Application.DoEvents()

				Else

					lblMsg.ForeColor = Color.Red
					lblMsg.Text = String.Concat(LocalizedStrings.TXT_LatestEPC, mHostCtrl.RFIDCollectionSiteId)

                    Try
                        ' make sure the tag manager agrees
                        _tagManager.Remove(epc)
                    Catch ex As Exception
                        Logger.Log(Logger.LogLevel.Error, LocalizedStrings.ERR_TagEPC, epc)
                    End Try

					' This repaints the red message before its colour is reset to normal; the
					' message text itself is left in place.
					Application.DoEvents()

					lblMsg.ForeColor = SystemColors.ControlText

                End If

            End If

        Catch ex As Exception

            ' Any failure, including one thrown while publishing, is logged and swallowed, so the
            ' caller never sees it.
            Logger.Log(Logger.LogLevel.Error, "Exception with {1}{0}{2}", _
                Me.Name, LocalizedStrings.ERR_HandleNewProcess, ex.Message)

		End Try

	End Sub

	Private Sub UpdateControlsForTags()

		Try

			' Every display item is checked against every direct child control by name. For
			' example, item "A" updates only the control named grpDevice_A. Controls nested inside
			' containers are not searched.
			For Each s As String In [Shared].DisplayItems

				For Each c As Control In Controls

					' The inner Try stops one bad control from ending the loop, for example a Tag
					' that does not convert to Integer.
					Try

						If c.Name = String.Format("grpDevice_{0}", s) Then

							c.Text = [Shared].GetRecordField(s, _dailyRecord)
							c.Width = CInt(c.Tag) * 1

						End If

					Catch ex As Exception

						Logger.Log(Logger.LogLevel.Error, "Exception with {1}{0}{2}", Me.Name, "", ex.Message)

					End Try

				Next

			Next

		Catch ex As Exception

			Logger.Log(Logger.LogLevel.Error, "Exception with {1}{0}{2}", Me.Name, LocalizedStrings.ERR_HandleNewProcess, ex.Message)

		End Try

	End Sub


	''' <summary>
	''' This has the EventHandler shape, so it can be attached to an event as well as called
	''' directly.
	''' </summary>
	Private Sub ResetStatusDisplay(ByVal sender As Object, ByVal e As EventArgs)

        ' clear process control labels
        lblMsg.ForeColor = SystemColors.ControlText
        lblMsg.Text = String.Empty

        pnlErrorMsg.Visible = False
        lblError.Text = String.Empty

        tmrErrorFlash.Enabled = False
        tmrMsg.Enabled = True
	End Sub

#Region " M5e RFID Functions "


	Private Sub FindDeviceSerialNumber()

		Try

			Dim devices As List(Of RenleTro.FTDI.FTDI.DeviceInfo) = Nothing

			Dim status As RenleTro.FTDI.FTDI.StatusCode = RenleTro.FTDI.FTDI.StatusCode.IOError

			' ListDevices fills devices and status by reference. A False result leaves
			' _deviceSerial untouched.
			If RenleTro.FTDI.FTDI.ListDevices(devices, status) Then

				' When several matching devices are attached, the last one listed wins. If none
				' match, _deviceSerial keeps its earlier value.
				For Each d As RenleTro.FTDI.FTDI.DeviceInfo In devices

					If d.ID = RenleTro.FTDI.FTDI.UM245R OrElse d.ID = RenleTro.FTDI.FTDI.TMUSBSERIAL Then

						_deviceSerial = d.SerialNumber

					End If

				Next

			End If

		Catch ex As Exception

			Logger.Log(Logger.LogLevel.Error, "Exception with {1}{0}{2}", Me.Text, "", ex.Message)

		End Try

	End Sub

	Private Sub ConnectReader()

		Try

            ' Any previous reader is disabled and released first, so only one instance is held.
            ' The 500 ms pause runs even when the old reader was not connected.
            If _reader IsNot Nothing Then

                If Me._reader.IsConnected Then

                    Me._reader.Disable(1000)

                End If

                Threading.Thread.Sleep(500)

                _reader = Nothing

			End If


            _reader = New M5eControl()

            SubscribeEvents()

            ' If the new reader reports connected at once, read mode 1 is set and the method
            ' returns. It skips the serial, baud rate, read time, antenna and monitoring setup.
            ' _isConnected becomes True only when SetReadMode succeeds.
            If Me._reader.IsConnected Then

                If Me._reader.SetReadMode(1) Then

                    _isConnected = True
                    Return

                End If

                Return

            End If

			' Otherwise the reader is configured from _deviceSerial and App.Configuration before
			' monitoring starts.
			If _deviceSerial <> String.Empty Then

				Me._reader.SerialNumber = _deviceSerial

			End If

			Me._reader.BaudRate = App.Configuration.BaudRate
			Me._reader.ReadTimeUS = App.Configuration.ReadTimeUS
			Me._reader.Antenna = RenleTro.RFID.ThingMagic.Antennas.Antenna1

			Me._reader.StartMonitoring()

		Catch ex As Exception

			Logger.Log(Logger.LogLevel.Exception, "Exception with {1}{0}{2}", Me.Text, "", ex.Message)

		End Try

	End Sub

	Private Sub DisconnectReader()

		Try

			' When a tag read is in progress, the view is reset first.
			If _readerState = M5eControl.CtrlState.ReadingTag Then

				InitializeView()

			End If

			' Fallback handlers are subscribed before the reader is released.
			SubscribeFallbackEvents()

			If _reader IsNot Nothing Then

				If Me._reader.IsConnected Then

					Me._reader.SetReadMode(0)

				End If

				' IsConnected is checked again after SetReadMode(0). The pause and Disable run
				' only if the reader is still connected.
				If Me._reader.IsConnected Then

					Threading.Thread.Sleep(500)
					Me._reader.Disable(1000)

				End If

				' _reader is cleared here, while _isConnected is left unchanged.
				_reader = Nothing

			End If

		Catch ex As Exception

			Logger.Log(Logger.LogLevel.Error, "Exception with {1}{0}{2}", Me.Text, "", ex.Message)

		End Try

	End Sub


#End Region


End Class
End Namespace
