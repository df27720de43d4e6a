' Holds a key with created and expiry times set at construction, an optional tag, and a dictionary
' of extra values made on first read. Its fields are Friend, so assembly code can change them
' though the properties are read-only.
Namespace App2
Friend NotInheritable Class CacheEntry

#Region " Constructors "
    ''' <summary>
    ''' Arguments map in order to Key, Created and Expires; nothing checks that the dates are
    ''' ordered.
    ''' </summary>
    Friend Sub New(ByVal handoffBy As String, ByVal handoffOn As DateTime, ByVal receivedOn As DateTime)
        Me._key = handoffBy
        Me._created = handoffOn
        Me._expires = receivedOn
    End Sub
#End Region

#Region " Properties "
    Friend _key As String
    Friend _created As DateTime
    Friend _expires As DateTime
    Friend _tag As String
    Friend _properties As Hashtable

    Public ReadOnly Property Key() As String
        Get
            Return _key
        End Get
    End Property

    Public ReadOnly Property Created() As DateTime
        Get
            Return _created
        End Get
    End Property

    Public ReadOnly Property Expires() As DateTime
        Get
            Return _expires
        End Get
    End Property

    Public ReadOnly Property Tag() As String
        Get
            Return _tag
        End Get
    End Property

    Public ReadOnly Property Properties() As IDictionary
        Get
            ' Reading Properties allocates an empty Hashtable, so HasProperties tests for values
            ' without allocating.
            If _properties Is Nothing Then
                _properties = New Hashtable
            End If
            Return _properties
        End Get
    End Property
    Friend ReadOnly Property HasProperties() As Boolean
        Get
            If _properties IsNot Nothing Then
                Return _properties.Count > 0
            End If
            Return False
        End Get
    End Property
#End Region

End Class
End Namespace
