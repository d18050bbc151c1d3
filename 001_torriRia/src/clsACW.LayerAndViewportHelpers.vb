Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices

Partial Public Class clsACW

    Public Const vbHalfPi As Double = Math.PI / 2

    ''' <summary>
    ''' Adds the layer to the drawing, or returns it when it is already there.
    ''' </summary>
    Public Shared Function addLayer(ByVal layerName As String) As BricscadDb.AcadLayer
        Dim ignore As New clsIgnoreObjectModify
        Dim layer As BricscadDb.AcadLayer = acadDWG().Layers.Add(layerName)
        ignore.resetIgnoreSetting()
        Return layer
    End Function

    ''' <summary>
    ''' Puts back the lock and freeze flags recorded by fixLayerStates or lockedStatusStore. A layer
    ''' that is gone is skipped.
    ''' </summary>
    Public Shared Sub lockedStatusRestore(ByVal locked As Dictionary(Of String, clsCHangedLayerSTate))
        Dim ignoreEntities As New clsIgnoreObjectModify
        Dim layers As BricscadDb.AcadLayers = acadDWG().Layers
        For Each hgs As clsCHangedLayerSTate In locked.Values
            Try
                Dim lay As BricscadDb.AcadLayer = layers.Item(hgs.layerName)
                lay.Freeze = hgs.frozen
                lay.Lock = hgs.locked
            Catch ex As Exception
            End Try
        Next
        ignoreEntities.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Like fixLayerStates, but only for the layers named in layersUsed: each one that is locked or
    ''' frozen is recorded in locked and then unlocked and thawed.
    ''' </summary>
    Public Shared Sub lockedStatusStore(ByVal layersUsed As Dictionary(Of String, clsCHangedLayerSTate), ByVal locked As Dictionary(Of String, clsCHangedLayerSTate))
        Dim ignoreEntities As New clsIgnoreObjectModify
        For Each lay As BricscadDb.AcadLayer In acadDWG().Layers
            Try
                If layersUsed.ContainsKey(lay.Name) And (lay.Lock Or lay.Freeze) Then
                    Dim hgs As New clsCHangedLayerSTate
                    hgs.frozen = lay.Freeze
                    hgs.locked = lay.Lock
                    hgs.layerName = lay.Name
                    lay.Lock = False
                    lay.Freeze = False
                    locked.Add(lay.Name, hgs)
                End If
            Catch ex As Exception
            End Try
        Next
        ignoreEntities.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' The entity of the active drawing with that handle (hexadecimal, as the entity's Handle
    ''' gives it). False when the handle is not valid or not in the drawing.
    ''' </summary>
    Public Shared Function getObjIDFromHandle(ByVal handle As String, ByRef objID As ObjectId) As Boolean
        Try
            Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
            objID = db.GetObjectId(False, New Handle(Convert.ToInt64(Trim(handle), 16)), 0)
        Catch ex As Exception
            objID = ObjectId.Null
        End Try
        Return Not objID.IsNull
    End Function

    ''' <summary>
    ''' The crossing of the polyline with the line from x1,y1 to x2,y2 that lies nearest x1,y1.
    ''' False when the line does not cross the polyline or the handle is not found.
    ''' </summary>
    Public Shared Function intersectLWPolyWithLineFirst(ByVal polyHandle As String, ByVal x1 As Double, ByVal y1 As Double,
            ByVal x2 As Double, ByVal y2 As Double, ByRef xi As Double, ByRef yi As Double) As Boolean
        Dim polyID As ObjectId
        If getObjIDFromHandle(polyHandle, polyID) = False Then Return False
        Dim pts As New Point3dCollection
        Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using trans As Transaction = db.TransactionManager.StartTransaction
            Dim ent As Entity = trans.GetObject(polyID, OpenMode.ForRead)
            Dim ln As New Line(New Point3d(x1, y1, 0), New Point3d(x2, y2, 0))
            ent.IntersectWith(ln, Intersect.OnBothOperands, pts, IntPtr.Zero, IntPtr.Zero)
        End Using
        Dim nearest As Double = Double.MaxValue
        For Each p As Point3d In pts
            Dim d As Double = (p.X - x1) ^ 2 + (p.Y - y1) ^ 2
            If d < nearest Then
                nearest = d
                xi = p.X
                yi = p.Y
            End If
        Next
        Return pts.Count > 0
    End Function

    ''' <summary>
    ''' The viewports of a layout block in drawing order; the first is the layout's own paper space
    ''' viewport.
    ''' </summary>
    Public Shared Function getViewports(ByVal db As Database, ByVal layoutBlockID As ObjectId, ByVal trans As Transaction) As ObjectIdCollection
        Dim ids As New ObjectIdCollection
        Dim btr As BlockTableRecord = trans.GetObject(layoutBlockID, OpenMode.ForRead)
        For Each id As ObjectId In btr
            If TypeOf trans.GetObject(id, OpenMode.ForRead) Is Viewport Then ids.Add(id)
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Erases the viewport, when it is still in that layout's block.
    ''' </summary>
    Public Shared Sub deleteVP(ByVal layoutBlockID As ObjectId, ByVal vpID As ObjectId, ByVal trans As Transaction)
        Dim btr As BlockTableRecord = trans.GetObject(layoutBlockID, OpenMode.ForRead)
        For Each id As ObjectId In btr
            If id = vpID Then
                trans.GetObject(vpID, OpenMode.ForWrite).Erase()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' True once the drawing has a file: a new drawing that was never saved has no full name.
    ''' </summary>
    Public Shared Function drawingHasBeenSaved() As Boolean
        Return acadDWG().FullName <> ""
    End Function

    Public Shared Function datafoldersmade() As Boolean
        Return zdat.filePaths.dataFolderExists()
    End Function

    ''' <summary>
    ''' A triangular solid in model space in the given colour.
    ''' </summary>
    Public Shared Function drawsolid(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double,
            ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double,
            ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByVal colour As Integer) As BricscadDb.AcadSolid
        Dim ignore As New clsIgnoreObjectModify
        Dim p1() As Double = {x1, y1, z1}
        Dim p2() As Double = {x2, y2, z2}
        Dim p3() As Double = {x3, y3, z3}
        Dim sd As BricscadDb.AcadSolid = acadDWG().ModelSpace.AddSolid(p1, p2, p3, p3)
        sd.color = colour
        ignore.resetIgnoreSetting()
        Return sd
    End Function

    ''' <summary>
    ''' The drawing's own spelling of the layer name (names match ignoring case), or the name as
    ''' given when the drawing has no such layer.
    ''' </summary>
    Public Shared Function lookupLayer(ByVal layerName As String) As String
        For Each lay As BricscadDb.AcadLayer In acadDWG().Layers
            If lay.Name = layerName Then Return lay.Name
        Next
        Return layerName
    End Function

End Class
