' Holds one cross-section's geometry: chainage, offset polyline and drawing entity, bank
' positions, extents, surfaces and plot settings. Sections order by chainage alone, so sorting
' arranges them along the chainage.
Imports BricscadDb
Imports modStructFromRoads
Public Class clsHecRasSections
    Implements IComparable
    Public chainage As Double
    Public polyLine() As OffsetTYPE
    Public PolyLength As Double
    Public Intersect As OffsetTYPE
    Public IntersectOffset As Double
    Public Houses() As Double
    Public InEff() As Double
    Public AcadPoly As AcadLWPolyline
    Public LeftBankChain As Double
    Public LeftBankOffset As Double
    Public RightBankChain As Double
    Public initialised As Integer
    Public RightBankOffset As Double
    Public source As String
    Public roadNo As Integer
    Public NumSurfaces As Integer
    Public OldSectionNo As Integer
    Public plotType As Integer
    Public Xmin, YMin, XMax, YMax As Double
    Public LEftW, RightW As Double
    Public PlotSel As modStructures.PlotSelTYPE
    Public surface() As HECxsect1
    Public Function CompareTo(ByVal obj As Object) As Integer _
                 Implements IComparable.CompareTo
        ' Compare chainages 
        If obj Is Nothing Then Return -1
        ' A null argument ranks this section first, and a non-section object makes CType throw.
        ' Chainage 120 against 85 returns 1, and equal chainages return 0.
        Dim setObj As clsHecRasSections = CType(obj, clsHecRasSections)
        If chainage < setObj.chainage Then
            Return -1
        ElseIf chainage > setObj.chainage Then
            Return 1
        Else
            Return 0
        End If
    End Function

End Class
