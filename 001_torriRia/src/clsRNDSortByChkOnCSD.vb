''' <summary>
''' Orders road plot rows by chkSelect text, descending and case-insensitive; Nothing sorts last.
''' "True" against "False" gives StrComp 1, negated to -1, so "True" comes first.
''' </summary>
Public Class clsRNDSortByChkOnCSD
    Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX)

    Public Function Compare(o1 As DATfrmObjectRoadPlotCSDFLEX, o2 As DATfrmObjectRoadPlotCSDFLEX) As Integer Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX).Compare

        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(o1.chkSelect.text, o2.chkSelect.text, CompareMethod.Text)
        End If

    End Function


End Class
