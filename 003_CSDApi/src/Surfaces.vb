Imports torriRia

Public Class Surfaces

    ''' <summary>
    ''' Level of the named surface at the easting and northing, or 0 where the name is
    ''' unknown or the point lies outside the surface (0 is "no level" to the survey plug-in).
    ''' </summary>
    Public Shared Function returnElevation(surfaceName As String, easting As Double, northing As Double) As Double
        Dim level As Double = zdat.mysurface.getHeight(zdat.mysurface.findSurface(surfaceName), easting, northing)
        Return If(level = -1.0E+30, 0, level)
    End Function

End Class
