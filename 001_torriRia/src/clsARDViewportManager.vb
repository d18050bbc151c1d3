Option Compare Text
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class clsARDViewportManager
    Public vp As New List(Of clsARDViewport)    'list of viewports
    Public dataRead As Boolean
    Public lastInternalID As Integer = 0

    Public Sub clearRenumbered()
        For Each v As clsARDViewport In vp
            v.renumbered = False
        Next
    End Sub

    ''' <summary>
    ''' The renumbered flag stops a viewport being moved twice in one batch. For example, swapping
    ''' profiles 1-&gt;2 and then 2-&gt;1 would otherwise return the first viewport to 1. Call
    ''' clearRenumbered before each batch.
    ''' </summary>
    Public Sub renumber(ByVal roadDictID As Integer, ByVal oldProfile As Integer, ByVal newProfile As Integer)
        If oldProfile = 0 Then Exit Sub             'if prior profile was 0 then this is the first entry for this profile. Thus there will be no prior viperiewpoert
        For Each v As clsARDViewport In vp
            If v.renumbered Then Continue For 'if already renumbered
            If v.roadID1 = roadDictID And v.profileNum2 = oldProfile Then
                v.renumbered = True
                v.profileNum2 = newProfile
            End If
        Next
    End Sub


    ''' <summary>
    ''' Returns the first viewport that matches on road, profile, type, source and band line;
    ''' Nothing if none match.
    ''' </summary>
    Public Function search(ByVal roadID As Integer, ByVal profileID As Integer, ByVal vptype As viewportType, ByVal plotsource As plotSource, ByVal bandID As Integer) As clsARDViewport
        read()
        For Each v As clsARDViewport In vp
            If v.roadID1 = roadID And v.profileNum2 = profileID And v.viewportType4 = vptype And plotsource = v.viewportSource5 Then
                If bandID = v.bandLineNo3 Then
                    Return v
                End If
            End If
        Next
        Return Nothing
    End Function

    Public Function findVp(ByVal handle As Long) As clsARDViewport
        read()
        For Each v As clsARDViewport In vp
            If v.viewPortHandle6 = handle Then Return v
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' GUIDs match ignoring case and surrounding spaces.
    ''' </summary>
    Public Function findVpByGUID(ByVal csdID As String) As clsARDViewport
        read()
        csdID = Trim(UCase(csdID))
        For Each v As clsARDViewport In vp
            If Trim(UCase(v.csdInternlVPGUID)) = csdID Then Return v
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads once and caches. dataRead is set before the file check, so a missing file still counts
    ''' as read and later calls return at once. lastInternalID is never lowered here, so it stays at
    ''' least as high as any ID handed out earlier.
    ''' </summary>
    Public Sub read()
        If dataRead Then Exit Sub
        dataRead = True
        vp.Clear()
        If PBFileExists(fileName()) = False Then Exit Sub
        Dim alllines() As String = System.IO.File.ReadAllLines(fileName)
        For Each s As String In alllines
            If Trim(s) = "" Then Continue For
            Dim a As clsARDViewport = New clsARDViewport
            a.breakString(s)
            vp.Add(a)
            lastInternalID = Math.Max(lastInternalID, a.vpInternalID8)
        Next
    End Sub

    ''' <summary>
    ''' An empty or blank name writes to the default file. The file is overwritten with one line per
    ''' viewport.
    ''' </summary>
    Public Sub write(ByVal specfile As String)
        If Trim(specfile) = "" Then specfile = fileName()
        Dim tempword As List(Of String) = New List(Of String)
        For Each v As clsARDViewport In vp
            tempword.Add(v.makeString())
        Next
        System.IO.File.WriteAllLines(specfile, tempword.ToArray)
    End Sub

    ''' <summary>
    ''' The folder path is joined with no separator added, so newRoadsfolder must end with one.
    ''' </summary>
    Public Function fileName() As String
        Dim temp As String = zdat.filePaths.newRoadsfolder
        Return temp & "views.vp"
    End Function
    
    Public Sub setDrawFlagFalse()
        read()
        For Each v As clsARDViewport In vp
            v.vpCreateCalledOnThisVP = False
        Next
    End Sub


    ''' <summary>
    ''' Switches to model space first. Only viewports flagged since setDrawFlagFalse are drawn, and
    ''' a failure on one does not stop the rest.
    ''' </summary>
    Public Sub drawPolyLinesInModelSpace()
        clsACW.setModelSPace()
        For Each v As clsARDViewport In vp
            If v.vpCreateCalledOnThisVP = True Then
                Try
                v.drawPolyLineInModel()
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub


    ''' <summary>
    ''' Matches each stored viewport, by handle, to the layout that now holds it and records its
    ''' current paper and model geometry. Entries whose handle is found on no layout are dropped
    ''' from vp, unless some layout could not be read, in which case they keep their old layout
    ''' name. The file is not rewritten here; call write to keep the result.
    ''' </summary>
    Public Sub assignLayoutToVP()

        Try
        read()
        Dim activeDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = activeDoc.Database
        Dim activeCAdDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim disabler As New clsIgnoreObjectModify

            Dim acLayoutMgr As LayoutManager = LayoutManager.Current

            'clear cloned VP locations and createcalled
            Dim oldVpLoc As New Dictionary(Of Long, clsARDViewport)
            Dim oldLayoutName As New Dictionary(Of Long, String)
            Dim layoutReadFailed As Boolean = False
            ' Handles must be unique in vp, because Dictionary.Add throws on a repeat and the
            ' outer Catch then ends the method.
            For Each v As clsARDViewport In vp
                oldVpLoc.Add(v.viewPortHandle6, v)
                oldLayoutName.Add(v.viewPortHandle6, v.LayoutName10)
                ' Placeholder layout name. Any entry still carrying it after a complete layout
                ' scan is treated as gone.
                v.LayoutName10 = "__DELETE"
                v.clonedLayoutVPLocation = New clsARDViewport
                v.cloneThisVP = False
            Next

            'loop thru all layouts and extract the positions
            Using lock As DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument()
                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                Dim acLyDict As DBDictionary = DirectCast(acCurDb.LayoutDictionaryId.GetObject(OpenMode.ForRead), DBDictionary)

                For Each layoutEntry As DBDictionaryEntry In acLyDict
                    Try
                    Dim acLayout As Layout = CType(layoutEntry.Value.GetObject(OpenMode.ForRead), Layout)
                    Dim layoutname As String = acLayout.LayoutName
                    Dim processthis As Boolean
                        processthis = True
                    If processthis Then    'this layout
                        Dim VPList = clsACW.getViewports(acCurDb, acLayout.BlockTableRecordId, acTrans)
                        For i = 1 To VPList.Count - 1       'omit first one
                            Dim acViewport = DirectCast(VPList(i).GetObject(OpenMode.ForWrite), Viewport)
                                Try
                                    'check if it in our list of viewports
                                    If oldVpLoc.ContainsKey(acViewport.Handle.Value) Then  'found a viewport in our list
                                        Dim oldvpHandle As clsARDViewport = oldVpLoc(acViewport.Handle.Value)
                                        oldvpHandle.LayoutName10 = layoutname
                                        oldvpHandle.layoutHandle9 = acLayout.Handle.Value
                                        Dim vpNewLoc As clsARDViewport = oldvpHandle.clonedLayoutVPLocation
                                        vpNewLoc.TwistAngle = acViewport.TwistAngle
                                        vpNewLoc.HeightDrawingUnits = acViewport.Height
                                        vpNewLoc.WidthDrawingUnits = acViewport.Width
                                        vpNewLoc.scaleP = acViewport.CustomScale
                                        ' Lower-left corner on paper is the centre minus half the
                                        ' size. For example, centre (200,150), width 100 and
                                        ' height 60 give a corner of (150,120).
                                        vpNewLoc.USERmultiOffsetCornerx = acViewport.CenterPoint.X - acViewport.Width * 0.5
                                        vpNewLoc.USERmultiOffsetCornerY = acViewport.CenterPoint.Y - acViewport.Height * 0.5
                                        vpNewLoc.drawingXModelMiddle = acViewport.ViewTarget.X
                                        vpNewLoc.drawingYModelMiddle = acViewport.ViewTarget.Y
                                        vpNewLoc.vpcentrex = acViewport.ViewCenter.X
                                        vpNewLoc.vpcentrey = acViewport.ViewCenter.Y
                                        ' Only clears the local variable; the data stays reachable
                                        ' through clonedLayoutVPLocation.
                                        vpNewLoc = Nothing
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                        End If
                    Catch ex As Exception
                        layoutReadFailed = True
                    End Try
                    Next
                    acTrans.Commit()
                End Using
            End Using



            Dim temp As List(Of String) = New List(Of String)
            Dim newList As List(Of clsARDViewport) = New List(Of clsARDViewport)    'could just make make list as all vp found on existing layouts. Missing from existing list are ones no longer in use.  But may be hard without handles to maning comparisions over databases
            For Each v As KeyValuePair(Of Long, clsARDViewport) In oldVpLoc
                temp.Add("")
                If layoutReadFailed And Trim(v.Value.LayoutName10) = "__DELETE" Then v.Value.LayoutName10 = oldLayoutName(v.Key)
                If Trim(v.Value.LayoutName10) = "__DELETE" Then
                    temp.Add("Deleted??")
                Else
                    temp.Add(v.Value.LayoutName10)
                    newList.Add(v.Value)
                End If
                temp.Add("GUID " & v.Value.csdInternlVPGUID)
                Dim v1 As clsARDViewport = v.Value.clonedLayoutVPLocation
                temp.Add("Cloned VP")
                temp.Add("Handle " & v.Value.viewPortHandle6)
                temp.Add("Centre " & myUtility.fPbFormat(v1.cenxOnPaper(), 10, 3) & myUtility.fPbFormat(v1.cenyOnPaper(), 10, 3))
                temp.Add("User offset " & myUtility.fPbFormat(v1.userxshiftNOGOOD, 10, 3) & myUtility.fPbFormat(v1.userYShiftNOGOOD, 10, 3))
                temp.Add("Height " & myUtility.fPbFormat(v1.HeightDrawingUnits, 10, 3))
                temp.Add("Width " & myUtility.fPbFormat(v1.WidthDrawingUnits, 10, 3))
                temp.Add("Scale " & myUtility.fPbFormat(v1.scaleP, 10, 3))
                temp.Add("Twist " & myUtility.fPbFormat(fRadToDecDeg(v1.TwistAngle), 10, 3))
                temp.Add("drawing x/y " & myUtility.fPbFormat(v1.drawingXModelMiddle, 10, 3) & myUtility.fPbFormat(v1.drawingYModelMiddle, 10, 3))
                temp.Add("x/y offset  " & myUtility.fPbFormat(v1.xoffset, 10, 3) & myUtility.fPbFormat(v1.yoffset, 10, 3))
                temp.Add("vp centre x/y " & myUtility.fPbFormat(v1.vpcentrex, 10, 3) & myUtility.fPbFormat(v1.vpcentrey, 10, 3))
                temp.Add("internal no " & v.Value.vpInternalID8)
                temp.Add(" csdInternlVPGUID " & v.Value.csdInternlVPGUID)
                temp.Add(" csdLayerNumber " & v.Value.csdLayerNumber7)
                temp.Add(" vpInternalID " & v.Value.vpInternalID8)
                temp.Add(" IDNumberOfPlottingClass " & v.Value.IDNumberOfPlottingClassNOTUSED)
                temp.Add("Layout Stuff")
                temp.Add(" roaddictID " & v.Value.roadID1)
                temp.Add(" profileID " & v.Value.profileNum2)
                temp.Add(" viewportType 1 plan   2  profile  " & v.Value.viewportType4)
                temp.Add(" viewportSource 2 layout  4  manual   " & v.Value.viewportSource5)
                temp.Add("")
                v1 = Nothing
            Next
            ' Only viewports found on a layout remain, unless a layout could not be read.
            vp = newList
            If temp.Count > 0 Then
            End If
            disabler.resetIgnoreSetting()
        Catch ex As Exception
        End Try


    End Sub


    ''' <summary>
    ''' Layout names are compared trimmed and case-insensitively. If no layout matches, or the
    ''' layout has no viewports after the first, the new clsMaxMin is returned without any point
    ''' checked.
    ''' </summary>
    Public Function vpExtents(ByVal specifiedLayout As String) As clsMaxMin
        Dim activeDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = activeDoc.Database
        Dim activeCAdDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim disabler As New clsIgnoreObjectModify
        Dim acLayoutMgr As LayoutManager = LayoutManager.Current
        specifiedLayout = Trim(UCase(specifiedLayout))
        vpExtents = New clsMaxMin
        Using lock As DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                Dim acLyDict As DBDictionary = DirectCast(acCurDb.LayoutDictionaryId.GetObject(OpenMode.ForRead),
                                                       DBDictionary)
                For Each layoutEntry As DBDictionaryEntry In acLyDict
                    Dim acLayout As Layout = CType(layoutEntry.Value.GetObject(OpenMode.ForRead), Layout)
                    Dim layoutname As String = acLayout.LayoutName
                    Dim processthis As Boolean
                    If Trim(UCase(layoutname)) = specifiedLayout Then
                        processthis = True
                    Else
                        processthis = False
                    End If
                    If processthis Then    'this layout
                        Dim VPList = clsACW.getViewports(acCurDb, acLayout.BlockTableRecordId, acTrans)
                        For i = 1 To VPList.Count - 1       'omit first one
                            Dim acViewport = DirectCast(VPList(i).GetObject(OpenMode.ForWrite), Viewport)
                            Dim ext As Teigha.DatabaseServices.Extents3d = acViewport.Bounds.Value
                            vpExtents.checkxy(ext.MinPoint.X, ext.MinPoint.Y)
                            vpExtents.checkxy(ext.MaxPoint.X, ext.MaxPoint.Y)
                        Next
                    End If
                Next
                acTrans.Commit()
            End Using
        End Using
        disabler.resetIgnoreSetting()
    End Function


    ''' <summary>
    ''' A viewport whose GUID is already stored is ignored and keeps its old internal ID. A new one
    ''' gets the next ID: with lastInternalID at 7 it gets 8. Nothing is saved to file here.
    ''' </summary>
    Public Sub addVp(ByVal newvp As clsARDViewport)
        read()
        If findVpByGUID(newvp.csdInternlVPGUID) Is Nothing Then
            vp.Add(newvp)
            lastInternalID += 1
            newvp.vpInternalID8 = lastInternalID
        End If
    End Sub

    ''' <summary>
    ''' Only plan viewports get a layer. The result is the lowest layer number from 1 up that no
    ''' overlapping plan viewport with a layer above 0 already uses. For example, if the overlapping
    ''' viewports use layers 1 and 3, the new one gets 2.
    ''' </summary>
    Public Sub assignLayerIndex(ByVal newvp As clsARDViewport)
        read()
        'tells this UV which layer is should be printed on, and marks that layer as used, at all points in its length by setting the roadname as existing on this layer
        'this routine will set the layer number to be the next available layer to plot the line on, given that sopme other poly lines overop and are already plotted 
        If Not newvp.viewportType4 = viewportType.planDrawing1 Then Exit Sub

        Dim overlappinglist As New List(Of clsARDViewport)

        'find all viewports which overlap Me
        'determine their smallest layerIndex
        Dim foundThis As Boolean = False
        ' Setting -1 before the scan means newvp fails the layer check below, so it never counts
        ' as overlapping itself when it is already in vp.
        newvp.csdLayerNumber7 = -1
        For Each v As clsARDViewport In vp
            If v.csdInternlVPGUID = newvp.csdInternlVPGUID Then
                'found this profile
                foundThis = True
            End If
            If v.viewportType4 = viewportType.planDrawing1 Then 'plan dwgs only
                If v.csdLayerNumber7 > 0 Then   'profile is good (may not be sinxce added from plot profiel1 oro updtateneworadviewport as acwoud layer to -1 and assignindex is only for ones with a layer
                    overlappinglist.Add(v)
                End If
            End If
        Next
        ' A missing viewport only raises a warning; a layer is still assigned.
        If foundThis = False Then
            Dim text As String = moduleGetTxt.GETTEXT(-9999, "Warning. Viewport not found")
            okMessage(text)
        End If
        If overlappinglist.Count = 0 Then   'no poly lines which overlap found
            'assign to layer 1
            Debug.Print(newvp.csdInternlVPGUID)
            newvp.csdLayerNumber7 = 1
        Else
            ' Index 0 is never read. If no overlapping viewport really overlaps, every slot stays
            ' 0 and layer 1 is chosen.
            Dim layerList(100) As Integer   'layer long can go upto 100 until expanded below
            For Each v In overlappinglist
                If v.otherPolyOverlaps(newvp) Then 'only intrested if v overlaps 
                    Dim this As Integer = v.csdLayerNumber7
                    ' Grows the array past any layer number above 100 so the mark below stays in
                    ' range.
                    If this > UBound(layerList) Then
                        ReDim Preserve layerList(this + 100)
                    End If
                    layerList(v.csdLayerNumber7) = 1        'mark llayer as unavailable//in use//crossed

                End If
            Next
            'find first unused layer for newUV
            For i = 1 To UBound(layerList)
                If layerList(i) = 0 Then
                    newvp.csdLayerNumber7 = i
                    Exit For
                End If
            Next
        End If

    End Sub

    Public Sub deleteViewports(ByVal deletelist As List(Of clsARDViewport), ByVal vpindex As Dictionary(Of Integer, clsVportObjID))
        If vpindex Is Nothing Then vpindex = clsACW.indexVP()

        Dim activeDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = activeDoc.Database
        Dim activeCAdDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim disabler As New clsIgnoreObjectModify


        Using lock As DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                For Each v As clsARDViewport In deletelist
                    ' Handles must fit in an Integer, because CInt throws OverflowException for a
                    ' Long above Int32.MaxValue.
                    If vpindex.ContainsKey(CInt(v.viewPortHandle6)) Then
                        Dim temp As clsVportObjID = vpindex(CInt(v.viewPortHandle6))
                        clsACW.deleteVP(temp.layoutObjID, temp.vpObjID, acTrans)
                    End If
                Next
                ' The drawing objects are deleted and committed before the stored entity data is
                ' cleaned up.
                acTrans.Commit()
            End Using
        End Using

        'delete the saving;s from profile exported list
        For Each v As clsARDViewport In deletelist
            ' Only plan viewports have stored entity data to remove.
            If v.viewportType4 = viewportType.planDrawing1 Then
                Dim key As clsAutocadEntities = zdat.dictionaryData.returnENtities(v.csdInternlVPGUID, "", True)
                'note that for plotting code, these are always layout 
                key.layOutName = clsACW.findLayoutName(v.layoutHandle9)
                key.useCurrentPaperSpace = True
                clsACW.createNetLayout(key.layOutName)
                Dim temp As Dictionary(Of String, clsAutocadARDApplication) = key.profileEntitiesVPPlan(v.roadID1, v.vpInternalID8)
                key.deleteKey(temp)
            End If
        Next

        ' Entries not in vp are ignored by Remove. The result is then saved to the default file.
        For i = 0 To deletelist.Count - 1
            vp.Remove(deletelist(i))
        Next
        write("")

    End Sub



End Class
