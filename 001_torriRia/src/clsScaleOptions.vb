''' <summary>
''' Holds data extents and scaling choices. The two storeMaxMin overloads take either clsXYPoint or
''' Point3D extents and pass them to setFromaPoint on the minDatapt and maxDatapt objects, so those
''' field references stay the same.
''' </summary>
Public Class clsScaleOptions
    Public minDatapt As clsXYPoint = New clsXYPoint
    Public maxDatapt As clsXYPoint = New clsXYPoint
    Public useSpecifiedVE As Boolean
    Public specifiedVE As Double
    Public scaleOptions As VGEScalingOptions

    Public Sub storeMaxMin(ByVal minV As clsXYPoint, ByVal maxV As clsXYPoint)
        'store the max min values
        minDatapt.setFromaPoint(minV)
        maxDatapt.setFromaPoint(maxV)
    End Sub
    Public Sub storeMaxMin(ByVal minV As devDept.Geometry.Point3D, ByVal maxV As devDept.Geometry.Point3D)
        'store the max min values
        minDatapt.setFromaPoint(minV)
        maxDatapt.setFromaPoint(maxV)
    End Sub
End Class
