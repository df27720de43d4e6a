' Holds one Boolean fixed at construction, which PagePair reads to accept or reject its two
' values.
Namespace App2
Friend Class FlagValue
    Inherits ValueBase

    Private ReadOnly _value As Boolean


    Friend Sub New(ByVal value As Boolean)
        _value = value
    End Sub


    Friend ReadOnly Property Value As Boolean
        Get
            Return _value
        End Get
    End Property
End Class
End Namespace
