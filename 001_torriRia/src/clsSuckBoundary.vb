''' <summary>
''' Collects BricsCAD lightweight polylines as boundaries, each with omit and allDone flags, and
''' holds one largest polyline separately. passInBoundary grows the array by one and fills the new
''' slot while slot 0 stays empty. So returnNumBoundaries, which returns the upper bound, equals the
''' number passed in, and returnPolyLine expects positions 1 to that number. The largest starts as
''' Nothing with omit True until passInLargest replaces it.
''' </summary>
Public Class clsSuckBoundary

    Private Structure tempBoundary
        Dim poly As BricscadDb.AcadLWPolyline
        Dim omit As Boolean
        Dim allDone As Boolean  'signifies Polyline has reached its target
    End Structure
    Dim boundaries() As tempBoundary
    Dim largest As tempBoundary

    Public Function returnNumBoundaries() As Integer
        Return UBound(boundaries)
    End Function

    Public Sub New()
        ReDim boundaries(0)
        largest.omit = True
        largest.poly = Nothing
    End Sub

    Public Sub passInBoundary(ByVal poly As BricscadDb.AcadLWPolyline, ByVal omit As Boolean, ByVal allDone As Boolean)
        Dim ub As Integer = UBound(boundaries) + 1
        ReDim Preserve boundaries(ub)
        With boundaries(ub)
            .omit = omit
            .poly = poly
            .allDone = allDone
        End With
    End Sub

    Public Sub passInLargest(ByVal poly As BricscadDb.AcadLWPolyline, ByVal omit As Boolean)
        largest.omit = omit
        largest.poly = poly
    End Sub

    Public Function returnLargestPolyline(ByRef omit As Boolean) As BricscadDb.AcadLWPolyline
        omit = largest.omit
        Return largest.poly
    End Function

    Public Function returnPolyLine(ByRef pos As Integer, ByRef omit As Boolean, ByRef allDone As Boolean) As BricscadDb.AcadLWPolyline
        With boundaries(pos)
            allDone = .allDone
            omit = .omit
            Return .poly
        End With
    End Function

End Class
