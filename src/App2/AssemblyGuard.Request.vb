' Posts name/value pairs to a path under _baseUrl and returns the reply text, which may be
' replaced by a value taken from it as XML. It also exposes a flag property over the shared Flags
' field. SendRequest builds the URL, applies ConfigureRequest and more settings, writes the
' encoded body, then reads and checks the reply. IsEnabled4 reads and changes bits of Flags, and
' setting it requires _isInitialized.
Imports System.Net
Imports System.Runtime.CompilerServices
Imports Westwind.Utilities.Configuration
Imports RenleTro
Imports RenleTro.RFID.EPCglobal
Imports System.Text

Namespace App2
Partial Friend NotInheritable Class AssemblyGuard

    <MethodImpl(MethodImplOptions.PreserveSig)> _
    Public Function SendRequest(ByVal path As String, ByVal names As String(), ByVal values As String()) As String
        ' A missing _baseUrl fails here, before any request object is created.
        If _baseUrl Is Nothing OrElse InstanceHolder0412.Invoke(_baseUrl) = 0 Then Throw InstanceHolder1004.Create(ResourceStrings.GetString(23427))
        Dim url As String = StringCodec.AppendSegment(_baseUrl, path)
        Dim request As HttpWebRequest = CType(InstanceHolder042.Create(url), HttpWebRequest)
        ConfigureRequest(request)
        InstanceHolder0564.Invoke(request, ResourceStrings.GetString(23629))
        InstanceHolder107.Invoke(request, ResourceStrings.GetString(23638))
        ' Names and values are joined into one body string, and its byte count is set on the
        ' request before any write.
        Dim body As String = StringCodec.JoinEscaped(names, values)
        Dim data As Byte() = InstanceHolder81.Invoke(InstanceHolder068.Create(), body)
        InstanceHolder1283.Invoke(request, data.Length)
        ' The request stream is opened and written only when the byte count exceeds the stored
        ' threshold.
        If data.Length > EmbeddedResourceReader.ReadInt32(19856) Then
            Dim stream As IO.Stream = SingletonHolder91.Invoke(request)
            SingletonHolder22.Invoke(stream, data, EmbeddedResourceReader.ReadInt32(19860), data.Length)
            Holder070.Invoke(stream)
        End If
        Dim response As WebResponse = InstanceHolder0673.Invoke(request)
        Dim reader As IO.StreamReader = InstanceHolder076.Create(InstanceHolder1034.Invoke(response))
        Dim result As String = InstanceHolder0552.Invoke(reader)
        If InstanceHolder0412.Invoke(result) > EmbeddedResourceReader.ReadInt32(19864) Then
            Try
                Dim doc As Xml.XmlDocument = InstanceHolder030.Create()
                ' Clearing the resolver stops the document from fetching external entities or DTDs
                ' while it loads the reply.
                doc.XmlResolver = Nothing
                InstanceHolder001.Invoke(doc, result)
                result = InstanceHolder0614.Invoke(InstanceHolder032.Invoke(doc))
            Catch
                ' Any load or extraction failure is replaced by this new exception.
                Throw InstanceHolder26.Create(ResourceStrings.GetString(23705))
            End Try
        End If
        ' A reply matching the stored marker becomes a StartupException whose message is derived
        ' from the reply and the marker.
        If InstanceHolder0514.Invoke(result, ResourceStrings.GetString(23738)) Then Throw New StartupException(SingletonHolder126.Invoke(result, InstanceHolder0412.Invoke(ResourceStrings.GetString(23738))))
        Return result
    End Function

    Public Property IsEnabled4 As Boolean
        Get
            ' Validate runs on each read before the bits are tested.
            Dim valid As Boolean = Validate()
            Return If((CInt(CUInt(Flags)) And EmbeddedResourceReader.ReadInt32(19868)) = EmbeddedResourceReader.ReadInt32(19872), 1, 0) = EmbeddedResourceReader.ReadInt32(19876)
        End Get
        Set(ByVal value As Boolean)
            ' Setting the flag before initialization throws, while reading it has no such check.
            If Not _isInitialized Then Throw InstanceHolder1004.Create(ResourceStrings.GetString(21444))
            If value Then
                ' True ORs one stored mask into Flags, and false ANDs in another.
                Flags = CType(CInt(CUInt(Flags)) Or EmbeddedResourceReader.ReadInt32(19880), StatusFlags)
            Else
                Flags = CType(CInt(CUInt(Flags)) And EmbeddedResourceReader.ReadInt32(19884), StatusFlags)
            End If
        End Set
    End Property

End Class
End Namespace
