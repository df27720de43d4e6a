Imports System.Collections
Imports RenleTro.CabineTRACK.Omega

Public Class HostControlTests

    <Fact>
    Public Sub RestClientSignsInAndFollowsTheHost()
        Using stations As New Stations()
            Dim replies As New Concurrent.ConcurrentQueue(Of Integer)
            Dim states As New Concurrent.ConcurrentQueue(Of Boolean)
            Dim host = HostControlFactory.CreateHostControlREST(App.Configuration.HostAddress, "station", "FTVS0001-M6E-VS-0001")
            host.AddAuthenticationChangedHandler(Sub(sender, reply) replies.Enqueue(reply.AssignedStationNumber))
            host.AddConnectionStatusChangedHandler(Sub(sender, connected) states.Enqueue(connected))
            host.StartMonitoring()
            Assert.True(Stations.WaitFor(Function() states.Count = 1))
            Assert.Equal({3}, replies)
            Assert.True(host.IsAuthenticated)

            stations.StopHost()
            Assert.True(Stations.WaitFor(Function() states.Count = 2))
            Assert.False(host.IsAvailable)
            stations.StartHost()
            Assert.True(Stations.WaitFor(Function() states.Count = 3))
            Assert.Equal({True, False, True}, states)
            host.Dispose()

            Dim wrong = HostControlFactory.CreateHostControlREST(App.Configuration.HostAddress, "station", "another-reader")
            wrong.StartMonitoring()
            Assert.True(Stations.WaitFor(Function() wrong.IsConnected))
            Assert.False(wrong.IsAuthenticated)
            Assert.Equal(AuthenticationFailureCodes.InvalidPassword, wrong.LoginFailureCode)
            wrong.Dispose()
        End Using
    End Sub

End Class
