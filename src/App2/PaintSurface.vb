' Hidden control that, when painted, draws one resource string at a fixed point and exposes an
' AssemblyGuard instance through a read-only property.
Namespace App2
<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
Friend NotInheritable Class PaintSurface : Inherits Control

    ''' <summary>
    ''' Created with each control instance; State returns this same object.
    ''' </summary>
    Private surfaceState As New AssemblyGuard

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property State As AssemblyGuard
        Get
            Return surfaceState
        End Get
    End Property

#Region "Painting"

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Holder054.BaseOnPaint(Me, e)
        ' The text's origin comes from two single values read at offsets four bytes apart, the
        ' first as X and the second as Y.
        InstanceHolder122.DrawString(InstanceHolder0063.GetGraphics(e), ResourceStrings.GetString(26195), SingletonHolder32.GetFont(Me), Holder112.GetBrush(), New System.Drawing.PointF(EmbeddedResourceReader.ReadSingle(22732), EmbeddedResourceReader.ReadSingle(22736)))
    End Sub

#End Region

End Class
End Namespace
