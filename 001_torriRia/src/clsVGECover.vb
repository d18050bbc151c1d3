''' <summary>
''' Holds a path, its points, an id, a colour, a depth adjustment and a surface.
''' </summary>
Public Class clsVGECover
    Public linear As clsMyLinearPath
    Public plotlist As New List(Of devDept.Geometry.Point3D)
    Public idNumber As Integer
    Public COLOUR As System.Drawing.Color
    Public depthadjustment As Double
    Public surfacelist As clsVGESurface0
End Class
