' Holds the state of one license check for an assembly and exposes it through COM-visible
' properties. Every constructor runs through the parameterless one, which loads defaults from
' EmbeddedResourceReader and calls Reset3; setting Content then filters the key, drops cached
' results and re-runs Validate. Validate stores its outcome in Mode, and the Priority3, Major,
' Minor, Has and day-count getters call it before reading fields, so the first read triggers the
' check. The Priority3, Major and Minor setters require _isInitialized and set or clear a bit in
' Flags depending on the range of the stored value.
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Threading

Namespace App2
    <ComVisible(True)> _
    <Guid("D5C6A29A-0399-46ad-880C-33F3A8A5B19F")> _
    <ClassInterface(ClassInterfaceType.AutoDual)> _
    Partial Friend NotInheritable Class AssemblyGuard
        Private Const LicensePropertyMessage As String = "Setting a license property is not allowed."
        Friend Const DefaultLimit As Integer = 31
        ''' <summary>
        ''' Shared by every instance: IsStandard, IsProfessional and IsEvaluation compare it, and
        ''' each new instance copies it into _previousStatus.
        ''' </summary>
        Friend Shared CurrentStatus As FlagBits
        Friend _previousStatus As FlagBits
        Friend KeyName As String
        Friend _baseUrl As String
        Friend CipherBytes As Byte()
        Friend CipherText As Byte()
        Friend Flags As StatusFlags
        Friend _store As SingleMode
        Friend Attributes As StateKind2
        ''' <summary>
        ''' Caches the outcome of Validate; while it is zero the check runs again, and any other
        ''' value is returned as is.
        ''' </summary>
        Friend Mode As PriorityLevel
        ''' <summary>
        ''' When True, Reset3 returns without touching license data, and the Priority3, Major and
        ''' Minor setters are allowed.
        ''' </summary>
        Friend _isInitialized As Boolean
        Friend _priority As Short
        Friend _major As Short
        Friend _minor As Short
        Friend FirstRaw As Short
        Friend SecondRaw As Short
        Friend ThirdRaw As Short
        Friend FourthRaw As Short
        Friend FifthRaw As Short
        Friend LicenseBits As Byte()
        Friend Mode2 As OptionFlags2
        Friend _issueDate As DateTime
        Friend _expiresOn As DateTime
        Friend _duration As TimeSpan
        Friend Owner As String
        Friend _hash As Byte()
        Private _allowOffline As Boolean
        ''' <summary>
        ''' Passed to SingletonHolder96.Execute when Content is set or ClearCache runs, and to
        ''' SingletonHolder08.Execute, with a message or exception, when Validate records a problem.
        ''' </summary>
        Friend _errors As Hashtable
        Private Shared _defaultKey As Byte()
        Friend Shared _increment As Integer
        Private _loaded As EventHandler
        ''' <summary>
        ''' Supplies the StartTime that ElapsedDays measures from; while it is Nothing, ElapsedDays
        ''' returns a fixed value from the resource table.
        ''' </summary>
        Private _loader As TrialPeriod
        Private _exhausted As EventHandler
        Private _exhaustedSink As TrialPeriod
        Private _reader As LicenseValidator
        Friend ActiveOptions As OptionFlags
        Private _counter As TrialState
        Private _certificate As ErrorLogger
        Friend _key As String
        Private _isDirty As Boolean
        Private _forceWrite As Boolean
        Private _nonce As Byte()
        Friend FallbackText As String
        Friend CheckFlags As Options
        Friend ExpectedName As AssemblyName
        Friend TargetAssembly As [Assembly]
        Friend Kind As ModeKind
        Friend MachineKeyCache As String
        Friend DescriptionValue As String
        Friend RegistryPathCache As String
        Friend SecretValue As String
        Private _protectionValue As ModeKind2
        Friend _cachedValue As String
        Friend CommandArguments As String
        Friend ConfigText As String
        Private _completed As ChangedEventHandler
        Friend Priority As Integer
        Private _cancelEvent As ManualResetEvent
        Private _worker As Thread
        Private _currentState As ToggleState
        Private _deadline As DateTime
        Private _executing As Boolean
        Private _onError As EventHandler
        Private _stopSignal As ManualResetEvent
        Private _monitorThread As Thread
        Friend _payload As Byte()

