' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class ClipboardMonitor
        Inherits System.ComponentModel.Component

        Public Event ClipboardChanged(ByVal sender As Object, ByVal e As ClipboardChangedEventArgs)

        Public Sub New(ByVal container As IContainer)
            Throw New NotImplementedException()
        End Sub

        Public ReadOnly Property IsMonitoring As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Sub StartMonitoring(ByVal checkData As Func(Of Boolean))
            Throw New NotImplementedException()
        End Sub

        Public Sub StopMonitoring()
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
