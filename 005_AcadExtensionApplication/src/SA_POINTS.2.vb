''' <summary>
''' Holds the shared point buffer and count that the triangle reader fills.
''' </summary>
Module SA_POINTS
    Structure surveypoint
        Dim Easting As Double
        Dim Northing As Double
        Dim Elevation As Double
    End Structure

    Public POINTS(0) As surveypoint
    Public counter As Integer
End Module
