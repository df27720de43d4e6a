Public Class TagRecordTests

    <Fact>
    Public Sub TagAgedExactlyTheTimeoutIsStillLive()
        Dim tag As New TagRecord("E200")
        tag.LastSeen = Date.Now.AddMilliseconds(-60000)
        Assert.True(tag.IsExpired(59000))
        tag.Update()
        Assert.False(tag.IsExpired(1000))
        tag.LastSeen = Date.Now.AddDays(1)
        Assert.False(tag.IsExpired(0))
    End Sub

End Class
