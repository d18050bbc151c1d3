''' <summary>
''' Gathers section segments in one list, optionally testing each added one against an intercept
''' object, alongside two plain bounds records for a triangle grid and a grid cell.
''' </summary>
Public Class clsDelaunaySection1
    Public sects As New List(Of clsDelaunaySection0)
 
    Public Sub addSect(sect As clsDelaunaySection0, intercept As clsDelaunaySectionIntercept, ByRef intercepted As Boolean)
        sects.Add(sect)
        ' Reset first so the caller gets False when no intercept is given or the test fails.
        intercepted = False
        If intercept IsNot Nothing Then
            If intercept.computeIntercept(sect) = True Then
                intercepted = True
            End If
        End If


    End Sub
    '------------------------------------------------------------------------
    Public Sub addSect(sect As clsDelaunaySection0)
        sects.Add(sect)
    End Sub

End Class

Public Class clsDelaunayTriGrid
    Public xmin As Double
    Public ymin As Double
    Public xmax As Double
    Public ymax As Double
    Public xinc As Double
    Public yinc As Double
End Class

Public Class clsDelaunayGrid0
    Public xmin As Double
    Public ymin As Double
    Public xmax As Double
    Public ymax As Double
    Public gridX As Integer
    Public gridY As Integer
    Public triangleNo As Integer
End Class
