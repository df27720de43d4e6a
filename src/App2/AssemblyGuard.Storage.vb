' Reads and writes an entry's stored content and copies state between instances of AssemblyGuard.
' TryLoad and TrySave branch on Kind to a file opened from MachineKey, a chain of registry paths
' or, for loading only, an assembly resource. Exceptions are caught and passed to _errors rather
' than thrown, so callers learn the outcome from the Boolean result. The copy methods layer on one
' another: AssignFrom calls CopyFrom, which calls CopyConfiguration and then moves the reader,
' loader and worker objects from the source into the receiving instance. Status is kept as bits in
' Flags, set and cleared with masks read through EmbeddedResourceReader.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Namespace App2
Partial Friend NotInheritable Class AssemblyGuard

#Region "Properties"

    <ComVisible(False)> _
    Public Property AssemblyIdentity() As AssemblyName
        Get
            ' Validate runs before every read of ExpectedName, so the getter cannot return the
            ' name without that check.
            Validate()
            Return ExpectedName
        End Get
        Set
            ' Setters check the _isInitialized field, not the IsInitialized property, and throw
            ' when it is false.
            If Not _isInitialized Then
                Throw InstanceHolder1004.InvokeStatic(ResourceStrings.GetString(21444))
            End If
            ExpectedName = value
            If value Is Nothing Then
                ' Assigning Nothing clears bits with an AND mask, and any other value sets bits
                ' with an OR mask. Both masks are read at run time and truncated to 32 bits by the
                ' &HFFFFFFFFL.
                Flags = CType(CUInt(Flags) And CUInt(EmbeddedResourceReader.ReadInt32(21124) And &HFFFFFFFFL), StatusFlags)
                Return
            End If
            Flags = CType(CUInt(Flags) Or CUInt(EmbeddedResourceReader.ReadInt32(21128) And &HFFFFFFFFL), StatusFlags)
        End Set
    End Property

    <ComVisible(False)> _
    Public ReadOnly Property IsInitialized() As Boolean
        Get
            Validate()
            ' The masked Flags is compared with a second value, turned into 1 or 0, and then
            ' compared with a third value. The property is True only when that 1 or 0 equals the
            ' third value. The answer depends on Flags, not on the _isInitialized field.
            Return If((CUInt(Flags) And CUInt(EmbeddedResourceReader.ReadInt32(21132) And &HFFFFFFFFL)) = CUInt(EmbeddedResourceReader.ReadInt32(21136) And &HFFFFFFFFL), 1, 0) = EmbeddedResourceReader.ReadInt32(21140)
        End Get
    End Property

    <ComVisible(False)> _
    Public Property IsDirty() As Boolean
        Get
            Validate()
            ' Uses the same three-value test as IsInitialized, with its own mask and comparison
            ' values.
            Return If((CUInt(Flags) And CUInt(EmbeddedResourceReader.ReadInt32(21144) And &HFFFFFFFFL)) = CUInt(EmbeddedResourceReader.ReadInt32(21148) And &HFFFFFFFFL), 1, 0) = EmbeddedResourceReader.ReadInt32(21152)
        End Get
        Set
            If Not _isInitialized Then
                Throw InstanceHolder1004.InvokeStatic(ResourceStrings.GetString(21444))
            End If

            ' False clears the dirty bits with an AND mask and True sets them with an OR mask.
            ' Both paths need the instance to be initialized first.
            If Not value Then
                Flags = CType(CUInt(Flags) And CUInt(EmbeddedResourceReader.ReadInt32(21156) And &HFFFFFFFFL), StatusFlags)
                Return
            End If
            Flags = CType(CUInt(Flags) Or CUInt(EmbeddedResourceReader.ReadInt32(21160) And &HFFFFFFFFL), StatusFlags)
        End Set
    End Property

    ''' <summary>
    ''' Provides the assembly containing resources.
    ''' </summary>
    Public Property SourceAssembly() As Assembly
        Get
            ' The ResourceStore branch of TryLoad uses this assembly. ResolveCallerAssembly may
            ' fill it in before the check for Nothing.
            Return TargetAssembly
        End Get
        Set
            TargetAssembly = value
        End Set
    End Property

#End Region

#Region "Copying"

    ''' <summary>
    ''' Copies the given entry, including its mode.
    ''' </summary>
    ''' <param name="entry">Entry to copy.</param>
    <EditorBrowsable(EditorBrowsableState.Never), ComVisible(False)> _
    Public Sub AssignFrom(ByVal entry As AssemblyGuard)
        ' Mode is copied after CopyFrom, so AssignFrom is the only copy path that carries Mode
        ' across.
        CopyFrom(entry)
        Mode = entry.Mode
    End Sub

    ''' <summary>
    ''' Copies the given entry.
    ''' </summary>
    ''' <param name="entry">Entry to copy.</param>
    <MethodImpl(MethodImplOptions.PreserveSig)> _
    Public Sub CopyFrom(ByVal entry As AssemblyGuard)
        CopyConfiguration(entry)
        KeyName = entry.KeyName
        ' _counter and _certificate are shared references. Setting Parent to Me repoints them, so
        ' the source instance's children now name this instance as their parent.
        _counter = entry._counter
        If _counter IsNot Nothing Then
            _counter.Parent = Me
        End If
        _certificate = entry._certificate
        If _certificate IsNot Nothing Then
            _certificate.Parent = Me
        End If
        ActiveOptions = entry.ActiveOptions
        ' TransferOwnership must run last because it sets fields on entry to Nothing. After
        ' CopyFrom, the source no longer holds its reader, loader, sink, cancel event or worker.
        TransferOwnership(entry)
    End Sub

    ''' <summary>
    ''' Each moved field is set to Nothing on the source right away, so only one instance ever holds
    ''' these objects at a time.
    ''' </summary>
    Private Sub TransferOwnership(ByVal entry As AssemblyGuard)
        _reader = entry._reader
        entry._reader = Nothing
        _loader = entry._loader
        entry._loader = Nothing
        _exhaustedSink = entry._exhaustedSink
        entry._exhaustedSink = Nothing
        _cancelEvent = entry._cancelEvent
        _worker = entry._worker
        entry._cancelEvent = Nothing
        entry._worker = Nothing
    End Sub

    ''' <summary>
    ''' Copies the configuration of the given entry.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub CopyConfiguration(ByVal entry As AssemblyGuard)
        Flags = entry.Flags
        _store = entry._store
        Attributes = entry.Attributes
        Mode2 = entry.Mode2
        ' LicenseBits goes through StringCodec.CloneBytes, while the other fields are assigned
        ' directly from the source.
        LicenseBits = StringCodec.CloneBytes(entry.LicenseBits)
        _issueDate = entry._issueDate
        _expiresOn = entry._expiresOn
        _hash = entry._hash
        _payload = entry._payload
        SecondRaw = entry.SecondRaw
        Owner = entry.Owner
        CipherText = entry.CipherText
        ThirdRaw = entry.ThirdRaw
        FourthRaw = entry.FourthRaw
        FifthRaw = entry.FifthRaw
        _major = entry._major
        _minor = entry._minor
        FirstRaw = entry.FirstRaw
        _priority = entry._priority
        ConfigText = entry.ConfigText
        _duration = entry._duration
        Priority = entry.Priority
        _deadline = entry._deadline
        FallbackText = entry.FallbackText
        ' ExpectedName stays Nothing when the source has none. Otherwise it is passed through
        ' InstanceHolder043, and TryCast gives Nothing if the result is not an AssemblyName.
        Me.ExpectedName = If(entry.ExpectedName Is Nothing, Nothing, TryCast(InstanceHolder043.Invoke(entry.ExpectedName), AssemblyName))
        ' Initialize runs after all fields are assigned, so it sees the full copied configuration.
        Initialize(EmbeddedResourceReader.ReadInt32(21164) <> 0)
    End Sub

#End Region

#Region "Loading and saving"

    ''' <summary>
    ''' Gets or sets where the entry is stored, and resets the options.
    ''' </summary>
    Public Property Kind2() As ModeKind
        Get
            Return Kind
        End Get
        Set
            ' Changing the storage kind resets ActiveOptions and Mode to fixed values, calls
            ' Reset2, and passes _errors to SingletonHolder96, so old options and state do not
            ' carry over to the new location.
            Kind = value
            ActiveOptions = CType(EmbeddedResourceReader.ReadInt32(21168), OptionFlags)
            Mode = CType(EmbeddedResourceReader.ReadInt32(21172), PriorityLevel)
            Reset2()
            SingletonHolder96.Invoke(_errors)
        End Set
    End Property

    ''' <summary>
    ''' Loads the content from a file, the registry or an embedded resource.
    ''' </summary>
    ''' <returns>True if the content was loaded.</returns>
    <MethodImpl(MethodImplOptions.PreserveSig)> _
    Public Function TryLoad() As Boolean
        ' result starts from a value read at run time. Each branch replaces it only after its read
        ' has finished, so a failure returns this starting value.
        Dim result As Boolean = EmbeddedResourceReader.ReadInt32(21176) <> 0
        Try
            ' Only the branch whose constant equals Kind runs. A Kind that matches none of the
            ' three returns the starting result without touching Content.
            If CInt(Kind) = EmbeddedResourceReader.ReadInt32(21180) Then
                Dim reader As StreamReader = InstanceHolder010.InvokeStatic(MachineKey)
                Try
                    Content = InstanceHolder0552.Invoke(reader)
                    result = EmbeddedResourceReader.ReadInt32(21184) <> 0
                Finally
                    If reader IsNot Nothing Then
                        InstanceHolder0502.Invoke(reader)
                    End If
                End Try
            End If
            If CInt(Kind) = EmbeddedResourceReader.ReadInt32(21188) Then
                Dim currentKey As RegistryKey = Nothing
                Dim currentValueName As String = Nothing
                ' The search starts at RegistryPath. After each failed attempt, GetNextFallback
                ' gives the next path, and Nothing ends the loop.
                Dim currentSubkeyName As String = RegistryPath
                Do
                    Try
                        If OpenRegistryKey(currentKey, currentValueName, currentSubkeyName, EmbeddedResourceReader.ReadInt32(21192) <> 0) Then
                            Dim key As RegistryKey = currentKey
                            Try
                                Dim value As Object = InstanceHolder1174.Invoke(currentKey, currentValueName)
                                ' A missing value throws inside the inner Try. The exception is
                                ' logged to _errors and the loop moves on to the next fallback
                                ' path, so it does not abort the whole load.
                                If value Is Nothing Then
                                    Throw InstanceHolder26.InvokeStatic(ResourceStrings.GetString(23763))
                                End If
                                ' A byte array is turned into Content across its full length. A
                                ' string is used as it is. Any other value type leaves result
                                ' unchanged, so the loop tries the next path.
                                If TypeOf value Is Byte() Then
                                    Dim resource As Byte() = CType(value, Byte())
                                    Content = InstanceHolder0712.Invoke(InstanceHolder0802.InvokeStatic(), resource, EmbeddedResourceReader.ReadInt32(21196), resource.Length)
                                    result = EmbeddedResourceReader.ReadInt32(21200) <> 0
                                    SingletonHolder08.Invoke(_errors, CType(EmbeddedResourceReader.ReadInt32(21204), OptionFlags), Nothing)
                                ElseIf TypeOf value Is String Then
                                    Content = CStr(value)
                                    result = EmbeddedResourceReader.ReadInt32(21208) <> 0
                                    SingletonHolder08.Invoke(_errors, CType(EmbeddedResourceReader.ReadInt32(21212), OptionFlags), Nothing)
                                End If
                            Finally
                                If key IsNot Nothing Then
                                    InstanceHolder0502.Invoke(key)
                                End If
                            End Try
                        End If
                    Catch ex As Exception
                        SingletonHolder08.Invoke(_errors, CType(EmbeddedResourceReader.ReadInt32(21216), OptionFlags), ex)
                    End Try
                    ' The first path that gives content stops the loop, so later fallback paths
                    ' are never read.
                    If result Then
                        Exit Do
                    End If
                    currentSubkeyName = GetNextFallback(currentSubkeyName)
                Loop While currentSubkeyName IsNot Nothing
            End If
            If CInt(Kind) = EmbeddedResourceReader.ReadInt32(21220) Then
                ' A resource name that is Nothing or equal to the empty string throws. The outer
                ' Catch records it and the method returns the starting result.
                If DescriptionValue Is Nothing OrElse InstanceHolder1144.InvokeStatic(DescriptionValue, "") Then
                    Throw InstanceHolder26.InvokeStatic(ResourceStrings.GetString(23858))
                End If
                Dim resourceName As String = DescriptionValue
                ResolveCallerAssembly()
                If TargetAssembly Is Nothing Then
                    Throw InstanceHolder26.InvokeStatic(ResourceStrings.GetString(23951))
                End If
                ' The position of a separator character decides the source. If it equals the
                ' sentinel read on the next line, the whole name is a manifest resource. Otherwise
                ' the text before the separator names a resource class and the text after it names
                ' the entry.
                Dim separatorIndex As Integer = InstanceHolder86.Invoke(resourceName, ChrW(EmbeddedResourceReader.ReadInt32(21224)))
                If separatorIndex = EmbeddedResourceReader.ReadInt32(21228) Then
                    Dim resourceStream As Stream = Holder085.Invoke(TargetAssembly, resourceName)
                    If resourceStream Is Nothing Then
                        Throw InstanceHolder26.InvokeStatic(ResourceStrings.GetString(24076))
                    End If
                    Dim reader As StreamReader = InstanceHolder0464.InvokeStatic(resourceStream, InstanceHolder068.InvokeStatic())
                    Content = InstanceHolder0552.Invoke(reader)
                    ' The reader and then the stream are released here, but not in a Finally, so
                    ' an exception thrown while reading skips both calls.
                    InstanceHolder1193.Invoke(reader)
                    Holder070.Invoke(resourceStream)
                    result = EmbeddedResourceReader.ReadInt32(21232) <> 0
                Else
                    Dim className As String = InstanceHolder0332.Invoke(resourceName, EmbeddedResourceReader.ReadInt32(21236), separatorIndex)
                    ' A resource string is removed from the class name before the ResourceManager
                    ' is built, so the name passed in may carry that text.
                    className = InstanceHolder100.Invoke(className, ResourceStrings.GetString(24224), "")
                    Dim valueName As String = SingletonHolder126.Invoke(resourceName, separatorIndex + EmbeddedResourceReader.ReadInt32(21240))
                    Dim manager As ResourceManager = InstanceHolder1210.InvokeStatic(className, TargetAssembly)
                    Dim resource As Object = InstanceHolder0294.Invoke(manager, valueName)
                    If resource Is Nothing Then
                        Throw InstanceHolder26.InvokeStatic(ResourceStrings.GetString(24076))
                    End If
                    ' TryCast leaves Content as Nothing for a non-string resource, yet result is
                    ' still set afterwards.
                    Content = TryCast(resource, String)
                    InstanceHolder0983.Invoke(manager)
                    result = EmbeddedResourceReader.ReadInt32(21244) <> 0
                End If
            End If
        Catch ex As Exception
            SingletonHolder08.Invoke(_errors, CType(EmbeddedResourceReader.ReadInt32(21248), OptionFlags), ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the next registry path to try.
    ''' </summary>
    ''' <param name="value">Path tried last.</param>
    ''' <returns>The next path, or Nothing when there is none.</returns>
    Private Function GetNextFallback(ByVal value As String) As String
        ' When the path passes the InstanceHolder0514 check against one resource string, the next
        ' candidate is the path with that text replaced by another resource string. Otherwise
        ' Nothing ends the caller's loop.
        If InstanceHolder0514.Invoke(value, ResourceStrings.GetString(24245)) Then
            Return InstanceHolder100.Invoke(value, ResourceStrings.GetString(24245), ResourceStrings.GetString(24266))
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the key to a file or the registry.
    ''' </summary>
    ''' <returns>True if the key was written.</returns>
    <MethodImpl(MethodImplOptions.PreserveSig)> _
    Public Function TrySave() As Boolean
        Dim result As Boolean = EmbeddedResourceReader.ReadInt32(21252) <> 0
        Try
            ' The save branches mirror TryLoad but write KeyName, not Content.
            If CInt(Kind) = EmbeddedResourceReader.ReadInt32(21256) Then
                Dim writer As StreamWriter = InstanceHolder0242.InvokeStatic(MachineKey)
                Try
                    InstanceHolder34.Invoke(writer, KeyName)
                    result = EmbeddedResourceReader.ReadInt32(21260) <> 0
                Finally
                    If writer IsNot Nothing Then
                        InstanceHolder0502.Invoke(writer)
                    End If
                End Try
            End If
            If CInt(Kind) = EmbeddedResourceReader.ReadInt32(21264) Then
                Dim currentKey As RegistryKey = Nothing
                Dim currentValueName As String = Nothing
                Dim currentSubkeyName As String = RegistryPath
                Do
                    Try
                        ' Each registry path is opened in turn, from RegistryPath through
                        ' GetNextFallback. An exception on one path is logged and the next path is
                        ' tried.
                        If OpenRegistryKey(currentKey, currentValueName, currentSubkeyName, EmbeddedResourceReader.ReadInt32(21268) <> 0) Then
                            Dim key As RegistryKey = currentKey
                            Try
                                ' KeyName is turned into bytes through the object from
                                ' InstanceHolder0802 before being stored under the value name.
                                ' This mirrors the byte-array branch of TryLoad.
                                Dim resource As Byte() = InstanceHolder81.Invoke(InstanceHolder0802.InvokeStatic(), KeyName)
                                SingletonHolder80.Invoke(currentKey, currentValueName, resource)
                                result = EmbeddedResourceReader.ReadInt32(21272) <> 0
                                SingletonHolder08.Invoke(_errors, CType(EmbeddedResourceReader.ReadInt32(21276), OptionFlags), Nothing)
                            Finally
                                If key IsNot Nothing Then
                                    InstanceHolder0502.Invoke(key)
                                End If
                            End Try
                        End If
                    Catch ex As Exception
                        SingletonHolder08.Invoke(_errors, CType(EmbeddedResourceReader.ReadInt32(21280), OptionFlags), ex)
                    End Try
                    If result Then
                        Exit Do
                    End If
                    currentSubkeyName = GetNextFallback(currentSubkeyName)
                Loop While currentSubkeyName IsNot Nothing
            End If
            ' The resource kind cannot be saved. The exception thrown here is caught below and
            ' logged, so the caller gets the starting result instead of the exception.
            If CInt(Kind) = EmbeddedResourceReader.ReadInt32(21284) Then
                Throw InstanceHolder1004.InvokeStatic(ResourceStrings.GetString(24321))
            End If
        Catch ex As Exception
            SingletonHolder08.Invoke(_errors, CType(EmbeddedResourceReader.ReadInt32(21288), OptionFlags), ex)
        End Try
        Return result
    End Function

#End Region

End Class
End Namespace
