Imports System.Text.RegularExpressions

Public Class SecondMainWindowTests

    <Fact>
    Public Sub TagsAreReportedAndListedOnce()
        ' Three EPCs are in the field, and the list must settle at two entries.
        Using stations As New Stations("4F4D0000000000000000000000001234", "E2003412000000000000AB01", "4F4D0000000000000000000000001235"),
              main As New frmMain()
            main.Show()
            Assert.True(Stations.WaitFor(Function() main.TagsListView.Items.Count = 2))
            ' Waiting 1.5 s and pumping once more must add neither rows nor host reports. Repeated
            ' reads of the same tags are listed and reported only once.
            Threading.Thread.Sleep(1500)
            Application.DoEvents()
            Assert.Equal(2, main.TagsListView.Items.Count)
            Assert.Equal(2, Regex.Matches(stations.Received(), "TAG omega=").Count)
            Assert.Equal("Connected", main.HostStatusLabel.Text)
            Assert.Equal("Available", main.ReaderStatusLabel.Text)

            main.ClearListButton.PerformClick()
            Assert.Empty(main.TagsListView.Items)
            main.Close()
        End Using
    End Sub

End Class
