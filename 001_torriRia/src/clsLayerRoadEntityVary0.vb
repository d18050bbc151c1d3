''' <summary>
''' Plain records that link a layer to a road, its vary-grid row and its data store, and group such
''' records under one layer name.
''' </summary>
Public Class clsLayerRoadEntityVary0
    Public layername As String
    Public roadname As String
    Public varyRowObject As clsEd2Class58Grid
    Public dataObject As IDataStore
    Public roadNum As Integer

End Class

Public Class clsLayerRoadEntityVary1

    Public layerName As String
    Public varyObjects As List(Of clsLayerRoadEntityVary0)
    Public Sub New()
        varyObjects = New List(Of clsLayerRoadEntityVary0)
    End Sub
End Class
