' Draws two random probable primes from the configured source and returns a PagePair. The first
' value is a SealedPacket with their product and the seed. The second is an RsaPrivateKeyBlob with
' the full private set: the seed's inverse modulo the product of each prime less one, its
' remainders for each prime less one, and one prime's inverse modulo the other. SetSource must run
' before ComputePageRange, which reads _source without a check. Each candidate is tested against
' the seed with Mod and Gcd before it is accepted.
Namespace App2
Friend NotInheritable Class PageSplitter
    Private Const Margin As Integer = 12
    Private _source As KeyedRandomSource
    Private Shared ReadOnly DefaultSeed As Blob = Blob.FromInt32(EmbeddedResourceReader.ReadInt32(24932))


    ''' <summary>
    ''' A KeyedRandomSource is kept as given; any other source is wrapped with its generator and
    ''' size plus DefaultSeed and a stored value.
    ''' </summary>
    Friend Sub SetSource(ByVal source As SecureRandomSource)
        If TypeOf source Is KeyedRandomSource Then
            _source = DirectCast(source, KeyedRandomSource)
            Return
        End If

        _source = New KeyedRandomSource(DefaultSeed, source.Generator, source.ByteCount, EmbeddedResourceReader.ReadInt32(24904))
    End Sub


    Friend Function ComputePageRange() As PagePair
        Dim leftBound As Blob
        Dim rightBound As Blob
        Dim product As Blob
        ' secondLength takes whatever firstLength leaves, so the two lengths always add up to
        ' ByteCount.
        Dim firstLength As Integer = (_source.ByteCount + EmbeddedResourceReader.ReadInt32(24908)) \ EmbeddedResourceReader.ReadInt32(24912)
        Dim secondLength As Integer = _source.ByteCount - firstLength
        Dim seed As Blob = _source.SeedSource

        Do
            leftBound = New Blob(firstLength, EmbeddedResourceReader.ReadInt32(24916), _source.Generator)
            If Not InstanceHolder47.Invoke(leftBound.Mod(seed), Blob.One) Then
                If leftBound.IsProbablePrime(_source.KeyId) Then
                    If InstanceHolder47.Invoke(seed.Gcd(leftBound.Subtract(Blob.One)), Blob.One) Then
                        Exit Do
                    End If
                End If
            End If
        Loop

        Do
            rightBound = New Blob(secondLength, EmbeddedResourceReader.ReadInt32(24920), _source.Generator)
            If Not InstanceHolder47.Invoke(rightBound, leftBound) Then
                If Not InstanceHolder47.Invoke(rightBound.Mod(seed), Blob.One) Then
                    If rightBound.IsProbablePrime(_source.KeyId) Then
                        If InstanceHolder47.Invoke(seed.Gcd(rightBound.Subtract(Blob.One)), Blob.One) Then
                            product = leftBound.Multiply(rightBound)
                            ' ByteCount is compared with BitLength, so it works as the required
                            ' size of the product in bits; on a miss the larger prime is kept as
                            ' leftBound and a new rightBound is drawn.
                            If product.BitLength = _source.ByteCount Then
                                Exit Do
                            End If
                            leftBound = leftBound.Max(rightBound)
                        End If
                    End If
                End If
            End If
        Loop

        ' The order matters because coefficient below is rightBound's inverse modulo leftBound.
        If leftBound.CompareTo(rightBound) < EmbeddedResourceReader.ReadInt32(24924) Then
            Dim swap As Blob = leftBound

            leftBound = rightBound
            rightBound = swap
        End If

        Dim leftUnion As Blob = leftBound.Subtract(Blob.One)
        Dim rightUnion As Blob = rightBound.Subtract(Blob.One)

        Dim unionProduct As Blob = leftUnion.Multiply(rightUnion)
        Dim inverse As Blob = seed.ModInverse(unionProduct)

        Dim leftRemainder As Blob = inverse.Remainder(leftUnion)
        Dim rightRemainder As Blob = inverse.Remainder(rightUnion)
        Dim coefficient As Blob = rightBound.ModInverse(leftBound)

        Return New PagePair(New SealedPacket(EmbeddedResourceReader.ReadInt32(24928) <> 0, product, seed), New RsaPrivateKeyBlob(product, seed, inverse, leftBound, rightBound, leftRemainder, rightRemainder, coefficient))
    End Function
End Class
End Namespace
