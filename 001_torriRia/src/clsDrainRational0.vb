''' <summary>
''' Holds rational-method quantities for one pit, or for the running upstream total of a pipe:
''' areas, area times C, times of concentration, runoff coefficient, rainfall and flows. The C
''' helpers derive a weighted coefficient as equivalent area over area, falling back to 1 when the
''' area is zero.
''' </summary>
Public Class clsDrainRational0
    Public Area As Double
    Public equivArea As Double
    Public totalArea As Double
    Public totalEquivArea As Double
    Public Tc1_SubCat As Double
    Public tc2_Pipe As Double
    Public tcFinal99 As Double
    Public C As Double
    Public RF As Double
    Public flow1_Q As Double
    Public flow2_SpecifiedForPit As Double
    Public flow3_SpecifiedForPipe As Double
    Public flow9_SumAtPitForPipes As Double
    Public flow99_Total As Double
    Public Sub New()
    End Sub
    Public Sub computepipeflowtime()
        tc2_Pipe = 1
    End Sub
    ''' <summary>
    ''' Seeds a pipe's upstream total from this pit. The totals start as this pit's own areas, while
    ''' rainfall and pit-only flows reset to zero. The pipe-bound specified flow becomes the
    ''' starting flow sum.
    ''' </summary>
    Public Sub copyUSPitDataForPipeSUM(newPit As clsDrainRational0)
        With newPit
            .Area = Area
            .equivArea = equivArea
            .totalArea = Area
            .totalEquivArea = equivArea
            .Tc1_SubCat = Tc1_SubCat
            .C = C
            .RF = 0
            .flow1_Q = 0
            .flow2_SpecifiedForPit = 0
            .flow3_SpecifiedForPipe = flow3_SpecifiedForPipe
            .flow9_SumAtPitForPipes = flow3_SpecifiedForPipe
        End With
    End Sub
    Public Sub computeCPIT()
        If Area = 0 Then
            C = 1
        Else
            C = equivArea / Area
        End If
    End Sub
    Public Sub computeCPIPE()
        If totalArea = 0 Then
            C = 1
        Else
            C = totalEquivArea / totalArea
        End If
    End Sub
End Class
