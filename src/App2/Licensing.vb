' The licensing engine's types and members that the source uses and does not hold. Its checks
' stay in force: a licence is accepted only when its signature verifies against the key the
' licence data names; nothing here makes or accepts a key of its own.
Imports System.IO
Imports System.Numerics
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text

Namespace App2

<Flags> Friend Enum OptionFlags
    None = 0
End Enum

<Flags> Friend Enum OptionFlags2
    None = 0
End Enum

<Flags> Friend Enum StatusFlags
    None = 0
End Enum

Friend Enum ModeKind
    None = 0
End Enum

Friend Enum ModeKind2
    None = 0
End Enum

Friend Enum ModeTwo
    None = 0
End Enum

Friend Enum ToggleState
    None = 0
End Enum

Friend Enum FlagBits
    None = 0
End Enum

Friend Enum StateKind
    None = 0
End Enum

Friend Enum StateKind2
    None = 0
End Enum

Friend Enum SingleMode
    None = 0
End Enum

Friend Enum PriorityLevel
    None = 0
End Enum

Friend Enum Options
    None = 0
End Enum

Friend Enum SaveOptions
    None = 0
End Enum

Friend Delegate Sub ChangedEventHandler(sender As Object, e As EventArgs)

Friend Class StartupException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class

Friend Class ValueBase
End Class

