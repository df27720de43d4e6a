''' <summary>
''' Checks each Security digest and HMAC helper against fixed outputs, for the input "abc" or the
''' pair "station" and "salt", each given as dash-separated uppercase byte pairs.
''' </summary>
Public Class SecurityTests

    <Fact>
    Public Sub DigestsMatchKnownValues()
        ' The lengths differ by algorithm: MD5 gives 16 bytes, SHA1 20 and SHA256 32.
        Assert.Equal("90-01-50-98-3C-D2-4F-B0-D6-96-3F-7D-28-E1-7F-72", Security.EncryptStringMD5("abc"))
        Assert.Equal("A9-99-3E-36-47-06-81-6A-BA-3E-25-71-78-50-C2-6C-9C-D0-D8-9D", Security.EncryptStringSHA1("abc"))
        Assert.Equal("BA-78-16-BF-8F-01-CF-EA-41-41-40-DE-5D-AE-22-23-B0-03-61-A3-96-17-7A-9C-B4-10-FF-61-F2-00-15-AD",
                     Security.EncryptStringSHA256("abc"))
        Assert.Equal("50-2A-0F-87-E0-0B-85-29-0C-E0-E6-57-FA-C3-AB-B8-35-F6-38-0B-EB-78-96-0C-56-A7-F0-CE-AE-8C-CE-3D",
                     Security.EncryptStringHMACSHA256("station", "salt"))
        ' RIPEMD160 and SHA1 HMACs both give 20 bytes, so only their values tell them apart.
        Assert.Equal("7E-34-9F-CE-F3-F6-9D-B1-5B-E5-A1-7D-46-B1-88-F4-8D-96-08-AE", Security.EncryptStringHMACRIPEMD160("station", "salt"))
        Assert.Equal("7B-D8-7A-7C-C9-6A-C5-C0-69-F8-14-E6-C7-13-0E-1D-99-F9-7B-8E", Security.EncryptStringHMACSHA1("station", "salt"))
    End Sub

End Class
