' Implements ICalculate with two calculateBatter overloads, and neither changes its inputs. The
' array overload forwards to calculate, whose body is empty, and the longer overload has an empty
' body too. cutFact and fillFact are not read anywhere in this class.
Option Explicit On

Public Class clsCompactDat35Calc
    Implements ICalculate
    Public cutFact As Double
    Public fillFact As Double

    ''' <summary>
    ''' This Friend entry is what the array overload of ICalculate.calculateBatter calls. It leaves
    ''' both section arrays untouched.
    ''' </summary>
    Friend Sub calculate(exist() As sectionTYPEQZ, design() As sectionTYPEQZ, leftPos As Integer, rightPos As Integer)
    End Sub

    Private Sub calculateBatter(exist() As sectionTYPEQZ, design() As sectionTYPEQZ, leftPos As Integer, rightPos As Integer) Implements ICalculate.calculateBatter
        calculate(exist, design, leftPos, rightPos)
    End Sub

    Private Sub calculateBatter(ByRef calcs() As sectionTYPEQZ, ByRef leftCounter As Integer, ByRef rightCounter As Integer, ByRef side As String, ByRef nssect As clsSection1, ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, ByRef station As Double, ByRef tMode As Integer, ByRef vcLevel As Double, thesect As clsSection2, Optional ByRef defaultLevel As Double = -1.0E+30) Implements ICalculate.calculateBatter
        'dont do anything.
    End Sub
End Class
