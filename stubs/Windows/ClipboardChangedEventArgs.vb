' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class ClipboardChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Property DataOk As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property

    End Class
End Namespace
