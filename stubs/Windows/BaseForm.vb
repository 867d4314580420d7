' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' The base of the library's dialogs: a plain Form (the library uses no member of its own).
    ''' </summary>
    Public Class BaseForm
        Inherits Form

    End Class
End Namespace
