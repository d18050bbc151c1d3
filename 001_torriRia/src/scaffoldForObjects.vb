' Option Compare Text makes the string = and Mid comparisons below case-insensitive, though
' Dictionary lookups keep their own ordinal comparer. The code places label objects either into a
' paper-space plan viewport or into model space. clsScaffoldforObjects is set up by initialise and
' setupvp, which pick the entity cache and partial key and gather the entities already drawn under
' that key. draw is then called per label to move it into drawing coordinates and collect its
' object collections in plotting. plottoVP or plottomodelspace then draws them, deletes leftover
' older entities and saves. clsScaffoldPlot does the same in one call, clsScreenWorld maps between
' world and screen coordinates, and clsNearCodeLine sorts candidate lines by absolute offset.
Option Compare Text

Imports ardAssemblyOne
Imports devDept.Geometry
Imports RoadsDrainsCommunicator


Public Class clsScaffoldforObjects

    ''' <summary>
    ''' A blank value means no layer cloning. setupvp sets it to "USEIT" for plan viewports drawn to
    ''' a viewport, draw only calls returnLayers when it is non-blank, and cloneLayers replaces it
    ''' with the real prefix.
    ''' </summary>
    Public LAYERPREFIX As String
    ''' <summary>
    ''' Key prefix used to gather existing entities from the cache; setupvp takes it from DATAcLASS
    ''' unless a non-blank specifypartKey overrides it.
    ''' </summary>
    Public PARTIALkEY As String
    ''' <summary>
    ''' True only after setupvp gets a viewport of type planDrawing1; it decides whether plottoVP or
    ''' plottomodelspace does the drawing.
    ''' </summary>
    Public ISpAPER As Boolean
    ''' <summary>
    ''' SINv and COSv hold the sine and cosine of the viewport twist angle set by setupvp and are
    ''' read by rotate; scalev is the object scale rotate hands on to addLabel.
    ''' </summary>
    Public COSv, SINv, scalev As Double
    Public DATAcLASS As clsDictionaryDraw
    ''' <summary>
    ''' Layers reported by the style via returnLayers; cloneLayers fills in each newName before
    ''' cloning.
    ''' </summary>
    Public currentlist As New List(Of clsMatchedStrings)
    ''' <summary>
    ''' Entities already in the cache whose keys match PARTIALkEY. Keys that are redrawn are
    ''' removed, and whatever is left is deleted as stale.
    ''' </summary>
    Public usedAlready As Dictionary(Of String, clsAutocadARDApplication)
    Public PLOTSCALE As Double
    ''' <summary>
    ''' Output of rotate: the label position in the coordinates it is finally drawn in.
    ''' </summary>
    Public DRAWPOSX, DRAWPOSY As Double
    Public FINALx, FINALy As Double
    Public vp As List(Of clsARDViewport)
    Public thecache As clsAutocadEntities
    ''' <summary>
    ''' Collections gathered across many draw calls until a plot method draws them.
    ''' </summary>
    Public plotting As List(Of clsMyObjectCollection)
    Public partialKeyClass As iPartialKey
    ''' <summary>
    ''' Read from stored defaults in the constructor; rotate multiplies the viewport scale by it.
    ''' </summary>
    Dim unitsadjust As Double
    ''' <summary>
    ''' Model-space cache fixed at construction, used by findAndStoreEdits even when thecache points
    ''' at a viewport.
    ''' </summary>
    Dim modelCache As clsAutocadEntities

    ''' <summary>
    ''' Clears stored edits on every cached entity belonging to this label, so the label is redrawn
    ''' without them; entries not found in the cache are skipped.
    ''' </summary>
    Sub removeEdits(labelkey As clsDictionaryDraw, plotStyleClass As clsPlotDrawAllItems)

        For Each oneText In plotStyleClass.FORMeNTRIES

            Dim lookupKey As String = labelkey.makeLookUpKey(oneText.uniqueID)
            Dim ar As clsAutocadARDApplication

            ar = thecache.returnOneBucket(lookupKey)
            If ar Is Nothing Then
            Else
                ar.dictionaryDataAndKey.removeedits()
            End If

        Next
    End Sub

    ''' <summary>
    ''' Runs for plan viewports drawn to a viewport only. For each form entry it looks up the
    ''' model-space entity of the same label, stamps it with the model scale, and stores its data in
    ''' otherLocationEdit under the viewport's partial key plus the entry ID.
    ''' </summary>
    Sub findAndStoreEdits(vp As clsARDViewport, labelKey As clsDictionaryDraw, plotStyleClass As clsPlotDrawAllItems, modelscale As Double)

        ' Cleared first, so a call that exits early leaves no entries from a previous label.
        plotStyleClass.otherLocationEdit.Clear()

        If vp Is Nothing Then
            Exit Sub
        Else
            If vp.viewportType4 = viewportType.planDrawing1 And vp.destination = drawLocation.aviewPort Then
            Else
                Exit Sub
            End If
        End If

        Dim modelKeyStart As String = labelKey.makeKeyMODEL()
        Dim partialKeyStart As String = labelKey.makeLookUpKeyNoitemUniqueID()

        For Each oneText In plotStyleClass.FORMeNTRIES

            ' Model key prefix, then the entry's uniqueID, then a trailing "|" separator, matching
            ' how keys are looked up in modelCache.
            Dim lookupKey As String = modelKeyStart & oneText.uniqueID & "|"
            Dim ar As clsAutocadARDApplication

            ar = modelCache.returnOneBucket(lookupKey)
            If ar Is Nothing Then
            Else
                ar.modelspaceScale = modelscale
                ar.dictionaryDataAndKey.modelSpaceScale = modelscale

                lookupKey = partialKeyStart & oneText.uniqueID & "|"
                plotStyleClass.otherLocationEdit.Add(lookupKey, ar.dictionaryDataAndKey)

            End If

        Next

    End Sub


    ''' <summary>
    ''' Per-label pipeline whose order matters: read the position and style, drop labels outside the
    ''' viewport or on the delete list, fill the style, transform the position, gather edits, then
    ''' let addLabel build collections that are appended to plotting.
    ''' </summary>
    Sub draw(item As TorriRia.IlabelsPlot, oneVp As clsARDViewport, modelspaceScale As Double, removeEditsFromLabel As Boolean,
             moreSettings As clsPlotSettings99, tslope As clsSurfaceSlope, labelKey As clsDictionaryDraw, checkInside As Boolean)

        Dim plotlist As New List(Of clsMyObjectCollection)
        Dim x1, y1, bearing, slopeBearing As Double
        Dim plotStyleClass As clsPlotDrawAllItems
        Dim oangle As Double

        item.returnXYetc(x1, y1, bearing, oangle, plotStyleClass)

        If Trim(LAYERPREFIX) = "" Then
        Else
            plotStyleClass.returnLayers(currentlist)
        End If

        ' inVP is tested with the model coordinates, before rotate moves them into paper space.
        If checkInside AndAlso inVP(x1, y1, oneVp) = False Then Exit Sub

        'this is only really for a text.  A text cannot have properties replaced yet, so the drawing will have several text
        'and you can delete individual words.
        If zdat.labelsdelete.deleteDrawFlag = deleteDrawFlags.ignore Then
            ' When the delete flag is set to ignore, a label whose partial key is on the delete
            ' list is not drawn at all.
            Dim lookupKey As String = labelKey.makeLookUpKeyNoitemUniqueID
            If zdat.labelsdelete.delete.Contains(lookupKey) Then Exit Sub
        End If

        item.fillStyleWithItems()

        ' Sets DRAWPOSX, DRAWPOSY and scalev, which addLabel reads below.
        rotate(x1, y1, oneVp, modelspaceScale)

        ' The twist is added for any non-null viewport, whatever its type, unlike adjustbearforvp
        ' which adds it only for plan viewports.
        slopeBearing = oangle
        If oneVp Is Nothing Then
        Else
            slopeBearing = slopeBearing + oneVp.TwistAngle
        End If

        ' Must come before removeEdits and addLabel so the model-space edits are in
        ' otherLocationEdit when the label is built.
        findAndStoreEdits(oneVp, labelKey, plotStyleClass, modelspaceScale)

        If removeEditsFromLabel Then removeEdits(labelKey, plotStyleClass)
        plotStyleClass.addLabel(plotlist, DRAWPOSX, DRAWPOSY, slopeBearing, scalev, labelKey, thecache, moreSettings)

        If plotlist.Count = 0 Then
            Debug.Print("nothing")
        End If

        plotting.AddRange(plotlist)
    End Sub

    ''' <summary>
    ''' Always leaves vp holding at least one viewport; a null argument adds a new default viewport
    ''' instead.
    ''' </summary>
    Sub initialise(dvp As clsARDViewport)
        vp = New List(Of clsARDViewport)
        If dvp Is Nothing Then
            Dim fakevp As New clsARDViewport
            vp.Add(fakevp)
        Else
            vp.Add(dvp)
        End If
    End Sub

    Sub initialise(dvp As List(Of clsARDViewport))
        If dvp Is Nothing Then
            vp = New List(Of clsARDViewport)
            Dim fakevp As New clsARDViewport
            vp.Add(fakevp)
        Else
            ' The caller's list itself is stored, so later changes to it are seen here.
            vp = dvp
        End If
    End Sub


    ''' <summary>
    ''' Chooses the cache and partial key for a run and collects the entities already drawn under
    ''' that key. A null viewport or a non-plan destination uses the model cache; a plan viewport
    ''' drawn to a viewport uses that viewport's own cache in its paper-space layout.
    ''' </summary>
    Sub setupvp(tv As clsARDViewport, specifypartKey As String, dataholder As clsDataHolder)

        Dim fullListOfKeys As String

        ' In this branch plotting and currentlist are left as they are; only the non-null branch
        ' clears them.
        If tv Is Nothing Then
            thecache = zdat.dictionaryData.returnENtities("_MODEL_", "", False)

            DATAcLASS = partialKeyClass.PartialKey(tv, dataholder)
            PARTIALkEY = DATAcLASS.makePartialKey
            If Trim(specifypartKey) = "" Then
            Else
                PARTIALkEY = specifypartKey
            End If

            usedAlready = thecache.matchKeyListAlignAnnotate(PARTIALkEY)

            fullListOfKeys = "c:\temp\checkPipeObjCreation.txt"
            ' When the marker file exists, the gathered keys are written out for checking.
            If PBFileExists(fullListOfKeys) Then

                listPartKey(PARTIALkEY, usedAlready)
            End If

            ISpAPER = False
        Else
            LAYERPREFIX = ""
            plotting.Clear()
            If tv.viewportType4 = viewportType.planDrawing1 And tv.destination = drawLocation.aviewPort Then
                LAYERPREFIX = "USEIT"
                ' The viewport's internal GUID selects its own entity cache, bound to its layout
                ' and to the current paper space.
                thecache = zdat.dictionaryData.returnENtities(tv.csdInternlVPGUID, "", False)

                thecache.layOutName = tv.LayoutName10
                thecache.useCurrentPaperSpace = True

                DATAcLASS = partialKeyClass.PartialKey(tv, dataholder)
                PARTIALkEY = DATAcLASS.makePartialKey

                If Trim(specifypartKey) = "" Then
                Else
                    PARTIALkEY = specifypartKey
                End If

                usedAlready = thecache.matchKeyListAlignAnnotate(PARTIALkEY)

                fullListOfKeys = "c:\temp\checkPipeObjCreation.txt"
                If PBFileExists(fullListOfKeys) Then

                    listPartKey(PARTIALkEY, usedAlready)

                End If

            Else
                DATAcLASS = partialKeyClass.PartialKey(Nothing, dataholder)
                PARTIALkEY = DATAcLASS.makePartialKey()
                thecache = zdat.dictionaryData.returnENtities("_MODEL_", "", False)

                If Trim(specifypartKey) = "" Then
                Else
                    PARTIALkEY = specifypartKey
                End If

                usedAlready = thecache.matchKeyListAlignAnnotate(PARTIALkEY)

                fullListOfKeys = "c:\temp\checkPipeObjCreation.txt"
                If PBFileExists(fullListOfKeys) Then

                    listPartKey(PARTIALkEY, usedAlready)

                End If

            End If

            currentlist.Clear()
            ISpAPER = False
            ' ISpAPER follows the viewport type alone, so a plan viewport with another destination
            ' still goes through plottoVP while using the model cache chosen above.
            If tv.viewportType4 = viewportType.planDrawing1 Then
                ISpAPER = True
                ' Math.Sin and Math.Cos take radians, so TwistAngle must be in radians here.
                SINv = Math.Sin(tv.TwistAngle)
                COSv = Math.Cos(tv.TwistAngle)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes a diagnostic list of the gathered keys to a text file and opens it. An entry is
    ''' flagged when its data key does not start with partKey or differs from the dictionary key it
    ''' is stored under.
    ''' </summary>
    Sub listPartKey(partKey As String, usedAlready As Dictionary(Of String, clsAutocadARDApplication))

        Dim words As New List(Of String)

        words.Add("")
        words.Add("Part Key " & partKey)
        words.Add("=========================")
        words.Add("")

        Dim lenKey = Len(partKey)
        Dim lstring As String

        For Each item In usedAlready
            words.Add("Key " & item.Key)

            lstring = item.Value.dictionaryDataAndKey.makeKey

            ' Compares only the first Len(partKey) characters. For partKey "A|B|" (4 characters)
            ' and data key "A|B|7|", "A|B|" matches and nothing is flagged.
            If Mid(lstring, 1, lenKey) = partKey Then
            Else
                words.Add("Part Key/Data")
                words.Add(partKey)
                words.Add(lstring)
            End If

            If lstring = item.Key Then
            Else
                words.Add("Data key NO MATCH  " & lstring)

            End If
            words.Add("")

        Next

        System.IO.File.WriteAllLines("C:\temp\usedAlready.txt", words)
        Call displayFile("C:\temp\usedAlready.txt")

    End Sub

    ''' <summary>
    ''' Returns False only when the viewport has a boundary polygon and the point lies outside it; a
    ''' null viewport or a missing polygon accepts every point.
    ''' </summary>
    Public Function inVP(x As Double, y As Double, vp As clsARDViewport) As Boolean
        If vp Is Nothing Then Return True

        If vp.ptInPoly Is Nothing Then
        Else

            If vp.ptInPoly.InPoly(x, y) Then
            Else
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Starts at zero, takes the surface text angle only when the style has a slope and a slope is
    ''' given, then adds the twist of any non-null viewport. For example, textangle 0.5 with twist
    ''' 0.2 gives 0.7.
    ''' </summary>
    Function returnSlopeBearing(vp As clsARDViewport, tslope As clsSurfaceSlope, plotStyleClass As clsPlotDrawAllItems) As Double

        returnSlopeBearing = 0.0#


        If plotStyleClass.hasslope Then
            If tslope Is Nothing Then
            Else
                returnSlopeBearing = tslope.textangle
            End If
        End If

        If vp Is Nothing Then
        Else
            returnSlopeBearing = returnSlopeBearing + vp.TwistAngle
        End If

    End Function

    ''' <summary>
    ''' The twist is added only for plan viewports; the bearing then always goes through FixBearing.
    ''' </summary>
    Sub adjustbearforvp(vp As clsARDViewport, ByRef bearing As Double)

        If vp Is Nothing Then
        Else
            If vp.viewportType4 = viewportType.planDrawing1 Then

                bearing = bearing + vp.TwistAngle
            Else
            End If
        End If

        Call FixBearing(bearing)

    End Sub


