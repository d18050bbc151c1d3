' Keeps exactly four XY points, created empty by the constructor. makestring writes them as eight
' values, x then y for each point in list order. breakstring reads them back in that same order.
' addHGL replaces a point only when its index is 0 to 3 and importFlagHGL is zero.
Option Compare Text

Imports torriRia.ytestRoutineMod1

Public Class clsHGL
    Public hgl As List(Of clsXYPoint)
    Public importFlagHGL As Integer
    Public Function count() As Integer
        Return hgl.Count
    End Function
    Public Sub createHGL()
        hgl = New List(Of clsXYPoint)
        For a = 1 To 4
            hgl.Add(New clsXYPoint)
        Next
    End Sub
    Public Sub addHGL(location As Integer, value As clsXYPoint)
        If location > hgl.Count - 1 Or location < 0 Then Exit Sub
        If importFlagHGL = 0 Then hgl(location) = value
    End Sub

    Public Function makestring() As String
        Dim instructions As New Text.StringBuilder
        For Each hglpoint In hgl
            appendItem(instructions, hglpoint.x)
            appendItem(instructions, hglpoint.y)
        Next

        Return instructions.ToString

    End Function
    Public Sub breakstring(data As String)
        Dim item() As String
        item = Split(data, "|")
        ' With Resume Next, a short or unreadable record doesn't stop the loop. Any field that
        ' fails is skipped, and that point keeps what a new clsXYPoint holds, so all four slots
        ' are always replaced.
        On Error Resume Next

        Dim newhgl As clsXYPoint
        Dim loc As Integer
        For a = 0 To 3
            newhgl = New clsXYPoint
            loc = a * 2
            newhgl.x = myUVal(item(loc))
            newhgl.y = myUVal(item(loc + 1))
            hgl(a) = newhgl
        Next

    End Sub

    Public Sub New()
        createHGL()
    End Sub


End Class
