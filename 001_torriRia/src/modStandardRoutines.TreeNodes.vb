Partial Public Module modStandardRoutines

    ''' <summary>
    ''' A new tree node numbered nodeNumber; the number is also its key (Name) in the tree.
    ''' </summary>
    Public Function createANode(ByVal nodeNumber As Integer) As clsMyTreeNode
        Dim node As New clsMyTreeNode
        node.Name = nodeNumber.ToString
        node.nodeCOunt = nodeNumber
        Return node
    End Function
End Module
