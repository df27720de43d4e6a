Namespace App2
Friend NotInheritable Class WinFormsStartup
    Inherits Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

    Public Sub New()
        MyBase.New(CType(EmbeddedResourceReader.ReadInt32(624), Microsoft.VisualBasic.ApplicationServices.AuthenticationMode))
        InstanceHolder1023.Invoke(Me, EmbeddedResourceReader.ReadInt32(628) <> 0)
        InstanceHolder059.Invoke(Me, EmbeddedResourceReader.ReadInt32(632) <> 0)
        SingletonHolder87.Invoke(Me, EmbeddedResourceReader.ReadInt32(636) <> 0)
        Holder042.Invoke(Me, CType(EmbeddedResourceReader.ReadInt32(640), Microsoft.VisualBasic.ApplicationServices.ShutdownMode))
    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Public Shared Sub Start(ByVal args() As String)
        currentInstance = New WinFormsStartup
        SingletonHolder56.Invoke(currentInstance, args)
    End Sub

    Public Shared ReadOnly Property Current() As WinFormsStartup
        Get
            Return currentInstance
        End Get
    End Property

    Private Shared currentInstance As WinFormsStartup

    Public Shared Sub RefreshMainForm()
        If SingletonHolder70.Invoke(currentInstance) IsNot Nothing Then
            If InstanceHolder392.Invoke(SingletonHolder70.Invoke(currentInstance)) Then
                Dim result As Object = SingletonHolder51.Invoke(SingletonHolder70.Invoke(currentInstance), New System.Windows.Forms.MethodInvoker(AddressOf RefreshMainForm))
            Else
                InstanceHolder0694.Invoke(SingletonHolder70.Invoke(currentInstance))
            End If
        End If
    End Sub

    Public Shared Function IsStartupStateReady() As Boolean
        Return (InstanceHolder0892.InvokeStatic() = EmbeddedResourceReader.ReadInt32(576))
    End Function

    Public Shared Sub ApplyFormDefaults(ByVal form As System.Windows.Forms.Form)
        InstanceHolder1145.Invoke(form, CType(EmbeddedResourceReader.ReadInt32(580), System.Windows.Forms.AutoScaleMode))
        InstanceHolder023.Invoke(form, CType(EmbeddedResourceReader.ReadInt32(584), System.Windows.Forms.FormBorderStyle))
        InstanceHolder0703.Invoke(form, (EmbeddedResourceReader.ReadInt32(588) <> 0))
        Holder077.Invoke(form, (EmbeddedResourceReader.ReadInt32(592) <> 0))
        InstanceHolder232.Invoke(form, (EmbeddedResourceReader.ReadInt32(596) <> 0))
        InstanceHolder002.Invoke(form, CType(EmbeddedResourceReader.ReadInt32(600), System.Windows.Forms.FormStartPosition))
        InstanceHolder0094.Invoke(form, CType(EmbeddedResourceReader.ReadInt32(604), System.Windows.Forms.FormWindowState))
    End Sub

    Protected Overrides Sub OnCreateMainForm()
        InstanceHolder069.Invoke(Me, InstanceHolder1163.InvokeStatic())
    End Sub

    Protected Overrides Sub OnCreateSplashScreen()
        If (Not InstanceHolder0532.InvokeStatic()) Then
            Holder026.Invoke(Me, EmbeddedResourceReader.ReadInt32(608))
            InstanceHolder0952.Invoke(Me, InstanceHolder20.InvokeStatic())
        End If
    End Sub

    Protected Overrides Function OnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        InstanceHolder027.Invoke(InstanceHolder38.InvokeStatic(), ResourceStrings.GetString(2607))
        Dim currentProcess As Process = InstanceHolder1182.InvokeStatic()
        Dim affinity As IntPtr = New IntPtr(EmbeddedResourceReader.ReadInt32(612))
        InstanceHolder1395.Invoke(currentProcess, affinity)
        Return MyBase.OnInitialize(commandLineArgs)
    End Function

    Protected Overrides Function OnStartup(ByVal eventArgs As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
        Return MyBase.OnStartup(eventArgs)
    End Function

    Protected Overrides Function OnUnhandledException(ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) As Boolean
        InstanceHolder1394.InvokeStatic(InstanceHolder0994.InvokeStatic(ResourceStrings.GetString(2642), InstanceHolder1235.Invoke(InstanceHolder0924.Invoke(e))), ResourceStrings.GetString(2721), CType(EmbeddedResourceReader.ReadInt32(616), System.Windows.Forms.MessageBoxButtons), CType(EmbeddedResourceReader.ReadInt32(620), System.Windows.Forms.MessageBoxIcon))
        Dim handled As Boolean = MyBase.OnUnhandledException(e)
        Return handled
    End Function

End Class
End Namespace
