' Looks up a ground elevation on the surface named in SURFACENAME through
' Surfaces.returnElevation. One function takes a point array and the other takes a separate
' easting and northing.
Option Compare Text
Imports CSDApi

Module Mod_interface_with_ard
    Public Function get_surface_elevation(ByVal incomingpoint) As Double
        'no surface name gives -9999, a surface named nobuild gives 0
        If stringer_debugging Then MsgBox("Surface being used is " & SURFACENAME)

        ' Option Compare Text makes the "nobuild" test case-insensitive. That branch exits without
        ' assigning a value, so the Double result is its default, 0.
        If SURFACENAME = "" Then
            get_surface_elevation = -9999
        ElseIf SURFACENAME = "nobuild" Then
            Exit Function
        Else
            get_surface_elevation = Surfaces.returnElevation(SURFACENAME, incomingpoint(0), incomingpoint(1))
        End If
    End Function
    Public Function get_surface_elevation_of_point(ByVal incomingeast As Double, _
                                                ByVal incomingnorth As Double) As Double
        'no surface name gives -9999, a surface named nobuild gives 0
        If stringer_debugging Then MsgBox("Surface being used is " & SURFACENAME)

        If SURFACENAME = "" Then
            get_surface_elevation_of_point = -9999
        ElseIf SURFACENAME = "nobuild" Then
            Exit Function
        Else
            get_surface_elevation_of_point = Surfaces.returnElevation(SURFACENAME, incomingeast, incomingnorth)
        End If
    End Function
End Module
