''' <summary>
''' Orders road plot rows by chainage group, trimmed and upper-cased, in descending order because
''' StrComp is negated. Nothing entries sort after all real rows, and two Nothings compare as equal.
''' </summary>
Public Class clsRNDSortByChainageManagerCSD
    Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX)

    Public Function Compare(o1 As DATfrmObjectRoadPlotCSDFLEX, o2 As DATfrmObjectRoadPlotCSDFLEX) As Integer Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX).Compare

        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(UCase(Trim(o1.cboFlexChainageGroup.text)), UCase(Trim(o2.cboFlexChainageGroup.text)), CompareMethod.Text)
        End If

    End Function


End Class
