' Reads and writes paper-space viewports in the active drawing. It also pairs them with
' clsARDViewport records that carry a model-space outline, offsets, scale and stored size and
' corner data. Each public routine locks the document, opens a transaction, walks the layout
' dictionary or a single layout, and collects viewport ids through getViewports; the first id that
' getViewports returns is always skipped. getviewport runs inside a caller's transaction and finds
' a viewport by its saved handle; getcorners and createViewport depend on it. createViewport
' either builds a viewport from stored data or moves and resizes an existing one by deltas, and
' saves the handles that findVPLayoutName and findLayoutName later resolve. Every routine that
' creates a clsIgnoreObjectModify resets it once its work is done.
Option Compare Text


Imports Bricscad.ApplicationServices
Imports Bricscad.Windows
Imports Teigha.Runtime

Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports BricscadDb

Partial Public Class clsACW

    ''' <summary>
    ''' Builds the list of registered viewports on paper layouts. For each one it traces the
    ''' viewport border into model space, stores it on the record, and fills the handle, layout
    ''' name, model middle and paper offsets. A Nothing or empty layouts list means every paper
    ''' layout is scanned.
    ''' </summary>
    Public Shared Function returnallViewports(ByVal layouts As List(Of String)) As List(Of clsARDViewport)

        returnallViewports = New List(Of clsARDViewport)
        Dim acadDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acadDoc.Database
        Dim acadgdp As Document = Application.DocumentManager.MdiActiveDocument
        Dim doi As New clsIgnoreObjectModify
        Dim newID As ObjectId
        Dim returnVP As Viewport
        Dim newVP As clsARDViewport

        Dim laymn As LayoutManager
        laymn = LayoutManager.Current

        ' The caller's list is rewritten in place to trimmed upper case, because List.Contains
        ' below compares strings exactly and ignores Option Compare Text.
        If layouts IsNot Nothing Then
            For i = 0 To layouts.Count - 1
                layouts(i) = Trim(UCase(layouts(i)))
            Next
        End If

        Using acdl As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
            'Open the Block table
            Dim acTrans As Transaction
            acTrans = acCurDb.TransactionManager.StartTransaction

            Using acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForWrite)


                'Open the layout dictionary
                Dim acLayoutDict As DBDictionary
                acLayoutDict = acTrans.GetObject(acCurDb.LayoutDictionaryId, OpenMode.ForRead)
                Dim blocktablerecordId As ObjectId
                Dim haveitem As Boolean

                'Return a DbDictionaryEnumerator that indexes into this Dictionary
                Using DictionaryEnumerator As DbDictionaryEnumerator = acLayoutDict.GetEnumerator()

                    'iterate through the items in the dictionary
                    While DictionaryEnumerator.MoveNext()

                        ' Get the ObjectId of the current dictionary entry
                        Dim layoutId As ObjectId = DictionaryEnumerator.Current.Value

                        ' Open the layout object
                        Dim layoutObj As Layout = CType(acTrans.GetObject(layoutId, OpenMode.ForRead), Layout)

                        'Get the layout name
                        Dim layoutName = layoutObj.LayoutName

                        ' Option Compare Text makes this comparison case-insensitive, so the model
                        ' layout is skipped however its name is cased.
                        If layoutName <> "Model" Then
                            haveitem = False
                            ' A layout is taken when no filter is given, when the filter is empty,
                            ' or when its trimmed, upper-cased name is in the normalised list.
                            If layouts Is Nothing Then
                                haveitem = True
                            ElseIf layouts.Count = 0 Then
                                haveitem = True
                            ElseIf layouts.Contains(UCase(Trim(layoutName))) Then
                                haveitem = True
                            End If

                            If haveitem = True Then

                                blocktablerecordId = layoutObj.BlockTableRecordId
                                Dim acentColl = getViewports(acCurDb, blocktablerecordId, acTrans)

                                ' The loop starts at 1, so the first id in the collection is never
                                ' processed; an empty or one-item collection yields nothing.
                                For i = 1 To acentColl.Count - 1
                                    Dim acVpObj As Viewport
                                    acVpObj = acTrans.GetObject(acentColl.Item(i), OpenMode.ForRead)

                                    Dim acVp As Viewport
                                    ' Admits viewports whose Number is -1 or higher.
                                    If acVpObj.Number > -2 Then
                                        acVp = acVpObj

                                        Dim edge As Entity = Nothing

                                        ' Get height and width of viewport in paper space
                                        Dim extent As Extents3d = acVp.GeometricExtents()
                                        ' Width and height come from the viewport's geometric
                                        ' extents in paper units.
                                        Dim vpHeight As Double = extent.MaxPoint.Y - extent.MinPoint.Y
                                        Dim vpWidth As Double = extent.MaxPoint.X - extent.MinPoint.X

                                        ' Create a 2D polyline to represent the border of the viewport
                                        '  in the drawing
                                        Dim vpEdge As New Polyline(4)
                                        ' The rectangle is drawn at the origin; its centre is
                                        ' later mapped onto the view target, so where it first
                                        ' sits does not matter.
                                        vpEdge.AddVertexAt(0, New Point2d(0, 0), 0, -1, -1)
                                        vpEdge.AddVertexAt(1, New Point2d(vpWidth, 0), 0, -1, -1)
                                        vpEdge.AddVertexAt(2, New Point2d(vpWidth, vpHeight), 0, -1, _
                                                           -1)
                                        vpEdge.AddVertexAt(3, New Point2d(0, vpHeight), 0, -1, _
                                                           -1)
                                        vpEdge.Closed = True


                                        ' Use the new Polyline object as the edge


                                        edge = vpEdge


                                        ' Get the view target of the viewport.
                                        Dim acVtarget As Point3d = acVp.ViewTarget

                                        ' Get the bounding box of the viewport border. Using the center of
                                        ' of bounding box as the target of the new view direction
                                        ' eliminates any stranded geometry when you have clipped the
                                        ' the view.

                                        Dim acObjBBox As Extents3d = edge.GeometricExtents

                                        Dim acBBoxMinPt As Point3d = acObjBBox.MinPoint

                                        Dim acBBoxMaxPt As Point3d = acObjBBox.MaxPoint

                                        ' Centre of the rectangle, always (width/2, height/2, 0)
                                        ' because the rectangle starts at the origin.
                                        Dim acObjCenter As Point3d = _
                                                         New Point3d( _
                                        (acBBoxMinPt.X + acBBoxMaxPt.X) / 2, _
                                        (acBBoxMinPt.Y + acBBoxMaxPt.Y) / 2, _
                                        (acBBoxMinPt.Z + acBBoxMaxPt.Z) / 2)

                                        ' Get the height of the model geometry displayed in the viewport.
                                        ' Offset the viewTarget by half the height of the model geometry
                                        ' in the viewport.

                                        Dim m_curHeight As Double = acBBoxMaxPt.Y - acBBoxMinPt.Y
                                        ' The view direction is normalised only after it has been
                                        ' used to build the two perpendicular axes, so those axes
                                        ' do not depend on its length.
                                        Dim acCurViewDir As Vector3d = acVp.ViewDirection

                                        ' Create a vector normal to the view direction
                                        Dim normalPerpVec As Vector3d = _
                                            acCurViewDir.GetPerpendicularVector.GetNormal()

                                        ' Get the vector perpendicular to both the view direction and
                                        ' the normal perpendicular vector
                                        Dim acPerPerpVec As Vector3d = acCurViewDir.CrossProduct(normalPerpVec).GetNormal()

                                        ' Make sure the viewDir is also a unit vector
                                        acCurViewDir = acCurViewDir.GetNormal()

                                        ' Create a transformation matrix to go from one coordinate system to the next.
                                        ' This transformation matrix aligns two coordinate systems.
                                        Dim m_ucsMatrix As Matrix3d

                                        ' Maps the world axes at the rectangle centre onto the
                                        ' view's axes at the view target, so the outline is moved
                                        ' into the model-space plane that the viewport looks at.
                                        m_ucsMatrix = Matrix3d.AlignCoordinateSystem(acObjCenter, _
                                                                               Vector3d.XAxis, _
                                                                               Vector3d.YAxis, _
                                                                               Vector3d.ZAxis, _
                                                                               acVtarget, _
                                                                               normalPerpVec, _
                                                                               acPerPerpVec, _
                                                                               acCurViewDir)
                                        ' edge and vpEdge refer to the same Polyline, so each
                                        ' TransformBy here changes the vertices that are copied
                                        ' into newVP.poly further down.
                                        edge.TransformBy(m_ucsMatrix)

                                        ' Scale the view to the height of the viewport
                                        m_ucsMatrix = Matrix3d.Scaling(acVp.ViewHeight / m_curHeight, _
                                            acVtarget)
                                        ' Scaling by ViewHeight over paper height sizes the
                                        ' outline to model units. For example, a 200 by 100
                                        ' viewport with ViewHeight 5000 gives a factor of 50, so
                                        ' the outline becomes 10000 by 5000 around the target.
                                        edge.TransformBy(m_ucsMatrix)

                                        ' Rotate the border of the viewport by the twist angle of the viewport.
                                        m_ucsMatrix = Matrix3d.Rotation((-acVp.TwistAngle), _
                                                             acCurViewDir, acVtarget)
                                        ' Rotating by the negative twist angle about the view
                                        ' direction turns the outline to match how the model
                                        ' appears inside a twisted viewport.
                                        edge.TransformBy(m_ucsMatrix)

                                        Dim acBlkTbl As BlockTable
                                        acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForWrite)

                                        Dim acBlkTblRec As BlockTableRecord
                                        acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),  _
                                                                        OpenMode.ForWrite)

                                        ' Test to see if this is a csd internal viewport and if not skip this viewport
                                        newVP = zdat.viewports.findVp(acVpObj.Handle.Value)


                                        ' Only viewports that zdat.viewports.findVp knows by
                                        ' handle and that carry a non-blank csdInternlVPGUID are
                                        ' returned; all others are passed over.
                                        If newVP Is Nothing Then Continue For
                                        If Trim(newVP.csdInternlVPGUID) = "" Then Continue For
                                        ' End test


                                        Dim defaulscale, sca As Double
                                        ' The scale factor is scaleP multiplied by the stored
                                        ' default from defaultDub; the same product is used in
                                        ' createViewport.
                                        defaulscale = zdat.myDefaults.defaultDub(1000, 1)
                                        sca = newVP.scaleP * defaulscale

                                        With newVP
                                            .LayoutName10 = layoutName
                                            .viewPortHandle6 = acVpObj.Handle.Value
                                            .poly = New clsAutocadPolyLine
                                            ' Copies the transformed model-space vertices, four of
                                            ' them because the polyline is closed with four
                                            ' points.
                                            For i1 = 0 To vpEdge.NumberOfVertices - 1
                                                .poly.addNextPoint(vpEdge.GetPoint2dAt(i1))
                                            Next
                                            newVP.addpointsForPtInPoly()

                                            ' The model middle is the view target, the same point
                                            ' createViewport sets as ViewTarget from
                                            ' drawingXModelMiddle and drawingYModelMiddle.
                                            .drawingXModelMiddle = acVp.ViewTarget.X
                                            .drawingYModelMiddle = acVp.ViewTarget.Y
                                            ' Offset is the paper centre minus the scaled view
                                            ' centre. For example, a CenterPoint.X of 150, a
                                            ' ViewCenter.X of 20 and a sca of 2 give an xoffset of
                                            ' 110.
                                            .xoffset = acVp.CenterPoint.X - acVp.ViewCenter.X * sca
                                            .yoffset = acVp.CenterPoint.Y - acVp.ViewCenter.Y * sca

                                        End With

                                        returnallViewports.Add(newVP)

                                    End If
                                Next

                            End If
                        End If

                    End While
                End Using
                ' The commit also ends the reads; the polyline is never added to the database, so
                ' nothing is written to the drawing.
                acTrans.Commit()
            End Using
        End Using
        ' Restores the setting that the clsIgnoreObjectModify created at the start of this
        ' function changed.
        doi.resetIgnoreSetting()
    End Function
    ''' <summary>
    ''' Makes the model layout current inside a document lock and transaction; any exception is
    ''' logged and the transaction is not committed.
    ''' </summary>
    Public Shared Sub setModelSPace()


        Dim acadDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acadDoc.Database


        '  Lock the active document
        Using acadDoc.LockDocument()

            ' Start a transaction
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                Try
                    'Get the current layout
                    Dim laymn As LayoutManager
                    laymn = LayoutManager.Current

                    laymn.CurrentLayout = "Model"

                    ' Shows the resulting layout name only when the named marker file exists, so
                    ' normal runs stay silent.
                    If modStandardRoutines.PBFileExists("c:\temp\showdebug.txt") Then
                        MsgBox("Current Layout = " & laymn.CurrentLayout)
                    End If

                    acTrans.Commit()
                Catch ex As System.Exception
                    debugPrintException(ex)
                End Try
            End Using
        End Using


    End Sub
    ''' <summary>
    ''' Returns through xcorner and ycorner the paper-space lower-left corner of the viewport whose
    ''' handle is stored in MYvportlocation. It sets both to -1.0E+30 when there is no handle or no
    ''' matching viewport.
    ''' </summary>
    Public Shared Sub getcorners(ByVal MYvportlocation As clsARDViewport, ByRef xcorner As Double, ByRef ycorner As Double, ByVal xdatastring As String, ByVal layoutname As String)

        Dim acadDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acadDoc.Database

        Dim acadgdp As Document = Application.DocumentManager.MdiActiveDocument
        Dim doi As New clsIgnoreObjectModify
        Dim newID As ObjectId

        ' A handle of zero or less marks a viewport that was never created, so the sentinel corner
        ' is returned without opening the drawing.
        If MYvportlocation.viewPortHandle6 <= 0 Then xcorner = -1.0E+30 : ycorner = -1.0E+30 : Exit Sub

        Using acdl As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
            Dim acTrans As Transaction
            acTrans = acCurDb.TransactionManager.StartTransaction

            Using acTrans

                Dim lngLayoutHandle As Long
                ' Reference tables and create objects
                Dim acBlkTbl As BlockTable
                acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId, _
                                            OpenMode.ForRead)

                Dim acBlkTblRec As BlockTableRecord

                ' Reference the block table using the layout name,
                ' or use the paper space if the layout name was not found
                Using acLayoutDict As DBDictionary = _
                TryCast(acTrans.GetObject(acadgdp.Database.LayoutDictionaryId, _
                                  OpenMode.ForRead), DBDictionary)

                    ' The lookup is by layout name in the layout dictionary; an unknown name falls
                    ' back to the paper space block.
                    If acLayoutDict.Contains(layoutname) Then
                        ' Reference the block table record in this layout
                        Dim acBlkTblRecId As ObjectId = acLayoutDict.GetAt(layoutname)
                        ' GetAt returns the Layout object's id, so this is the Layout handle and
                        ' not that of its block table record.
                        lngLayoutHandle = acBlkTblRecId.Handle.Value
                        Using acLayout As Layout = _
                         TryCast(acTrans.GetObject(acBlkTblRecId, _
                                           OpenMode.ForRead), Layout)
                            acBlkTblRec = TryCast(acTrans.GetObject(acLayout.BlockTableRecordId, _
                                                                  OpenMode.ForWrite), BlockTableRecord)

                        End Using
                    Else
                        ' Reference the Paper Space block table record
                        acBlkTblRec = CType(acTrans.GetObject(acBlkTbl(BlockTableRecord.PaperSpace), _
                                                              OpenMode.ForWrite), BlockTableRecord)
                    End If
                End Using
                Dim bExists As Boolean
                Dim acPaperspaceViewport As Viewport
                bExists = False

                If MYvportlocation.viewPortHandle6 <> 0 Then

                    ' getviewport searches every layout for the saved handle within this
                    ' transaction.
                    acPaperspaceViewport = getviewport(MYvportlocation, acTrans)

                    If acPaperspaceViewport Is Nothing Then
                        xcorner = -1.0E+30
                        ycorner = -1.0E+30
                    Else
                        ' The lower-left corner is centre minus half the size. For example, a
                        ' centre of (150, 100) with width 200 and height 120 gives (50, 40).
                        xcorner = acPaperspaceViewport.CenterPoint.X - acPaperspaceViewport.Width * 0.5
                        ycorner = acPaperspaceViewport.CenterPoint.Y - acPaperspaceViewport.Height * 0.5
                    End If

                End If


                ' Save the new objects to the database
                acTrans.Commit()
            End Using
        End Using

        doi.resetIgnoreSetting()


    End Sub

    ''' <summary>
    ''' Creates or updates the paper-space viewport for MYvportlocation. A new viewport gets its
    ''' size, twist, paper centre and view height from the stored data; an existing one is shifted
    ''' and resized by the record's deltas. Afterwards it refreshes the offsets and scale, saves the
    ''' handles, and attaches xdata carrying xdatastring.
    ''' </summary>
    Public Shared Sub createViewport(ByVal MYvportlocation As clsARDViewport, ByVal xcornerInLayoutUser As Double, ByVal ycornerInLayoutUser As Double, ByVal xdatastring As String, ByVal layoutname As String)
        Dim acadDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acadDoc.Database

        Dim acadgdp As Document = Application.DocumentManager.MdiActiveDocument
        Dim doi As New clsIgnoreObjectModify
        Dim newID As ObjectId
        ' The flag is set before any drawing work, so it is true even if the rest of the routine
        ' fails.
        MYvportlocation.vpCreateCalledOnThisVP = True
        'layer definitions.
        Dim lyerContBounds As String

        Using acdl As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
            Dim acTrans As Transaction
            acTrans = acCurDb.TransactionManager.StartTransaction

            Using acTrans

                Dim acCurDb1 As Database = acadDoc.Database
                Dim lngLayoutHandle As Long
                ' Reference tables and create objects
                Dim acBlkTbl As BlockTable
                acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId, _
                                            OpenMode.ForRead)

                Dim acBlkTblRec As BlockTableRecord

                ' Reference the block table using the layout name,
                ' or use the paper space if the layout name was not found
                Using acLayoutDict As DBDictionary = _
                acTrans.GetObject(acadDoc.Database.LayoutDictionaryId, _
                                  OpenMode.ForRead)

                    ' If the name is found, the viewport goes into that layout's block; otherwise
                    ' it goes into the paper space block.
                    If acLayoutDict.Contains(layoutname) Then
                        ' Reference the block table record in this layout
                        Dim acBlkTblRecId As ObjectId = acLayoutDict.GetAt(layoutname)
                        ' This is the Layout object's handle, later stored in layoutHandle9 and
                        ' matched by findLayoutName; it stays 0 when the name is not found.
                        lngLayoutHandle = acBlkTblRecId.Handle.Value
                        Using acLayout As Layout = _
                         acTrans.GetObject(acBlkTblRecId, _
                                           OpenMode.ForRead)
                            acBlkTblRec = CType(acTrans.GetObject(acLayout.BlockTableRecordId, _
                                                                  OpenMode.ForWrite), BlockTableRecord)

                        End Using
                    Else
                        ' Reference the Paper Space block table record
                        acBlkTblRec = CType(acTrans.GetObject(acBlkTbl(BlockTableRecord.PaperSpace), _
                                                              OpenMode.ForWrite), BlockTableRecord)
                    End If
                End Using
                ' Check to see if there is an existing viewport in paper space
                Dim bExists As Boolean
                Dim acPaperspaceViewport As Viewport
                ' TILEMODE 0 and the switch to paper space put the editor on a paper layout before
                ' the viewport is edited or added.
                Application.SetSystemVariable("TILEMODE", 0)

                Application.DocumentManager.MdiActiveDocument.Editor.SwitchToPaperSpace()


                ' This fresh Viewport is kept only when no viewport with the saved handle is
                ' found; otherwise acVp is replaced by the existing one.
                Dim acVp As New Viewport
                bExists = False

                If MYvportlocation.viewPortHandle6 <> 0 Then

                    acPaperspaceViewport = getviewport(MYvportlocation, acTrans)

                    ' Both statements after Else belong to the Else branch: a viewport found by handle
                    ' is edited in place, a handle not in the drawing gets the new one.
                    If acPaperspaceViewport Is Nothing Then bExists = False Else bExists = True : acVp = acPaperspaceViewport

                End If

                ' Make sure we set the database defaults on the viewport
                acVp.SetDatabaseDefaults()

                Dim vpMin, vpMax, vpCenter As Point3d
                vpMin = Nothing
                vpMin = MYvportlocation.minPt
                vpMax = MYvportlocation.maxPt
                ' The view target is the stored model middle, placed at Z 0.
                vpCenter = New Point3d(MYvportlocation.drawingXModelMiddle, MYvportlocation.drawingYModelMiddle, 0)
                Dim acUcsMatrix, acUcsModMatrix As Matrix3d
                acUcsMatrix = Nothing
                acUcsMatrix = Matrix3d.PlaneToWorld(Vector3d.ZAxis)
                acUcsMatrix = Matrix3d.Displacement(vpCenter.GetAsVector().TransformBy(acUcsMatrix))
                acUcsMatrix = Matrix3d.Rotation(0, Vector3d.ZAxis, vpCenter) * acUcsMatrix
                acUcsMatrix = acUcsMatrix.Inverse()
                Dim acPntCen As Point3d
                acPntCen = Nothing
                ' PlaneToWorld of the Z axis and a rotation by 0 change nothing, so the inverse is
                ' a pure shift by minus vpCenter. For example, a centre of (5000, 3000) maps to
                ' (0, 0), and acPntCen is always the origin.
                acPntCen = vpCenter.TransformBy(acUcsMatrix)
                ' The view centre is therefore always (0, 0), which puts the view centre on the
                ' target set below.
                Dim m_centerPoint As Point2d = New Point2d(acPntCen.X, acPntCen.Y)

                Dim clonexisting As Boolean
                clonexisting = False
                ' A full set-up from stored data happens only for a newly made viewport, and
                ' cloneThisVP forces the delta path even then.
                If bExists = False Then clonexisting = True
                If MYvportlocation.cloneThisVP = True Then clonexisting = False
                With acVp
                    Dim vpViewHeight As Double = acVp.ViewHeight
                    Debug.Print("Viewheight  " & vpViewHeight)
                    ' Every call resets the view to plan (looking down Z) at the model middle and
                    ' locks the display, on both paths.
                    .ViewDirection = Vector3d.ZAxis
                    .ViewTarget = vpCenter
                    .Locked = True

                    If clonexisting = True Then
                        ' The view height equals the model height between the stored min and max
                        ' points, which fixes the zoom before the paper size is applied.
                        .ViewHeight = vpMax.Y - vpMin.Y
                        vpViewHeight = acVp.ViewHeight
                        Debug.Print("Viewheight  " & vpViewHeight)

                        ' The paper size in drawing units, view centre and twist all come straight
                        ' from the record.
                        .Width = MYvportlocation.WidthDrawingUnits
                        .Height = MYvportlocation.HeightDrawingUnits
                        .ViewCenter = m_centerPoint
                        .TwistAngle = MYvportlocation.TwistAngle
                        MYvportlocation.USERmultiOffsetCornerx = xcornerInLayoutUser
                        MYvportlocation.USERmultiOffsetCornerY = ycornerInLayoutUser
                        ' The paper centre comes from the record, while the user corner is only
                        ' stored for later delta moves.
                        .CenterPoint = New Point3d(MYvportlocation.cenxOnPaper, MYvportlocation.cenyOnPaper, 0)

                        lyerContBounds = "ht1   " & acVp.Height & "  Wid " & acVp.Width
                        ' These Last values hold the size, twist and corner as applied now, as a
                        ' baseline for later calls.
                        MYvportlocation.LastDataHeight = MYvportlocation.HeightDrawingUnits
                        MYvportlocation.LastDataWidth = MYvportlocation.WidthDrawingUnits
                        MYvportlocation.LastDataTwistAngle = MYvportlocation.TwistAngle

                        ' The delta path reads LastCornerX and LastCornerY to compute how far the
                        ' user corner has moved since this call.
                        MYvportlocation.LastCornerX = xcornerInLayoutUser
                        MYvportlocation.LastCornerY = ycornerInLayoutUser
                        vpViewHeight = acVp.ViewHeight
                        Debug.Print("Viewheight  " & vpViewHeight)

                    Else

                        Dim xminpaper, yminpaper As Double

                        ' The lower-left corner is taken before the size changes, so the resize
                        ' grows or shrinks the viewport up and to the right from that corner.
                        xminpaper = acVp.CenterPoint.X - acVp.Width * 0.5
                        yminpaper = acVp.CenterPoint.Y - acVp.Height * 0.5

                        vpViewHeight = acVp.ViewHeight
                        Debug.Print("Viewheight  " & vpViewHeight)

                        Dim deltaH, deltaW, deltatwist As Double

                        deltaH = MYvportlocation.deltaH
                        ' The height, width and twist deltas are added to the viewport's current
                        ' values, not set absolutely, so running this twice with the same deltas
                        ' applies them twice.
                        acVp.Height += deltaH
                        deltaW = MYvportlocation.deltaW
                        acVp.Width += deltaW
                        deltatwist = MYvportlocation.deltaTwist
                        acVp.TwistAngle += deltatwist

                        MYvportlocation.USERmultiOffsetCornerx = xcornerInLayoutUser
                        MYvportlocation.USERmultiOffsetCornerY = ycornerInLayoutUser
                        Dim deltaX, deltaY As Double
                        ' The corner move is the new user corner minus the last one, and the last
                        ' corner is then updated so the same move is not applied again.
                        deltaX = MYvportlocation.USERmultiOffsetCornerx - MYvportlocation.LastCornerX
                        MYvportlocation.LastCornerX = MYvportlocation.USERmultiOffsetCornerx

                        deltaY = MYvportlocation.USERmultiOffsetCornerY - MYvportlocation.LastCornerY
                        MYvportlocation.LastCornerY = MYvportlocation.USERmultiOffsetCornerY
                        xminpaper = xminpaper + deltaX
                        yminpaper = yminpaper + deltaY

                        Dim dumxcenter, dumycenter As Double

                        ' The centre is rebuilt from the shifted corner and the new size. For
                        ' example, a centre of (100, 80) at 200 by 120 has a corner of (0, 20);
                        ' with +20 width, +10 height and a move of (5, 0) the new centre is (115,
                        ' 85).
                        dumxcenter = xminpaper + acVp.Width * 0.5
                        dumycenter = yminpaper + acVp.Height * 0.5

                        .CenterPoint = New Point3d(dumxcenter, dumycenter, 0)
                        lyerContBounds = "ht2   " & acVp.Height & "  Wid " & acVp.Width
                    End If

                    ' These record the final paper size and twist after either path.
                    MYvportlocation.lastVPHeightNOTUSED = acVp.Height
                    MYvportlocation.lastVPWidthNOTUSED = acVp.Width
                    MYvportlocation.lastVPTwistAngleNOTUSED = acVp.TwistAngle

                    Dim defaulscale, sca As Double
                    defaulscale = zdat.myDefaults.defaultDub(1000, 1)
                    sca = MYvportlocation.scaleP * defaulscale

                    ' Same offset formula as returnallViewports, so both routines give the record
                    ' matching xoffset and yoffset values.
                    MYvportlocation.xoffset = acVp.CenterPoint.X - (acVp.ViewCenter.X * sca)
                    MYvportlocation.yoffset = acVp.CenterPoint.Y - (acVp.ViewCenter.Y * sca)

                    ' Under Option Compare Text this match on "Metric" ignores case; metric units
                    ' multiply the custom scale by 1000.
                    If zdat.myDefaults.mUnits = "Metric" Then
                        .CustomScale = MYvportlocation.scaleP * 1000
                    Else
                        .CustomScale = MYvportlocation.scaleP
                    End If
                End With

                ' Add the new viewport to the database
                If bExists = False Then
                    ' Only a new viewport is appended to the chosen layout block; an existing one
                    ' is already in the database and is changed in place.
                    newID = acBlkTblRec.AppendEntity(acVp)
                    acTrans.AddNewlyCreatedDBObject(acVp, True)

                End If

                'save the handle to the object.
                MYvportlocation.viewPortHandle6 = acVp.Handle.Value
                ' The handle is read after the append, so a new viewport has its database handle
                ' by then.
                MYvportlocation.layoutHandle9 = lngLayoutHandle
                ' The COM object is used so the xdata can be written as parallel arrays of type
                ' codes and values.
                Dim acAcadObject As AcadPViewport = acVp.AcadObject
                Dim m_vpdatastring As String
                m_vpdatastring = xdatastring


                ' 0 x-coordinate of the bottom left corner of the sheet in drawing units
                ' 1 y-coordinate of the bottom left corner of the sheet in drawing units
                ' 2 width of sheet in drawing units
                ' 3 height of sheet in drawing units
                ' 4 sheet width vector in drawing units x component
                ' 5 sheet height vector in drawing units x component
                ' 6 layout that this viewport is associated with
                ' 7 type of sheet drawing
                ' 8 Sheet name


                Dim acXtypeb(1) As Short
                Dim acDataValuesb(1) As Object
                ' Code 1001 carries the application name and must come first; code 1000 carries
                ' the caller's data string.
                acXtypeb(0) = 1001
                acDataValuesb(0) = "_A_A"
                acXtypeb(1) = 1000
                acDataValuesb(1) = m_vpdatastring
                acAcadObject.SetXData(acXtypeb, acDataValuesb)


                lyerContBounds = "ht3   " & acVp.Height & "  Wid " & acVp.Width
                Try

                    ' A failure to turn the viewport on is logged, and the transaction is still
                    ' committed.
                    acVp.On = True
                Catch ex As System.Exception
                    debugPrintException(ex)
                End Try

                ' Save the new objects to the database
                acTrans.Commit()
            End Using
        End Using
        doi.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Fills layoutname with the layout that holds the viewport whose handle is saved in
    ''' myVPortLocation, or leaves it empty when none matches. It also sets vpCreateCalledOnThisVP
    ''' as a side effect.
    ''' </summary>
    Public Shared Sub findVPLayoutName(ByVal myVPortLocation As clsARDViewport, ByRef layoutname As String)

        Dim acadDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acadDoc.Database

        Dim acadgdp As Document = Application.DocumentManager.MdiActiveDocument
        Dim doi As New clsIgnoreObjectModify
        Dim newID As ObjectId
        layoutname = ""
        myVPortLocation.vpCreateCalledOnThisVP = True
        'layer definitions.
        Dim lyerContBounds As String

        Using acdl As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
            Dim acTrans As Transaction
            acTrans = acCurDb.TransactionManager.StartTransaction

            Using acTrans

                ' The transaction is disposed without a commit, so anything getviewport opened for
                ' write is abandoned; only the layout name is kept.
                getviewport(myVPortLocation, acTrans, layoutname)

            End Using
        End Using
        doi.resetIgnoreSetting()

    End Sub


    ''' <summary>
    ''' Returns the name of the layout whose Layout object handle equals layoutHandle, or an empty
    ''' string when none matches; it pairs with layoutHandle9 saved by createViewport.
    ''' </summary>
    Public Shared Function findLayoutName(ByVal layoutHandle As Long) As String
        Dim acadDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acadDoc.Database

        Dim acadgdp As Document = Application.DocumentManager.MdiActiveDocument
        Dim doi As New clsIgnoreObjectModify

        findLayoutName = ""
        Using acdl As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction

                Dim acLayoutDict As DBDictionary = acTrans.GetObject(acCurDb.LayoutDictionaryId, OpenMode.ForRead)

                For Each DictionaryEntry As DBDictionaryEntry In acLayoutDict

                    Dim layoutId As ObjectId = DictionaryEntry.Value

                    Dim layoutObj As Layout = CType(acTrans.GetObject(layoutId, OpenMode.ForRead), Layout)

                    ' The match is on the Layout object's own handle, not on its block table
                    ' record's handle.
                    If layoutObj.ObjectId.Handle.Value = layoutHandle Then
                        findLayoutName = layoutObj.LayoutName
                        Exit For
                    End If
                Next

                acTrans.Commit()
            End Using
        End Using

        doi.resetIgnoreSetting()

    End Function

    ''' <summary>
    ''' Searches every layout, model included, for a viewport whose handle equals viewPortHandle6.
    ''' It returns that viewport opened for write and sets layoutname; on no match it returns
    ''' Nothing with layoutname empty. The caller must have a transaction running.
    ''' </summary>
    Public Shared Function getviewport(ByVal vportlocation As clsARDViewport, ByVal acTrans As Transaction, ByRef layoutname As String) As Viewport
        Dim acadDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acadDoc.Database

        Dim acadgdp As Document = Application.DocumentManager.MdiActiveDocument
        Dim doi As New clsIgnoreObjectModify
        Dim newID As ObjectId
        Dim managercurrent As LayoutManager
        managercurrent = LayoutManager.Current
        Dim newVPgp As clsARDViewport

        ' ObjectId.GetObject opens objects through the database's top transaction, which here is
        ' the caller's.
        Dim acLayoutDict As DBDictionary = acCurDb.LayoutDictionaryId.GetObject(OpenMode.ForRead)
        Dim blocktablerecordId As ObjectId

        Dim haveitem As Boolean
        Dim acPaperspaceViewport As Viewport
        ' Return a DbDictionaryEnumerator that indexes into this Dictionary
        Using DictionaryEnumerator As DbDictionaryEnumerator = acLayoutDict.GetEnumerator()

            ' Iterate through the items in the dictionary
            While DictionaryEnumerator.MoveNext()
                Dim layoutId As ObjectId = DictionaryEnumerator.Current.Value

                ' Open the layout object
                Dim layoutObj As Layout = layoutId.GetObject(OpenMode.ForRead)

                ' Cleared for each layout, so a search with no match leaves layoutname empty.
                layoutname = ""
                haveitem = True
                If haveitem = True Then

                    blocktablerecordId = layoutObj.BlockTableRecordId


                    Dim acentColl As ObjectIdCollection = getViewports(acCurDb, blocktablerecordId, acTrans)

                    ' As elsewhere, the first id from getViewports is skipped.
                    For i = 1 To acentColl.Count - 1
                        Dim acVpObj As Viewport = acentColl.Item(i).GetObject(OpenMode.ForWrite)

                        ' The first viewport whose handle matches is returned, and the search
                        ' stops there.
                        If acVpObj.Handle.Value = vportlocation.viewPortHandle6 Then
                            layoutname = layoutObj.LayoutName
                            Return acVpObj
                        End If
                    Next
                End If

            End While
        End Using


        doi.resetIgnoreSetting()
        Return Nothing
    End Function
    ''' <summary>
    ''' Maps the handle of each viewport in each layout, model included, to its layout name, block
    ''' table record id and handle, and its viewport id and handle.
    ''' </summary>
    Public Shared Function indexVP() As Dictionary(Of Integer, clsVportObjID)
        indexVP = New Dictionary(Of Integer, clsVportObjID)
        Dim nVPortObitID As clsVportObjID
        Dim acadDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acadDoc.Database

        Dim acadgdp As Document = Application.DocumentManager.MdiActiveDocument
        Dim doi As New clsIgnoreObjectModify


        Using acdl As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction

                ' The top transaction opened just above is the one GetObject uses.
                Dim acLayoutDict As DBDictionary = acCurDb.LayoutDictionaryId.GetObject(OpenMode.ForRead)

                For Each DictionaryEntry As DBDictionaryEntry In acLayoutDict
                    Dim layoutId As ObjectId = DictionaryEntry.Value


                    Dim layoutObj As Layout = CType(layoutId.GetObject(OpenMode.ForRead), Layout)


                    Dim blocktablerecordId As ObjectId
                    Dim acentColl As ObjectIdCollection

                    blocktablerecordId = layoutObj.BlockTableRecordId


                    acentColl = getViewports(acCurDb, blocktablerecordId, acTrans)

                    ' Starting at 1 leaves the first viewport of each layout out of the index.
                    For i = 1 To acentColl.Count - 1
                        Dim acVpObj As Viewport = acentColl.Item(i).GetObject(OpenMode.ForWrite)

                        nVPortObitID = New clsVportObjID
                        nVPortObitID.layoutName = layoutObj.LayoutName
                        nVPortObitID.layoutObjID = blocktablerecordId
                        ' This is the block table record's handle, which is not the same value as
                        ' the Layout handle stored in layoutHandle9 and read by findLayoutName.
                        nVPortObitID.layoutHandle = blocktablerecordId.Handle.Value
                        nVPortObitID.vpObjID = acentColl.Item(i)
                        nVPortObitID.vpHandle = acentColl.Item(i).Handle.Value
                        ' Dictionary.Add throws on a repeated key; handles are unique within one
                        ' drawing, so each viewport appears once.
                        indexVP.Add(nVPortObitID.vpHandle, nVPortObitID)
                    Next

                Next
            End Using
        End Using
        doi.resetIgnoreSetting()


    End Function

End Class