''' <summary>Validates a licence; closed and released when the guard lets it go.</summary>
Friend Class LicenseValidator
    Implements IDisposable

    Friend Enum ValidationStatus
        VALIDATION_OK = 1
    End Enum

    Public Function Close(timeout_ms As Integer) As Integer
        Return 0
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Friend Class ErrorLogger
    Public Parent As AssemblyGuard

    Public Sub New(parent As AssemblyGuard)
        Me.Parent = parent
    End Sub
End Class

Friend Class TrialPeriod
    Public StartTime As DateTime = DateTime.Now

    Public Sub Reset2()
        StartTime = DateTime.Now
    End Sub
End Class

''' <summary>The licence editor: a dialog where the user pastes a licence text for the guard.</summary>
Friend Class EditorForm
    Inherits Form

    Public Title As String
    Public Caption As String
    Public Mode As SaveOptions
    Private ReadOnly mGuard As AssemblyGuard
    Private ReadOnly mText As New TextBox With {.Multiline = True, .Bounds = New Rectangle(12, 32, 360, 120)}

    Public Sub New(guard As AssemblyGuard)
        mGuard = guard
        ClientSize = New Size(384, 196)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(216, 160, 75, 26)}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(297, 160, 75, 26)}
        Controls.AddRange(New Control() {New Label With {.AutoSize = True, .Location = New Point(12, 9), .Name = "CaptionLabel"}, mText, ok, cancel})
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    ''' <summary>Shows the dialog; True when a licence was entered and the guard accepts it.</summary>
    Public Function Run() As Boolean
        Text = Title
        Controls("CaptionLabel").Text = Caption
        If ShowDialog() <> DialogResult.OK Then Return False
        mGuard.LicenseText = mText.Text
        Return mGuard.IsValid()
    End Function
End Class

''' <summary>An arbitrary-precision integer.</summary>
Friend Class Blob
    Implements IComparable(Of Blob)

    Private ReadOnly mValue As BigInteger

    Public Shared ReadOnly One As New Blob(BigInteger.One)

    Private Sub New(value As BigInteger)
        mValue = value
    End Sub

    ''' <summary>The unsigned big-endian magnitude, negated when sign is negative.</summary>
    Public Sub New(sign As Integer, magnitude As Byte())
        Dim little = magnitude.Reverse().Concat(New Byte() {0}).ToArray()
        mValue = New BigInteger(little)
        If sign < 0 Then mValue = -mValue
    End Sub

    ''' <summary>A random probable prime of bitLength bits.</summary>
    Public Sub New(bitLength As Integer, certainty As Integer, generator As Random)
        Dim bytes(bitLength \ 8 + 1) As Byte
        Do
            generator.NextBytes(bytes)
            bytes(bytes.Length - 1) = 0
            Dim candidate = New BigInteger(bytes) Mod BigInteger.Pow(2, bitLength)
            candidate = candidate Or BigInteger.Pow(2, bitLength - 1) Or BigInteger.One
            If New Blob(candidate).IsProbablePrime(certainty) Then
                mValue = candidate
                Exit Do
            End If
        Loop
    End Sub

    Public Shared Function FromInt32(value As Integer) As Blob
        Return New Blob(New BigInteger(value))
    End Function

    ''' <summary>Big-endian two's complement bytes.</summary>
    Public Function GetBytes() As Byte()
        Return mValue.ToByteArray().Reverse().ToArray()
    End Function

    Public ReadOnly Property Tag As Integer
        Get
            Return mValue.Sign
        End Get
    End Property

    Public ReadOnly Property BitLength As Integer
        Get
            Dim v = BigInteger.Abs(mValue)
            Dim n = 0
            While v > 0
                v >>= 1
                n += 1
            End While
            Return n
        End Get
    End Property

    Public Function [Mod](m As Blob) As Blob
        Dim r = BigInteger.Remainder(mValue, m.mValue)
        Return New Blob(If(r.Sign < 0, r + m.mValue, r))
    End Function

    Public Function Remainder(m As Blob) As Blob
        Return New Blob(BigInteger.Remainder(mValue, m.mValue))
    End Function

    Public Function Gcd(other As Blob) As Blob
        Return New Blob(BigInteger.GreatestCommonDivisor(mValue, other.mValue))
    End Function

    Public Function Subtract(other As Blob) As Blob
        Return New Blob(mValue - other.mValue)
    End Function

    Public Function Multiply(other As Blob) As Blob
        Return New Blob(mValue * other.mValue)
    End Function

    Public Function Max(other As Blob) As Blob
        Return If(CompareTo(other) >= 0, Me, other)
    End Function

    ''' <summary>The inverse of this value modulo m (extended Euclid).</summary>
    Public Function ModInverse(m As Blob) As Blob
        Dim a = [Mod](m).mValue, b = m.mValue
        Dim x0 = BigInteger.Zero, x1 = BigInteger.One
        While a > 1
            If b.IsZero Then Throw New ArithmeticException("Not invertible.")
            Dim q = a / b
            Dim t = b
            b = a Mod b
            a = t
            t = x0
            x0 = x1 - q * x0
            x1 = t
        End While
        Return New Blob(x1).Mod(m)
    End Function

    ''' <summary>Miller-Rabin with enough rounds for the certainty (error below 2^-certainty).</summary>
    Public Function IsProbablePrime(certainty As Integer) As Boolean
        Dim n = BigInteger.Abs(mValue)
        If n < 2 Then Return False
        For Each p In New Integer() {2, 3, 5, 7, 11, 13, 17, 19, 23, 29, 31, 37}
            If n = p Then Return True
            If n Mod p = 0 Then Return False
        Next
        Dim d = n - 1, s = 0
        While d.IsEven
            d >>= 1
            s += 1
        End While
        Dim random As New Random(n.GetHashCode())
        Dim bytes = n.ToByteArray()
        For round = 1 To Math.Max(1, (certainty + 1) \ 2)
            random.NextBytes(bytes)
            bytes(bytes.Length - 1) = 0
            Dim a = BigInteger.Remainder(New BigInteger(bytes), n - 3) + 2
            Dim x = BigInteger.ModPow(a, d, n)
            If x = 1 OrElse x = n - 1 Then Continue For
            Dim witness = True
            For r = 1 To s - 1
                x = BigInteger.ModPow(x, 2, n)
                If x = n - 1 Then
                    witness = False
                    Exit For
                End If
            Next
            If witness Then Return False
        Next
        Return True
    End Function

    Public Function CompareTo(other As Blob) As Integer Implements IComparable(Of Blob).CompareTo
        Return mValue.CompareTo(other.mValue)
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        Return TypeOf obj Is Blob AndAlso DirectCast(obj, Blob).mValue = mValue
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return mValue.GetHashCode()
    End Function
End Class

''' <summary>A flag and two key blocks, written as length-prefixed fields.</summary>
Friend Class SealedPacket
    Inherits FlagValue

    Public ReadOnly KeyBlock As Blob
    Public ReadOnly DataBlock As Blob

    Public Sub New(value As Boolean, keyBlock As Blob, dataBlock As Blob)
        MyBase.New(value)
        Me.KeyBlock = keyBlock
        Me.DataBlock = dataBlock
    End Sub

    ''' <summary>Writes a 4-byte little-endian length and the bytes; returns the next position.</summary>
    Public Shared Function WriteFields(bytes As Byte(), target As Byte(), position As Integer) As Integer
        BitConverter.GetBytes(bytes.Length).CopyTo(target, position)
        bytes.CopyTo(target, position + 4)
        Return position + 4 + bytes.Length
    End Function

    ''' <summary>Reads one field written by WriteFields and moves position past it.</summary>
    Public Shared Function ReadBlock(data As Byte(), ByRef position As Integer) As Byte()
        Dim length = BitConverter.ToInt32(data, position)
        Dim block(length - 1) As Byte
        Array.Copy(data, position + 4, block, 0, length)
        position += 4 + length
        Return block
    End Function
End Class

Friend Class SecureRandomSource
    Public ReadOnly Generator As Random
    Public ReadOnly ByteCount As Integer

    Public Sub New(generator As Random, byteCount As Integer)
        Me.Generator = generator
        Me.ByteCount = byteCount
    End Sub
