' Converts a private key between byte layouts and an object. The object keeps the modulus and
' private exponent in the SealedPacket base as KeyBlock and DataBlock, and the six other parts in
' its own fields. ExportFullBlob and Parse are a matched pair: they write and read all eight parts
' in one order through SealedPacket.WriteFields and SealedPacket.ReadBlock. ExportPublicBlob
' writes only the first two parts. ParseKeyStructure builds the same object from a different input
' layout: it checks a header, then slices out parts whose sizes follow from a bit length in that
' header. Every offset, size and marker value is fetched at run time from EmbeddedResourceReader.
Namespace App2
''' <summary>
''' Holds the eight parts of a private key as Blobs: the modulus (the key block), the public
''' exponent, the private exponent (the data block), the two primes, the two CRT exponents and
''' the coefficient. ExportFullBlob writes the header and then the parts in a fixed order, and
''' Parse reads them back in the same order.
''' </summary>
Friend NotInheritable Class RsaPrivateKeyBlob
	Inherits SealedPacket
	''' <summary>
	''' These six fields hold the parts the base class does not keep. They are set once in the
	''' constructor and never replaced.
	''' </summary>
	Private ReadOnly _publicExponent As Blob
	Private ReadOnly _prime1 As Blob
	Private ReadOnly _prime2 As Blob
	Private ReadOnly _exponent1 As Blob
	Private ReadOnly _exponent2 As Blob
	Private ReadOnly _coefficient As Blob
	Friend Sub New(ByVal keyBlock As Blob, ByVal publicExponent As Blob, ByVal dataBlock As Blob, ByVal prime1 As Blob, ByVal prime2 As Blob, ByVal exponent1 As Blob, ByVal exponent2 As Blob, ByVal coefficient As Blob)
		' The base receives a flag derived from an EmbeddedResourceReader value, plus the modulus
		' and private exponent. The Modulus and PrivateExponent properties read these back as
		' KeyBlock and DataBlock.
		MyBase.New(EmbeddedResourceReader.ReadInt32(25228) <> 0, keyBlock, dataBlock)
		Me._publicExponent = publicExponent
		Me._prime1 = prime1
		Me._prime2 = prime2
		Me._exponent1 = exponent1
		Me._exponent2 = exponent2
		Me._coefficient = coefficient
	End Sub
	Friend Function ExportFullBlob() As Byte()
		Dim keyBytes As Byte() = Me.KeyBlock.GetBytes()
		Dim dataBytes As Byte() = Me.DataBlock.GetBytes()
		Dim publicExponentBytes As Byte() = Me._publicExponent.GetBytes()
		Dim prime1Bytes As Byte() = Me._prime1.GetBytes()
		Dim prime2Bytes As Byte() = Me._prime2.GetBytes()
		Dim exponent1Bytes As Byte() = Me._exponent1.GetBytes()
		Dim exponent2Bytes As Byte() = Me._exponent2.GetBytes()
		Dim coefficientBytes As Byte() = Me._coefficient.GetBytes()
		' The buffer is a fixed header size plus the sum of all eight part lengths. Adding or
		' removing a part means changing both this sum and the WriteFields calls below.
		Dim result As Byte() = New Byte(EmbeddedResourceReader.ReadInt32(24972) + keyBytes.Length + dataBytes.Length + publicExponentBytes.Length + prime1Bytes.Length + prime2Bytes.Length + exponent1Bytes.Length + exponent2Bytes.Length + coefficientBytes.Length - 1) {}
		result(EmbeddedResourceReader.ReadInt32(24976)) = CByte(EmbeddedResourceReader.ReadInt32(24980))
		' The header carries DataBlock's Tag narrowed to a Short. InstanceHolder33 converts it to
		' bytes, which are then copied in at a fixed header offset.
		Dim tagBytes As Byte() = InstanceHolder33.Invoke(CShort(Me.DataBlock.Tag))
		InstanceHolder1073.CopyTo(tagBytes, result, EmbeddedResourceReader.ReadInt32(24984))
		Dim position As Integer = EmbeddedResourceReader.ReadInt32(24988)
		' Each WriteFields call returns the position after what it wrote, and that position feeds
		' the next call. This order is the one Parse reads back, so the two must change together.
		position = SealedPacket.WriteFields(keyBytes, result, position)
		position = SealedPacket.WriteFields(dataBytes, result, position)
		position = SealedPacket.WriteFields(publicExponentBytes, result, position)
		position = SealedPacket.WriteFields(prime1Bytes, result, position)
		position = SealedPacket.WriteFields(prime2Bytes, result, position)
		position = SealedPacket.WriteFields(exponent1Bytes, result, position)
		position = SealedPacket.WriteFields(exponent2Bytes, result, position)
		position = SealedPacket.WriteFields(coefficientBytes, result, position)
		Return result
	End Function
	''' <summary>
	''' Writes only the modulus and the public exponent. The private exponent, primes and
	''' coefficient never reach this blob, though the header still carries the private exponent's
	''' tag.
	''' </summary>
	Friend Function ExportPublicBlob() As Byte()
		Dim keyBytes As Byte() = Me.KeyBlock.GetBytes()
		Dim dataBytes As Byte() = Me._publicExponent.GetBytes()
		' This is sized like ExportFullBlob's buffer but from its own header constant and only two
		' parts.
		Dim result As Byte() = New Byte(keyBytes.Length + dataBytes.Length + EmbeddedResourceReader.ReadInt32(24992) - 1) {}
		result(EmbeddedResourceReader.ReadInt32(24996)) = CByte(EmbeddedResourceReader.ReadInt32(25000))
		Dim tagBytes As Byte() = InstanceHolder33.Invoke(CShort(Me.DataBlock.Tag))
		InstanceHolder1073.CopyTo(tagBytes, result, EmbeddedResourceReader.ReadInt32(25004))
		Dim position As Integer = EmbeddedResourceReader.ReadInt32(25008)
		position = SealedPacket.WriteFields(keyBytes, result, position)
		position = SealedPacket.WriteFields(dataBytes, result, position)
		Return result
	End Function
	Friend Shared Function Parse(ByVal data As Byte()) As RsaPrivateKeyBlob
		' Parse never inspects the header byte or tag that the export methods write. Reading
		' starts past them, and each Blob's tag comes from EmbeddedResourceReader rather than from
		' data.
		Dim position As Integer = EmbeddedResourceReader.ReadInt32(25012)
		' The same position variable goes to every ReadBlock call and is never reassigned here.
		' Successive parts therefore come from successive places only through ReadBlock's handling
		' of it.
		Dim keyBytes As Byte() = SealedPacket.ReadBlock(data, position)
		Dim dataBytes As Byte() = SealedPacket.ReadBlock(data, position)
		Dim publicExponentBytes As Byte() = SealedPacket.ReadBlock(data, position)
		Dim prime1Bytes As Byte() = SealedPacket.ReadBlock(data, position)
		Dim prime2Bytes As Byte() = SealedPacket.ReadBlock(data, position)
		Dim exponent1Bytes As Byte() = SealedPacket.ReadBlock(data, position)
		Dim exponent2Bytes As Byte() = SealedPacket.ReadBlock(data, position)
		Dim coefficientBytes As Byte() = SealedPacket.ReadBlock(data, position)
		' The constructor takes the public exponent second and the private exponent third, while
		' the bytes arrive the other way round. For that reason publicExponentBytes is passed
		' before dataBytes.
		Return New RsaPrivateKeyBlob(New Blob(EmbeddedResourceReader.ReadInt32(25016), keyBytes), New Blob(EmbeddedResourceReader.ReadInt32(25020), publicExponentBytes), New Blob(EmbeddedResourceReader.ReadInt32(25024), dataBytes), New Blob(EmbeddedResourceReader.ReadInt32(25028), prime1Bytes), New Blob(EmbeddedResourceReader.ReadInt32(25032), prime2Bytes), New Blob(EmbeddedResourceReader.ReadInt32(25036), exponent1Bytes), New Blob(EmbeddedResourceReader.ReadInt32(25040), exponent2Bytes), New Blob(EmbeddedResourceReader.ReadInt32(25044), coefficientBytes))
	End Function
	Private Shared Function ToInt32(ByVal buffer As Byte(), ByVal offset As Integer) As Integer
		' This combines four bytes into one value. The byte at offset itself goes in unshifted as
		' the lowest bits; the other three come from fixed offsets and shift amounts read at run
		' time.
		Return (CInt(buffer(offset + EmbeddedResourceReader.ReadInt32(25048))) << EmbeddedResourceReader.ReadInt32(25052)) Or (CInt(buffer(offset + EmbeddedResourceReader.ReadInt32(25056))) << EmbeddedResourceReader.ReadInt32(25060)) Or (CInt(buffer(offset + EmbeddedResourceReader.ReadInt32(25064))) << EmbeddedResourceReader.ReadInt32(25068)) Or buffer(offset)
	End Function
	Private Shared Function ToUInt32(ByVal buffer As Byte(), ByVal offset As Integer) As UInteger
		Return (CUInt(buffer(offset + EmbeddedResourceReader.ReadInt32(25072))) << EmbeddedResourceReader.ReadInt32(25076)) Or (CUInt(buffer(offset + EmbeddedResourceReader.ReadInt32(25080))) << EmbeddedResourceReader.ReadInt32(25084)) Or (CUInt(buffer(offset + EmbeddedResourceReader.ReadInt32(25088))) << EmbeddedResourceReader.ReadInt32(25092)) Or buffer(offset)
	End Function
	''' <summary>
	''' Scans forward from a start index for the first nonzero byte and returns a copy from there to
	''' the end. For a four-byte array whose first nonzero byte is at index 2, the result has length
	''' 4 - 2 = 2.
	''' </summary>
	Private Shared Function StripPadding(ByVal source As Byte()) As Byte()
		Dim index As Integer = EmbeddedResourceReader.ReadInt32(25096)
		Do While index < source.Length
			If source(index) <> 0 Then
				Dim result As Byte() = New Byte(source.Length - index - 1) {}
				InstanceHolder1094.Invoke(source, index, result, EmbeddedResourceReader.ReadInt32(25100), result.Length)
				Return result
			End If
			index += EmbeddedResourceReader.ReadInt32(25104)
		Loop
		' If every scanned byte is zero, or the array is shorter than the start index, the result
		' is Nothing rather than an empty array.
		Return Nothing
	End Function
	Friend Shared Function ParseKeyStructure(ByVal buffer As Byte(), ByVal offset As Integer) As RsaPrivateKeyBlob
		' Only null and offsets at or past the end are rejected here, before the Try. A negative
		' offset fails on the first indexed read inside the Try and is therefore wrapped like any
		' other failure.
		If buffer Is Nothing Then
			Throw InstanceHolder0083.Invoke(ResourceStrings.GetString(27677))
		ElseIf offset >= buffer.Length Then
			Throw InstanceHolder90.Invoke(ResourceStrings.GetString(27686))
		End If
		Try
			' Two header bytes must match set values and two must be zero. A four-byte field must
			' also equal a constant; masking it to 32 bits makes a negative Int32 compare as its
			' unsigned bit pattern, so -1 matches 4294967295. The exception thrown here is inside
			' the Try, so callers see it wrapped.
			If buffer(offset) <> EmbeddedResourceReader.ReadInt32(25108) OrElse buffer(offset + EmbeddedResourceReader.ReadInt32(25112)) <> EmbeddedResourceReader.ReadInt32(25116) OrElse buffer(offset + EmbeddedResourceReader.ReadInt32(25120)) <> 0 OrElse buffer(offset + EmbeddedResourceReader.ReadInt32(25124)) <> 0 OrElse ToUInt32(buffer, offset + EmbeddedResourceReader.ReadInt32(25128)) <> CUInt(CLng(EmbeddedResourceReader.ReadInt32(25132)) And &HFFFFFFFFL) Then
				Throw InstanceHolder041.Invoke(ResourceStrings.GetString(27723))
			End If
			' Every later size derives from this bit length. keySize is the bit length shifted
			' right, and halfSize is keySize shifted further.
			Dim bitLength As Integer = ToInt32(buffer, offset + EmbeddedResourceReader.ReadInt32(25136))
			Dim exponentBytes As Byte() = New Byte(EmbeddedResourceReader.ReadInt32(25140) - 1) {}
			InstanceHolder1094.Invoke(buffer, offset + EmbeddedResourceReader.ReadInt32(25144), exponentBytes, EmbeddedResourceReader.ReadInt32(25148), EmbeddedResourceReader.ReadInt32(25152))
			' Each part is handed to InstanceHolder1305 right after copying, before it becomes a
			' Blob. The same step is applied to every part below.
			InstanceHolder1305.Invoke(exponentBytes)
			Dim position As Integer = offset + EmbeddedResourceReader.ReadInt32(25156)
			Dim keySize As Integer = bitLength >> EmbeddedResourceReader.ReadInt32(25160)
			Dim modulusBytes As Byte() = New Byte(keySize - 1) {}
			InstanceHolder1094.Invoke(buffer, position, modulusBytes, EmbeddedResourceReader.ReadInt32(25164), keySize)
			InstanceHolder1305.Invoke(modulusBytes)
			position += keySize
			' Five halfSize parts follow the modulus, so the private exponent starts keySize + 5 ×
			' halfSize bytes after the modulus. If keySize were 128 and halfSize 64, that would be
			' 448.
			Dim halfSize As Integer = keySize >> EmbeddedResourceReader.ReadInt32(25168)
			Dim prime1Bytes As Byte() = New Byte(halfSize - 1) {}
			InstanceHolder1094.Invoke(buffer, position, prime1Bytes, EmbeddedResourceReader.ReadInt32(25172), halfSize)
			InstanceHolder1305.Invoke(prime1Bytes)
			position += halfSize
			Dim prime2Bytes As Byte() = New Byte(halfSize - 1) {}
			InstanceHolder1094.Invoke(buffer, position, prime2Bytes, EmbeddedResourceReader.ReadInt32(25176), halfSize)
			InstanceHolder1305.Invoke(prime2Bytes)
			position += halfSize
			Dim exponent1Bytes As Byte() = New Byte(halfSize - 1) {}
			InstanceHolder1094.Invoke(buffer, position, exponent1Bytes, EmbeddedResourceReader.ReadInt32(25180), halfSize)
			InstanceHolder1305.Invoke(exponent1Bytes)
			position += halfSize
			Dim exponent2Bytes As Byte() = New Byte(halfSize - 1) {}
			InstanceHolder1094.Invoke(buffer, position, exponent2Bytes, EmbeddedResourceReader.ReadInt32(25184), halfSize)
			InstanceHolder1305.Invoke(exponent2Bytes)
			position += halfSize
			Dim coefficientBytes As Byte() = New Byte(halfSize - 1) {}
			InstanceHolder1094.Invoke(buffer, position, coefficientBytes, EmbeddedResourceReader.ReadInt32(25188), halfSize)
			InstanceHolder1305.Invoke(coefficientBytes)
			position += halfSize
			Dim privateExponentBytes As Byte() = New Byte(keySize - 1) {}
			' Only this last read is guarded by a length check. If too few bytes remain, the
			' private exponent stays a zero-filled array of keySize bytes instead of failing.
			If position + keySize <= buffer.Length Then
				InstanceHolder1094.Invoke(buffer, position, privateExponentBytes, EmbeddedResourceReader.ReadInt32(25192), keySize)
				InstanceHolder1305.Invoke(privateExponentBytes)
			End If
			' The modulus becomes KeyBlock and the private exponent DataBlock; the other parts go
			' to the properties of their names.
			Return New RsaPrivateKeyBlob(New Blob(EmbeddedResourceReader.ReadInt32(25196), modulusBytes), New Blob(EmbeddedResourceReader.ReadInt32(25200), exponentBytes), New Blob(EmbeddedResourceReader.ReadInt32(25204), privateExponentBytes), New Blob(EmbeddedResourceReader.ReadInt32(25208), prime1Bytes), New Blob(EmbeddedResourceReader.ReadInt32(25212), prime2Bytes), New Blob(EmbeddedResourceReader.ReadInt32(25216), exponent1Bytes), New Blob(EmbeddedResourceReader.ReadInt32(25220), exponent2Bytes), New Blob(EmbeddedResourceReader.ReadInt32(25224), coefficientBytes))
		Catch ex As Exception
			' Any exception raised inside the Try, including the header check above, surfaces as
			' InstanceHolder45's exception with the original as inner exception.
			Throw InstanceHolder45.Invoke(ResourceStrings.GetString(27762), ex)
		End Try
	End Function
	''' <summary>
	''' Returns the base KeyBlock, which holds the modulus. ExportFullBlob and ExportPublicBlob read
	''' it directly as KeyBlock.
	''' </summary>
	Friend ReadOnly Property Modulus As Blob
		Get
			Return Me.KeyBlock
		End Get
	End Property
	Friend ReadOnly Property PublicExponent As Blob
		Get
			Return Me._publicExponent
		End Get
	End Property
	''' <summary>
	''' Returns the base DataBlock. Its Tag is what both export methods write into the header.
	''' </summary>
	Friend ReadOnly Property PrivateExponent As Blob
		Get
			Return Me.DataBlock
		End Get
	End Property
	Friend ReadOnly Property Prime1 As Blob
		Get
			Return Me._prime1
		End Get
	End Property
	Friend ReadOnly Property Prime2 As Blob
		Get
			Return Me._prime2
		End Get
	End Property
	Friend ReadOnly Property Coefficient As Blob
		Get
			Return Me._coefficient
		End Get
	End Property
End Class
End Namespace
