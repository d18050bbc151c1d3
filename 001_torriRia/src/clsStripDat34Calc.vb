' Implements ICalculate for a strip depth calculation. Both interface methods end in empty bodies,
' so calling either one changes neither the sections nor stripDepth.
Imports ardAssemblyOne
Public Class clsStripDat34Calc
    Implements ICalculate
    Public stripDepth As Double

    Friend Sub calculate(ByVal exist() As sectionTYPEQZ, ByVal design() As sectionTYPEQZ, ByVal leftPos As Integer, ByVal rightPos As Integer)

    End Sub

    ''' <summary>
    ''' The array-based interface call passes the same arguments to calculate.
    ''' </summary>
    Private Sub calculateBatter(exist() As sectionTYPEQZ, design() As sectionTYPEQZ, leftPos As Integer, rightPos As Integer) Implements ICalculate.calculateBatter
        Me.calculate(exist, design, leftPos, rightPos)
    End Sub

    Private Sub calculateBatter(ByRef calcs() As sectionTYPEQZ, ByRef leftCounter As Integer, ByRef rightCounter As Integer, ByRef side As String, ByRef nssect As clsSection1, ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, ByRef station As Double, ByRef tMode As Integer, ByRef vcLevel As Double, thesect As clsSection2, Optional ByRef defaultLevel As Double = -1.0E+30) Implements ICalculate.calculateBatter

    End Sub
End Class
