' Pairs two FlagValue objects and refuses to build unless the first carries False and the second
' True, so any existing pair keeps that order.
Namespace App2
Friend NotInheritable Class PagePair
    Private ReadOnly _first As FlagValue
    Private ReadOnly _second As FlagValue


    Friend Sub New(ByVal first As FlagValue, ByVal second As FlagValue)
        ' Each rejected case throws ArgumentException, with message and parameter name from
        ' ResourceStrings, before either field is set.
        If first.Value Then
            Throw New ArgumentException(ResourceStrings.GetString(27428), ResourceStrings.GetString(27471))
        End If
        If Not second.Value Then
            Throw New ArgumentException(ResourceStrings.GetString(27502), ResourceStrings.GetString(27547))
        End If
        _first = first
        _second = second
    End Sub


    Friend ReadOnly Property First As FlagValue
        Get
            Return _first
        End Get
    End Property


    Friend ReadOnly Property Second As FlagValue
        Get
            Return _second
        End Get
    End Property
End Class
End Namespace
