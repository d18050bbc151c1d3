''' <summary>
''' A batter or compaction calculation run on the points of one section side.
''' </summary>
Public Interface ICalculate
    Sub calculateBatter(ByRef calcs() As sectionTYPEQZ, ByRef leftCounter As Integer, ByRef rightCounter As Integer, ByRef side As String, ByRef nssect As clsSection1, ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, ByRef station As Double, ByRef tMode As Integer, ByRef vcLevel As Double, thesect As clsSection2, Optional ByRef defaultLevel As Double = -999999999999999999999999999999.0#)
    Sub calculateBatter(exist() As sectionTYPEQZ, design() As sectionTYPEQZ, leftPos As Integer, rightPos As Integer)
End Interface
