''' <summary>
''' Declares an item built on a named top surface and a named bottom surface, each with a height
''' adjustment, plus a flag for using the top surface's boundary. Its settings move to and from
''' three grids through matching read and write pairs, and to and from text through makeString and
''' breakString. returnPlane writes a point, bearing and slope into ByRef arguments.
''' </summary>
Public Interface IDTMVolumes
    ReadOnly Property bottomSurfaceHeightAdjustment As Double
    ReadOnly Property bottomSUrfaceName As String
    ReadOnly Property topsurfaceHeightAdjustment As Double
    ReadOnly Property topSUrfaceName As String
    ReadOnly Property useTopSurfaceBoundary As Boolean
    Sub addToBoundaryList(bdy As List(Of clsDTMBDYPoly0))
    Sub breakString(data As String)
    Sub calculate()
    Function FID() As String
    Function makeFormString() As String
    Function makeString() As String
    Sub readFromBdyFlex(bdyFlex As DataGridView)
    Sub readFromDepthFlex(bdyFlex As DataGridView)
    Sub readFromHeightFlex(bdyFlex As DataGridView)
    Sub returnPlane(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef bearing As Double, ByRef slope As Double)
    Sub writeToBdyFlex(bdyFlex As DataGridView)
    Sub writeToDepthFlex(bdyFlex As DataGridView)
    Sub writeToHeightFlex(bdyFlex As DataGridView)
End Interface