#Disable Warning IDE1006
    ''' <summary>
    ''' For plan viewports it rotates the model point about the viewport's model centre using SINv
    ''' and COSv, scales it by unitsadjust times the viewport scale, and shifts it by the viewport
    ''' offsets. Otherwise the point is left as is and the caller's scale is kept.
    ''' </summary>
    Sub rotate(x As Double, y As Double, vp As clsARDViewport, objectScaling As Double)
#Enable Warning IDE1006
        If vp Is Nothing Then
            DRAWPOSX = x
            DRAWPOSY = y
            scalev = objectScaling

        Else
            If vp.viewportType4 = viewportType.planDrawing1 Then

                ' Relies on setupvp having set SINv and COSv for this same viewport; the result is
                ' read back from FINALx and FINALy.
                sPBRotateAboutPt(SINv, COSv, vp.drawingXModelMiddle, vp.drawingYModelMiddle, unitsadjust * vp.scaleP, x, y, FINALx, FINALy)

                DRAWPOSX = FINALx + vp.xoffset
                DRAWPOSY = FINALy + vp.yoffset

                ' The scale is fixed at 1 in paper space instead of objectScaling.
                scalev = 1.0#

            Else
                DRAWPOSX = x
                DRAWPOSY = y
                scalev = objectScaling
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only for paper-space runs with a non-blank prefix.
    ''' </summary>
    Sub cloneLayers(vp As clsARDViewport)

        If ISpAPER Then
        Else
            Exit Sub
        End If
        If Trim(LAYERPREFIX) = "" Then
        Else
            ' The viewport's layer number goes into DATAcLASS before layerPrefixKey is called, so
            ' the prefix is built for this viewport.
            DATAcLASS._VPLayerID22.text = vp.csdLayerNumber7

            LAYERPREFIX = layerPrefixKey(DATAcLASS)
            For Each oneOLayer In currentlist
                ' The prefix is trimmed but the old name is not. If layerPrefixKey returns "X_", a
                ' layer named "ROAD" becomes "X_ROAD".
                oneOLayer.newName = Trim(LAYERPREFIX) & oneOLayer.oldName
            Next
            Call clsACW.cloneLayer(currentlist)
        End If

    End Sub

    ''' <summary>
    ''' Paper-space counterpart of plottomodelspace. Every key that is redrawn is removed from
    ''' usedAlready, so only entities from earlier runs that were not drawn again remain to be
    ''' deleted.
    ''' </summary>
    Sub plottoVP()
        Dim usedKey As String
        If ISpAPER Then


            For Each item In plotting
                usedKey = item.dictionaryData.makeKey
                ' This has to happen before deleteKey, or the new drawing would be deleted. With
                ' usedAlready holding K1, K2 and K3 and plotting redrawing K1 and K3, only K2 is
                ' deleted.
                If usedAlready.ContainsKey(usedKey) Then
                    usedAlready.Remove(usedKey)
                End If
            Next

            ' The shared flag is raised around the drawing so the program's own drawing events are
            ' ignored.
            softwareDrawingIgnoreEvents = True

            thecache.drawWithDictionary(plotting)
            thecache.deleteKey(usedAlready)
            thecache.saveENtities()
            ' plotting is emptied here, whereas plottomodelspace keeps it.
            plotting.Clear()

            softwareDrawingIgnoreEvents = False
        End If

    End Sub

    ''' <summary>
    ''' Model-space run: it draws plotting, deletes stale keys and saves, but only when not in paper
    ''' space and a cache has been set.
    ''' </summary>
    Sub plottomodelspace() 'for points and nodes

#Disable Warning IDE0059 ' Unnecessary assignment of a value
        Dim usedKey As String = ""
#Enable Warning IDE0059 ' Unnecessary assignment of a value

        If ISpAPER Then

        Else
            If thecache Is Nothing Then
            Else
                For Each item In plotting
                    usedKey = item.dictionaryData.makeKey
                    If usedAlready.ContainsKey(usedKey) Then
                        usedAlready.Remove(usedKey)
                    End If
                Next

                softwareDrawingIgnoreEvents = True

                thecache.drawWithDictionary(plotting)
                thecache.deleteKey(usedAlready)
                thecache.saveENtities()

                softwareDrawingIgnoreEvents = False

                ' plotting is still filled at this point, so when the marker file exists each
                ' collection's partial key, full key, data and block, text and polyline counts can
                ' be listed.
                Dim modelPointstoTest As String = "c:\temp\checkPipeObjCreation.txt"
                If PBFileExists(modelPointstoTest) Then

                    Dim completeKey As String
                    Dim words As New List(Of String)
                    Dim tworkingKey As New List(Of String)

                    For Each item In plotting
                        Dim partKey = item.dictionaryData.makePartialKey()
                        Dim lenKey = Len(partKey)
                        completeKey = item.dictionaryData.makeKey

                        ' Flags a collection whose full key does not start with its own partial
                        ' key.
                        If Mid(completeKey, 1, lenKey) = partKey Then
                        Else
                            words.Add("PartKey/FullKey")
                            words.Add(partKey)
                            words.Add(completeKey)
                        End If

                        words.Add("P " & partKey)

                        words.Add("F " & completeKey & "b=" & item.blocks.Count & " t=" & item.text.Count & " p=" & item.polylines.Count)
                        words.Add("D " & item.dictionaryData.makeString)
                        words.Add("")
                    Next

                    System.IO.File.WriteAllLines("C:\temp\objectCreate.txt", words)
                    Call displayFile("C:\temp\objectCreate.txt")

                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates empty plotting and usedAlready so the plot methods work even before setupvp. The
    ''' model cache is fetched once here, without the third argument in the alternative build.
    ''' </summary>
    Sub New()
        unitsadjust = zdat.myDefaults.defaultDub(1000, 1)
        plotting = New List(Of clsMyObjectCollection)
        usedAlready = New Dictionary(Of String, clsAutocadARDApplication)

#If TARGET_VER <> "GstarCAD" Then
        modelCache = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
#Else
        modelCache = zdat.dictionaryData.returnENtities("_MODEL_", "", )
#End If
    End Sub

    ''' <summary>
    ''' Appends this scaffold's plotting to the given list, not the other way round; a null list is
    ''' ignored.
    ''' </summary>
    Sub copyToPlotting(otherplot As List(Of clsMyObjectCollection))

        If otherplot Is Nothing Then
        Else
            otherplot.AddRange(plotting)
        End If

    End Sub

End Class


''' <summary>
''' Draws precomputed label variables in one pass, with no viewport transform.
''' </summary>
Public Class clsScaffoldPlot


    ''' <summary>
    ''' Builds each label with a fresh empty cache, then, when drawToModel is set, draws into model
    ''' space. A full redraw gathers the entities matching partkey into zdat.alreadyPlottedGlobal
    ''' first and deletes the ones not redrawn; a single-item draw only adds and does not save.
    ''' </summary>
    Sub drawOjectLabels(plotlist As List(Of clsObjectPlotVariables), drawToModel As Boolean, singleItemDraw As Boolean, partkey As String)
        Dim plottingTOthisCollection As New List(Of clsMyObjectCollection)
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99()

        Dim thecache As New clsAutocadEntities()

        Dim plotStyleClass As clsPlotDrawAllItems

        For Each item In plotlist
            plotStyleClass = item.labelStyle
            ' The per-item variables are set on the style object, so items sharing one style take
            ' turns overwriting it before each addLabel.
            plotStyleClass.plotVar = item.plotVar
            Dim plotlist2 As New List(Of clsMyObjectCollection)

            plotStyleClass.addLabel(plotlist2, item.x1, item.y1, item.rotate, item.scale, item.dictDraw,
                                thecache, moreSettings)
            plottingTOthisCollection.AddRange(plotlist2)
        Next

        If drawToModel Then

#If TARGET_VER <> "GstarCAD" Then
            Dim thecache3 As clsAutocadEntities = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
#Else
            Dim thecache3 As clsAutocadEntities = zdat.dictionaryData.returnENtities("_MODEL_", "", )
#End If
            If singleItemDraw Then
            Else
                ' Gathered before drawing, so the list holds only entities that existed before
                ' this call.
                zdat.alreadyPlottedGlobal = thecache3.matchKeyListAlignAnnotate(partkey)
            End If

            thecache3.drawWithDictionary(plottingTOthisCollection)

            If singleItemDraw Then
            Else

                For Each item In plottingTOthisCollection
                    Dim usedKey = item.dictionaryData.makeKey

                    If zdat.alreadyPlottedGlobal.ContainsKey(usedKey) Then
                        zdat.alreadyPlottedGlobal.Remove(usedKey)
                    End If
                Next

                thecache3.deleteKey(zdat.alreadyPlottedGlobal)
                thecache3.saveENtities()
            End If

            ' The drawing is refreshed whenever drawToModel is set, including single-item draws.
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If

    End Sub

    ''' <summary>
    ''' Same as the other overload, but the caller's cache is used both to build and to draw, and
    ''' the caller's dictionary of earlier entities is used. When that dictionary is null an empty
    ''' one is used, so nothing is deleted.
    ''' </summary>
    Sub drawOjectLabels(plotlist As List(Of clsObjectPlotVariables), drawToModel As Boolean, singleItemDraw As Boolean, alreadyPlottedGlobal As Dictionary(Of String, clsAutocadARDApplication), thecache As clsAutocadEntities, resetEdits As Boolean)
        Dim plottingTOthisCollection As New List(Of clsMyObjectCollection)
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99()

        If alreadyPlottedGlobal Is Nothing Then alreadyPlottedGlobal = New Dictionary(Of String, clsAutocadARDApplication)

        ' Edits are cleared for every label before any label is built, so none of them pick up old
        ' edits.
        If resetEdits Then
            For Each oneLabel In plotlist
                removeEdits(oneLabel.dictDraw, oneLabel.labelStyle, thecache)
            Next
        End If

        Dim plotStyleClass As clsPlotDrawAllItems
        For Each item In plotlist
            plotStyleClass = item.labelStyle
            plotStyleClass.plotVar = item.plotVar
            Dim plotlist2 As New List(Of clsMyObjectCollection)

            plotStyleClass.addLabel(plotlist2, item.x1, item.y1, item.rotate, item.scale, item.dictDraw,
                                    thecache, moreSettings)
            plottingTOthisCollection.AddRange(plotlist2)
        Next

        If drawToModel Then

            thecache.drawWithDictionary(plottingTOthisCollection)

            If singleItemDraw Then
            Else

                For Each item In plottingTOthisCollection
                    Dim usedKey = item.dictionaryData.makeKey

                    If alreadyPlottedGlobal.ContainsKey(usedKey) Then
                        alreadyPlottedGlobal.Remove(usedKey)
                    End If
                Next

                thecache.deleteKey(alreadyPlottedGlobal)
                thecache.saveENtities()
            End If

            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If

    End Sub


    ''' <summary>
    ''' Clears stored edits on each of the label's cached entities found in the given cache; entries
    ''' that are not found are skipped.
    ''' </summary>
    Sub removeEdits(labelkey As clsDictionaryDraw, plotStyleClass As clsPlotDrawAllItems, thecache As clsAutocadEntities)

        For Each oneText In plotStyleClass.FORMeNTRIES

            Dim lookupKey As String = labelkey.makeLookUpKey(oneText.uniqueID)
            Dim ar As clsAutocadARDApplication

            ar = thecache.returnOneBucket(lookupKey)
            If ar Is Nothing Then
            Else
                ar.dictionaryDataAndKey.removeedits()
            End If

        Next
    End Sub

