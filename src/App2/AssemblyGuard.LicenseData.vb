' Holds licence state for AssemblyGuard: a byte payload, a mode, issue and expiry dates, a
' duration, a product name and a token. Getters call Validate first, and setters throw unless
' _isInitialized is set. Setters keep the shared Flags bitmask in step with their values: they OR
' in a mask when a value is present and AND with another mask when it is cleared. Several Is and
' Has properties test those bits. ComputeFingerprint builds a byte array that MatchesFingerprint
' compares with the stored token. Every threshold and mask is read from EmbeddedResourceReader
' rather than written as a literal.
Namespace App2

	Friend NotInheritable Partial Class AssemblyGuard

		''' <summary>
		''' The release sequence runs only when release is True and ActiveOptions differs from the
		''' stored value, in a fixed order ending with TryRefresh. The empty Catch means an
		''' exception in any step silently skips the steps after it.
		''' </summary>
		Protected Sub Initialize(ByVal release As Boolean)
			Try
				If release Then
					If CInt(ActiveOptions) <> EmbeddedResourceReader.ReadInt32(18548) Then
						ReleaseReader(EmbeddedResourceReader.ReadInt32(18552) <> 0)
						ReleaseLoader()
						ReleaseExhaustedSink()
						ReleaseCancelEvent()
						StopTimer(EmbeddedResourceReader.ReadInt32(18556) <> 0)
						TryRefresh()
					End If
				End If
			Catch
			End Try
		End Sub

		''' <summary>
		''' Null is accepted, but an array longer than the stored maximum throws. The stored value
		''' is whatever TrimTrailingZeros returns, and its emptiness decides whether the data bit is
		''' set or cleared.
		''' </summary>
		Friend Property Data As Byte()
			Get
				Validate()
				Return LicenseBits
			End Get
			Set(ByVal value As Byte())
				' Each setter in this class starts with this guard, so values can only be assigned
				' after initialization has set _isInitialized.
				If Not _isInitialized Then
					Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
				End If
				If value IsNot Nothing AndAlso value.Length > EmbeddedResourceReader.ReadInt32(18560) Then
					Throw InstanceHolder26.Invoke(ResourceStrings.GetString(22037))
				End If
				LicenseBits = StringCodec.TrimTrailingZeros(value)
				If Not StringCodec.IsNullOrEmpty(DirectCast(LicenseBits, Array)) Then
					Flags = CType(CInt(Flags) Or EmbeddedResourceReader.ReadInt32(18564), StatusFlags)
					Return
				End If
				Flags = CType(CInt(Flags) And EmbeddedResourceReader.ReadInt32(18568), StatusFlags)
			End Set
		End Property

		''' <summary>
		''' This reads LicenseBits directly rather than Flags. A Nothing payload yields a fixed
		''' stored answer instead of a length test.
		''' </summary>
		Public ReadOnly Property HasData As Boolean
			Get
				Validate()
				If LicenseBits IsNot Nothing Then
					Return LicenseBits.Length > EmbeddedResourceReader.ReadInt32(18572)
				End If
				Return EmbeddedResourceReader.ReadInt32(18576) <> 0
			End Get
		End Property

		Public Property State As OptionFlags2
			Get
				Validate()
				Return Mode2
			End Get
			Set(ByVal value As OptionFlags2)
				If Not _isInitialized Then
					Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
				End If
				Mode2 = value
				If CInt(Mode2) <> 0 Then
					Flags = CType(CInt(Flags) Or EmbeddedResourceReader.ReadInt32(18580), StatusFlags)
					Return
				End If
				Flags = CType(CInt(Flags) And EmbeddedResourceReader.ReadInt32(18584), StatusFlags)
			End Set
		End Property

		Public ReadOnly Property IsActive2 As Boolean
			Get
				Validate()
				Return If(CInt(Mode2) = EmbeddedResourceReader.ReadInt32(18588), 1, 0) = EmbeddedResourceReader.ReadInt32(18592)
			End Get
		End Property

		Public ReadOnly Property IssueDate As DateTime
			Get
				Validate()
				Return _issueDate
			End Get
		End Property

		''' <summary>
		''' A date that Holder013 matches against DateTime.MinValue reports a fixed stored number
		''' instead of being converted by Holder074. The setter builds the date from the ticks
		''' through InstanceHolder037 and leaves Flags unchanged.
		''' </summary>
		Public Property IssueTicks As Long
			Get
				Validate()
				If Holder013.Invoke(_issueDate, DateTime.MinValue) Then
					Return EmbeddedResourceReader.ReadInt32(18596)
				End If
				Return Holder074.Invoke(_issueDate)
			End Get
			Set(ByVal value As Long)
				If Not _isInitialized Then
					Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
				End If
				_issueDate = InstanceHolder037.Invoke(value)
			End Set
		End Property

		Public Property ExpiryDate As DateTime
			Get
				Validate()
				Return _expiresOn
			End Get
			Set(ByVal value As DateTime)
				If Not _isInitialized Then
					Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
				End If
				_expiresOn = value
				' Whether the expiry bit is set or cleared depends on how InstanceHolder072
				' compares the new date with DateTime.MaxValue.
				If InstanceHolder072.Invoke(_expiresOn, DateTime.MaxValue) Then
					Flags = CType(CInt(Flags) Or EmbeddedResourceReader.ReadInt32(18600), StatusFlags)
					Return
				End If
				Flags = CType(CInt(Flags) And EmbeddedResourceReader.ReadInt32(18604), StatusFlags)
			End Set
		End Property

		Public Property Duration As TimeSpan
			Get
				Validate()
				Return _duration
			End Get
			Set(ByVal value As TimeSpan)
				If Not _isInitialized Then
					Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
				End If
				_duration = value
				' The branches are the reverse of the other setters: a match with the stored value
				' clears the bit, and any other result sets it.
				If SingletonHolder35.Invoke(_duration) = EmbeddedResourceReader.ReadInt32(18608) Then
					Flags = CType(CInt(Flags) And EmbeddedResourceReader.ReadInt32(18612), StatusFlags)
					Return
				End If
				Flags = CType(CInt(Flags) Or EmbeddedResourceReader.ReadInt32(18616), StatusFlags)
			End Set
		End Property

		Public ReadOnly Property HasExpiry As Boolean
			Get
				Validate()
				Return If((CInt(Flags) And EmbeddedResourceReader.ReadInt32(18620)) = EmbeddedResourceReader.ReadInt32(18624), 1, 0) = EmbeddedResourceReader.ReadInt32(18628)
			End Get
		End Property

		Public ReadOnly Property CheckedAt As DateTime
			Get
				Validate()
				' Bridge.LastCheck is returned only when the tested bit pattern differs from the
				' stored value; otherwise the result is DateTime.MinValue.
				If (CInt(Flags) And EmbeddedResourceReader.ReadInt32(18632)) <> EmbeddedResourceReader.ReadInt32(18636) Then
					Return Bridge.LastCheck
				End If
				Return DateTime.MinValue
			End Get
		End Property

		Public ReadOnly Property IsLocked As Boolean
			Get
				Validate()
				Return If((CInt(Flags) And EmbeddedResourceReader.ReadInt32(18640)) = EmbeddedResourceReader.ReadInt32(18644), 1, 0) = EmbeddedResourceReader.ReadInt32(18648)
			End Get
		End Property

		Public Property ProductName As String
			Get
				Validate()
				Return Owner
			End Get
			Set(ByVal value As String)
				If Not _isInitialized Then
					Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
				End If
				If value IsNot Nothing Then
					' Null skips the length check and is stored, and the next step then clears the
					' product bit.
					If InstanceHolder0412.Execute(value) > EmbeddedResourceReader.ReadInt32(18652) Then
						Throw InstanceHolder90.Invoke(ResourceStrings.GetString(22142))
					End If
				End If
				Owner = value
				If Owner IsNot Nothing AndAlso InstanceHolder0412.Execute(Owner) > EmbeddedResourceReader.ReadInt32(18656) Then
					Flags = CType(CInt(Flags) Or EmbeddedResourceReader.ReadInt32(18660), StatusFlags)
					Return
				End If
				Flags = CType(CInt(Flags) And EmbeddedResourceReader.ReadInt32(18664), StatusFlags)
			End Set
		End Property

		Public ReadOnly Property IsOffline As Boolean
			Get
				Validate()
				Return If((CInt(Flags) And EmbeddedResourceReader.ReadInt32(18668)) = EmbeddedResourceReader.ReadInt32(18672), 1, 0) = EmbeddedResourceReader.ReadInt32(18676)
			End Get
		End Property

		Public Property Token As Byte()
			Get
				Validate()
				Return _hash
			End Get
			Set(ByVal value As Byte())
				If Not _isInitialized Then
					Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
				End If
				' Nothing and an empty array are treated the same: the token is dropped and its
				' bit cleared, so HasToken follows.
				If value Is Nothing OrElse value.Length = 0 Then
					_hash = Nothing
					Flags = CType(CInt(Flags) And EmbeddedResourceReader.ReadInt32(18680), StatusFlags)
					Return
				End If
				_hash = value
				Flags = CType(CInt(Flags) Or EmbeddedResourceReader.ReadInt32(18684), StatusFlags)
			End Set
		End Property

		Public Property TokenText As String
			Get
				Validate()
				' The same encoder, InstanceHolder0222, is used by GetFingerprintText, so the
				' token text and the fingerprint text have the same form.
				If HasToken Then
					Return InstanceHolder0222.Invoke(_hash)
				End If
				Return String.Empty
			End Get
			Set(ByVal value As String)
				If Not _isInitialized Then
					Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
				End If
				' A null or empty string returns here without touching the existing token, so it
				' cannot clear a token.
				If value Is Nothing OrElse InstanceHolder0412.Execute(value) = 0 Then
					Return
				End If
				Dim bytes As Byte() = InstanceHolder090.Invoke(value)
				' Assigning through Token rather than _hash keeps the token bit in Flags updated.
				Token = bytes
			End Set
		End Property

		Public ReadOnly Property HasToken As Boolean
			Get
				Validate()
				Return If((CInt(Flags) And EmbeddedResourceReader.ReadInt32(18688)) = EmbeddedResourceReader.ReadInt32(18692), 1, 0) = EmbeddedResourceReader.ReadInt32(18696)
			End Get
		End Property

		''' <summary>
		''' Any exception is logged through SingletonHolder08 into _errors and gives a stored
		''' result. This includes the NullReferenceException raised when _hash is Nothing.
		''' </summary>
		Public Function MatchesFingerprint() As Boolean
			Try
				Dim fingerprint As Byte() = ComputeFingerprint()
				If _hash.Length <> fingerprint.Length Then
					Return EmbeddedResourceReader.ReadInt32(18700) <> 0
				End If
				Dim index As Integer
				' The start index and step of the byte-by-byte comparison come from stored values;
				' a mismatched length has already returned.
				For index = EmbeddedResourceReader.ReadInt32(18704) To _hash.Length - 1 Step EmbeddedResourceReader.ReadInt32(18712)
					If fingerprint(index) <> _hash(index) Then
						Return EmbeddedResourceReader.ReadInt32(18708) <> 0
					End If
				Next
				Return EmbeddedResourceReader.ReadInt32(18716) <> 0
			Catch ex As Exception
				SingletonHolder08.Execute(_errors, CType(EmbeddedResourceReader.ReadInt32(18720), OptionFlags), ex)
				Return EmbeddedResourceReader.ReadInt32(18724) <> 0
			End Try
		End Function

		''' <summary>
		''' Unlike the other properties, this one skips both Validate and the initialization guard.
		''' Changing it changes ComputeFingerprint's output, so a token made under the other setting
		''' will not match.
		''' </summary>
		Public Property UseChecksum As Boolean
			Get
				Return _allowOffline
			End Get
			Set(ByVal value As Boolean)
				_allowOffline = value
			End Set
		End Property

		Public Function ComputeFingerprint() As Byte()
			Dim text As String = String.Empty
			Try
				' A failure here leaves text empty, and the fingerprint is still built from
				' InstanceHolder0802's output and the empty text.
				text = SingletonHolder104.Invoke()
			Catch
			End Try
			Dim result As Byte() = InstanceHolder81.Execute(InstanceHolder0802.Invoke(), text)
			If _allowOffline Then
				' The bytes are shifted by a stored amount only when _allowOffline is True.
				result = ByteShifter.Shift(result, CUInt(EmbeddedResourceReader.ReadInt32(18728)))
			End If
			Return result
		End Function

		<System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)>
		Public Function GetFingerprintText() As String
			Dim text As String = String.Empty
			Dim fingerprint As Byte() = ComputeFingerprint()
			' Null and empty fingerprints both give String.Empty rather than an encoded string.
			If StringCodec.IsNullOrEmpty(DirectCast(fingerprint, Array)) Then
				Return text
			End If
			text = InstanceHolder0222.Invoke(fingerprint)
			Return text
		End Function

		''' <summary>
		''' Both IsSupported and IsEnabled return stored values and depend on no instance state.
		''' </summary>
		Friend Function IsSupported() As Boolean
			Return EmbeddedResourceReader.ReadInt32(18732) <> 0
		End Function

		Friend Function IsEnabled() As Boolean
			Return EmbeddedResourceReader.ReadInt32(18736) <> 0
		End Function

	End Class

End Namespace
