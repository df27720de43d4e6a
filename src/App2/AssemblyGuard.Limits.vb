Namespace App2
Partial Friend NotInheritable Class AssemblyGuard
#Region "Properties"

    ''' <summary>
    ''' The getter runs Validate before returning the stored value. The setter rejects writes until
    ''' _isInitialized is set. It then stores the value and, depending on where the value falls
    ''' against two bounds from EmbeddedResourceReader, either clears bits of Flags by masking with
    ''' And or sets bits with Or.
    ''' </summary>
    Public Property FirstValue As Short
        Get
            Validate()

            Return FirstRaw
        End Get
        Set(value As Short)
            ' Writing before initialization throws the exception built by InstanceHolder1004. In
            ' that case neither FirstRaw nor Flags is changed.
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            FirstRaw = value
            ' Unlike the other value setters, this upper test uses >= rather than =. Any value at
            ' or beyond the second bound takes the clearing branch, as does any value at or below
            ' the first.
            If FirstRaw <= EmbeddedResourceReader.ReadInt32(18164) OrElse FirstRaw >= EmbeddedResourceReader.ReadInt32(18168) Then
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18172), StatusFlags)
            Else
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18176), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes pass through to Bridge.UsageCount only while the masked Flags bits differ
    ''' from the comparison value. Otherwise the getter returns a fixed number from
    ''' EmbeddedResourceReader, and the setter drops the assignment without any error.
    ''' </summary>
    Public Property FirstFallback As Short
        Get
            Dim isValid As Boolean = Validate()

            ' The masks and comparison values come from the embedded reader at each access, so the
            ' gate follows whatever Flags holds at that moment, including bits changed by the
            ' value setters.
            If (Flags And EmbeddedResourceReader.ReadInt32(18180)) <> EmbeddedResourceReader.ReadInt32(18184) Then
                Return CShort(Bridge.UsageCount)
            End If

            Return CShort(EmbeddedResourceReader.ReadInt32(18188))
        End Get
        Set(value As Short)
            ' There is no _isInitialized check here, unlike the value setters. The only gate on
            ' writing is the Flags test below.
            Dim isValid As Boolean = Validate()

            If (Flags And EmbeddedResourceReader.ReadInt32(18192)) <> EmbeddedResourceReader.ReadInt32(18196) Then
                Bridge.UsageCount = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives the gap between FirstValue and FirstFallback, clamped from below. Both operands are
    ''' Short and the subtraction is done in Short arithmetic, so a gap beyond the Short range
    ''' overflows instead of reaching the clamp.
    ''' </summary>
    Public ReadOnly Property FirstSpan As Short
        Get
            Dim span As Short = FirstValue - FirstFallback

            ' A span under the lower limit is replaced by a separate replacement value rather than
            ' the limit itself. The two constants are read independently, so they need not be
            ' equal.
            If span < EmbeddedResourceReader.ReadInt32(18200) Then
                span = CShort(EmbeddedResourceReader.ReadInt32(18204))
            End If

            Return span
        End Get
    End Property

    Public ReadOnly Property FirstFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            ' The masked Flags test first becomes 1 or 0, and that number is then compared with a
            ' value from the embedded reader. Which state of the bits yields True therefore
            ' depends on that value, not on the mask alone.
            Return If((Flags And EmbeddedResourceReader.ReadInt32(18208)) = EmbeddedResourceReader.ReadInt32(18212), 1, 0) = EmbeddedResourceReader.ReadInt32(18216)
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as FirstValue, backed by SecondRaw. Here the clearing branch is
    ''' taken for values at or below one bound, or exactly equal to another.
    ''' </summary>
    Public Property DefaultValue As Short
        Get
            Dim isValid As Boolean = Validate()

            Return SecondRaw
        End Get
        Set(value As Short)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            SecondRaw = value
            ' Only an exact match on the second constant clears the bits. Every other value above
            ' the first bound sets them.
            If SecondRaw <= EmbeddedResourceReader.ReadInt32(18220) OrElse SecondRaw = EmbeddedResourceReader.ReadInt32(18224) Then
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18228), StatusFlags)
            Else
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18232), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The same 1-or-0 comparison as FirstFlag, using its own mask and constants. This is the read
    ''' side of the bits DefaultValue's setter changes only if those constants select the same bits,
    ''' which the code here does not show.
    ''' </summary>
    Public ReadOnly Property SecondFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18236)) = EmbeddedResourceReader.ReadInt32(18240), 1, 0) = EmbeddedResourceReader.ReadInt32(18244)
        End Get
    End Property

    ''' <summary>
    ''' Backed by ThirdRaw. Its setter applies the same two-branch Flags update as DefaultValue,
    ''' each branch with its own constants.
    ''' </summary>
    Public Property ThirdValue As Short
        Get
            Dim isValid As Boolean = Validate()

            Return ThirdRaw
        End Get
        Set(value As Short)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            ThirdRaw = value
            If ThirdRaw <= EmbeddedResourceReader.ReadInt32(18248) OrElse ThirdRaw = EmbeddedResourceReader.ReadInt32(18252) Then
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18256), StatusFlags)
            Else
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18260), StatusFlags)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gated pass-through to Bridge.ClockSkew. The structure is identical to FirstFallback, with
    ''' separate masks and a separate fixed return value.
    ''' </summary>
    Public Property ThirdFallback As Short
        Get
            Dim isValid As Boolean = Validate()

            If (Flags And EmbeddedResourceReader.ReadInt32(18264)) <> EmbeddedResourceReader.ReadInt32(18268) Then
                Return CShort(Bridge.ClockSkew)
            End If

            Return CShort(EmbeddedResourceReader.ReadInt32(18272))
        End Get
        Set(value As Short)
            Dim isValid As Boolean = Validate()

            If (Flags And EmbeddedResourceReader.ReadInt32(18276)) <> EmbeddedResourceReader.ReadInt32(18280) Then
                Bridge.ClockSkew = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Computes ThirdValue minus ThirdFallback and then clamps it. Each operand runs its own
    ''' Validate call, so computing the span validates twice.
    ''' </summary>
    Public ReadOnly Property ThirdSpan As Short
        Get
            Dim span As Short = ThirdValue - ThirdFallback

            If span < EmbeddedResourceReader.ReadInt32(18284) Then
                span = CShort(EmbeddedResourceReader.ReadInt32(18288))
            End If

            Return span
        End Get
    End Property

    ''' <summary>
    ''' The result of Validate is discarded here, just as it is in the getters that store it in
    ''' isValid.
    ''' </summary>
    Public ReadOnly Property ThirdFlag As Boolean
        Get
            Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18292)) = EmbeddedResourceReader.ReadInt32(18296), 1, 0) = EmbeddedResourceReader.ReadInt32(18300)
        End Get
    End Property

    ''' <summary>
    ''' Backed by FourthRaw, with the same initialization check and two-branch Flags update as the
    ''' other value setters.
    ''' </summary>
    Public Property FourthValue As Short
        Get
            Dim isValid As Boolean = Validate()

            Return FourthRaw
        End Get
        Set(value As Short)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            FourthRaw = value
            If FourthRaw <= EmbeddedResourceReader.ReadInt32(18304) OrElse FourthRaw = EmbeddedResourceReader.ReadInt32(18308) Then
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18312), StatusFlags)
            Else
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18316), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gated pass-through to Bridge.RemainingUses. When the gate is closed, reads give a fixed
    ''' value and writes leave Bridge.RemainingUses unchanged.
    ''' </summary>
    Public Property FourthFallback As Short
        Get
            Dim isValid As Boolean = Validate()

            If (Flags And EmbeddedResourceReader.ReadInt32(18320)) <> EmbeddedResourceReader.ReadInt32(18324) Then
                Return CShort(Bridge.RemainingUses)
            End If

            Return CShort(EmbeddedResourceReader.ReadInt32(18328))
        End Get
        Set(value As Short)
            Dim isValid As Boolean = Validate()

            If (Flags And EmbeddedResourceReader.ReadInt32(18332)) <> EmbeddedResourceReader.ReadInt32(18336) Then
                Bridge.RemainingUses = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives FourthValue minus FourthFallback, clamped to a lower limit. It shares the Short
    ''' arithmetic caveat described for FirstSpan.
    ''' </summary>
    Public ReadOnly Property FourthSpan As Short
        Get
            Dim span As Short = FourthValue - FourthFallback

            If span < EmbeddedResourceReader.ReadInt32(18340) Then
                span = CShort(EmbeddedResourceReader.ReadInt32(18344))
            End If

            Return span
        End Get
    End Property

    ''' <summary>
    ''' Converts the masked Flags test to 1 or 0 and compares it with a value from the embedded
    ''' reader.
    ''' </summary>
    Public ReadOnly Property FourthFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18348)) = EmbeddedResourceReader.ReadInt32(18352), 1, 0) = EmbeddedResourceReader.ReadInt32(18356)
        End Get
    End Property
    ''' <summary>
    ''' Backed by FifthRaw. A value at or below one bound, or equal to another, clears bits; any
    ''' other value sets bits.
    ''' </summary>
    Public Property FifthValue As Short
        Get
            Dim isValid As Boolean = Validate()

            Return FifthRaw
        End Get
        Set(value As Short)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            FifthRaw = value
            If FifthRaw <= EmbeddedResourceReader.ReadInt32(18360) OrElse FifthRaw = EmbeddedResourceReader.ReadInt32(18364) Then
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18368), StatusFlags)
            Else
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18372), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gated pass-through to Bridge.RemainingDays, calling Validate on both the read and the write
    ''' side.
    ''' </summary>
    Public Property FifthFallback As Short
        Get
            Validate()

            If (Flags And EmbeddedResourceReader.ReadInt32(18376)) <> EmbeddedResourceReader.ReadInt32(18380) Then
                Return CShort(Bridge.RemainingDays)
            End If

            Return CShort(EmbeddedResourceReader.ReadInt32(18384))
        End Get
        Set(value As Short)
            Validate()

            If (Flags And EmbeddedResourceReader.ReadInt32(18388)) <> EmbeddedResourceReader.ReadInt32(18392) Then
                Bridge.RemainingDays = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives FifthValue minus FifthFallback, raised to a replacement value whenever it falls below
    ''' the lower limit.
    ''' </summary>
    Public ReadOnly Property FifthSpan As Short
        Get
            Dim span As Short = FifthValue - FifthFallback

            If span < EmbeddedResourceReader.ReadInt32(18396) Then
                span = CShort(EmbeddedResourceReader.ReadInt32(18400))
            End If

            Return span
        End Get
    End Property

    ''' <summary>
    ''' Reads the masked Flags test by the same 1-or-0 comparison as the other flag getters.
    ''' </summary>
    Public ReadOnly Property FifthFlag As Boolean
        Get
            Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18404)) = EmbeddedResourceReader.ReadInt32(18408), 1, 0) = EmbeddedResourceReader.ReadInt32(18412)
        End Get
    End Property
    ''' <summary>
    ''' Unlike the earlier flags, this one is writable. True sets bits with Or and False clears bits
    ''' with And. The getter reports through its own mask, so reading back what was written depends
    ''' on the constants lining up.
    ''' </summary>
    Public Property SixthFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18416)) = EmbeddedResourceReader.ReadInt32(18420), 1, 0) = EmbeddedResourceReader.ReadInt32(18424)
        End Get
        Set(value As Boolean)
            ' As with the value setters, writing a flag before initialization throws instead of
            ' touching Flags.
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            If value Then
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18428), StatusFlags)
            Else
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18432), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Writable flag with the same shape as SixthFlag. Its Or and And masks are read from their own
    ''' offsets.
    ''' </summary>
    Public Property SeventhFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18436)) = EmbeddedResourceReader.ReadInt32(18440), 1, 0) = EmbeddedResourceReader.ReadInt32(18444)
        End Get
        Set(value As Boolean)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            If value Then
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18448), StatusFlags)
            Else
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18452), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Writable flag with the same shape as SixthFlag, using its own masks and comparison value.
    ''' </summary>
    Public Property EighthFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18456)) = EmbeddedResourceReader.ReadInt32(18460), 1, 0) = EmbeddedResourceReader.ReadInt32(18464)
        End Get
        Set(value As Boolean)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            If value Then
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18468), StatusFlags)
            Else
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18472), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Writable flag with the same shape as SixthFlag. Setting it changes Flags, which the fallback
    ''' gates and other flag getters also read.
    ''' </summary>
    Public Property NinthFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18476)) = EmbeddedResourceReader.ReadInt32(18480), 1, 0) = EmbeddedResourceReader.ReadInt32(18484)
        End Get
        Set(value As Boolean)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            If value Then
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18488), StatusFlags)
            Else
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18492), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Writable flag with the same shape as SixthFlag, using separate constants for set, clear and
    ''' read.
    ''' </summary>
    Public Property TenthFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18496)) = EmbeddedResourceReader.ReadInt32(18500), 1, 0) = EmbeddedResourceReader.ReadInt32(18504)
        End Get
        Set(value As Boolean)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            If value Then
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18508), StatusFlags)
            Else
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18512), StatusFlags)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Writable flag with the same shape as SixthFlag. Like every Flags write, it requires
    ''' _isInitialized.
    ''' </summary>
    Public Property EleventhFlag As Boolean
        Get
            Dim isValid As Boolean = Validate()

            Return If((Flags And EmbeddedResourceReader.ReadInt32(18516)) = EmbeddedResourceReader.ReadInt32(18520), 1, 0) = EmbeddedResourceReader.ReadInt32(18524)
        End Get
        Set(value As Boolean)
            If Not _isInitialized Then
                Throw InstanceHolder1004.CreateException(ResourceStrings.GetString(21444))
            End If

            If value Then
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18528), StatusFlags)
            Else
                Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18532), StatusFlags)
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Checks fields in a fixed order and stops at the first problem. An empty KeyName is reported
    ''' first, then an empty SecretValue or Ciphertext. Only when all three are present does
    ''' ByteShifter.Verify decide the result. On that last path message is not assigned, so the
    ''' caller's earlier value remains.
    ''' </summary>
    Friend Function Validate(ByRef message As String) As Boolean
        If StringCodec.IsNullOrEmpty(KeyName) Then
            message = ResourceStrings.GetString(21529)

            ' The early returns read their Boolean from the embedded reader, where any nonzero
            ' value means True. The result is not a hard-coded False.
            Return EmbeddedResourceReader.ReadInt32(18536) <> 0
        ElseIf StringCodec.IsNullOrEmpty(SecretValue) OrElse
                StringCodec.IsNullOrEmpty(CType(Ciphertext, Array)) Then

            message = ResourceStrings.GetString(21825)

            Return EmbeddedResourceReader.ReadInt32(18540) <> 0
        End If

        ' Ciphertext is passed to Verify together with the instance, so Verify can use the other
        ' fields of this object alongside it.
        Return ByteShifter.Verify(Me, Ciphertext)
    End Function

    ''' <summary>
    ''' Calls Initialize first and then passes the instance to InstanceHolder075.Invoke. This order
    ''' means Invoke sees state already reinitialized; Initialize's Boolean argument comes from the
    ''' embedded reader.
    ''' </summary>
    Public Sub Reset2()
        Initialize(EmbeddedResourceReader.ReadInt32(18544) <> 0)

        InstanceHolder075.Invoke(Me)
    End Sub
End Class
End Namespace
