' Handles the license state of AssemblyGuard. It stores and decodes a license string, builds a
' machine key and a registry location from it, restores saved state from the registry, and
' protects or unprotects text with the decoded license bytes. The LicenseText setter fills
' SecretValue and Ciphertext. RegistryPath is built from SecretValue, and Protect and Unprotect
' use Ciphertext, so the license is set before these run. TryRestore walks RegistryPath and its
' fallbacks through OpenRegistryKey and records failures in _errors instead of throwing.
' MachineKey and RegistryPath are built on first read and cached in fields shared with the rest of
' the partial class.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32

Namespace App2
    Partial Friend NotInheritable Class AssemblyGuard

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function TryRestore() As Boolean
            ' The starting result comes from a resource constant. Only the two success branches
            ' below replace it, so a Kind that matches neither branch returns this value
            ' unchanged.
            Dim restored As Boolean = EmbeddedResourceReader.ReadInt32(21292) <> 0
            Try
                ' In the first restore strategy, the result of InstanceHolder1422 on MachineKey
                ' decides whether SingletonHolder92 runs. Exceptions here are swallowed without
                ' being recorded in _errors, so the registry branch below can still be tried.
                If CInt(Kind) = EmbeddedResourceReader.ReadInt32(21296) Then
                    Try
                        If InstanceHolder1422.Invoke(MachineKey) Then
                            SingletonHolder92.Invoke(MachineKey)
                            restored = EmbeddedResourceReader.ReadInt32(21300) <> 0
                        End If
                    Catch
                    End Try
                End If
                ' In the registry strategy, each candidate path is opened in turn. GetNextFallback
                ' supplies the next path, and the loop ends on the first success or when
                ' GetNextFallback returns Nothing.
                If CInt(Kind) = EmbeddedResourceReader.ReadInt32(21304) Then
                    Dim key As RegistryKey = Nothing
                    Dim valueName As String = Nothing
                    Dim path As String = RegistryPath
                    Do
                        Try
                            If OpenRegistryKey(key, valueName, path, EmbeddedResourceReader.ReadInt32(21308) <> 0) Then
                                ' The opened key is kept in its own variable so the Finally block
                                ' can hand exactly that object to InstanceHolder0502, whether or
                                ' not the read below throws.
                                Dim openedKey As RegistryKey = key
                                Try
                                    SingletonHolder124.Call(key, valueName, EmbeddedResourceReader.ReadInt32(21312) <> 0)
                                    restored = EmbeddedResourceReader.ReadInt32(21316) <> 0
                                    ' Success and failure both go into _errors. Each gets its own
                                    ' OptionFlags code read from resources, and failures also
                                    ' carry the caught exception.
                                    SingletonHolder08.Call(_errors, CType(EmbeddedResourceReader.ReadInt32(21320), OptionFlags), Nothing)
                                Finally
                                    If openedKey IsNot Nothing Then
                                        InstanceHolder0502.Call(openedKey)
                                    End If
                                End Try
                            End If
                        Catch readError As Exception
                            ' A failure on one path is recorded and the loop moves on to the next
                            ' fallback instead of aborting the whole restore.
                            SingletonHolder08.Call(_errors, CType(EmbeddedResourceReader.ReadInt32(21324), OptionFlags), readError)
                        End Try
                        If restored Then
                            Exit Do
                        End If
                        path = GetNextFallback(path)
                    Loop While path IsNot Nothing
                End If
            Catch ex As Exception
                ' The outer catch covers failures outside the per-path handler, such as in
                ' RegistryPath or GetNextFallback, so TryRestore returns a Boolean instead of
                ' throwing.
                SingletonHolder08.Call(_errors, CType(EmbeddedResourceReader.ReadInt32(21328), OptionFlags), ex)
            End Try
            Return restored
        End Function

        Private Function BuildMachineKey() As String
            Try
                ' The hash is computed from the raw value before key is replaced by
                ' SingletonHolder89. Reordering these lines would change the resulting machine
                ' key.
                Dim key As String = Holder055.Invoke()
                Dim hash As String = Holder104.Invoke(key)
                key = SingletonHolder89.Invoke(key)
                key = InstanceHolder071.Invoke(key, InstanceHolder0994.Invoke(hash, ResourceStrings.GetString(24434)))
                Return key
            Catch
            End Try
            ' Any failure in the chain yields String.Empty rather than an exception.
            Return String.Empty
        End Function

        Private Function BuildRegistryPath() As String
            Try
                ' The registry path depends on SecretValue, which the LicenseText setter assigns.
                ' It is formatted through StringCodec.ToGuidString and wrapped between two
                ' resource strings by InstanceHolder099.
                Dim path As String = StringCodec.ToGuidString(SecretValue)
                path = InstanceHolder099.Invoke(ResourceStrings.GetString(24451), path, ResourceStrings.GetString(24474))
                Return path
            Catch
            End Try
            Return String.Empty
        End Function

        Public Property MachineKey() As String
            Get
                ' The key is rebuilt when the cache is Nothing or when InstanceHolder0412 reports
                ' 0 for it. The setter can inject a value that bypasses BuildMachineKey.
                If MachineKeyCache Is Nothing OrElse InstanceHolder0412.Call(MachineKeyCache) = 0 Then
                    MachineKeyCache = BuildMachineKey()
                End If
                Return MachineKeyCache
            End Get
            Set(ByVal value As String)
                MachineKeyCache = value
            End Set
        End Property

        Public Property Company() As String
            Get
                Return DescriptionValue
            End Get
            Set(ByVal value As String)
                DescriptionValue = value
            End Set
        End Property

        ''' <summary>
        ''' Splits path into a hive, a subkey and an optional value name, then opens the subkey. On
        ''' return, key holds the opened subkey, not the root hive, and the caller passes it on for
        ''' release. Malformed paths, unknown hives and keys that cannot be opened all throw.
        ''' </summary>
        Private Function OpenRegistryKey(ByRef key As RegistryKey, ByRef valueName As String, ByVal path As String, ByVal isReadOnly As Boolean) As Boolean
            ' When the separator search returns the resource sentinel, the path has no separator
            ' and is rejected.
            Dim rootIndex As Integer = InstanceHolder0283.Call(path, ChrW(EmbeddedResourceReader.ReadInt32(21332)))
            If rootIndex = EmbeddedResourceReader.ReadInt32(21336) Then
                Throw InstanceHolder26.Invoke(ResourceStrings.GetString(24505))
            End If
            Dim valueIndex As Integer = InstanceHolder0283.Call(path, ChrW(EmbeddedResourceReader.ReadInt32(21340)))
            If valueIndex = EmbeddedResourceReader.ReadInt32(21344) Then
                valueName = String.Empty
            Else
                ' A second separator marks the value name. The text after it becomes valueName,
                ' and path is cut back to the part before it. Without that separator, valueName is
                ' String.Empty.
                valueName = SingletonHolder126.Call(path, valueIndex + EmbeddedResourceReader.ReadInt32(21348))
                path = InstanceHolder0332.Call(path, EmbeddedResourceReader.ReadInt32(21352), valueIndex)
            End If
            ' Each hive is recognised by either of two resource strings. The matched prefix is
            ' then removed with a fixed per-hive offset, leaving only the subkey.
            If InstanceHolder0514.Call(path, ResourceStrings.GetString(24667)) OrElse InstanceHolder0514.Call(path, ResourceStrings.GetString(24676)) Then
                key = Registry.LocalMachine
                path = SingletonHolder126.Call(path, EmbeddedResourceReader.ReadInt32(21356))
            ElseIf InstanceHolder0514.Call(path, ResourceStrings.GetString(24713)) OrElse InstanceHolder0514.Call(path, ResourceStrings.GetString(24722)) Then
                key = Registry.ClassesRoot
                path = SingletonHolder126.Call(path, EmbeddedResourceReader.ReadInt32(21360))
            ElseIf InstanceHolder0514.Call(path, ResourceStrings.GetString(24757)) OrElse InstanceHolder0514.Call(path, ResourceStrings.GetString(24766)) Then
                key = Registry.CurrentUser
                path = SingletonHolder126.Call(path, EmbeddedResourceReader.ReadInt32(21364))
            ElseIf InstanceHolder0514.Call(path, ResourceStrings.GetString(24801)) OrElse InstanceHolder0514.Call(path, ResourceStrings.GetString(24808)) Then
                key = Registry.Users
                path = SingletonHolder126.Call(path, EmbeddedResourceReader.ReadInt32(21368))
            Else
                Throw InstanceHolder26.Invoke(ResourceStrings.GetString(24829))
            End If
            ' Read-only opens go through SingletonHolder73. Other opens go through
            ' InstanceHolder0953 with an extra resource flag.
            If isReadOnly Then
                key = SingletonHolder73.Call(key, path)
            Else
                key = InstanceHolder0953.Call(key, path, EmbeddedResourceReader.ReadInt32(21372) <> 0)
            End If
            If key Is Nothing Then
                Throw InstanceHolder26.Invoke(ResourceStrings.GetString(25005))
            End If
            Return EmbeddedResourceReader.ReadInt32(21376) <> 0
        End Function

        Public Property RegistryPath() As String
            Get
                If RegistryPathCache Is Nothing OrElse InstanceHolder0412.Call(RegistryPathCache) = 0 Then
                    RegistryPathCache = BuildRegistryPath()
                End If
                Return RegistryPathCache
            End Get
            Set(ByVal value As String)
                RegistryPathCache = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns SecretValue, which is the input after InstanceHolder0452 has
        ''' transformed it, not the exact string that was assigned.
        ''' </summary>
        Public Property LicenseText() As String
            Get
                Return SecretValue
            End Get
            Set(ByVal value As String)
                If StringCodec.IsNullOrEmpty(value) Then
                    Throw InstanceHolder90.Invoke(ResourceStrings.GetString(25173))
                End If
                ' Options, mode, the Reset2 state and _errors are reset before decoding starts. A
                ' value that later fails to decode or validate therefore still leaves this reset
                ' state behind.
                ActiveOptions = CType(EmbeddedResourceReader.ReadInt32(21380), OptionFlags)
                Mode = CType(EmbeddedResourceReader.ReadInt32(21384), PriorityLevel)
                Reset2()
                SingletonHolder96.Call(_errors)
                Try
                    If value Is Nothing Then
                        value = String.Empty
                    End If
                    value = InstanceHolder0452.Call(value)
                    Dim data As Byte() = InstanceHolder090.Invoke(value)
                    ' Ciphertext and SecretValue are replaced only when decoding produced bytes.
                    ' Standard editions keep the bytes as decoded, Professional inverts them, and
                    ' Evaluation passes them through InstanceHolder1305.
                    If Not StringCodec.IsNullOrEmpty(DirectCast(data, Array)) Then
                        If Not IsStandard Then
                            If IsProfessional Then
                                StringCodec.InvertBytes(data)
                            ElseIf IsEvaluation Then
                                InstanceHolder1305.Invoke(data)
                            End If
                        End If
                        Ciphertext = data
                        SecretValue = value
                    End If
                    ' Validation runs even when no bytes were decoded. A failed check triggers
                    ' Reset3 rather than an exception.
                    If Not Validate() Then
                        Reset3()
                    End If
                Catch ex As Exception
                    ' Any exception clears Ciphertext, so Protect cannot run with half-updated key
                    ' material, and is then rethrown wrapped with a resource message.
                    Ciphertext = Nothing
                    Throw InstanceHolder0702.Invoke(ResourceStrings.GetString(25250), ex)
                End Try
            End Set
        End Property

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function ShowEditor(ByVal title As String, ByVal caption As String) As Boolean
            ' Delegates to the three-argument overload with a default SaveOptions read from
            ' resources.
            Return ShowEditor(title, caption, CType(EmbeddedResourceReader.ReadInt32(21388), SaveOptions))
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function ShowEditor(ByVal title As String, ByVal caption As String, ByVal options As SaveOptions) As Boolean
            ' The form receives this guard instance, so edits it makes act on this object's
            ' license state.
            Dim editor As EditorForm = New EditorForm(Me)
            editor.Title = title
            editor.Caption = caption
            editor.Mode = options
            Return editor.Run()
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function ShowEditor(ByVal editor As EditorForm) As Boolean
            Return editor.Run()
        End Function

        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Sub Refresh()
            Bridge.ApplyDecrements()
        End Sub

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function IsAvailable() As Boolean
            ' Validate runs before the mode check, so its effects happen even when the early
            ' return is taken.
            Dim isValidLicense As Boolean = Validate()
            If CInt(Mode) <> EmbeddedResourceReader.ReadInt32(21392) Then
                Return EmbeddedResourceReader.ReadInt32(21396) <> 0
            End If
            ' The masked comparison becomes 1 or 0 and is then compared with a resource constant.
            ' For example, if that constant is 1, the result is true exactly when the masked Flags
            ' equal the expected pattern.
            Return If((CInt(Flags) And EmbeddedResourceReader.ReadInt32(21400)) = EmbeddedResourceReader.ReadInt32(21404), 1, 0) = EmbeddedResourceReader.ReadInt32(21408)
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function HasFlagSet() As Boolean
            ' Uses the same 1/0 pattern as IsAvailable, applied to Options instead of Flags.
            Return If((CInt(Options) And EmbeddedResourceReader.ReadInt32(21412)) = EmbeddedResourceReader.ReadInt32(21416), 1, 0) = EmbeddedResourceReader.ReadInt32(21420)
        End Function

        Public Property Protection() As ModeKind2
            Get
                Return _protectionValue
            End Get
            Set(ByVal value As ModeKind2)
                _protectionValue = value
            End Set
        End Property

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function Protect(ByVal text As String) As String
            ' One protection value turns Protect into a pass-through. Unprotect checks the same
            ' value, so the two methods stay symmetric.
            If CInt(_protectionValue) = EmbeddedResourceReader.ReadInt32(21424) Then
                Return text
            End If
            If StringCodec.IsNullOrEmpty(text) Then
                Return String.Empty
            End If
            Dim bytes As Byte() = InstanceHolder81.Call(InstanceHolder0802.Invoke(), text)
            ' Mode 0 stores a shifted copy of the plaintext bytes as a checksum next to the bytes
            ' encrypted with Ciphertext. Slot positions in parts come from resources. Any other
            ' mode only inverts the bytes before encoding.
            If CInt(_protectionValue) = 0 Then
                Dim checksum As Byte() = ByteShifter.Shift(bytes, CUInt(EmbeddedResourceReader.ReadInt32(21428)))
                Dim encrypted As Byte() = ByteConcatenator.Encrypt(bytes, Ciphertext)
                Dim combined As Byte()
                Dim parts(EmbeddedResourceReader.ReadInt32(21432) - 1)() As Byte
                parts(EmbeddedResourceReader.ReadInt32(21436)) = checksum
                parts(EmbeddedResourceReader.ReadInt32(21440)) = encrypted
                combined = StringCodec.ConcatArrays(parts)
                Return InstanceHolder0222.Invoke(combined)
            End If
            StringCodec.InvertBytesInPlace(bytes)
            Return InstanceHolder0222.Invoke(bytes)
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function Unprotect(ByVal text As String) As String
            If CInt(_protectionValue) = EmbeddedResourceReader.ReadInt32(21444) Then
                Return text
            End If
            If StringCodec.IsNullOrEmpty(text) Then
                Return String.Empty
            End If
            Dim result As String = Nothing
            Dim data As Byte() = InstanceHolder090.Invoke(text)
            If CInt(_protectionValue) = 0 Then
                Dim checksum As Byte() = Nothing
                Dim payload As Byte() = Nothing
                ' The checksum length passed to SplitBytes has to match the size Protect wrote.
                ' Otherwise the compared range and the payload would be misaligned.
                StringCodec.SplitBytes(data, checksum, payload, EmbeddedResourceReader.ReadInt32(21448))
                Dim decrypted As Byte() = ByteConcatenator.Decrypt(payload, Ciphertext)
                Dim expected As Byte() = ByteShifter.Shift(decrypted, CUInt(EmbeddedResourceReader.ReadInt32(21452)))
                ' A checksum mismatch leaves result as Nothing, not String.Empty. Callers receive
                ' Nothing for tampered input or input protected with different Ciphertext.
                If StringCodec.RangeEquals(checksum, EmbeddedResourceReader.ReadInt32(21456), expected, EmbeddedResourceReader.ReadInt32(21460), EmbeddedResourceReader.ReadInt32(21464)) Then
                    result = InstanceHolder0712.Call(InstanceHolder0802.Invoke(), decrypted, EmbeddedResourceReader.ReadInt32(21468), decrypted.Length)
                End If
                Return result
            End If
            StringCodec.InvertBytesInPlace(data)
            Return InstanceHolder0712.Call(InstanceHolder0802.Invoke(), data, EmbeddedResourceReader.ReadInt32(21472), data.Length)
        End Function

        Friend Shared Function IsValidEncoded(ByVal text As String) As Boolean
            If text Is Nothing Then
                Return EmbeddedResourceReader.ReadInt32(21476) <> 0
            End If
            ' Two resource strings are removed before the length check, so separators in user
            ' input do not count toward the required length.
            text = InstanceHolder100.Call(text, ResourceStrings.GetString(5618), String.Empty)
            text = InstanceHolder100.Call(text, ResourceStrings.GetString(25392), String.Empty)
            If InstanceHolder0412.Call(text) <> EmbeddedResourceReader.ReadInt32(21480) Then
                Return EmbeddedResourceReader.ReadInt32(21484) <> 0
            End If
            ' Text that has the right length but does not decode as Base32 gives a separate
            ' resource result.
            Dim data As Byte() = StringCodec.DecodeBase32(text)
            If data Is Nothing Then
                Return EmbeddedResourceReader.ReadInt32(21488) <> 0
            End If
            Return EmbeddedResourceReader.ReadInt32(21492) <> 0
        End Function

        ''' <summary>
        ''' Public entry point that delegates unchanged to the Friend IsValidEncoded check.
        ''' </summary>
        Public Shared Function IsValid(ByVal text As String) As Boolean
            Return IsValidEncoded(text)
        End Function

    End Class
End Namespace
