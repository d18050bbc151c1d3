''' <summary>
''' A section or profile line that can be clipped and sampled for levels.
''' </summary>
Public Interface IUSClipData
    Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, ByRef code1 As String, ByRef code2 As String) As Boolean
    Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean
    Sub intersect(leftxval As Double, rightxval As Double, level As Double, intersects As List(Of Double))
    Function leftMostOffset() As Double
    Function rightMostOffset() As Double
End Interface
