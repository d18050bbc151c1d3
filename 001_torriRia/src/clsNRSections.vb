' Holds the cross-section data of a road: a section's position and bearing, its existing and
' design surfaces, and their left and right point lists. clsNRPtSUrface2.compute builds the design
' points outward from the centre line. It uses the template legs for offsets and grades, the
' road's vertical curve for the centre-line level, and the owning section's computePoint for plan
' positions.
Imports devDept.Geometry
Public Class clsNRPoint0
    Public offset As Double
    Public level As Double
    Public label As String
    Public location As clsXYPoint
    ''' <summary>
    ''' Only declared here; nothing in these classes sets stringNum or visible.
    ''' </summary>
    Public stringNum As Integer
    Public visible As Boolean

End Class
Public Class clsNRPtList1
    Public pts As New List(Of clsNRPoint0)
End Class
Public Class clsNRPtSUrface2
    Public leftSide As New clsNRPtList1
    Public rightSide As New clsNRPtList1
    Public desc As String
    Public stype As Integer
    Public noVC As Boolean
    Public parent As clsSections
    ''' <summary>
    ''' Both sides start with the same centre-line object, which is why createCoordstrings skips
    ''' right-side index 0. Right offsets add the leg distance and left offsets subtract it, while
    ''' levels on both sides add distance times slope. Example: centre level 100 and a leg of 3.5 at
    ''' slope -0.03 give offset 3.5 (or -3.5 on the left) at level 99.895.
    ''' </summary>
    Public Sub compute(template As clsNRTemplate2, road As clsNRRoad)
        Dim newPoint As clsNRPoint0
        Dim clPoint As clsNRPoint0
        Dim lstPoint As clsNRPoint0
        Dim vclevel As Double
        leftSide.pts.Clear()
        rightSide.pts.Clear()

        clPoint = New clsNRPoint0
        clPoint.offset = 0
        clPoint.label = "C.L."
        clPoint.location = parent.computePoint(0)
        If road.getVCLevel(parent.chainage, vclevel) Then
            clPoint.level = vclevel
            Me.noVC = False
        Else
            Me.noVC = True
            ' Without a vertical-curve level, the sides stay empty after the Clear calls above, so
            ' this section contributes no points.
            Exit Sub
        End If

        leftSide.pts.Add(clPoint)
        rightSide.pts.Add(clPoint)

        lstPoint = clPoint
        For Each item In template.rightT.legs
            newPoint = New clsNRPoint0
            newPoint.offset = lstPoint.offset + item.distance.Value
            newPoint.label = item.label.text
            newPoint.level = lstPoint.level + item.distance.Value * item.slope.Value
            newPoint.location = parent.computePoint(newPoint.offset)
            rightSide.pts.Add(newPoint)
            lstPoint = newPoint
        Next

        lstPoint = clPoint
        For Each item In template.leftT.legs
            newPoint = New clsNRPoint0
            newPoint.offset = lstPoint.offset - item.distance.Value
            newPoint.label = item.label.text
            newPoint.level = lstPoint.level + item.distance.Value * item.slope.Value
            newPoint.location = parent.computePoint(newPoint.offset)
            leftSide.pts.Add(newPoint)
            lstPoint = newPoint
        Next
    End Sub
End Class
Public Class clsSections
    Implements IRoadSUrface
    Public chainage As Double
    Public location As New clsXYPoint
    Public bearingSQ As New clsAngle
    Public bearingAHead As New clsAngle
    Public surfaces As New List(Of clsNRPtSUrface2)
    Public parentRoad As clsNRRoad

    Public Sub DummyHolder() Implements IRoadSUrface.DummyHolder

    End Sub
    ''' <summary>
    ''' Offset is measured along bearingSQ, using sinangle for x and cosangle for y. Example:
    ''' location (1000, 2000) with sinangle 1 and cosangle 0 and offset 5 gives (1005, 2000); a
    ''' negative offset goes the other way.
    ''' </summary>
    Public Function computePoint(ByVal offset As Double) As clsXYPoint
        Dim newPoint As New clsXYPoint

        newPoint.x = Me.location.x + offset * Me.bearingSQ.sinangle
        newPoint.y = Me.location.y + offset * Me.bearingSQ.cosangle
        Return newPoint
    End Function

    ''' <summary>
    ''' The order is relied on elsewhere: surfaces(0) is the existing surface and surfaces(1) the
    ''' design surface. Each gets this section as parent, so compute can call computePoint.
    ''' </summary>
    Public Sub New()
        Dim newsurface As New clsNRPtSUrface2
        newsurface.desc = "Existing"
        newsurface.stype = 0
        newsurface.parent = Me
        surfaces.Add(newsurface)
        newsurface = New clsNRPtSUrface2
        newsurface.desc = "Design"
        newsurface.stype = 1
        surfaces.Add(newsurface)
        newsurface.parent = Me
    End Sub

End Class
