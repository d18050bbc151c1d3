Imports System.Windows.Forms

Namespace Global.csdControls.My.Examples.UserControls
    ''' <summary>
    ''' A tree with check boxes where a node and its branch tick together: ticking a node ticks or
    ''' clears everything under it, and a node is ticked when all its child nodes are.
    ''' </summary>
    Public Class TriStateTreeView
        Inherits TreeView

        Private updating As Boolean

        Public Sub New()
            CheckBoxes = True
        End Sub

        Protected Overrides Sub OnAfterCheck(e As TreeViewEventArgs)
            If Not updating Then
                updating = True
                setBranch(e.Node.Nodes, e.Node.Checked)
                Dim parent As TreeNode = e.Node.Parent
                Do While parent IsNot Nothing
                    Dim all As Boolean = True
                    For Each child As TreeNode In parent.Nodes
                        all = all And child.Checked
                    Next
                    parent.Checked = all
                    parent = parent.Parent
                Loop
                updating = False
            End If
            MyBase.OnAfterCheck(e)
        End Sub

        Private Shared Sub setBranch(nodes As TreeNodeCollection, value As Boolean)
            For Each n As TreeNode In nodes
                n.Checked = value
                setBranch(n.Nodes, value)
            Next
        End Sub
    End Class
End Namespace
