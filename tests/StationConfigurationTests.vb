Imports System.IO

Public Class StationConfigurationTests

    <Fact>
    Public Sub SettingsAreWrittenAndReadBack()
        ' The test works on the real settings file, so its contents are saved first and put back
        ' in the Finally.
        Dim file = StationConfiguration.ROOT_DRIVE_NAME & StationConfiguration.STATION_CFG_FILE_NAME_XML
        Dim saved = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
        Try
            ' Removing the file makes Initialize fall back to defaults, such as a TX power of
            ' 18.0.
            If saved IsNot Nothing Then IO.File.Delete(file)
            Dim config As New StationConfiguration()
            config.Initialize(Nothing, Nothing, Nothing)
            Assert.Equal(18.0, config.RG900_TxPower_dBm)
            config.HostIPAdrs = "127.0.0.1"
            config.RG900_TxPower_dBm = 21.5
            config.RunStationAsReWMJ = True
            ' A second instance must read back every value written: a String, the Double 21.5 and
            ' a Boolean.
            Assert.True(config.Write())

            Dim reread As New StationConfiguration()
            reread.Initialize(Nothing, Nothing, Nothing)
            Assert.Equal("127.0.0.1", reread.HostIPAdrs)
            Assert.Equal(21.5, reread.RG900_TxPower_dBm)
            Assert.True(reread.RunStationAsReWMJ)
        Finally
            ' Restores the earlier file, or deletes the test's own when none existed.
            If saved Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, saved)
        End Try
    End Sub

End Class
