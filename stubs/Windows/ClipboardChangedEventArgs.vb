' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' Data of ClipboardMonitor.ClipboardChanged: the check's new answer.
    ''' </summary>
    Public Class ClipboardChangedEventArgs
        Inherits EventArgs

        Private ReadOnly mbDataOk As Boolean

        Public Sub New(ByVal bDataOk As Boolean)
            Me.mbDataOk = bDataOk
        End Sub

        ''' <summary>
        ''' True when the check given to StartMonitoring accepts what the clipboard holds.
        ''' </summary>
        Public ReadOnly Property DataOk As Boolean
            Get
                Return Me.mbDataOk
            End Get
        End Property

    End Class
End Namespace
