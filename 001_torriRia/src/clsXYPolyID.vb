''' <summary>
''' Records a point with a number and the distinct polyline IDs added to it; key gives a rounded
''' text form for matching points.
''' </summary>
Public Class clsXYPolyID
    Public x As Double
    Public y As Double
    Public number As Integer
    Public polylines As List(Of String)

    ''' <summary>
    ''' Rounds both coordinates to three decimals and joins them with "-", so x 1.23456 and y -2
    ''' give "1.235--2". Str puts a leading space before non-negative numbers, which Trim removes.
    ''' </summary>
    Public Function key() As String
        Dim xr As Double, yr As Double
        xr = Math.Round(x, 3)
        yr = Math.Round(y, 3)
        Return Trim(Str(xr)) & "-" & Trim(Str(yr))
    End Function

    Public Sub New()
        polylines = New List(Of String)
    End Sub

    Public Sub addPoly(ByVal polyID As String)
        If polylines.Contains(polyID) = False Then
            polylines.Add(polyID)
        End If
    End Sub
End Class
