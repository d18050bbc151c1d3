''' <summary>
''' Color uses the ERedBlue set, separate from the EColour values the tree gives its nodes.
''' </summary>
Public Interface IGeometricObject
    'Geometric Algorithm Interface to be inherited by all geometric objects
    '======================================================================
    Function GetExtent1() As clsPointXY
    Function GetExtent2() As clsPointXY
    Function IsDegenerate() As Boolean
    Property ItemNum() As Integer
    Property Color() As ERedBlue
    ReadOnly Property ObjectType As EGeomObjectType
End Interface
