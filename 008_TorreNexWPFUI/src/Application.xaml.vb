' Extends the WPF application class with a property giving metadata about the assembly holding
' this code.
Imports System.Windows

''' <summary>
''' Interaction logic for Application.xaml
''' </summary>
Partial Public Class Application
    Inherits System.Windows.Application

    Friend ReadOnly Property Info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        <System.Diagnostics.DebuggerHidden()>
        Get
            ' Each read builds a new AssemblyInfo, so nothing is cached.
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly)
        End Get
    End Property

End Class
