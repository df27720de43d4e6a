' Stand-ins for the readers of the program's hidden strings and constants. The resource they read
' is not part of the source, so these hold no hidden data: every read gives its type's default
' (0, 0.0, Nothing). Nothing is decoded here.
Namespace App2

Friend Class EmbeddedResourceReader
    Public Shared Function ReadInt32(index As Integer) As Integer
        Return 0
    End Function

    Public Shared Function ReadSingle(index As Integer) As Single
        Return 0
    End Function

    Public Shared Function ReadDouble(index As Integer) As Double
        Return 0
    End Function
End Class

Friend Class ResourceStrings
    Public Shared Function GetString(index As Integer) As String
        Return Nothing
    End Function
End Class

End Namespace
