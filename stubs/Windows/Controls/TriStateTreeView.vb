' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows.Controls), which can't be had here.
Namespace Esri.Apf.Windows.Controls
    Public Class TriStateTreeView
        Inherits TreeView

        Public Enum CheckState
            Unchecked
            Checked
            Indeterminate
        End Enum

        Public Sub New(ByVal container As IContainer)
            Throw New NotImplementedException()
        End Sub

        Public Function GetChecked(ByVal node As TreeNode) As TriStateTreeView.CheckState
            Throw New NotImplementedException()
        End Function

        Public Sub SetChecked(ByVal node As TreeNode, ByVal value As TriStateTreeView.CheckState)
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
