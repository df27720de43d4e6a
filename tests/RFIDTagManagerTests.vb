Imports System.Reflection

Public Class RFIDTagManagerTests

    ''' <summary>
    ''' Invokes the private timer handler Timout_Tick by reflection, so a purge runs at once instead
    ''' of waiting for the timer.
    ''' </summary>
    Private Shared Sub Purge(manager As RFIDTagManager)
        GetType(RFIDTagManager).GetMethod("Timout_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(manager, New Object() {Nothing})
    End Sub

    <Fact>
    Public Sub TagIsRegisteredRefreshedWhenExpiredAndPurged()
        ' With a 200 ms timeout, a second upsert within the window returns 2. After 300 ms the
        ' count restarts at 1.
        Dim manager As New RFIDTagManager(200)
        Assert.Equal(1, manager.UpsertTag("E2001"))
        Assert.Equal(2, manager.UpsertTag("E2001"))
        Threading.Thread.Sleep(300)
        Assert.Equal(1, manager.UpsertTag("E2001"))
        ' E2001 was just refreshed and survives the purge, so Remove is True. E2002 is 300 ms old,
        ' past the 200 ms timeout, so it is purged and Remove is False.
        Purge(manager)
        Assert.True(manager.Remove("E2001"))
        manager.UpsertTag("E2002")
        Threading.Thread.Sleep(300)
        Purge(manager)
        Assert.False(manager.Remove("E2002"))
    End Sub

    <Fact>
    Public Sub TagManagerCountsRepeatedReadsWithinItsTimeout()
        ' Counts are kept per EPC, and each restarts at 1 once its 300 ms have passed.
        Dim manager As New RFIDTagManager(300)
        Assert.Equal(1, manager.GetReadCount("1234"))
        Assert.Equal(2, manager.GetReadCount("1234"))
        Assert.Equal(1, manager.GetReadCount("1235"))
        Threading.Thread.Sleep(400)
        Assert.Equal(1, manager.GetReadCount("1234"))
    End Sub

End Class
