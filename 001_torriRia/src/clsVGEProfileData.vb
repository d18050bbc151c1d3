' Holds a profile as parallel 1-based chainage and level arrays, with slot 0 unused, and widens a
' clsMaxMinXY with its bounds.
Imports Eyeshot = devDept.Eyeshot.Entities

Public Class clsVGEProfileData
    Public chainage(0) As Double                             'profile chainages
    Public levels(0) As Double                               'profile levels

    Public Sub totalMaxMin(maxMin As clsMaxMinXY)
        Dim iLast As Integer = UBound(levels)
        With maxMin
            ' The chainage range comes from the first and last entries, so chainages must be
            ' ascending, and the arrays need at least one entry past slot 0.
            .xMin = Math.Min(.xMin, chainage(1))
            .xMax = Math.Max(.xMax, chainage(iLast))

            For i = 1 To UBound(levels)
                .yMin = Math.Min(.yMin, levels(i))
                .yMax = Math.Max(.yMax, levels(i))
            Next
        End With
    End Sub

    Public Sub partialMaxMin(maxMin As clsMaxMinXY)
        Dim iLast As Integer = UBound(levels)
        With maxMin
            For i = 1 To UBound(levels)
                ' Here the existing x range acts as a filter, and only y is widened.
                If chainage(i) >= .xMin And chainage(i) <= .xMax Then
                    .yMin = Math.Min(.yMin, levels(i))
                    .yMax = Math.Max(.yMax, levels(i))
                End If
            Next
        End With
    End Sub

End Class
