' Manages a guard object's lifecycle and its exchanges with a remote service, with ActiveOptions
' as the shared state throughout. Release helpers drop held objects when loading finishes or a
' usage counter reaches its limit, then OR resource-read bits into ActiveOptions and raise Loaded
' or Exhausted. Initialize, CanLoad, ValidateSource, TryRefresh and Open each build a names array
' from the string table and a values array (protected key or code, encoded fingerprint,
' CommandArguments), call SendRequest, unprotect the reply and act on it. Caught errors go to
' SingletonHolder08 together with _errors and a flag value, and GetException later looks _errors
' up by flag.
Namespace App2
Partial Friend NotInheritable Class AssemblyGuard

	Public Event Loaded As EventHandler
	Public Event Exhausted As EventHandler

	''' <summary>
	''' The loader is released before the bit is set and the event is raised, so Loaded handlers
	''' already see the updated ActiveOptions.
	''' </summary>
	Friend Sub OnLoaded(ByVal sender As Object, ByVal e As EventArgs)
		ReleaseLoader()
		ActiveOptions = CType(ActiveOptions Or EmbeddedResourceReader.ReadInt32(19576), OptionFlags)
		RaiseEvent Loaded(Me, EventArgs.Empty)
	End Sub

	''' <summary>
	''' Each call adds _increment to Bridge.UsageCount. With an increment of 1 and FirstRaw of 3,
	''' the third call reaches the limit. The check is &gt;=, so every later call repeats the bit OR
	''' and raises Exhausted again; only the release becomes a no-op because the field is already
	''' Nothing.
	''' </summary>
	Friend Sub OnCounterAdvanced(ByVal sender As Object, ByVal e As EventArgs)
		Bridge.UsageCount += _increment
		If Bridge.UsageCount >= FirstRaw Then
			ReleaseExhaustedSink()
			ActiveOptions = CType(ActiveOptions Or EmbeddedResourceReader.ReadInt32(19580), OptionFlags)
			RaiseEvent Exhausted(Me, EventArgs.Empty)
		End If
	End Sub

	''' <summary>
	''' Exceptions are swallowed so that a failing Reset2 cannot stop OnLoaded from raising its
	''' event. If Reset2 throws, _loader keeps its reference.
	''' </summary>
	Private Sub ReleaseLoader()
		Try
			If _loader IsNot Nothing Then
				_loader.Reset2()
				_loader = Nothing
			End If
		Catch
		End Try
	End Sub

	Private Sub ReleaseExhaustedSink()
		Try
			If _exhaustedSink IsNot Nothing Then
				_exhaustedSink.Reset2()
				_exhaustedSink = Nothing
			End If
		Catch
		End Try
	End Sub

	''' <summary>
	''' When destroyObject is True, Close is called first with a resource-read argument, and its
	''' result is ignored. The reader is always handed to InstanceHolder09 before the field is
	''' cleared, unless an earlier step throws.
	''' </summary>
	Private Sub ReleaseReader(ByVal destroyObject As Boolean)
		Try
			If _reader IsNot Nothing Then
				If destroyObject Then
					Dim closeResult As Integer = _reader.Close(EmbeddedResourceReader.ReadInt32(19584))
				End If
				InstanceHolder09.Execute(_reader)
				_reader = Nothing
			End If
		Catch
		End Try
	End Sub

	''' <summary>
	''' EnsureStatus runs before every read, so callers get ActiveOptions after any pending status
	''' computation.
	''' </summary>
	Public ReadOnly Property Options() As OptionFlags
		Get
			EnsureStatus()
			Return ActiveOptions
		End Get
	End Property

	''' <summary>
	''' Returns Nothing when _errors holds no entry for the state, or when the stored value is not
	''' an Exception, because TryCast yields Nothing rather than throwing.
	''' </summary>
	Public Function GetException(ByVal state As OptionFlags) As Exception
		If InstanceHolder182.Execute(_errors, state) Then
			Return TryCast(InstanceHolder0443.Execute(_errors, state), Exception)
		End If
		Return Nothing
	End Function

	''' <summary>
	''' ComputeStatus runs only while ActiveOptions equals exactly one resource-read value. Its
	''' result is discarded, so any lasting effect comes from ComputeStatus itself.
	''' </summary>
	Friend Sub EnsureStatus()
		If CInt(ActiveOptions) = EmbeddedResourceReader.ReadInt32(19588) Then
			Dim status As OptionFlags = ComputeStatus()
		End If
	End Sub

	''' <summary>
	''' The TrialState is created on the first read with this guard as its owner, and later reads
	''' return that same instance.
	''' </summary>
	Friend ReadOnly Property Bridge() As TrialState
		Get
			If _counter Is Nothing Then
				_counter = CreateCounter()
			End If
			Return _counter
		End Get
	End Property

	Friend Function CreateCounter() As TrialState
		Return New TrialState(Me)
	End Function

	''' <summary>
	''' The ErrorLogger is created lazily and cached in the _certificate field.
	''' </summary>
	Friend ReadOnly Property Log() As ErrorLogger
		Get
			If _certificate Is Nothing Then
				_certificate = CreateThrottle()
			End If
			Return _certificate
		End Get
	End Property

	Friend Function CreateThrottle() As ErrorLogger
		Return New ErrorLogger(Me)
	End Function

	''' <summary>
	''' A null or empty key returns DefaultValue without a lookup. FindValue searches with a second
	''' string-table value, and InstanceHolder1223 converts the match. A missing match or any
	''' exception also returns DefaultValue.
	''' </summary>
	Public Function ReadInt(ByVal lookupKey As String) As Integer
		If StringCodec.IsNullOrEmpty(lookupKey) Then
			Return DefaultValue
		End If
		Try
			Dim found As String = FindValue(lookupKey, ResourceStrings.GetString(23205))
			If found IsNot Nothing Then
				Return InstanceHolder1223.Invoke(found)
			End If
		Catch
		End Try
		Return DefaultValue
	End Function

	Public Property Key() As String
		Get
			Return _key
		End Get
		Set(ByVal value As String)
			_key = value
		End Set
	End Property

	''' <summary>
	''' The bit is ORed in before the Try block, so it stays set even when the request fails.
	''' </summary>
	Private Sub Initialize()
		ActiveOptions = CType(ActiveOptions Or EmbeddedResourceReader.ReadInt32(19592), OptionFlags)
		Try
			Dim names As String(), values As String()
			Dim response As String
			Dim result As AssemblyGuard
			' The array length and each slot index come from resource values, and the values array
			' below is built in the same shape so SendRequest receives names and values pairwise.
			Dim items As String() = New String(EmbeddedResourceReader.ReadInt32(19596) - 1) {}
			items(EmbeddedResourceReader.ReadInt32(19600)) = ResourceStrings.GetString(23208)
			items(EmbeddedResourceReader.ReadInt32(19604)) = ResourceStrings.GetString(23231)
			items(EmbeddedResourceReader.ReadInt32(19608)) = ResourceStrings.GetString(23266)
			names = items
			items = New String(EmbeddedResourceReader.ReadInt32(19612) - 1) {}
			items(EmbeddedResourceReader.ReadInt32(19616)) = Protect(InstanceHolder099.Invoke(KeyName, ResourceStrings.GetString(23205), _key))
			items(EmbeddedResourceReader.ReadInt32(19620)) = InstanceHolder0222.Invoke(ComputeFingerprint())
			items(EmbeddedResourceReader.ReadInt32(19624)) = CommandArguments
			values = items
			response = SendRequest(ResourceStrings.GetString(23299), names, values)
			If Not StringCodec.IsNullOrEmpty(response) Then
				response = Unprotect(response)
				If Not StringCodec.IsNullOrEmpty(response) Then
					' A reply matching the string derived from a flag value only sets another bit.
					' Any other reply is parsed as a new guard using SecretValue.
					If InstanceHolder1144.Invoke(response, InstanceHolder1374.Invoke(CType(EmbeddedResourceReader.ReadInt32(19628), OptionFlags))) Then
						ActiveOptions = CType(ActiveOptions Or EmbeddedResourceReader.ReadInt32(19632), OptionFlags)
					Else
						result = New AssemblyGuard(response, SecretValue)
						If result IsNot Nothing Then
							If result.Validate() Then
								' TryRefresh returns early whenever _isDirty is True, and this
								' value brackets CopyFrom with a second resource-read value.
								_isDirty = EmbeddedResourceReader.ReadInt32(19636) <> 0
								CopyFrom(result)
								_isDirty = EmbeddedResourceReader.ReadInt32(19640) <> 0
								' This replaces ActiveOptions outright instead of ORing, which
								' discards every bit set earlier, including the one at the start
								' of this method.
								ActiveOptions = CType(EmbeddedResourceReader.ReadInt32(19644), OptionFlags)
								' When EighthFlag is set, the guard is saved only if HasExpiry is
								' also set; otherwise it is always saved. The save and
								' registration results are not used.
								If EighthFlag Then
									If HasExpiry Then
										Dim savedWithExpiry As Boolean = TrySave()
									End If
								Else
									Dim saved As Boolean = TrySave()
								End If
								Dim registered As Boolean = IsRegistered()
							End If
						End If
					End If
				End If
			End If
		Catch ex As Exception
			SingletonHolder08.Execute(_errors, CType(EmbeddedResourceReader.ReadInt32(19648), OptionFlags), ex)
		End Try
	End Sub

	''' <summary>
	''' Sends the same request as Initialize but changes no state, and it has no Try block, so
	''' request or parse exceptions reach the caller. One resource-read Boolean is returned when the
	''' reply validates and another in every other case.
	''' </summary>
	Private Function CanLoad() As Boolean
		Dim names As String(), values As String()
		Dim response As String
		Dim result As AssemblyGuard
		Dim items As String() = New String(EmbeddedResourceReader.ReadInt32(19652) - 1) {}
		items(EmbeddedResourceReader.ReadInt32(19656)) = ResourceStrings.GetString(23208)
		items(EmbeddedResourceReader.ReadInt32(19660)) = ResourceStrings.GetString(23231)
		items(EmbeddedResourceReader.ReadInt32(19664)) = ResourceStrings.GetString(23266)
		names = items
		items = New String(EmbeddedResourceReader.ReadInt32(19668) - 1) {}
		items(EmbeddedResourceReader.ReadInt32(19672)) = Protect(InstanceHolder099.Invoke(KeyName, ResourceStrings.GetString(23205), _key))
		items(EmbeddedResourceReader.ReadInt32(19676)) = InstanceHolder0222.Invoke(ComputeFingerprint())
		items(EmbeddedResourceReader.ReadInt32(19680)) = CommandArguments
		values = items
		response = SendRequest(ResourceStrings.GetString(23299), names, values)
		If Not StringCodec.IsNullOrEmpty(response) Then
			response = Unprotect(response)
			If Not StringCodec.IsNullOrEmpty(response) Then
				result = New AssemblyGuard(response, SecretValue)
				If result IsNot Nothing Then
					If result.Validate() Then
						Return EmbeddedResourceReader.ReadInt32(19684) <> 0
					End If
				End If
			End If
		End If
		Return EmbeddedResourceReader.ReadInt32(19688) <> 0
	End Function

	''' <summary>
	''' Unlike the other requests, this sends the protected KeyName alone, not combined with _key,
	''' and targets a different string-table endpoint.
	''' </summary>
	Private Sub ValidateSource()
		ActiveOptions = CType(ActiveOptions Or EmbeddedResourceReader.ReadInt32(19692), OptionFlags)
		Try
			Dim names As String(), values As String()
			Dim response As String
			Dim valid As Boolean
			Dim items As String() = New String(EmbeddedResourceReader.ReadInt32(19696) - 1) {}
			items(EmbeddedResourceReader.ReadInt32(19700)) = ResourceStrings.GetString(23208)
			items(EmbeddedResourceReader.ReadInt32(19704)) = ResourceStrings.GetString(23231)
			items(EmbeddedResourceReader.ReadInt32(19708)) = ResourceStrings.GetString(23266)
			names = items
			items = New String(EmbeddedResourceReader.ReadInt32(19712) - 1) {}
			items(EmbeddedResourceReader.ReadInt32(19716)) = Protect(KeyName)
			items(EmbeddedResourceReader.ReadInt32(19720)) = InstanceHolder0222.Invoke(ComputeFingerprint())
			items(EmbeddedResourceReader.ReadInt32(19724)) = CommandArguments
			values = items
			response = SendRequest(ResourceStrings.GetString(23316), names, values)
			If Not StringCodec.IsNullOrEmpty(response) Then
				response = Unprotect(response)
				If Not StringCodec.IsNullOrEmpty(response) Then
					valid = Holder094.Invoke(response)
					' An accepted reply ANDs ActiveOptions with a resource-read mask, which clears
					' bits instead of setting them.
					If valid Then
						ActiveOptions = CType(ActiveOptions And EmbeddedResourceReader.ReadInt32(19728), OptionFlags)
					End If
				End If
			End If
		Catch ex As Exception
			SingletonHolder08.Execute(_errors, CType(EmbeddedResourceReader.ReadInt32(19732), OptionFlags), ex)
		End Try
	End Sub

	''' <summary>
	''' Backs _forceWrite, which lets TryRefresh pass its third Flags check.
	''' </summary>
	Public Property IsPersistent() As Boolean
		Get
			Return _forceWrite
		End Get
		Set(ByVal value As Boolean)
			_forceWrite = value
		End Set
	End Property

	''' <summary>
	''' The request is sent only if _isDirty is False, the first two masked Flags checks match their
	''' expected values, and the ActiveOptions mask is clear. The reply is discarded, and all
	''' exceptions are swallowed.
	''' </summary>
	Friend Sub TryRefresh()
		If _isDirty Then
			Exit Sub
		End If
		Try
			If (CInt(Flags) And EmbeddedResourceReader.ReadInt32(19736)) <> EmbeddedResourceReader.ReadInt32(19740) Then
				Exit Sub
			End If
			If (CInt(Flags) And EmbeddedResourceReader.ReadInt32(19744)) <> EmbeddedResourceReader.ReadInt32(19748) Then
				Exit Sub
			End If
			' A mismatch here is tolerated when IsPersistent has set _forceWrite.
			If (CInt(Flags) And EmbeddedResourceReader.ReadInt32(19752)) <> EmbeddedResourceReader.ReadInt32(19756) AndAlso Not _forceWrite Then
				Exit Sub
			End If
			If (CInt(ActiveOptions) And EmbeddedResourceReader.ReadInt32(19760)) <> 0 Then
				Exit Sub
			End If
			Dim names As String(), values As String()
			Dim items As String() = New String(EmbeddedResourceReader.ReadInt32(19764) - 1) {}
			items(EmbeddedResourceReader.ReadInt32(19768)) = ResourceStrings.GetString(23208)
			items(EmbeddedResourceReader.ReadInt32(19772)) = ResourceStrings.GetString(23231)
			items(EmbeddedResourceReader.ReadInt32(19776)) = ResourceStrings.GetString(23266)
			names = items
			items = New String(EmbeddedResourceReader.ReadInt32(19780) - 1) {}
			items(EmbeddedResourceReader.ReadInt32(19784)) = Protect(InstanceHolder099.Invoke(KeyName, ResourceStrings.GetString(23205), _key))
			items(EmbeddedResourceReader.ReadInt32(19788)) = InstanceHolder0222.Invoke(ComputeFingerprint())
			items(EmbeddedResourceReader.ReadInt32(19792)) = CommandArguments
			values = items
			Dim response As String = SendRequest(ResourceStrings.GetString(23347), names, values)
		Catch
		End Try
	End Sub

	''' <summary>
	''' Passes an empty owner name, which is still protected and sent.
	''' </summary>
	Public Function Open(ByVal code As String) As ModeTwo
		Return Open(code, String.Empty)
	End Function

	''' <summary>
	''' An invalid code returns one ModeTwo value without any request. Otherwise the unprotected
	''' reply is stored in Content only when InstanceHolder0412 scores it above a resource-read
	''' threshold. Failures and low scores fall through to the final return value.
	''' </summary>
	Public Function Open(ByVal code As String, ByVal ownerName As String) As ModeTwo
		Dim names As String(), values As String()
		Dim response As String
		Try
			If Not IsValid(code) Then
				Return CType(EmbeddedResourceReader.ReadInt32(19796), ModeTwo)
			End If
			Dim items As String() = New String(EmbeddedResourceReader.ReadInt32(19800) - 1) {}
			items(EmbeddedResourceReader.ReadInt32(19804)) = ResourceStrings.GetString(23368)
			items(EmbeddedResourceReader.ReadInt32(19808)) = ResourceStrings.GetString(23231)
			items(EmbeddedResourceReader.ReadInt32(19812)) = ResourceStrings.GetString(23381)
			items(EmbeddedResourceReader.ReadInt32(19816)) = ResourceStrings.GetString(23266)
			names = items
			items = New String(EmbeddedResourceReader.ReadInt32(19820) - 1) {}
			items(EmbeddedResourceReader.ReadInt32(19824)) = Protect(code)
			items(EmbeddedResourceReader.ReadInt32(19828)) = InstanceHolder0222.Invoke(ComputeFingerprint())
			items(EmbeddedResourceReader.ReadInt32(19832)) = Protect(ownerName)
			items(EmbeddedResourceReader.ReadInt32(19836)) = CommandArguments
			values = items
			response = SendRequest(ResourceStrings.GetString(23398), names, values)
			' The reply is not checked for empty before Unprotect, unlike the other methods; only
			' a Nothing result is rejected.
			response = Unprotect(response)
			If response IsNot Nothing Then
				If InstanceHolder0412.Execute(response) > EmbeddedResourceReader.ReadInt32(19840) Then
					Content = response
					Return CType(EmbeddedResourceReader.ReadInt32(19844), ModeTwo)
				End If
			End If
		Catch ex As Exception
			SingletonHolder08.Execute(_errors, CType(EmbeddedResourceReader.ReadInt32(19848), OptionFlags), ex)
		End Try
		Return CType(EmbeddedResourceReader.ReadInt32(19852), ModeTwo)
	End Function

	Public Sub ConfigureRequest(ByVal request As System.Net.HttpWebRequest)
	End Sub
End Class
End Namespace
