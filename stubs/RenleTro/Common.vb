' Replaces the RenleTro common helpers (Str, Ascii, the legacy li* helpers and the data defaults).
' Written from their callers in src/.
Imports System.Security.Cryptography
Imports System.Text
Imports RenleTro.Logger

Namespace RenleTro

    Public Class Str
        Public Shared Function IsNullOrEmpty(value As String) As Boolean
            Return String.IsNullOrEmpty(value)
        End Function
    End Class

    ''' <summary>Control characters that frame printer commands.</summary>
    Public Class Ascii
        Public Const NULLTERM As String = ChrW(0)
        Public Const STX As String = ChrW(2)
        Public Const ETX As String = ChrW(3)
        Public Const LF As String = ChrW(10)
        Public Const ESC As String = ChrW(27)
    End Class

    Public Class liString
        Public Shared Function IsEmpty(value As String) As Boolean
            Return String.IsNullOrWhiteSpace(value)
        End Function
    End Class

    Public Class liEformat
        Public Shared Function FormatException(ex As Exception) As String
            Return ex.GetType().Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
        End Function
    End Class

    Public Class liLogger
        Public Shared Sub Log(level As LogLevel, className As String, category As String, message As String, detail As String)
            Logger.Logger.Log(level, "{0} {1} {2}", className, category, message, detail)
        End Sub
    End Class

End Namespace

Namespace RenleTro.Data

    Public Module DataDefaults
        Public Const FALSE_BYTE As Byte = 0
        Public Const DFLT_BOOL As Boolean = False
        Public ReadOnly DFLT_DATE As Date = New Date(1900, 1, 1)
        Public Const DFLT_CHR As Char = " "c

        ''' <summary>The value trimmed (trimEnd only when bothEnds is False), or defaultValue when it is empty.</summary>
        Public Function CTrim2(value As String, defaultValue As String, bothEnds As Boolean) As String
            If value Is Nothing Then Return defaultValue
            Dim trimmed = If(bothEnds, value.Trim(), value.TrimEnd())
            Return If(trimmed.Length = 0, defaultValue, trimmed)
        End Function
    End Module

    ''' <summary>Only declared as a field type by the callers.</summary>
    Public Class SqlConnectionManager
    End Class

End Namespace

Namespace RenleTro.Data.UserOptions

    ''' <summary>Null-safe conversions of DataRow values: DBNull and Nothing give the default.</summary>
    Public Module NullOptions
        Public Function OptNoNullS(value As Object) As String
            Return If(value Is Nothing OrElse TypeOf value Is DBNull, String.Empty, Convert.ToString(value))
        End Function

        Public Function OptNoNullI(value As Object) As Integer
            Return If(value Is Nothing OrElse TypeOf value Is DBNull, 0, Convert.ToInt32(value))
        End Function

        Public Function OptNoNullC(value As Object, defaultValue As Decimal) As Decimal
            Return If(value Is Nothing OrElse TypeOf value Is DBNull, defaultValue, Convert.ToDecimal(value))
        End Function

        Public Function OptNoNullDT(value As Object, defaultValue As Date) As Date
            Return If(value Is Nothing OrElse TypeOf value Is DBNull, defaultValue, Convert.ToDateTime(value))
        End Function
    End Module

End Namespace

Namespace RenleTro.CabineTRACK.Omega

    ''' <summary>Reversible encryption of stored settings: AES, Base64 text.</summary>
    Public Class Encryption
        Private Shared ReadOnly Key As Byte() = New Rfc2898DeriveBytes("RenleTro.Encryption", Encoding.ASCII.GetBytes("CabineTRACK"), 1000).GetBytes(48)

        Public Shared Function Encrypt(plainText As String) As String
            Using aes As Aes = Aes.Create()
                Using enc = aes.CreateEncryptor(Key.Take(32).ToArray(), Key.Skip(32).ToArray())
                    Dim data = Encoding.UTF8.GetBytes(If(plainText, ""))
                    Return Convert.ToBase64String(enc.TransformFinalBlock(data, 0, data.Length))
                End Using
            End Using
        End Function
    End Class

End Namespace
