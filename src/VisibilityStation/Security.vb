' Turns a string into a fixed-length hexadecimal digest, either with a plain hash or with a keyed
' HMAC whose key is the Salt argument. Every function takes the same four steps: encode the text
' as ASCII bytes, compute the hash, format the bytes with BitConverter, and return the string. The
' functions share no state and create a new hash object on each call. The results are one-way
' digests, so nothing here can recover the original text.
Imports System.Text

Namespace VisibilityStation
Public Module Security

#Region "Security"
    ''' <summary>
    ''' ASCII encoding turns each non-ASCII character into a question mark, so "café" and "caf?"
    ''' give the same digest. A null input makes GetBytes throw, and an empty string hashes zero
    ''' bytes.
    ''' </summary>
    Public Function EncryptStringMD5(ByVal PlainTextString As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        Dim MD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim OutputAsByte() As Byte = MD5.ComputeHash(IncomingAsByte)
        ' BitConverter writes each byte as two uppercase hex digits joined by hyphens, so MD5's 16
        ' bytes become 16*2 + 15 = 47 characters.
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringHMACMD5(ByVal PlainTextString As String, Salt As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' Salt is ASCII-encoded the same way and used as the HMAC key, so the same text with a
        ' different Salt gives an unrelated digest. The output is 16 bytes, or 47 characters.
        Dim HMACMD5 As New System.Security.Cryptography.HMACMD5(ASCIIEncoding.ASCII.GetBytes(Salt))
        Dim OutputAsByte() As Byte = HMACMD5.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringHMACSHA1(ByVal PlainTextString As String, Salt As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' HMAC-SHA1 yields 20 bytes, so the string is 20*2 + 19 = 59 characters.
        Dim HMACSHA1 As New System.Security.Cryptography.HMACSHA1(ASCIIEncoding.ASCII.GetBytes(Salt))
        Dim OutputAsByte() As Byte = HMACSHA1.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringHMACSHA256(ByVal PlainTextString As String, Salt As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' 32 bytes give 95 characters.
        Dim HMACSHA256 As New System.Security.Cryptography.HMACSHA256(ASCIIEncoding.ASCII.GetBytes(Salt))
        Dim OutputAsByte() As Byte = HMACSHA256.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringHMACSHA384(ByVal PlainTextString As String, Salt As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' 48 bytes give 143 characters.
        Dim HMACSHA384 As New System.Security.Cryptography.HMACSHA384(ASCIIEncoding.ASCII.GetBytes(Salt))
        Dim OutputAsByte() As Byte = HMACSHA384.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringHMACSHA512(ByVal PlainTextString As String, Salt As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' 64 bytes give 191 characters.
        Dim HMACSHA512 As New System.Security.Cryptography.HMACSHA512(ASCIIEncoding.ASCII.GetBytes(Salt))
        Dim OutputAsByte() As Byte = HMACSHA512.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringHMACRIPEMD160(ByVal PlainTextString As String, Salt As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' RIPEMD-160 also yields 20 bytes, or 59 characters, the same length as SHA-1 output, so
        ' the length alone does not show which function made a digest.
        Dim HMACRIPEMD160 As New System.Security.Cryptography.HMACRIPEMD160(ASCIIEncoding.ASCII.GetBytes(Salt))
        Dim OutputAsByte() As Byte = HMACRIPEMD160.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringSHA1(ByVal PlainTextString As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' Without a key, the same input always gives the same output. The result is 20 bytes, or
        ' 59 characters.
        Dim SHA1 As New System.Security.Cryptography.SHA1Managed
        Dim OutputAsByte() As Byte = SHA1.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringSHA256(ByVal PlainTextString As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' 32 bytes give 95 characters, the same length as HMAC-SHA256 output, though the values
        ' differ.
        Dim SHA256 As New System.Security.Cryptography.SHA256Managed
        Dim OutputAsByte() As Byte = SHA256.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringSHA384(ByVal PlainTextString As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' 48 bytes give 143 characters.
        Dim SHA384 As New System.Security.Cryptography.SHA384Managed
        Dim OutputAsByte() As Byte = SHA384.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function

    Public Function EncryptStringSHA512(ByVal PlainTextString As String) As String
        Dim IncomingAsByte() As Byte = ASCIIEncoding.ASCII.GetBytes(PlainTextString)
        ' 64 bytes give 191 characters.
        Dim SHA512 As New System.Security.Cryptography.SHA512Managed
        Dim OutputAsByte() As Byte = SHA512.ComputeHash(IncomingAsByte)
        Dim OutputAsString As String = BitConverter.ToString(OutputAsByte)
        Return OutputAsString
    End Function
#End Region

End Module
End Namespace