End Class

''' <summary>
''' Keeps a linear map for each axis, screen = a*world + b for x and c*world + d for y, built from
''' two matching point pairs.
''' </summary>
Public Class clsScreenWorld

    Dim a, b, c, d As Double
    Dim x1, y1, x2, y2 As Double
    Dim wX1, wY1, wX2, wY2 As Double

    ''' <summary>
    ''' Precondition: wX1 must differ from wX2 and wY1 from wY2, or the Double division gives
    ''' infinity or NaN instead of throwing. For screen x 0 and 800 against world 100 and 500, a =
    ''' -800/-400 = 2 and b = 0 - 200 = -200, so world 300 maps to 400. actualVE is not set by this
    ''' overload.
    ''' </summary>
    Public Sub setUpScaling(sx1 As Double, sy1 As Double, sx2 As Double, sy2 As Double,
                        wwX1 As Double, wwY1 As Double, wwX2 As Double, wwY2 As Double, ByRef actualVE As Double)


        x1 = sx1
        y1 = sy1
        x2 = sx2
        y2 = sy2
        wX1 = wwX1
        wY1 = wwY1
        wX2 = wwX2
        wY2 = wwY2

        a = (x1 - x2) / (wX1 - wX2)
        b = x1 - (a * wX1)
        c = (y1 - y2) / (wY1 - wY2)
        d = y1 - (c * wY1)

        'the math is correct for a function. which always has a y value for any x value
        'here though, you are putting points into a function, and it doesn't forever have an answer
        'so discout the chainage calc
        'it is the y = c * x + d type equation.  if you are putting in X, you always get Y (unless dealing with vertical)
        'if you are putting in Y, you sometimes get X, but get a negative sign on the root for XMin and a positive sign on the root
        'for XMax.  If you are concerned with passing through Chainage, then discard that line

    End Sub

    ''' <summary>
    ''' The bottom-left pixel (0, Height) and top-right pixel (Width, 0) are projected onto the
    ''' plane, and these plane coordinates are mapped onto the given world rectangle.
    ''' </summary>
    Public Sub setUpScaling(eyeShotCtrl As devDept.Eyeshot.ViewportLayout, plane As devDept.Geometry.Plane,
                        wwX1 As Double, wwY1 As Double, wwX2 As Double, wwY2 As Double, ByRef actualVE As Double)

        Dim pt1 As New Point(0, eyeShotCtrl.Height - 0)
        Dim pt2 As New Point(eyeShotCtrl.Width - 0, 0)

        Dim x1, y1, x2, y2 As Double
        Dim sp2 As New Point3D
        eyeShotCtrl.ScreenToWorld(pt1, plane, sp2)
        x1 = sp2.X
        y1 = sp2.Y
        eyeShotCtrl.ScreenToWorld(pt2, plane, sp2)
        x2 = sp2.X
        y2 = sp2.Y

        setUpScaling(x1, y1, x2, y2, wwX1, wwY1, wwX2, wwY2, actualVE)

    End Sub

    ''' <summary>
    ''' The y range is stretched so that bottomYValue and topyValue land at the margins. With Height
    ''' 500, margins of 50 and values 10 to 20, the span is 10*500/400 = 12.5 and the start is 10 -
    ''' 12.5*50/500 = 8.75, giving 8.75 to 21.25 over the full height.
    ''' </summary>
    Public Sub setUpScaling(eyeShotCtrl As devDept.Eyeshot.ViewportLayout, plane As devDept.Geometry.Plane,
                        pixelFromTop As Integer, topyValue As Double, pixelFromBottom As Integer, bottomYValue As Double,
                        wwX1 As Double, wwX2 As Double, ByRef actualVE As Double)

        Dim pt1 As New Point(0, eyeShotCtrl.Height - 0)
        Dim pt2 As New Point(eyeShotCtrl.Width - 0, 0)

        Dim x1, y1, x2, y2 As Double
        Dim sp2 As New Point3D
        eyeShotCtrl.ScreenToWorld(pt1, plane, sp2)
        x1 = sp2.X
        y1 = sp2.Y
        eyeShotCtrl.ScreenToWorld(pt2, plane, sp2)
        x2 = sp2.X
        y2 = sp2.Y

        Dim yScaleAStart, yAstart1, wY1, wY2 As Double

        yScaleAStart = (topyValue - bottomYValue) * (eyeShotCtrl.Height - 0) / (eyeShotCtrl.Height() - 0 - pixelFromTop - pixelFromBottom)
        yAstart1 = bottomYValue - (yScaleAStart * pixelFromBottom) / (eyeShotCtrl.Height - 0)
        wY1 = yAstart1
        wY2 = wY1 + yScaleAStart

        setUpScaling(x1, y1, x2, y2, wwX1, wY1, wwX2, wY2, actualVE)

    End Sub


    ''' <summary>
    ''' When verticalExag is above 0.1 the top value comes from the x scale. With x 0 to 1000 over
    ''' Width 500, xscale is 2, and an inner height of 400 at exaggeration 10 gives a y span of 80,
    ''' so bottom 10 gives top 90. adjustMax only ever raises topyValue.
    ''' </summary>
    Public Sub setUpScaling(eyeShotCtrl As devDept.Eyeshot.ViewportLayout, plane As devDept.Geometry.Plane,
                        pixelFromTop As Integer, topyValue As Double, pixelFromBottom As Integer, bottomYValue As Double,
                        wwX1 As Double, wwX2 As Double, verticalExag As Double, adjustMax As Boolean, ByRef actualVE As Double)

        Dim pt1 As New Point(0, eyeShotCtrl.Height - 0)
        Dim pt2 As New Point(eyeShotCtrl.Width - 0, 0)

        Dim x1, y1, x2, y2 As Double
        Dim sp2 As New Point3D
        eyeShotCtrl.ScreenToWorld(pt1, plane, sp2)
        x1 = sp2.X
        y1 = sp2.Y
        eyeShotCtrl.ScreenToWorld(pt2, plane, sp2)
        x2 = sp2.X
        y2 = sp2.Y

        Dim xscale, yscale, usedYValue As Double
        If verticalExag > 0.1F Then
            xscale = (wwX2 - wwX1) / eyeShotCtrl.Width
            yscale = xscale * (eyeShotCtrl.Height - 0 - pixelFromTop - pixelFromBottom) / verticalExag
            If adjustMax Then
                usedYValue = bottomYValue + yscale
                If usedYValue > topyValue Then topyValue = usedYValue
            Else
                topyValue = bottomYValue + yscale
            End If
        End If


        Dim yScaleAStart, yAstart1, wY1, wY2, actualAdjust, vertCorrection As Double

        yScaleAStart = (topyValue - bottomYValue) * (eyeShotCtrl.Height - 0) / (eyeShotCtrl.Height() - 0 - pixelFromTop - pixelFromBottom)
        yAstart1 = bottomYValue - (yScaleAStart * pixelFromBottom) / (eyeShotCtrl.Height - 0)
        wY1 = yAstart1
        wY2 = wY1 + yScaleAStart

        setUpScaling(x1, y1, x2, y2, wwX1, wY1, wwX2, wY2, actualVE)


        ' The exaggeration actually achieved is x world per pixel divided by y world per pixel. In
        ' the example above this is 2 / (100/500) = 10, and it is lower when adjustMax kept a
        ' higher top.
        vertCorrection = (wY2 - wY1) / (eyeShotCtrl.Height - 0)
        actualAdjust = (wwX2 - wwX1) / (eyeShotCtrl.Width - 0)
        actualVE = actualAdjust / vertCorrection

    End Sub

    Public Function world2ScreenX(X As Double) As Double
        world2ScreenX = a * X + b
    End Function

    Public Function world2Screeny(Y As Double) As Double
        world2Screeny = c * Y + d
    End Function

    ''' <summary>
    ''' These invert the forward maps and divide by a and c, so they need a non-zero slope.
    ''' </summary>
    Public Function screen2WorldX(x As Double) As Double
        screen2WorldX = (x - b) / a
    End Function

    Public Function screen2WorldY(y As Double) As Double
        screen2WorldY = (y - d) / c
    End Function

    ''' <summary>
    ''' The pixel is shifted by (1, 2) before it is projected onto the plane, then the inverse map
    ''' turns plane coordinates into world values.
    ''' </summary>
    Public Sub convertScreenPixelToWorld(eyeShotCtrl As devDept.Eyeshot.ViewportLayout, vPlane As devDept.Geometry.Plane, x As Integer, y As Integer, ByRef worldx As Double, ByRef worldy As Double)

        Dim pt1 As New Point(x + 1, y + 2)
        Dim pt2 As New Point3D
        eyeShotCtrl.ScreenToWorld(pt1, vPlane, pt2)
        worldx = screen2WorldX(pt2.X)
        worldy = screen2WorldY(pt2.Y)

    End Sub

    ''' <summary>
    ''' Both fractions are measured from the top: pixelFromBottom is the height times (1 -
    ''' botFract), so Height 500 with botFract 0.9 gives 50. CInt rounds half to even.
    ''' </summary>
    Public Sub percent2Pixels(eyeShot As devDept.Eyeshot.ViewportLayout,
         topFract As Double, botFract As Double,
         ByRef pixelFromTop As Integer, ByRef pixelFromBottom As Integer)

        pixelFromTop = CInt(topFract * (eyeShot.Height - 0))
        pixelFromBottom = CInt((eyeShot.Height - 0) * (1.0 - botFract))

    End Sub

    ''' <summary>
    ''' Inverse of percent2Pixels; the / operator divides as floating point, so fractions are not
    ''' truncated.
    ''' </summary>
    Public Sub pixels2Percent(eyeShot As devDept.Eyeshot.ViewportLayout,
    pixelFromTop As Integer, pixelFromBottom As Integer,
    ByRef topFract As Double, ByRef botFract As Double)

        topFract = pixelFromTop / (eyeShot.Height - 0)
        botFract = 1.0 - (pixelFromBottom / (eyeShot.Height - 0))

    End Sub

End Class


Public Class clsSectionList

    Public sects As New List(Of sectionTYPEQZ)

    Public Sub New()

        sects = New List(Of sectionTYPEQZ)

    End Sub

End Class


''' <summary>
''' One candidate code line near a point, sortable so that the nearest comes first.
''' </summary>
Public Class clsNearCodeLine
    Implements IComparable

    ''' <summary>
    ''' The large default sorts an unset candidate after any real one.
    ''' </summary>
    Public offsetDistToPoint As Double = 1.0E+30
    Public signedOffset As Double
    Public pointChainage As Double
    Public z As Double
    Public pt1, pt2 As sectionTYPEQZ
    Public roadname As String
    Public chainage1, chainage2 As Double
    Public code As String
    Public alignNo As Integer
    Public roadNo As Integer
    Public roadDisplayName As String

    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

        If obj Is Nothing Then
            ' A null is treated as greater, so real entries sort before it.
            Return -1
        End If

        Dim other As clsNearCodeLine = CType(obj, clsNearCodeLine)

        ' Orders by absolute offset, so nearest lines sort first whatever their side. Ties
        ' return 0. Any object that
        ' is not a clsNearCodeLine makes CType throw.
        If Math.Abs(Me.offsetDistToPoint) < Math.Abs(other.offsetDistToPoint) Then
            Return -1
        ElseIf Math.Abs(Me.offsetDistToPoint) = Math.Abs(other.offsetDistToPoint) Then
            Return 0
        Else
            Return 1
        End If

    End Function

End Class
