''' <summary>
''' Section data collected along a road for a cross-section band, such as a surface, layers or a
''' road index.
''' </summary>
Public Interface IXsectCollect
    Property bandLocation As Int32
    Property drawingID As Int32
    Property drawTopDownLeaders As Boolean
    Property isDatum As Boolean
    Function addXsectData(thelist As List(Of IXsectCollect)) As Int32
    Sub drawVCDetails(xoffset As Double)
    Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean
    Function returnLayers() As List(Of String)
    Function GUID() As String
    ReadOnly Property FIDCollect As String
End Interface
