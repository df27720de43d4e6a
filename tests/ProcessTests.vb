Imports App2
Imports RenleTro.CabineTRACK.Omega

Public Class ProcessTests

    ''' <summary>
    ''' Connects a REST host control to the configured host as user "station", waits until it
    ''' authenticates, and looks up the station. It then sets CurrentStation and the display list,
    ''' which the process screens read.
    ''' </summary>
    Private Shared Function LogOn(station As Integer) As HostControl
        Dim host = HostControlFactory.CreateHostControlREST(App.Configuration.HostAddress, "station", "FTVS0001-M6E-VS-0001")
        host.StartMonitoring()
        Assert.True(Stations.WaitFor(Function() host.IsAuthenticated))
        Dim found As Station = Nothing
        Assert.True(host.LookupStation(station.ToString(), found))
        [Shared].CurrentStation = found
        [Shared].FillDisplayList(found)
        Return host
    End Function

    <Fact>
    Public Sub TagReadSavesTheCargoAndAnUnknownTagShowsTheErrorPanel()
        ' One tag is in the field, and the shown process screen reads it.
        Using stations As New Stations("4F4D0000000000000000000000001234")
            Dim host = LogOn(1)
            Using form As New frmProcess With {.HostControl = host}
                form.Show()
                Assert.True(Stations.WaitFor(Function() stations.Received().Contains("OBSERVATION station=1 tag=1234")))
                Assert.Contains("CARGO omega=1234", stations.Received())
                Assert.Equal("", form.lblError.Text)

                ' Swaps the field for an EPC ending 9999. The test expects the host to refuse its
                ' cargo, which makes the error panel appear.
                IO.File.WriteAllText(stations.Field, "4F4D0000000000000000000000009999")
                Assert.True(Stations.WaitFor(Function() form.lblError.Text = "Unable to save cargo for tag 9999"))
                Assert.True(form.pnlErrorMsg.Visible)
                form.btnExit.PerformClick()
                ' Exit must hide the form; WaitFor pumps the UI until it does.
                Assert.True(Stations.WaitFor(Function() Not form.Visible))
            End Using
            host.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ReworkScreenRecordsTheObservationOfATagRead()
        Using stations As New Stations()
            Dim host = LogOn(5)
            ' The form is never shown. Instead, its private OnTagsRead handler is called once by
            ' reflection with one tag, so the check does not depend on reader timing.
            Using form As New frmProcess_AsRe With {.HostControl = host}
                Dim tags = New List(Of RenleTro.RFID.ThingMagic.C1G2.RFIDTag) From {New RenleTro.RFID.ThingMagic.C1G2.RFIDTag("4F4D0000000000000000000000001235")}
                GetType(frmProcess_AsRe).GetMethod("OnTagsRead", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {Nothing, tags})
                ' A single read must produce both a TAG request and an OBSERVATION for station 5.
                Assert.Contains("TAG omega=1235", stations.Received())
                Assert.Contains("OBSERVATION station=5 tag=1235", stations.Received())
            End Using
            host.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ReasonListNeedsOneRowAndAnActionForCodeZero()
        Using stations As New Stations()
            Dim host = LogOn(3)
            Dim messages As New List(Of String)
            Using dismiss = Stations.DismissMessages(messages), reasons As New frmReasonWhy With {.HostControl = host}
                [Shared].CurrentAction = [Shared].ScanAction.None
                reasons.Show()
                ' The host data for station 3 is expected to list four reasons.
                Assert.Equal(4, reasons.ReasonsListView.Items.Count)
                ' OK with no code entered must raise a message and keep the form from accepting.
                reasons.OkButton.PerformClick()
                Assert.True(Stations.WaitFor(Function() messages.Count = 1))

                reasons.WhyTextBox.Text = "0"
                ' With action None, code 0 is refused with a second message and no reason row is
                ' chosen.
                reasons.OkButton.PerformClick()
                Assert.True(Stations.WaitFor(Function() messages.Count = 2))
                Assert.Null(reasons.mCurrentReasonCodeRow)

                ' A valid code selects its row, and Why holds 2.
                reasons.WhyTextBox.Text = "2"
                reasons.OkButton.PerformClick()
                Assert.Equal(2, reasons.mCurrentReasonCodeRow.Why)

                ' Under Rework, code 0 becomes acceptable.
                [Shared].CurrentAction = [Shared].ScanAction.Rework
                reasons.Show()
                reasons.WhyTextBox.Text = "0"
                reasons.OkButton.PerformClick()
                Assert.Equal(0, reasons.mCurrentReasonCodeRow.Why)

                reasons.Show()
                ' Cancel clears any chosen reason row.
                reasons.CancelButton.PerformClick()
                Assert.Null(reasons.mCurrentReasonCodeRow)
            End Using
            ' CurrentAction is shared state, so it is reset before the next test.
            [Shared].CurrentAction = [Shared].ScanAction.None
            host.Dispose()
        End Using
    End Sub

End Class
