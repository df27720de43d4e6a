Imports App2

Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowReportsTheHostAuthenticatedAndLogsOnAndOff()
        Using stations As New Stations("4F4D0000000000000000000000001234"), main As New frmMain_OLD()
            main.Show()
            Assert.True(Stations.WaitFor(Function() main.HostStatusLabel.Text = "Host: Authenticated"))
            Assert.True(main.LogOnButton.Enabled)

            Dim logOn As New frmLogOn With {.PrevStationNbr = 3, .HostControl = [Shared].Host, .LogOnType = "LogOn"}
            logOn.Show()
            Assert.True(Stations.WaitFor(Function() logOn.IsDisposed OrElse Not logOn.Visible))
            Assert.Equal("Assembly", [Shared].CurrentStation.Name)
            Assert.Equal("3", [Shared].LastScan)
            Assert.Equal(2000, [Shared].RetryCount)
            Assert.Equal("BAR_CODE", [Shared].DisplayItems(0))

            Dim messages As New List(Of String)
            Using dismiss = Stations.DismissMessages(messages), again As New frmLogOn With {.HostControl = [Shared].Host}
                again.Show()
                again.UserIdTextBox.Text = "99"
                again.LookUpButton.PerformClick()
                Assert.True(Stations.WaitFor(Function() messages.Count > 0))
                Assert.EndsWith("Log On", messages(0))
                Assert.Null([Shared].CurrentStation)
                Assert.Equal("", [Shared].LastScan)

                [Shared].CurrentStation = New RenleTro.CabineTRACK.Omega.Station()
                again.LogOffButton.PerformClick()
                Assert.Null([Shared].CurrentStation)
                Assert.Equal(0, [Shared].RetryCount)
            End Using
            main.Close()
        End Using
    End Sub

End Class
