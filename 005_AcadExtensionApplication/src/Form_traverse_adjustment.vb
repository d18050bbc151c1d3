Option Compare Text

''' <summary>
''' Bowditch adjustment of a traverse in the reduced points: the first station is held, the last
''' station is the observed position of a known point, and the misclose between them is shared
''' out over the stations in proportion to the distance travelled to each.
''' </summary>
Public Class Form_traverse_adjustment

    ''' <summary>
    ''' Index in coordin_reduced_pts of the first point with the number after index start, or -1.
    ''' </summary>
    Private Function find_point(ByVal number As String, ByVal start As Integer) As Integer
        For i As Integer = start + 1 To UBound(coordin_reduced_pts)
            If CStr(coordin_reduced_pts(i).Number) = Trim(number) Then Return i
        Next
        Return -1
    End Function

    Private Sub Button_adjust_Click(sender As Object, e As EventArgs) Handles Button_adjust.Click
        ListBox_result.Items.Clear()
        If coordin_reduced_pts Is Nothing Then Exit Sub
        Dim names() As String = Split(TextBox_stations.Text, ",")
        Dim stations(UBound(names)) As Integer
        Dim last As Integer = -1
        For k As Integer = 0 To UBound(names)
            stations(k) = find_point(names(k), last)
            If stations(k) < 0 Then
                ListBox_result.Items.Add("Station " & names(k) & " is not in the reduced points")
                Exit Sub
            End If
            last = stations(k)
        Next
        Dim known As Integer = find_point(TextBox_close.Text, -1)
        If known < 0 Or UBound(stations) < 1 Then
            ListBox_result.Items.Add("The known point " & TextBox_close.Text & " is not in the reduced points")
            Exit Sub
        End If
        Dim travelled(UBound(stations)) As Double
        For k As Integer = 1 To UBound(stations)
            travelled(k) = travelled(k - 1) + Math.Sqrt((coordin_reduced_pts(stations(k)).Easting - coordin_reduced_pts(stations(k - 1)).Easting) ^ 2 +
                                                        (coordin_reduced_pts(stations(k)).Northing - coordin_reduced_pts(stations(k - 1)).Northing) ^ 2)
        Next
        Dim total As Double = travelled(UBound(stations))
        Dim miscloseE As Double = coordin_reduced_pts(known).Easting - coordin_reduced_pts(stations(UBound(stations))).Easting
        Dim miscloseN As Double = coordin_reduced_pts(known).Northing - coordin_reduced_pts(stations(UBound(stations))).Northing
        Dim misclose As Double = Math.Sqrt(miscloseE ^ 2 + miscloseN ^ 2)
        ListBox_result.Items.Add("Misclose E " & Format(miscloseE, "0.000") & "  N " & Format(miscloseN, "0.000") & "  Length " & Format(total, "0.000"))
        If misclose > 0 Then ListBox_result.Items.Add("Precision 1 : " & Format(total / misclose, "0"))
        For k As Integer = 1 To UBound(stations)
            Dim share As Double = travelled(k) / total
            coordin_reduced_pts(stations(k)).Easting += miscloseE * share
            coordin_reduced_pts(stations(k)).Northing += miscloseN * share
            ListBox_result.Items.Add(names(k) & "  E " & Format(miscloseE * share, "+0.000;-0.000") & "  N " & Format(miscloseN * share, "+0.000;-0.000"))
        Next
    End Sub

End Class