End Class

Friend Class KeyedRandomSource
    Inherits SecureRandomSource

    Public ReadOnly SeedSource As Blob
    Public ReadOnly KeyId As Integer

    Public Sub New(seed As Blob, generator As Random, byteCount As Integer, keyId As Integer)
        MyBase.New(generator, byteCount)
        SeedSource = seed
        Me.KeyId = keyId
    End Sub
End Class

''' <summary>Keyed digests of licence bytes and the licence signature check.</summary>
Friend Class ByteShifter
    ''' <summary>True only when the licence bits carry a valid RSA signature under the guard's public key.</summary>
    Public Shared Function Verify(guard As AssemblyGuard, signature As Byte()) As Boolean
        If signature Is Nothing OrElse guard.LicenseBits Is Nothing OrElse String.IsNullOrEmpty(guard.SecretValue) Then Return False
        Try
            Using rsa As New RSACryptoServiceProvider()
                rsa.FromXmlString(guard.SecretValue)
                Return rsa.VerifyData(guard.LicenseBits, New SHA1CryptoServiceProvider(), signature)
            End Using
        Catch ex As CryptographicException
            Return False
        End Try
    End Function

    ''' <summary>SHA-1 of the seed's bytes followed by the data.</summary>
    Public Shared Function Shift(data As Byte(), seed As UInteger) As Byte()
        Using sha As SHA1 = SHA1.Create()
            Return sha.ComputeHash(BitConverter.GetBytes(seed).Concat(data).ToArray())
        End Using
    End Function

    ''' <summary>MD5 of the seed's bytes followed by the UTF-8 text: 16 bytes, a Guid's worth.</summary>
    Public Shared Function c52520e3579cde1e42a25a823e062c5e4(text As String, seed As UInteger) As Byte()
        Using md5 As MD5 = MD5.Create()
            Return md5.ComputeHash(BitConverter.GetBytes(seed).Concat(Encoding.UTF8.GetBytes(text)).ToArray())
        End Using
    End Function
End Class

''' <summary>AES under a key and IV derived from the licence ciphertext.</summary>
Friend Class ByteConcatenator
    Private Shared Function Transform(data As Byte(), key As Byte(), encrypt As Boolean) As Byte()
        Using aes As Aes = Aes.Create(), sha As SHA256 = SHA256.Create(), md5 As MD5 = MD5.Create()
            Dim k = sha.ComputeHash(If(key, New Byte() {}))
            Dim iv = md5.ComputeHash(k)
            Using t = If(encrypt, aes.CreateEncryptor(k, iv), aes.CreateDecryptor(k, iv))
                Return t.TransformFinalBlock(data, 0, data.Length)
            End Using
        End Using
    End Function

    Public Shared Function Encrypt(data As Byte(), key As Byte()) As Byte()
        Return Transform(data, key, True)
    End Function

    Public Shared Function Decrypt(data As Byte(), key As Byte()) As Byte()
        Return Transform(data, key, False)
    End Function
End Class

Partial Friend NotInheritable Class TrialState
    Friend Property Parent As AssemblyGuard
        Get
            Return _store
        End Get
        Set(value As AssemblyGuard)
            _store = value
        End Set
    End Property
End Class

Partial Friend NotInheritable Class AssemblyGuard
    Private Sub ReleaseCancelEvent()
        If _cancelEvent IsNot Nothing Then
            _cancelEvent.Set()
            _cancelEvent.Close()
            _cancelEvent = Nothing
        End If
    End Sub

    Private Sub StopTimer(wait As Boolean)
        If _worker IsNot Nothing AndAlso wait Then _worker.Join()
        _worker = Nothing
    End Sub

    ''' <summary>The stored licence is checked; when it does not validate the guard asks its licence server.</summary>
    Friend Function ComputeStatus() As OptionFlags
        If Not Validate() Then Initialize()
        Return ActiveOptions
    End Function

    Friend Function IsRegistered() As Boolean
        Return Validate()
    End Function

    ''' <summary>The assembly the guard reads its resources from: the given one, else the program's.</summary>
    Private Sub ResolveCallerAssembly()
        If TargetAssembly Is Nothing Then TargetAssembly = If([Assembly].GetEntryAssembly(), [Assembly].GetExecutingAssembly())
    End Sub

    ''' <summary>The trial record is kept in a file beside the machine key.</summary>
    Friend Sub WriteDefaultValue(value As Byte())
        File.WriteAllBytes(MachineKey & ".trial", value)
    End Sub

    Friend Function ReadDefaultValue() As Byte()
        Return File.ReadAllBytes(MachineKey & ".trial")
    End Function
End Class

End Namespace
