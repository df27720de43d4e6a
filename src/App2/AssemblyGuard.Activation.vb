' Implements the license checks and activation calls of AssemblyGuard, plus small text and byte
' helpers and a key/value reader for the Owner text. The permission and bit checks run Validate
' first when the instance is not yet initialized, then test Mode2 or the LicenseBits array.
' Activate, ApplyLicenseLegacy and UpdateLicense each build matching field and parameter arrays,
' pass them to SendRequest, run Unprotect on the reply, and store an accepted reply in Content.
' Exceptions from these calls are recorded in _errors through SingletonHolder08, and the caller
' gets a stored default result instead.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Namespace App2
    Partial Friend NotInheritable Class AssemblyGuard

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function HasPermission(ByVal requiredFlags As OptionFlags2, ByVal ignoreDb As Boolean) As Boolean

            ' Validate only runs while _isInitialized is false, so later calls on an initialized
            ' instance skip it; if it fails, the answer is a stored default.
            If (Not _isInitialized) AndAlso (Not Validate()) Then
                Return EmbeddedResourceReader.ReadInt32(21496) <> 0
            End If

            ' A Mode2 of zero gives a fixed stored answer before any flag test.
            If Mode2 = 0 Then
                Return EmbeddedResourceReader.ReadInt32(21500) <> 0
            End If

            ' With no bit in common, ignoreDb turns the test into a numeric comparison. For
            ' example, Mode2 = 4 and requiredFlags = 2 share no bit, and 4 > 2 gives True.
            If ((Mode2 And requiredFlags) = 0) Then
                If ignoreDb Then
                    Return Mode2 > requiredFlags
                End If
                Return EmbeddedResourceReader.ReadInt32(21504) <> 0
            End If

            Return EmbeddedResourceReader.ReadInt32(21508) <> 0
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function IsBitSet(ByVal bitNumber As Integer) As Boolean
            ' The ignoreDb value for this overload is read from the embedded resource rather than
            ' passed in.
            Return IsBitSet(bitNumber, EmbeddedResourceReader.ReadInt32(21512) <> 0)
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function IsBitSet(ByVal bitNumber As Integer, ByVal ignoreDb As Boolean) As Boolean

            ' Same guard as HasPermission: an uninitialized instance that fails Validate returns a
            ' stored default.
            If (Not _isInitialized) AndAlso (Not Validate()) Then
                Return EmbeddedResourceReader.ReadInt32(21516) <> 0
            End If

            If LicenseBits Is Nothing Then
                Return EmbeddedResourceReader.ReadInt32(21520) <> 0
            End If

            Try
                ' The bit number is shifted by a stored offset, then split into a byte index and a
                ' position within that byte using stored divisors.
                bitNumber -= EmbeddedResourceReader.ReadInt32(21524)

                Dim byteIndex As Integer = bitNumber \ EmbeddedResourceReader.ReadInt32(21528)
                Dim positionInByte As Integer = bitNumber Mod EmbeddedResourceReader.ReadInt32(21532)

                ' A byte index past the end of LicenseBits returns a stored default instead of
                ' raising an index error.
                If byteIndex >= LicenseBits.Length Then Return EmbeddedResourceReader.ReadInt32(21536) <> 0

                ' Builds a one-bit mask from the position within the byte and tests it against the
                ' byte at byteIndex; a set bit returns at once.
                Dim returnValue As Boolean = (LicenseBits(byteIndex) _
                                              And (EmbeddedResourceReader.ReadInt32(21540) << (positionInByte And EmbeddedResourceReader.ReadInt32(21544)))) > EmbeddedResourceReader.ReadInt32(21548)

                If returnValue Then Return returnValue

                ' When the bit is clear and ignoreDb is true, the whole byte is compared with a
                ' shifted threshold, and then every later byte is checked for any nonzero value.
                If ignoreDb Then
                    Dim threshold As Integer = EmbeddedResourceReader.ReadInt32(21552) << (positionInByte And EmbeddedResourceReader.ReadInt32(21556))

                    If LicenseBits(byteIndex) > threshold Then
                        Return EmbeddedResourceReader.ReadInt32(21560) <> 0
                    End If

                    Dim i As Integer = byteIndex + EmbeddedResourceReader.ReadInt32(21564)
                    While i < LicenseBits.Length
                        If LicenseBits(i) <> 0 Then
                            Return EmbeddedResourceReader.ReadInt32(21568) <> 0
                        End If
                        i += EmbeddedResourceReader.ReadInt32(21572)
                    End While
                End If
            Catch

            End Try

            ' Reached when none of the checks returned, and also when any exception was raised in
            ' the Try block, since the Catch is empty.
            Return EmbeddedResourceReader.ReadInt32(21576) <> 0
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function Activate(ByVal subscriberNo As String, ByVal hardwareId As String) As Boolean

            ' A null subscriber number throws; a null hardware id is replaced by an empty string
            ' and still sent.
            If subscriberNo Is Nothing Then
                Throw InstanceHolder0083.Invoke(ResourceStrings.GetString(25395))
            End If

            If hardwareId Is Nothing Then
                hardwareId = String.Empty
            End If

            ' Default result, returned when the reply is rejected or an exception is caught.
            Dim success As Boolean = EmbeddedResourceReader.ReadInt32(21580) <> 0

            Dim fields As String()
            Dim parameters As String()
            Dim storedPassword As String

            Try
                ' The fields and parameters arrays are filled in parallel, so the entry at each
                ' index of fields names the value at the same index of parameters; both sizes and
                ' all indexes come from the embedded resource.
                fields = New String(EmbeddedResourceReader.ReadInt32(21584) - 1) {}
                fields(EmbeddedResourceReader.ReadInt32(21588)) = ResourceStrings.GetString(25395)
                fields(EmbeddedResourceReader.ReadInt32(21592)) = ResourceStrings.GetString(23381)
                fields(EmbeddedResourceReader.ReadInt32(21596)) = ResourceStrings.GetString(23231)
                fields(EmbeddedResourceReader.ReadInt32(21600)) = ResourceStrings.GetString(23266)

                parameters = New String(EmbeddedResourceReader.ReadInt32(21604) - 1) {}
                ' Subscriber number and hardware id pass through Protect, while the fingerprint
                ' text and CommandArguments are sent as they are.
                parameters(EmbeddedResourceReader.ReadInt32(21608)) = Protect(subscriberNo)
                parameters(EmbeddedResourceReader.ReadInt32(21612)) = Protect(hardwareId)
                parameters(EmbeddedResourceReader.ReadInt32(21616)) = GetFingerprintText()
                parameters(EmbeddedResourceReader.ReadInt32(21620)) = Me.CommandArguments

                storedPassword = SendRequest(ResourceStrings.GetString(25418), fields, parameters)

                storedPassword = Unprotect(storedPassword)

                ' The reply is accepted only if Unprotect gives a non-null string and the value
                ' InstanceHolder0412 computes from it exceeds a stored threshold; only then is
                ' Content replaced.
                If storedPassword IsNot Nothing AndAlso InstanceHolder0412.InvokeInstance(storedPassword) > EmbeddedResourceReader.ReadInt32(21624) Then
                    Me.Content = storedPassword
                    Return EmbeddedResourceReader.ReadInt32(21628) <> 0
                End If
            Catch ex As Exception
                ' The exception goes into _errors with a stored OptionFlags value, and the method
                ' then falls through to the default result.
                SingletonHolder08.InvokeInstance(Me._errors, CType(EmbeddedResourceReader.ReadInt32(21632), OptionFlags), ex)
            End Try

            Return success

        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function GetLicenseData(ByVal subscriberNo As String) As String

            If subscriberNo Is Nothing Then
                Throw InstanceHolder0083.Invoke(ResourceStrings.GetString(25395))
            End If

            Dim returnValue As String = Nothing

            Dim fields As String()
            Dim parameters As String()
            Dim storedInfo As String

            Try
                ' Only the subscriber number and CommandArguments are sent here, with no hardware
                ' id or fingerprint.
                fields = New String(EmbeddedResourceReader.ReadInt32(21636) - 1) {}
                fields(EmbeddedResourceReader.ReadInt32(21640)) = ResourceStrings.GetString(25395)
                fields(EmbeddedResourceReader.ReadInt32(21644)) = ResourceStrings.GetString(23266)

                parameters = New String(EmbeddedResourceReader.ReadInt32(21648) - 1) {}
                parameters(EmbeddedResourceReader.ReadInt32(21652)) = Protect(subscriberNo)
                parameters(EmbeddedResourceReader.ReadInt32(21656)) = Me.CommandArguments

                storedInfo = SendRequest(ResourceStrings.GetString(25461), fields, parameters)

                ' Whatever Unprotect returns is passed straight back without the threshold check
                ' used by Activate.
                Return Unprotect(storedInfo)
            Catch ex As Exception
                SingletonHolder08.InvokeInstance(Me._errors, CType(EmbeddedResourceReader.ReadInt32(21660), OptionFlags), ex)
            End Try

            ' Stays Nothing; only reached after an exception has been recorded.
            Return returnValue

        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        <Obsolete("Use the UpdateLicense method instead.")>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Function ApplyLicenseLegacy(ByVal hardwareId As String) As Boolean

            If hardwareId Is Nothing Then
                hardwareId = String.Empty
            End If

            Dim success As Boolean = EmbeddedResourceReader.ReadInt32(21664) <> 0

            Dim fields As String()
            Dim parameters As String()
            Dim storedPassword As String

            Try
                fields = New String(EmbeddedResourceReader.ReadInt32(21668) - 1) {}
                ' Sends Me.KeyName rather than a subscriber number, alongside the hardware id,
                ' fingerprint and CommandArguments.
                fields(EmbeddedResourceReader.ReadInt32(21672)) = ResourceStrings.GetString(23208)
                fields(EmbeddedResourceReader.ReadInt32(21676)) = ResourceStrings.GetString(23381)
                fields(EmbeddedResourceReader.ReadInt32(21680)) = ResourceStrings.GetString(23231)
                fields(EmbeddedResourceReader.ReadInt32(21684)) = ResourceStrings.GetString(23266)

                parameters = New String(EmbeddedResourceReader.ReadInt32(21688) - 1) {}
                parameters(EmbeddedResourceReader.ReadInt32(21692)) = Protect(Me.KeyName)
                parameters(EmbeddedResourceReader.ReadInt32(21696)) = Protect(hardwareId)
                parameters(EmbeddedResourceReader.ReadInt32(21700)) = GetFingerprintText()
                parameters(EmbeddedResourceReader.ReadInt32(21704)) = Me.CommandArguments

                storedPassword = SendRequest(ResourceStrings.GetString(25502), fields, parameters)
                storedPassword = Unprotect(storedPassword)

                If storedPassword IsNot Nothing Then

                    ' Same acceptance test as Activate: a non-null reply above a stored threshold
                    ' replaces Content.
                    If InstanceHolder0412.InvokeInstance(storedPassword) > EmbeddedResourceReader.ReadInt32(21708) Then
                        Me.Content = storedPassword
                        Return EmbeddedResourceReader.ReadInt32(21712) <> 0
                    End If
                End If
            Catch ex As Exception
                SingletonHolder08.InvokeInstance(Me._errors, CType(EmbeddedResourceReader.ReadInt32(21716), OptionFlags), ex)
            End Try

            Return success
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function UpdateLicense(ByVal hardwareId As String) As Boolean

            If hardwareId Is Nothing Then
                hardwareId = String.Empty
            End If

            Dim success As Boolean = EmbeddedResourceReader.ReadInt32(21720) <> 0

            Dim fields As String()
            Dim parameters As String()
            Dim storedPassword As String

            Try
                fields = New String(EmbeddedResourceReader.ReadInt32(21724) - 1) {}
                ' Builds the same request layout as ApplyLicenseLegacy but sends it under a
                ' different request name.
                fields(EmbeddedResourceReader.ReadInt32(21728)) = ResourceStrings.GetString(23208)
                fields(EmbeddedResourceReader.ReadInt32(21732)) = ResourceStrings.GetString(23381)
                fields(EmbeddedResourceReader.ReadInt32(21736)) = ResourceStrings.GetString(23231)
                fields(EmbeddedResourceReader.ReadInt32(21740)) = ResourceStrings.GetString(23266)

                parameters = New String(EmbeddedResourceReader.ReadInt32(21744) - 1) {}
                parameters(EmbeddedResourceReader.ReadInt32(21748)) = Protect(Me.KeyName)
                parameters(EmbeddedResourceReader.ReadInt32(21752)) = Protect(hardwareId)
                parameters(EmbeddedResourceReader.ReadInt32(21756)) = GetFingerprintText()
                parameters(EmbeddedResourceReader.ReadInt32(21760)) = Me.CommandArguments

                storedPassword = SendRequest(ResourceStrings.GetString(25527), fields, parameters)

                storedPassword = Unprotect(storedPassword)

                If storedPassword IsNot Nothing AndAlso InstanceHolder0412.InvokeInstance(storedPassword) > EmbeddedResourceReader.ReadInt32(21764) Then
                    ' Besides the threshold test, Holder067 must accept the pair of KeyName and
                    ' the reply before Content is replaced; otherwise the default result is
                    ' returned.
                    If Holder067.Invoke(Me.KeyName, storedPassword) Then
                        Me.Content = storedPassword
                        Return EmbeddedResourceReader.ReadInt32(21768) <> 0
                    End If
                End If

            Catch ex As Exception
                SingletonHolder08.InvokeInstance(Me._errors, CType(EmbeddedResourceReader.ReadInt32(21772), OptionFlags), ex)
            End Try

            Return success
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function GetString(ByVal data As Byte()) As String
            Return InstanceHolder0222.Invoke(data)
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function GetBytes(ByVal text As String) As Byte()
            Return InstanceHolder090.Invoke(text)
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function ToBase64(ByVal data As Byte()) As String
            ' Encoding goes through StringCodec.EncodeSixBit; decoding below goes through
            ' StringCodec.DecodeBase32.
            Return StringCodec.EncodeSixBit(data)
        End Function

        <MethodImpl(MethodImplOptions.PreserveSig)>
        Public Function FromBase64(ByVal text As String) As Byte()
            Return StringCodec.DecodeBase32(text)
        End Function

        ''' <summary>
        ''' Returns null if an attempt to parse the string fails.
        ''' </summary>
        Public Function ConvertToBase64(ByVal text As String) As String
            Dim returnValue As String = Nothing

            Try
                ' Converts the text to bytes with InstanceHolder090 and then encodes them; a null
                ' byte result leaves the return value as Nothing.
                Dim deconverted As Byte() = InstanceHolder090.Invoke(text)

                If deconverted IsNot Nothing Then
                    returnValue = StringCodec.EncodeSixBit(deconverted)
                End If
            Catch

            End Try

            Return returnValue
        End Function

        ''' <summary>
        ''' Returns null if an attempt to parse the string fails.
        ''' </summary>
        Public Function ConvertFromBase64(ByVal text As String) As String
            Dim returnValue As String = Nothing

            Try
                ' Reverses ConvertToBase64: decodes to bytes, then turns them back into text with
                ' InstanceHolder0222.
                Dim deconverted As Byte() = StringCodec.DecodeBase32(text)

                If deconverted IsNot Nothing Then
                    returnValue = InstanceHolder0222.Invoke(deconverted)
                End If
            Catch

            End Try

            Return returnValue
        End Function

        <ComVisible(False)>
        Public Function GetSettings(ByVal separator As String) As Hashtable
            ' Validate runs before Owner is parsed; its result is not used.
            Dim isExpired As Boolean = Validate()
            Return ParseKeyValues(Me.Owner, separator)
        End Function

        Public Function FindValue(ByVal key As String, ByVal separator As String) As String

            ' A null or empty Owner, separator or key returns Nothing before any search.
            If Me.Owner Is Nothing OrElse InstanceHolder1144.Invoke(Me.Owner, "") Then
                Return Nothing
            End If

            If separator Is Nothing OrElse InstanceHolder1144.Invoke(separator, "") Then
                Return Nothing
            End If

            If key Is Nothing OrElse InstanceHolder1144.Invoke(key, "") Then
                Return Nothing
            End If

            Dim start As String = InstanceHolder0994.Invoke(separator, key)
            Dim searchWithin As String = InstanceHolder0994.Invoke(separator, Me.Owner)

            ' index is a moving search position in searchWithin; each pass finds the next
            ' occurrence of key at or after it.
            Dim index As Integer = EmbeddedResourceReader.ReadInt32(21776)

            While index < InstanceHolder0412.InvokeInstance(searchWithin)

                index = InstanceHolder0373.InvokeInstance(searchWithin, key, index)

                ' A search result equal to a stored sentinel means no further occurrence, so the
                ' lookup gives Nothing.
                If index = EmbeddedResourceReader.ReadInt32(21780) Then Return Nothing

                index += InstanceHolder0412.InvokeInstance(key)

                ' The character right after the key must match a stored code. If it does not, the
                ' match is treated as part of another word, so index steps on and the search goes
                ' on.
                If AscW(InstanceHolder0913.InvokeInstance(searchWithin, index)) <> EmbeddedResourceReader.ReadInt32(21784) Then
                    index += EmbeddedResourceReader.ReadInt32(21788)
                Else
                    index += EmbeddedResourceReader.ReadInt32(21792)

                    ' The value runs from just past that character to the next separator, or to
                    ' the end of searchWithin when no separator follows.
                    Dim endIndex As Integer = InstanceHolder0373.InvokeInstance(searchWithin, separator, index)

                    If endIndex = EmbeddedResourceReader.ReadInt32(21796) Then
                        Return SingletonHolder126.InvokeInstance(searchWithin, index)
                    End If
                    Return InstanceHolder0332.InvokeInstance(searchWithin, index, endIndex - index)
                End If
            End While

            Return Nothing
        End Function

        Public Shared Function ParseKeyValues(ByVal text As String, ByVal separator As String) As Hashtable

            Try

                Dim returnValue As Hashtable = SingletonHolder118.Invoke()

                ' Null or empty text gives an empty table rather than Nothing; Nothing is only
                ' returned when an exception is caught.
                If StringCodec.IsNullOrEmpty(text) Then Return returnValue

                Dim separators As String() = New String(EmbeddedResourceReader.ReadInt32(21800) - 1) {}
                separators(EmbeddedResourceReader.ReadInt32(21804)) = separator

                Dim fields As String() = StringCodec.SplitByDelimiters(text, separators)

                Dim i As Integer = EmbeddedResourceReader.ReadInt32(21808)
                While i < fields.Length
                    Dim field As String = fields(i)

                    ' Each field is split at a stored marker character: the text before it becomes
                    ' the key and the text after it becomes the value. Fields where the marker
                    ' position is below a stored bound are skipped.
                    Dim index As Integer = InstanceHolder86.InvokeInstance(field, ChrW(EmbeddedResourceReader.ReadInt32(21812)))

                    If index >= EmbeddedResourceReader.ReadInt32(21816) Then
                        Dim key As String = InstanceHolder0332.InvokeInstance(field, EmbeddedResourceReader.ReadInt32(21820), index)
                        Dim value As String = SingletonHolder126.InvokeInstance(field, index + EmbeddedResourceReader.ReadInt32(21824))

                        ' Entries are added through SingletonHolder08; whatever it raises on a
                        ' repeated key is caught by the empty Catch, which returns Nothing for the
                        ' whole text.
                        SingletonHolder08.InvokeInstance(returnValue, key, value)

                    End If

                    i += EmbeddedResourceReader.ReadInt32(21828)
                End While

                Return returnValue
            Catch

            End Try

            Return Nothing
        End Function


        Public Sub CheckLicense()

            ' Validate runs first so that Flags reflects the current state before it is tested.
            Dim isExpired As Boolean = Validate()

            ' Flags is masked with a stored value. If the masked bits differ from the stored
            ' expected value, Bridge.ResetDefaults is called.
            If (Me.Flags And EmbeddedResourceReader.ReadInt32(21832)) <> EmbeddedResourceReader.ReadInt32(21836) Then
                Bridge.ResetDefaults()
            End If
        End Sub

    End Class
End Namespace
