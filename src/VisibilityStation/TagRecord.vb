' Keeps one tag's sighting history: construction stamps both times with now and counts one read,
' each Update moves the last-seen time forward and counts another, and IsExpired measures age from
' the last sighting.
Namespace VisibilityStation
Public Class TagRecord
    Private _EPC As String
    Private _FirstSeen As Date
    Private _LastSeen As Date
    Private _ReadCount As Integer = 1

    Public Sub New(ByVal TagId As String)
        _EPC = TagId
        _FirstSeen = Date.Now
        _LastSeen = Date.Now
    End Sub

    Public Sub Update()
        _LastSeen = Date.Now
        _ReadCount += 1
    End Sub

    ''' <summary>
    ''' Reads since the record was created: 1 at first, one more for each Update.
    ''' </summary>
    Public ReadOnly Property ReadCount As Integer
        Get
            Return _ReadCount
        End Get
    End Property

    Public Function IsExpired(Timeout_ms As Integer) As Boolean
        ' Strict comparison: a record exactly Timeout_ms old is not expired, so with a timeout of
        ' 500 it expires at 501 ms.
        Return Date.Now.Subtract(_LastSeen).TotalMilliseconds > Timeout_ms
    End Function

    Public ReadOnly Property FirstSeen As Date
        Get
            Return _FirstSeen
        End Get
    End Property

    Public Property LastSeen As Date
        Get
            Return _LastSeen
        End Get
        Set(ByVal value As Date)
            ' Moves the expiry point without counting a read.
            _LastSeen = value
        End Set
    End Property

    Public ReadOnly Property TagId As String
        Get
            Return _EPC
        End Get
    End Property

End Class
End Namespace
