''' <summary>
''' Orders road plot rows by type text, trimmed and upper-cased, in ascending order since StrComp is
''' not negated. A Nothing entry sorts after any real row, and two Nothings are equal.
''' </summary>
Public Class clsRNDSortByRoadTypeCSD
    Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX)

    Public Function Compare(o1 As DATfrmObjectRoadPlotCSDFLEX, o2 As DATfrmObjectRoadPlotCSDFLEX) As Integer Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX).Compare

        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return StrComp(UCase(Trim(o1.txtsType.text)), UCase(Trim(o2.txtsType.text)), CompareMethod.Text)
        End If

    End Function


End Class
