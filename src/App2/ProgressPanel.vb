' Shows a check name and a progress bar whose starting value is clamped first.
Namespace App2
Partial Friend NotInheritable Class ProgressPanel

    Friend Sub New()
        InitializeComponent()
    End Sub

    Friend Sub New(ByVal checkName As String, ByVal progress As Integer, ByVal maxProgress As Integer)
        MyClass.New()
        ' Clamped to 1..maxProgress; when maxProgress is below 1 the value is maxProgress.
        If progress > maxProgress Then
            progress = maxProgress
        End If
        If progress < 1 Then
            progress = Math.Min(1, maxProgress)
        End If
        lblStatus.Text = checkName
        ' Maximum is set before the clamped value, so progress 12 with maximum 10 lands as 10,
        ' inside range.
        progressUpdate.Value = 1
        progressUpdate.Maximum = maxProgress
        progressUpdate.Value = progress
    End Sub

End Class
End Namespace
