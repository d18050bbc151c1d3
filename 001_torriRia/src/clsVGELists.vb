''' <summary>
''' A network's colour bands for the pipe views: the depth bands (tag 21 records) and the
''' surface bands (tag 22 records), saved in list order.
''' </summary>
Public Class clsVGEDpeths1
    Public list As New List(Of clsVGEDpeths0)

    Public Sub save(ByVal data As List(Of String))
        For Each item As clsVGEDpeths0 In list
            data.Add(item.makeString)
        Next
    End Sub
End Class

Public Class clsVGESurface1
    Public list As New List(Of clsVGESurface0)

    Public Sub save(ByVal data As List(Of String))
        For Each item As clsVGESurface0 In list
            data.Add(item.makeString)
        Next
    End Sub
End Class
