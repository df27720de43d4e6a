Imports App2

Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowReportsTheHostAuthenticatedAndLogsOnAndOff()
        ' The host replacement starts with one tag in the field. Both the Stations helper and the
        ' window are disposed at the end of the Using.
        Using stations As New Stations("4F4D0000000000000000000000001234"), main As New frmMain_OLD()
            main.Show()
            ' WaitFor pumps the UI until the status label shows that the host has authenticated.
            Assert.True(Stations.WaitFor(Function() main.HostStatusLabel.Text = "Host: Authenticated"))
            Assert.True(main.LogOnButton.Enabled)

            Dim messages As New List(Of String)
            Dim stationId = "3"
            Dim logOff = False
            Dim idBoxInView = False
            ' Both timers act while LogOnButton's modal dialog is open. The dialog handler
            ' branches on logOff and stationId, which the test changes before each click.
            Using dismiss = Stations.DismissMessages(messages),
                  answer = Stations.OnDialog(Of frmLogOn)(Sub(logOn)
                                                              ' A layout check: the user id box must lie inside
                                                              ' the dialog and must not overlap its label.
                                                              idBoxInView = logOn.ClientRectangle.Contains(logOn.UserIdTextBox.Bounds) AndAlso Not logOn.UserIdTextBox.Bounds.IntersectsWith(logOn.EnterIdLabel.Bounds)
                                                              If logOff Then
                                                                  logOn.LogOffButton.PerformClick()
                                                              Else
                                                                  logOn.UserIdTextBox.Text = stationId
                                                                  logOn.LookUpButton.PerformClick()
                                                              End If
                                                              ' Closing the dialog if it is still open lets
                                                              ' ShowDialog return, so PerformClick on LogOnButton
                                                              ' comes back to the test.
                                                              If logOn.Visible Then logOn.Close()
                                                          End Sub)
                main.LogOnButton.PerformClick()
                Assert.Empty(messages)
                Assert.True(idBoxInView)
                Assert.Equal("3 - Assembly", main.StationLabel.Text)
                Assert.True(main.ProcessButton.Enabled)
                ' After logging on to station 3, the host data must supply RetryCount 2000 and
                ' BAR_CODE as the first display item.
                Assert.Equal(2000, [Shared].RetryCount)
                Assert.Equal("BAR_CODE", [Shared].DisplayItems(0))

                logOff = True
                main.LogOnButton.PerformClick()
                Assert.Null([Shared].CurrentStation)
                ' After log off, the station label is expected to read "Bad Host URL" and
                ' processing to be disabled.
                Assert.Equal("Bad Host URL", main.StationLabel.Text)
                Assert.False(main.ProcessButton.Enabled)

                logOff = False
                stationId = "99"
                main.LogOnButton.PerformClick()
                Assert.True(Stations.WaitFor(Function() messages.Count > 0))
                ' Station 99 must fail with a message box. DismissMessages puts the caption last,
                ' so EndsWith checks the caption "Log On".
                Assert.EndsWith("Log On", messages(0))
                Assert.Null([Shared].CurrentStation)
                Assert.False(main.ProcessButton.Enabled)
            End Using
            main.Close()
        End Using
    End Sub

End Class
