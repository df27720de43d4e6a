' Keeps a trial's persisted state (first-run time, last-check time, remaining uses, remaining days
' and a usage count) as one byte record held by an AssemblyGuard store. Every property loads
' lazily through EnsureLoaded, which runs LoadState once, and every setter writes the whole record
' back through SaveState. UpdateUsage raises counters and sets pending flags, which
' ApplyDecrements later consumes. IsActive caches the outcome of DetectClockRollback, and while it
' reports true, loading falls back to fixed values and UpdateUsage does nothing. Numeric limits,
' flag values and record offsets are all read from EmbeddedResourceReader at fixed positions.
Namespace App2
Friend NotInheritable Class TrialState

    ''' <summary>
    ''' Built once in the shared constructor from three resource integers used as year, month and
    ''' day. It serves as the initial last-check value and as the fallback first-run value.
    ''' </summary>
    Private Shared DEFAULT_DATE As System.DateTime

    Private m_firstRun As System.DateTime

    Private m_lastCheck As System.DateTime

    Private m_remainingUses As Integer

    Private m_remainingDays As Integer

    Private m_usageCount As Integer

    ''' <summary>
    ''' Persistence back end: SaveState writes its default value, LoadState reads it, and
    ''' DetectClockRollback consults its TenthFlag.
    ''' </summary>
    Friend _store As AssemblyGuard

    Private m_isLoaded As Boolean

    Friend _isDecrementPending As Boolean

    Friend _isDayLimited As Boolean

    ''' <summary>
    ''' IsActive recomputes only while this equals a resource sentinel, then keeps the computed
    ''' value for later calls.
    ''' </summary>
    Friend _cachedState As Integer

    ''' <summary>
    ''' These are only starting values. Whether the first property access triggers LoadState depends
    ''' on the resource value given to m_isLoaded.
    ''' </summary>
    Public Sub New(ByVal store As AssemblyGuard)

        Me.m_firstRun = DateTime.Now
        Me.m_lastCheck = DEFAULT_DATE
        Me.m_remainingUses = EmbeddedResourceReader.ReadInt32(22996)
        Me.m_remainingDays = EmbeddedResourceReader.ReadInt32(23000)
        Me.m_usageCount = EmbeddedResourceReader.ReadInt32(23004)
        Me.m_isLoaded = EmbeddedResourceReader.ReadInt32(23008) <> 0
        Me._isDecrementPending = EmbeddedResourceReader.ReadInt32(23012) <> 0
        Me._isDayLimited = EmbeddedResourceReader.ReadInt32(23016) <> 0
        Me._cachedState = EmbeddedResourceReader.ReadInt32(23020)

        Me._store = store
    End Sub

    Shared Sub New()
        DEFAULT_DATE = New System.DateTime(EmbeddedResourceReader.ReadInt32(23024), EmbeddedResourceReader.ReadInt32(23028), EmbeddedResourceReader.ReadInt32(23032))
    End Sub

    ''' <summary>
    ''' LoadState sets m_isLoaded itself before reading the store. The flag is set again here only
    ''' after LoadState returns, so if LoadState throws, this second assignment is skipped.
    ''' </summary>
    Private Sub EnsureLoaded()
        If Not Me.m_isLoaded Then
            Me.LoadState()
            Me.m_isLoaded = EmbeddedResourceReader.ReadInt32(22812) <> 0
        End If
    End Sub

    Friend ReadOnly Property FirstRun() As System.DateTime
        Get
            Me.EnsureLoaded()
            Return Me.m_firstRun
        End Get
    End Property

    Friend ReadOnly Property LastCheck() As System.DateTime
        Get
            Me.EnsureLoaded()
            Return Me.m_lastCheck
        End Get
    End Property

    Friend Property RemainingUses() As Integer
        Get
            Me.EnsureLoaded()
            Return Me.m_remainingUses
        End Get
        Set(ByVal value As Integer)
            ' Each setter persists the whole record, not only the changed field.
            Me.EnsureLoaded()
            Me.m_remainingUses = value
            Dim writeSucceeded As Boolean = Me.SaveState()
        End Set
    End Property

    Friend Property RemainingDays() As Integer
        Get
            Me.EnsureLoaded()
            Return Me.m_remainingDays
        End Get
        Set(ByVal value As Integer)
            Me.EnsureLoaded()
            Me.m_remainingDays = value
            Dim writeSucceeded As Boolean = Me.SaveState()
        End Set
    End Property

    Friend Property ClockSkew() As Integer
        Get
            Me.EnsureLoaded()
            ' Counts whole calendar days from FirstRun's date to today. Times of day are dropped,
            ' so a first run three days ago at 23:00 checked at 01:00 gives 3, not 2. A span
            ' outside the resource range gives a fixed resource value; otherwise the result is the
            ' span plus a resource offset.
            Dim span As System.TimeSpan
            Dim result As Integer
            Dim current As System.DateTime = DateTime.Now
            Dim today As System.DateTime = current.Date
            current = Me.FirstRun
            span = today - current.Date
            result = EmbeddedResourceReader.ReadInt32(22816)
            If span.Days < EmbeddedResourceReader.ReadInt32(22820) OrElse span.Days > EmbeddedResourceReader.ReadInt32(22824) Then
                result = EmbeddedResourceReader.ReadInt32(22828)
            Else
                result = span.Days + EmbeddedResourceReader.ReadInt32(22832)
            End If
            Return result
        End Get
        Set(ByVal value As Integer)
            Me.EnsureLoaded()
            Dim current As System.DateTime = DateTime.Now
            ' Stores the skew by moving the first-run time. A value of 5 sets it five days before
            ' now, so the getter then sees a five-day span. A negative value puts it in the
            ' future, which sends DetectClockRollback down its first-run-in-the-future branch.
            Me.m_firstRun = current.AddDays(-value)
            Dim writeSucceeded As Boolean = Me.SaveState()
        End Set
    End Property

    Friend Property UsageCount() As Integer
        Get
            Me.EnsureLoaded()
            Return Me.m_usageCount
        End Get
        Set(ByVal value As Integer)
            Me.EnsureLoaded()
            Me.m_usageCount = value
            Me.SaveState()
        End Set
    End Property

    ''' <summary>
    ''' Overwrites the in-memory state without calling EnsureLoaded and leaves the pending flags
    ''' untouched, then persists the result.
    ''' </summary>
    Public Sub ResetDefaults()
        Me.m_firstRun = DateTime.Now
        Me.m_lastCheck = DEFAULT_DATE
        Me.m_remainingUses = EmbeddedResourceReader.ReadInt32(22836)
        Me.m_remainingDays = EmbeddedResourceReader.ReadInt32(22840)
        Me.m_usageCount = EmbeddedResourceReader.ReadInt32(22844)
        Dim writeSucceeded As Boolean = Me.SaveState()
    End Sub

    ''' <summary>
    ''' The Boolean returned comes from the resource, not from the outcome of the store write.
    ''' </summary>
    Friend Function SaveState() As Boolean
        Dim val As Byte() = Me.Serialize()
        If val IsNot Nothing Then
            Me._store.WriteDefaultValue(val)
        End If
        Return EmbeddedResourceReader.ReadInt32(22848) <> 0
    End Function

    ''' <summary>
    ''' m_lastCheck is left as it was.
    ''' </summary>
    Private Sub ApplyFallbackValues()
        Me.m_remainingDays = EmbeddedResourceReader.ReadInt32(22852)
        Me.m_remainingUses = EmbeddedResourceReader.ReadInt32(22856)
        Me.m_usageCount = EmbeddedResourceReader.ReadInt32(22860)
        Me.m_firstRun = DEFAULT_DATE
    End Sub

    ''' <summary>
    ''' m_isLoaded is set before reading. The IsActive check at the end reaches EnsureLoaded through
    ''' DetectClockRollback, so it does not re-enter LoadState when that resource value is true.
    ''' </summary>
    Friend Sub LoadState()

        Me.m_isLoaded = EmbeddedResourceReader.ReadInt32(22864) <> 0

        Dim val As Byte() = Nothing
        Try
            val = Me._store.ReadDefaultValue()
        Catch
            Me.ApplyFallbackValues()
            Throw
        End Try

        If val IsNot Nothing Then
            ' Deserialize is outside the Try, so an exception from a short record escapes without
            ' fallback values.
            Me.Deserialize(val)
        Else
            Dim writeSucceeded As Boolean = Me.SaveState()
        End If

        If Me.IsActive Then
            Me.ApplyFallbackValues()
        End If

    End Sub

    ''' <summary>
    ''' Each pending flag is cleared and its counter lowered once. The last-check time is moved to a
    ''' resource-given day count after first run. The record is saved even when neither flag was
    ''' set.
    ''' </summary>
    Friend Sub ApplyDecrements()
        If Me._isDecrementPending Then
            Me._isDecrementPending = EmbeddedResourceReader.ReadInt32(22868) <> 0
            Me.m_remainingUses -= EmbeddedResourceReader.ReadInt32(22872)
            Me.m_lastCheck = Me.m_firstRun.AddDays(EmbeddedResourceReader.ReadDouble(22876))
        End If
        If Me._isDayLimited Then
            Me._isDayLimited = EmbeddedResourceReader.ReadInt32(22884) <> 0
            Me.m_remainingDays -= EmbeddedResourceReader.ReadInt32(22888)
        End If
        Dim writeSucceeded As Boolean = Me.SaveState()
    End Sub

    ''' <summary>
    ''' Only the day check runs on every call. The uses branch runs once per calendar day because
    ''' m_lastCheck becomes now after the comparison. With a last check yesterday at 22:00 and a
    ''' call today at 08:00, the dates differ, so the branch runs; a second call today skips it.
    ''' </summary>
    Friend Sub UpdateUsage()
        If Not Me.IsActive Then
            Dim current As System.DateTime = DateTime.Now
            If Me.m_remainingDays < EmbeddedResourceReader.ReadInt32(22892) Then
                Me.m_remainingDays += EmbeddedResourceReader.ReadInt32(22896)
                Me._isDayLimited = EmbeddedResourceReader.ReadInt32(22900) <> 0
            End If
            If current.Date <> Me.m_lastCheck.Date Then
                If Me.m_remainingUses < EmbeddedResourceReader.ReadInt32(22904) Then
                    Me._isDecrementPending = EmbeddedResourceReader.ReadInt32(22908) <> 0
                    Me.m_remainingUses += EmbeddedResourceReader.ReadInt32(22912)
                End If
                Me.m_lastCheck = current
            End If
            Dim writeSucceeded As Boolean = Me.SaveState()
        End If
    End Sub

    Friend ReadOnly Property IsActive() As Boolean
        Get
            ' After the first computation _cachedState no longer equals the sentinel (assuming the
            ' result values differ from it), so the check is not repeated.
            If Me._cachedState = EmbeddedResourceReader.ReadInt32(22916) Then
                Me._cachedState = If(Me.DetectClockRollback(), EmbeddedResourceReader.ReadInt32(22924), EmbeddedResourceReader.ReadInt32(22920))
            End If
            Return Me._cachedState = EmbeddedResourceReader.ReadInt32(22928)
        End Get
    End Property

    Friend Function DetectClockRollback() As Boolean
        Me.EnsureLoaded()
        ' Without the store's TenthFlag, the result is a fixed resource value and the clock is
        ' never examined.
        If Not Me._store.TenthFlag Then
            Return EmbeddedResourceReader.ReadInt32(22932) <> 0
        End If
        Dim current As System.DateTime = DateTime.Now
        ' Either stored time being later than now selects the other result.
        If Me.m_firstRun > current OrElse Me.m_lastCheck > current Then
            Return EmbeddedResourceReader.ReadInt32(22936) <> 0
        End If
        Return EmbeddedResourceReader.ReadInt32(22940) <> 0
    End Function

    ''' <summary>
    ''' Layout: firstRun and lastCheck as 64-bit ToBinary values, then remainingUses, remainingDays
    ''' and usageCount as 32-bit integers. Buffer size and step sizes come from the resource, and
    ''' Deserialize must use the same order and steps.
    ''' </summary>
    Private Function Serialize() As Byte()
        Dim stringToReturn(EmbeddedResourceReader.ReadInt32(22944) - 1) As Byte
        Dim offsetCount As Integer = EmbeddedResourceReader.ReadInt32(22948)
        Dim array As Byte() = BitConverter.GetBytes(Me.m_firstRun.ToBinary())
        array.CopyTo(stringToReturn, offsetCount)
        offsetCount += EmbeddedResourceReader.ReadInt32(22952)
        array = BitConverter.GetBytes(Me.m_lastCheck.ToBinary())
        array.CopyTo(stringToReturn, offsetCount)
        offsetCount += EmbeddedResourceReader.ReadInt32(22956)
        array = BitConverter.GetBytes(Me.m_remainingUses)
        array.CopyTo(stringToReturn, offsetCount)
        offsetCount += EmbeddedResourceReader.ReadInt32(22960)
        array = BitConverter.GetBytes(Me.m_remainingDays)
        array.CopyTo(stringToReturn, offsetCount)
        offsetCount += EmbeddedResourceReader.ReadInt32(22964)
        array = BitConverter.GetBytes(Me.m_usageCount)
        array.CopyTo(stringToReturn, offsetCount)
        offsetCount += EmbeddedResourceReader.ReadInt32(22968)
        Return stringToReturn
    End Function

    ''' <summary>
    ''' Reads the fields in Serialize's order. An array too short for any offset makes BitConverter
    ''' throw.
    ''' </summary>
    Private Sub Deserialize(ByVal data As Byte())
        Dim offsetCount As Integer = EmbeddedResourceReader.ReadInt32(22972)
        Dim bin As Long = BitConverter.ToInt64(data, offsetCount)
        Me.m_firstRun = System.DateTime.FromBinary(bin)
        offsetCount += EmbeddedResourceReader.ReadInt32(22976)
        bin = BitConverter.ToInt64(data, offsetCount)
        Me.m_lastCheck = System.DateTime.FromBinary(bin)
        offsetCount += EmbeddedResourceReader.ReadInt32(22980)
        Me.m_remainingUses = BitConverter.ToInt32(data, offsetCount)
        offsetCount += EmbeddedResourceReader.ReadInt32(22984)
        Me.m_remainingDays = BitConverter.ToInt32(data, offsetCount)
        offsetCount += EmbeddedResourceReader.ReadInt32(22988)
        Me.m_usageCount = BitConverter.ToInt32(data, offsetCount)
        offsetCount += EmbeddedResourceReader.ReadInt32(22992)
    End Sub

End Class
End Namespace
