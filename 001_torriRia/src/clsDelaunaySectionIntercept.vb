''' <summary>
''' Stores two 3D points, (x1, y1, z1) and (x2, y2, z2), plus three separate answer coordinates, all
''' as public Doubles that start at zero until assigned.
''' </summary>
Public Class clsDelaunaySectionIntercept
    Public x1 As Double
    Public y1 As Double
    Public z1 As Double
    Public x2 As Double
    Public y2 As Double
    Public z2 As Double
    ''' <summary>
    ''' The answer fields are separate from the endpoint fields, so setting them leaves both input
    ''' points unchanged.
    ''' </summary>
    Public xAnswer As Double
    Public yANswer As Double
    Public zAnswer As Double
    '--------------------------------------------------------------------------------------------
    Public Function computeIntercept(sect As torriRia.clsDelaunaySection0) As Boolean


    End Function
    '--------------------------------------------------------------------------------------------

End Class
