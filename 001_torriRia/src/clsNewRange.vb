''' <summary>
''' A closed interval on one axis with its ends stored in ascending order, whichever order they are
''' passed in. The overlap and containment tests allow a 1E-4 tolerance at each end. clsIDStuff
''' pairs a name with a drawing entity type.
''' </summary>
Public Class clsRange
    Public leftx As Double
    Public rightx As Double

    Public Sub New(dleft As Double, dright As Double)
        If dleft < dright Then
            leftx = dleft
            rightx = dright
        Else
            leftx = dright
            rightx = dleft
        End If
    End Sub

    Public Function overlaps(checkRange As clsRange) As Boolean
        ' Example: [0,10] and [10.00005,12] overlap because the gap is within the tolerance.
        If checkRange.leftx > rightx + 1.0E-04 Then
            Return False
        End If
        If checkRange.rightx < leftx - 1.0E-04 Then
            Return False
        End If
        Return True
    End Function

    Public Function contains(range2 As clsRange)
        If range2.leftx > leftx - 1.0E-04 Then
            If range2.rightx < rightx + 1.0E-04 Then
                Return True
            End If
        End If
        Return False
    End Function
End Class
Public Class clsIDStuff
    Public name As String
    Public dataType As modenumsVGE.VGEDrawingENTITY
End Class
