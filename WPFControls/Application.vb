''' <summary>
''' Defines the WPF application class, whose Info property returns assembly metadata built fresh
''' from the executing assembly on every read.
''' </summary>
Friend Class Application
    Inherits System.Windows.Application

    Friend ReadOnly Property Info() As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        <System.Diagnostics.DebuggerHidden()>
        Get
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property
End Class
