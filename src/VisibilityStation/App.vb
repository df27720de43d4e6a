' Builds the shared StationConfiguration once and initializes it with three Nothing arguments
' before its first use.
Namespace VisibilityStation
Public Class App

    Public Shared Configuration As StationConfiguration

    Shared Sub New()
        Configuration = New StationConfiguration()
        Configuration.Initialize(Nothing, Nothing, Nothing)
    End Sub

End Class
End Namespace
