' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows.Controls), which can't be had here.
Namespace Esri.Apf.Windows.Controls
    ''' <summary>
    ''' A tree view with check boxes whose nodes are checked, unchecked or indeterminate (some of
    ''' their children checked). Checking a node, by a click, through TreeNode.Checked or through
    ''' SetChecked, checks or unchecks all its children and updates its parents; AfterCheck is
    ''' raised for every node whose state changes. TreeNode.Checked is True only for Checked.
    ''' </summary>
    Public Class TriStateTreeView
        Inherits TreeView

        Public Enum CheckState
            Unchecked
            Checked
            Indeterminate
        End Enum

        ''' <summary>The nodes whose state is Indeterminate; their TreeNode.Checked is False.</summary>
        Private ReadOnly mpIndeterminate As New HashSet(Of TreeNode)
        ''' <summary>Set while the states are being cascaded, so the check events raised meanwhile
        ''' are passed on without cascading again.</summary>
        Private mbUpdating As Boolean

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            container.Add(Me)
            Me.CheckBoxes = True
            ' The texts are drawn here, so the indeterminate nodes can get their mark.
            Me.DrawMode = TreeViewDrawMode.OwnerDrawText
        End Sub

        ''' <summary>
        ''' The node's state.
        ''' </summary>
        Public Function GetChecked(ByVal node As TreeNode) As TriStateTreeView.CheckState
            If Me.mpIndeterminate.Contains(node) Then Return CheckState.Indeterminate
            If node.Checked Then Return CheckState.Checked
            Return CheckState.Unchecked
        End Function

        ''' <summary>
        ''' Sets the node's state. Checked and Unchecked go down to all its children; its parents
        ''' become Checked, Unchecked or Indeterminate after their children.
        ''' </summary>
        Public Sub SetChecked(ByVal node As TreeNode, ByVal value As TriStateTreeView.CheckState)
            Dim bWasUpdating As Boolean = Me.mbUpdating
            Me.mbUpdating = True
            Try
                Me.ApplyState(node, value)
                If value <> CheckState.Indeterminate Then Me.CascadeToChildren(node, value)
                Me.UpdateParents(node.Parent)
            Finally
                Me.mbUpdating = bWasUpdating
            End Try
        End Sub

        ''' <summary>
        ''' A node checked or unchecked outside SetChecked (a click, TreeNode.Checked) passes its
        ''' state on to its children and parents before AfterCheck is raised for it.
        ''' </summary>
        Protected Overrides Sub OnAfterCheck(ByVal e As TreeViewEventArgs)
            If Not Me.mbUpdating AndAlso e.Node IsNot Nothing Then
                Me.mbUpdating = True
                Try
                    Me.mpIndeterminate.Remove(e.Node)
                    Me.CascadeToChildren(e.Node, Me.GetChecked(e.Node))
                    Me.UpdateParents(e.Node.Parent)
                Finally
                    Me.mbUpdating = False
                End Try
            End If
            MyBase.OnAfterCheck(e)
        End Sub

        ''' <summary>
        ''' Draws the node's text, on the highlight when it is selected, and a filled square in
        ''' the check box of an indeterminate node. The check box is drawn Indent - 5 pixels left
        ''' of the node's image or text.
        ''' </summary>
        Protected Overrides Sub OnDrawNode(ByVal e As DrawTreeNodeEventArgs)
            MyBase.OnDrawNode(e)
            Dim bSelected As Boolean = (e.State And TreeNodeStates.Selected) = TreeNodeStates.Selected
            Dim cBack As Color = Me.BackColor
            Dim cText As Color = Me.ForeColor
            If e.Node.ForeColor <> Color.Empty Then cText = e.Node.ForeColor
            If bSelected Then
                cBack = SystemColors.Highlight
                cText = SystemColors.HighlightText
            End If
            Dim pFont As Font = e.Node.NodeFont
            If pFont Is Nothing Then pFont = Me.Font
            Using pBack As New SolidBrush(cBack)
                e.Graphics.FillRectangle(pBack, e.Bounds)
            End Using
            TextRenderer.DrawText(e.Graphics, e.Node.Text, pFont, e.Bounds, cText, _
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix)
            If (e.State And TreeNodeStates.Focused) = TreeNodeStates.Focused Then
                ControlPaint.DrawFocusRectangle(e.Graphics, e.Bounds, cText, cBack)
            End If

            If Me.mpIndeterminate.Contains(e.Node) Then
                Dim tNode As Rectangle = e.Node.Bounds
                Dim iBoxLeft As Integer = tNode.Left + 5 - Me.Indent
                If Me.ImageList IsNot Nothing Then iBoxLeft -= Me.ImageList.ImageSize.Width + 3
                Dim iMiddle As Integer = tNode.Top + tNode.Height \ 2
                e.Graphics.FillRectangle(SystemBrushes.WindowText, New Rectangle(iBoxLeft + 3, iMiddle - 2, 6, 6))
            End If
        End Sub

        Private Sub CascadeToChildren(ByVal node As TreeNode, ByVal value As TriStateTreeView.CheckState)
            For Each child As TreeNode In node.Nodes
                Me.ApplyState(child, value)
                Me.CascadeToChildren(child, value)
            Next
        End Sub

        Private Sub UpdateParents(ByVal parent As TreeNode)
            While parent IsNot Nothing
                Dim bAnyChecked As Boolean = False
                Dim bAllChecked As Boolean = True
                For Each child As TreeNode In parent.Nodes
                    Select Case Me.GetChecked(child)
                        Case CheckState.Checked
                            bAnyChecked = True
                        Case CheckState.Indeterminate
                            bAnyChecked = True
                            bAllChecked = False
                        Case Else
                            bAllChecked = False
                    End Select
                Next
                If bAllChecked Then
                    Me.ApplyState(parent, CheckState.Checked)
                ElseIf bAnyChecked Then
                    Me.ApplyState(parent, CheckState.Indeterminate)
                Else
                    Me.ApplyState(parent, CheckState.Unchecked)
                End If
                parent = parent.Parent
            End While
        End Sub

        ''' <summary>
        ''' Gives the node the state. Changing TreeNode.Checked raises AfterCheck; a change
        ''' between Unchecked and Indeterminate, which leaves it False, raises it here.
        ''' </summary>
        Private Sub ApplyState(ByVal node As TreeNode, ByVal value As TriStateTreeView.CheckState)
            Dim eOld As CheckState = Me.GetChecked(node)
            If eOld = value Then Return
            If value = CheckState.Indeterminate Then
                Me.mpIndeterminate.Add(node)
            Else
                Me.mpIndeterminate.Remove(node)
            End If
            Dim bChecked As Boolean = (value = CheckState.Checked)
            If node.Checked <> bChecked Then
                node.Checked = bChecked
            Else
                Me.OnAfterCheck(New TreeViewEventArgs(node, TreeViewAction.Unknown))
            End If
            ' The row is redrawn for the indeterminate mark, which TreeNode.Checked knows nothing of.
            If eOld = CheckState.Indeterminate OrElse value = CheckState.Indeterminate Then
                Me.Invalidate(New Rectangle(0, node.Bounds.Top, Me.ClientSize.Width, node.Bounds.Height))
            End If
        End Sub

    End Class
End Namespace
