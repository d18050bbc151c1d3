''' <summary>
''' Orders road plot rows by code group, trimmed and upper-cased, in descending order because the
''' StrComp result is negated. Nothing entries sort after all others, and two Nothings are equal.
''' </summary>
Public Class clsRNDSortByCodeGroupCSD
Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX)

    Public Function Compare(o1 As DATfrmObjectRoadPlotCSDFLEX, o2 As DATfrmObjectRoadPlotCSDFLEX) As Integer Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX).Compare

        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(UCase(Trim(o1.cboFlexCodeGroup.text)), UCase(Trim(o2.cboFlexCodeGroup.text)), CompareMethod.Text)
        End If

    End Function


End Class
