Public Class SecurityTests

    <Fact>
    Public Sub DigestsMatchKnownValues()
        Assert.Equal("90-01-50-98-3C-D2-4F-B0-D6-96-3F-7D-28-E1-7F-72", Security.EncryptStringMD5("abc"))
        Assert.Equal("A9-99-3E-36-47-06-81-6A-BA-3E-25-71-78-50-C2-6C-9C-D0-D8-9D", Security.EncryptStringSHA1("abc"))
        Assert.Equal("BA-78-16-BF-8F-01-CF-EA-41-41-40-DE-5D-AE-22-23-B0-03-61-A3-96-17-7A-9C-B4-10-FF-61-F2-00-15-AD",
                     Security.EncryptStringSHA256("abc"))
    End Sub

    <Fact>
    Public Sub HmacDependsOnTheSalt()
        Dim withSalt = Security.EncryptStringHMACSHA256("station", "salt")
        Assert.Equal(withSalt, Security.EncryptStringHMACSHA256("station", "salt"))
        Assert.NotEqual(withSalt, Security.EncryptStringHMACSHA256("station", ""))
        Assert.Equal(95, withSalt.Length)
        Assert.NotEqual(Security.EncryptStringHMACSHA1("station", "salt"), Security.EncryptStringHMACRIPEMD160("station", "salt"))
    End Sub

End Class
