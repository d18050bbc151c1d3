''' <summary>
''' Tree node that carries either a heading flag and ID or an object plan item, alongside its text.
''' </summary>
Public Class clsObjTreeNode
    Inherits Windows.Forms.TreeNode
    Public ID As Integer
    Public topNode As Boolean
    Public data As ITreeViewData
    Public Property Text1 As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value
        End Set
    End Property
End Class
