''' <summary>
''' Holds one contour point as public coordinates and integer indices, with a routine that copies
''' all of its values into an existing instance instead of creating one.
''' </summary>
Public Class clsDTMContourPoint
    Public x As Double
    Public y As Double
    Public pointType As contourVertexOrSideIndicator
    Public vertexNumber1to3 As Integer
    Public pointNumber As Integer
    Public sideNumber As Integer
    Public sideP1 As Integer
    Public sideP2 As Integer

    ''' <summary>
    ''' Leaves every field at its default, so callers must assign them directly.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Copies every field into newContPt, which must already exist.
    ''' </summary>
    Public Sub deepClone(ByVal newContPt As clsDTMContourPoint)
        ' All copied fields are value types, so the target shares no state with this point
        ' afterwards.
        With newContPt
            .x = x
            .y = y
            .pointType = pointType
            .vertexNumber1to3 = vertexNumber1to3
            .pointNumber = pointNumber
            .sideNumber = sideNumber
            .sideP1 = sideP1
            .sideP2 = sideP2
        End With
    End Sub
End Class
