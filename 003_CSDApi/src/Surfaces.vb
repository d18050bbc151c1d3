Imports torriRia

Public Class Surfaces

    ''' <summary>
    ''' Level of the named surface at the easting and northing, or -1.0E+30 where the name is
    ''' unknown or the point lies outside the surface.
    ''' </summary>
    Public Shared Function returnElevation(surfaceName As String, easting As Double, northing As Double) As Double
        Return zdat.mysurface.getHeight(zdat.mysurface.findSurface(surfaceName), easting, northing)
    End Function

End Class
