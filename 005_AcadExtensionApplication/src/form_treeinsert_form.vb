''' <summary>
''' Shows the tree codes of treeinfo.dat with their blocks and layers; verifytrees fills the tree.
''' </summary>
Public Class form_treeinsert_form
End Class