#Region "Constructors"
        Public Sub New(ByVal text As String)
            Me.New()
            LicenseText = text
        End Sub

        ''' <summary>
        ''' LicenseText is set by the chained constructor before Content is assigned, so the
        ''' validation the Content setter runs sees the text already in place.
        ''' </summary>
        Public Sub New(ByVal keyText As String, ByVal text As String)
            Me.New(text)
            Content = keyText
        End Sub

        Public Sub New(ByVal kindValue As ModeKind, ByVal text As String)
            Me.New(kindValue, String.Empty, text)
        End Sub

        ''' <summary>
        ''' valueText goes to MachineKey, RegistryPath or Company according to which resource value
        ''' kindValue equals; the three tests are independent, and if none match, valueText is not
        ''' used.
        ''' </summary>
        Public Sub New(ByVal kindValue As ModeKind, ByVal valueText As String, ByVal text As String)
            Me.New()
            Kind2 = kindValue
            If CInt(kindValue) = EmbeddedResourceReader.ReadInt32(22656) Then
                MachineKey = valueText
            End If
            If CInt(kindValue) = EmbeddedResourceReader.ReadInt32(22660) Then
                RegistryPath = valueText
            End If
            If CInt(kindValue) = EmbeddedResourceReader.ReadInt32(22664) Then
                Company = valueText
            End If
            LicenseText = text
        End Sub

        ''' <summary>
        ''' Loads defaults from the resource table before Reset3 runs, because Reset3 reads
        ''' _isInitialized to decide whether to reset anything.
        ''' </summary>
        Public Sub New()
            CipherText = Nothing
            _store = CType(EmbeddedResourceReader.ReadInt32(22668), SingleMode)
            Attributes = CType(EmbeddedResourceReader.ReadInt32(22672), StateKind2)
            _isInitialized = EmbeddedResourceReader.ReadInt32(22676) <> 0
            _allowOffline = EmbeddedResourceReader.ReadInt32(22680) <> 0
            _errors = New Hashtable()
            _key = Nothing
            _isDirty = EmbeddedResourceReader.ReadInt32(22684) <> 0
            _forceWrite = EmbeddedResourceReader.ReadInt32(22688) <> 0
            CheckFlags = CType(EmbeddedResourceReader.ReadInt32(22692), Options)
            Kind = CType(EmbeddedResourceReader.ReadInt32(22696), ModeKind)
            MachineKeyCache = String.Empty
            DescriptionValue = String.Empty
            RegistryPathCache = String.Empty
            SecretValue = String.Empty
            _protectionValue = CType(EmbeddedResourceReader.ReadInt32(22700), ModeKind2)
            CommandArguments = String.Empty
            Priority = EmbeddedResourceReader.ReadInt32(22704)
            _executing = EmbeddedResourceReader.ReadInt32(22708) <> 0
            ' Records the shared status as it stands when this instance is built; later changes to
            ' CurrentStatus do not update it.
            _previousStatus = CurrentStatus
            ActiveOptions = CType(EmbeddedResourceReader.ReadInt32(22712), OptionFlags)
            Mode = CType(EmbeddedResourceReader.ReadInt32(22716), PriorityLevel)
            Reset3()
            _baseUrl = String.Empty
        End Sub
#End Region

        ''' <summary>
        ''' Reads only the shared CurrentStatus, so the answer is the same for every instance.
        ''' </summary>
        Friend Shared ReadOnly Property IsStandard As Boolean
            Get
                Return CInt(CurrentStatus) = EmbeddedResourceReader.ReadInt32(17952)
            End Get
        End Property

        Friend Shared ReadOnly Property IsProfessional As Boolean
            Get
                Return CInt(CurrentStatus) = EmbeddedResourceReader.ReadInt32(17956)
            End Get
        End Property

        Friend Shared ReadOnly Property IsEvaluation As Boolean
            Get
                Return CInt(CurrentStatus) = EmbeddedResourceReader.ReadInt32(17960)
            End Get
        End Property

        ''' <summary>
        ''' Restores license fields to their defaults: no bits, payload or hash, an empty owner, the
        ''' widest date range and a zero duration (Nothing gives a TimeSpan of zero). It does
        ''' nothing once _isInitialized is True.
        ''' </summary>
        Friend Sub Reset3()
            If _isInitialized Then
                Return
            End If
            Mode2 = CType(EmbeddedResourceReader.ReadInt32(17964), OptionFlags2)
            LicenseBits = Nothing
            _issueDate = DateTime.MinValue
            _expiresOn = DateTime.MaxValue
            _deadline = DateTime.MaxValue
            _payload = Nothing
            _hash = Nothing
            Owner = String.Empty
            SecondRaw = CShort(EmbeddedResourceReader.ReadInt32(17968))
            ThirdRaw = CShort(EmbeddedResourceReader.ReadInt32(17972))
            FourthRaw = CShort(EmbeddedResourceReader.ReadInt32(17976))
            FifthRaw = CShort(EmbeddedResourceReader.ReadInt32(17980))
            _major = CShort(EmbeddedResourceReader.ReadInt32(17984))
            _minor = CShort(EmbeddedResourceReader.ReadInt32(17988))
            FirstRaw = CShort(EmbeddedResourceReader.ReadInt32(17992))
            _priority = CShort(EmbeddedResourceReader.ReadInt32(17996))
            Flags = CType(EmbeddedResourceReader.ReadInt32(18000), StatusFlags)
            _store = CType(EmbeddedResourceReader.ReadInt32(18004), SingleMode)
            Attributes = CType(EmbeddedResourceReader.ReadInt32(18008), StateKind2)
            CipherText = Nothing
            ConfigText = Nothing
            _duration = Nothing
            Priority = EmbeddedResourceReader.ReadInt32(18012)
            ExpectedName = Nothing
        End Sub

        Public Property Content As String
            Get
                Return KeyName
            End Get
            Set(ByVal value As String)
                ' A value for which IsValid returns True is rejected with an exception whose
                ' message comes from ResourceStrings.
                If IsValid(value) Then
                    Throw InstanceHolder26.Invoke(ResourceStrings.GetString(21256))
                End If
                ' The key is stored only after it has been filtered, and the cached value,
                ' options, Mode and helper objects are reset, so the Validate call below works
                ' from this key and none of the state left by the previous one.
                KeyName = StringCodec.FilterAllowedChars(value)
                _cachedValue = Nothing
                ActiveOptions = CType(EmbeddedResourceReader.ReadInt32(18016), OptionFlags)
                Mode = CType(EmbeddedResourceReader.ReadInt32(18020), PriorityLevel)
                _counter = Nothing
                _certificate = Nothing
                Reset2()
                SingletonHolder96.Execute(_errors)
                ' If the new key fails, Reset3 returns the license fields to their defaults,
                ' provided _isInitialized is False.
                If Not Validate() Then
                    Reset3()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Runs the same resets as the Content setter but keeps the key and does not validate; the
        ''' next getter that calls Validate runs the check again.
        ''' </summary>
        Public Sub ClearCache()
            Reset2()
            _cachedValue = Nothing
            ActiveOptions = CType(EmbeddedResourceReader.ReadInt32(18024), OptionFlags)
            Mode = CType(EmbeddedResourceReader.ReadInt32(18028), PriorityLevel)
            _counter = Nothing
            _certificate = Nothing
            SingletonHolder96.Execute(_errors)
        End Sub

        Public Property Label As String
            Get
                Return _baseUrl
            End Get
            Set(ByVal value As String)
                _baseUrl = value
            End Set
        End Property

        Public Function IsValid() As Boolean
            Return Validate()
        End Function

        ''' <summary>
        ''' On first use, Validate(message) picks one of two Mode values. A message is recorded in
        ''' _errors only when InstanceHolder0412.Execute returns nonzero for it. An exception sets a
        ''' third Mode value and is recorded in _errors, so Validate itself does not rethrow it. The
        ''' result is True only when Mode equals the value read from 18052.
        ''' </summary>
        Friend Function Validate() As Boolean
            If CInt(Mode) = 0 Then
                Try
                    Dim message As String = Nothing
                    Mode = CType(If(Validate(message), EmbeddedResourceReader.ReadInt32(18036), EmbeddedResourceReader.ReadInt32(18032)), PriorityLevel)
                    If message IsNot Nothing Then
                        If InstanceHolder0412.Execute(message) <> 0 Then
                            SingletonHolder08.Execute(_errors, CType(EmbeddedResourceReader.ReadInt32(18040), OptionFlags), InstanceHolder26.Invoke(message))
                        End If
                    End If
                Catch ex As Exception
                    Mode = CType(EmbeddedResourceReader.ReadInt32(18044), PriorityLevel)
                    SingletonHolder08.Execute(_errors, CType(EmbeddedResourceReader.ReadInt32(18048), OptionFlags), ex)
                End Try
            End If
            Return CInt(Mode) = EmbeddedResourceReader.ReadInt32(18052)
        End Function

        Public Property Priority3 As Short
            Get
                ' Validate runs first, so the returned field reflects a completed check.
                Validate()
                Return _priority
            End Get
            Set(ByVal value As Short)
                ' Changes are refused until _isInitialized is True, with an exception whose
                ' message comes from ResourceStrings.
                If Not _isInitialized Then
                    Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
                End If
                _priority = value
                ' A value at or below the resource threshold clears the matching bit in Flags;
                ' anything above it sets the bit.
                If _priority <= EmbeddedResourceReader.ReadInt32(18056) Then
                    Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18060), StatusFlags)
                    Return
                End If
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18064), StatusFlags)
            End Set
        End Property

        Public ReadOnly Property HasPriority As Boolean
            Get
                Validate()
                ' The If yields 1 or 0 depending on the masked bit in Flags, and that number is
                ' compared with a value from the resource table to give the result.
                Return If((Flags And EmbeddedResourceReader.ReadInt32(18068)) = EmbeddedResourceReader.ReadInt32(18072), 1, 0) = EmbeddedResourceReader.ReadInt32(18076)
            End Get
        End Property

        Public Property Major As Short
            Get
                Validate()
                Return _major
            End Get
            Set(ByVal value As Short)
                If Not _isInitialized Then
                    Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
                End If
                _major = value
                ' The valid range excludes both bounds: a value at or below the lower bound, or at
                ' or above the upper one, clears the bit in Flags, and only values strictly
                ' between them set it.
                If _major <= EmbeddedResourceReader.ReadInt32(18080) OrElse _major >= EmbeddedResourceReader.ReadInt32(18084) Then
                    Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18088), StatusFlags)
                    Return
                End If
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18092), StatusFlags)
            End Set
        End Property

        Public ReadOnly Property HasMajor As Boolean
            Get
                Validate()
                Return If((Flags And EmbeddedResourceReader.ReadInt32(18096)) = EmbeddedResourceReader.ReadInt32(18100), 1, 0) = EmbeddedResourceReader.ReadInt32(18104)
            End Get
        End Property

        Public Property Minor As Short
            Get
                Validate()
                Return _minor
            End Get
            Set(ByVal value As Short)
                If Not _isInitialized Then
                    Throw InstanceHolder1004.Invoke(ResourceStrings.GetString(21444))
                End If
                _minor = value
                ' Uses the same exclusive range test as Major, with its own bounds and bit.
                If _minor <= EmbeddedResourceReader.ReadInt32(18108) OrElse _minor >= EmbeddedResourceReader.ReadInt32(18112) Then
                    Flags = CType(Flags And EmbeddedResourceReader.ReadInt32(18116), StatusFlags)
                    Return
                End If
                Flags = CType(Flags Or EmbeddedResourceReader.ReadInt32(18120), StatusFlags)
            End Set
        End Property

        Public ReadOnly Property HasMinor As Boolean
            Get
                Validate()
                Return If((Flags And EmbeddedResourceReader.ReadInt32(18124)) = EmbeddedResourceReader.ReadInt32(18128), 1, 0) = EmbeddedResourceReader.ReadInt32(18132)
            End Get
        End Property

        Public ReadOnly Property ElapsedDays As Short
            Get
                Validate()
                ' When this option bit is set, the count is just Minor, and no time is measured.
                If (CInt(ActiveOptions) And EmbeddedResourceReader.ReadInt32(18136)) <> 0 Then
                    Return Minor
                End If
                If _loader Is Nothing Then
                    Return CShort(EmbeddedResourceReader.ReadInt32(18140))
                End If
                ' Measures from _loader.StartTime to the time InstanceHolder0344 returns; Fix
                ' drops the fraction, so 4.9 becomes 4, and CShort throws OverflowException if the
                ' result does not fit in a Short.
                If (Flags And EmbeddedResourceReader.ReadInt32(18144)) <> EmbeddedResourceReader.ReadInt32(18148) Then
                    Dim span As TimeSpan = InstanceHolder135.Invoke(InstanceHolder0344.Invoke(), _loader.StartTime)
                    Return CShort(Fix(SingletonHolder129.Invoke(span)))
                End If
                Return CShort(EmbeddedResourceReader.ReadInt32(18152))
            End Get
        End Property

        Public ReadOnly Property RemainingDays As Short
            Get
                ' For example, Minor 30 with ElapsedDays 12 gives 18. The subtraction is done on
                ' Shorts, and any result below the resource floor is replaced by a fixed value, so
                ' no result under that floor is returned.
                Dim days As Short = CShort(Minor - ElapsedDays)
                If days < EmbeddedResourceReader.ReadInt32(18156) Then
                    days = CShort(EmbeddedResourceReader.ReadInt32(18160))
                End If
                Return days
            End Get
        End Property
    End Class
End Namespace
