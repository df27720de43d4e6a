Namespace App2
''' <summary>
''' Carries an exception with its ToggleState level and start and finish times, exposing the
''' exception and level through read-only properties.
''' </summary>
Friend NotInheritable Class ErrorReportEventArgs : Inherits EventArgs

 Friend [Error] As System.Exception
 Friend Level As ToggleState
 Friend Started As DateTime
    Friend Finished As DateTime

 Friend Sub New()
 End Sub

 Public ReadOnly Property Severity() As ToggleState
  Get
   Return Level
  End Get
 End Property

 Public ReadOnly Property Exception() As System.Exception
  Get
   Return [Error]
  End Get
 End Property

End Class
End Namespace
