' Option Compare Text makes every = comparison of strings in this file ignore case. The code
' re-plots labels on profile and cross-section drawings after the user edits them.
' updateprofilesurface and updateSectionsurface follow the same path: they resolve a plot style
' from the edit's style ID, check that the edited drawing group belongs to this form by FID, and
' work out a chainage and level. They load those into the style's plot variables and then either
' re-plot at a reset insertion point or re-plot using the scale read from the entity's xdata and
' store the new set-out data. The remaining helpers adjust lists of plotted collections or fill a
' style's plot variables for vertical-curve and layer labels, and each setup method calls
' clearData first so no variables carry over from an earlier label.
Option Compare Text
Imports ardAssemblyOne
Imports csdControls
Imports devDept.Graphics
Imports GeometricObjects
Imports RoadsDrainsCommunicator

''' <summary>
''' generic class for all base plotting sections
''' </summary>
Partial Public Class clsfrmXsectGeneric50
    Implements IMultiPlotting, IXsectCollect
    ''' <summary>
    ''' Recomputes a label on a profile (long-section) drawing from the edit record in passthrclass,
    ''' then draws it through passthrclass.acadEnt.
    ''' </summary>
    Public Sub updateprofilesurface(passthrclass As clsProfileEditingUS)
        Dim levelpointvaluestring As String

        ' The style ID is first turned into a style name string, and getstyle then resolves that
        ' name to the drawable style; if no style is found, nothing is drawn.
        levelpointvaluestring = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)
        Dim editstyle As clsPlotDrawAllItems
        editstyle = zdat.localPlotItems.getstyle(levelpointvaluestring)
        If editstyle Is Nothing Then Exit Sub
        Dim surfaceIDNum As Integer
        Dim plottingrange As clsPlottingRanges0
        'find basic plotting information
        Dim basicinfo As clsPlottingInformation0 = zdat.plottingInformation.addPlotItem(passthrclass.editxd.roadID)
        ' profileNumber counts from 1 while the ranges list counts from 0, so profileNumber 3
        ' reads ranges(2); a number larger than the count exits before indexing.
        If passthrclass.editxd.profileNumber > basicinfo.ranges.ranges.Count Then Exit Sub
        plottingrange = basicinfo.ranges.ranges(passthrclass.editxd.profileNumber - 1)

        'variables and working files autocad
        Dim insertX As Double
        Dim insertY As Double
        Dim section As clsSection1

        With passthrclass.editxd
            insertX = 0.0#
            insertY = 0.0#
            Dim editSettings As New clsPlotSettings99
            editSettings.ignoreDelete = False
            ' The layout scales are the reciprocals of the drawing scales, so an xscale of 500
            ' gives a layoutXScale of 0.002.
            editSettings.layoutXScale = 1 / basicinfo.scales.xscale
            editSettings.layoutYScale = 1 / basicinfo.scales.yscale

            editSettings.flipEditCommand = passthrclass.isFlipped

            Dim labelKeystring As String = .makeLabelKeystring
            Dim basicData As New clsMultiPlottingInputData(2, passthrclass.roaddata.roadname)
            basicData.read("")
            Dim reportData As IMultiPlotting = basicData.returnDrawingID(.groupID2)
            If reportData Is Nothing Then Exit Sub
            ' Only the form whose FID matches the drawing that owns groupID2 handles the edit; any
            ' other form returns without drawing.
            If reportData.FID <> Me.FID Then Exit Sub
            Dim checkSection As clsfrmXsectGeneric50 = CType(reportData, clsfrmXsectGeneric50)
            Dim tmpCollection As New List(Of IMultiPlotting)
            tmpCollection.Add(checkSection)
            'find position along profile line 
            Dim chainage As Double
            Dim Level As Double
            ' For the design standard, or when profilePlotCodeFound accepts the data source, the
            ' level is taken from the road's vertical curve at the edit chainage. Otherwise it is
            ' read from the existing-surface section stored under the key built by
            ' clsProfileNaming.
            If UCase(checkSection.newData.baseSettings.cboStandardSelection) = "[DESIGN]" Or profilePlotCodeFound(checkSection.newData.baseSettings.optDataSource) Then
                chainage = .chainage
                passthrclass.roaddata.vc.getLevel(chainage, Level)
            Else
                'get chainage data 
                zdat.chainageData_Profiles.addProfiles(passthrclass.roaddata.roadname, Nothing, passthrclass.roaddata.RD, tmpCollection)
                Dim profileName As New clsProfileNaming("X", "P", passthrclass.roaddata.roadname, passthrclass.roaddata.roadname, passthrclass.roaddata.existingsurfaceName, 0, 0#, 0#, "X")
                'get profile level from topo section 
                section = CType(zdat.returnBucketItemOrNothing(profileName.makeString), clsSection1)
                chainage = .chainage
                ' surfaceIDNum is passed to FindLevelOnSection here but is not used again in this
                ' method.
                section.FindLevelOnSection(chainage, Level, surfaceIDNum)
            End If


            With editstyle
                ' clearData runs first so the style carries only these four variables for this
                ' label.
                .clearData()
                .addToPlotVarDouble("plotlayAlignCh-1", chainage)
                .addToPlotVarDouble("plotlayOffset-2", passthrclass.editxd.offset)
                .addToPlotVarDouble("plotlayLevel-3", Level)
                .addToPlotVarString("plBlank", "")
                .setVCValues()
            End With


            Dim templist As New List(Of clsMyObjectCollection)
            Dim templist1(), templist2() As String
            Dim scalechar As Integer
            'FINAL WRITE COMMAND
            templist1 = Split(passthrclass.entitystuff.xdata, "\G#@", , CompareMethod.Text)

            templist2 = Split(templist1(0), "|", , CompareMethod.Text)
            scalechar = CInt(Val(templist2(3)))
            Dim acadenttest As clsAutocadEntityReturn
            ' acadenttest is handed to lookUpEntityType together with the first xdata segment, and
            ' is later used only by the non-reset plot call.
            lookUpEntityType(passthrclass.acadEnt, passthrclass.entitystuff.entitytype, templist1(0), acadenttest)
            Dim rotation As Double = 0.0#
            'draw
            If passthrclass.isReset Then
                Dim idsFound As List(Of Integer) = editstyle.returnIDS
                If getInsertandDeletEedits(passthrclass.editxd.labelID1, labelKeystring, .groupID2, idsFound, insertX, insertY) Then
                    editSettings.resetLayoutCommand = True
                    editstyle.plot(passthrclass.editxd.labelID1, templist, False, CStr(.groupID2), insertX, insertY, True, rotation, labelKeystring, 1.0#, -1, Nothing, passthrclass.acadEnt, False, editSettings, Nothing)
                    editSettings.resetLayoutCommand = False
                    If templist.Count > 0 Then passthrclass.acadEnt.drawSetOutObjects(templist)
                End If
            Else
                ' A normal edit is plotted at the origin with scalechar and the entity found
                ' above. Each collection produced is drawn, its set-out xdata is recorded under
                ' the roadprofile engine type, and the store is saved once after the loop.
                editstyle.plot(passthrclass.editxd.labelID1, templist, False, CStr(.groupID2), 0.0#, 0.0#, False, 0.0#, labelKeystring, 1.0#, scalechar, acadenttest, passthrclass.acadEnt, False, editSettings, Nothing)
                If templist.Count > 0 Then
                    passthrclass.acadEnt.drawSetOutObjects(templist)
                    For Each eachitem As clsMyObjectCollection In templist
                        zdat.storedEditStuff.addData(modEnums.plotEngineType.roadprofile, eachitem.setOutXData, .roadID, .profileNumber, 0)
                    Next
                    zdat.storedEditStuff.saveData()
                End If
            End If

        End With

    End Sub
    ''' <summary>
    ''' Does the cross-section counterpart of updateprofilesurface: the level comes from the section
    ''' chainage data at the edit's offset instead of from a profile, and the label variables are
    ''' filled by addbanddata from a tag.
    ''' </summary>
    Public Sub updateSectionsurface(passthrclass As clsProfileEditingUS)
        Dim levelpointvaluestring As String

        levelpointvaluestring = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)
        Dim localIDNum As Integer
        Dim editstyle As clsPlotDrawAllItems
        editstyle = zdat.localPlotItems.getstyle(levelpointvaluestring)
        If editstyle Is Nothing Then Exit Sub
        Dim surfaceIDNum As Integer
        'find basic plotting information
        Dim basicinfo As clsPlottingInformation0 = zdat.plottingInformation.addPlotItem(passthrclass.editxd.roadID)

        'variables and working files autocad
        Dim insertX As Double
        Dim insertY As Double

        With passthrclass.editxd
            insertX = 0.0#
            insertY = 0.0#
            Dim editSettings As New clsPlotSettings99
            editSettings.ignoreDelete = False
            editSettings.layoutXScale = 1 / basicinfo.scales.xscale
            editSettings.layoutYScale = 1 / basicinfo.scales.yscale

            editSettings.flipEditCommand = passthrclass.isFlipped

            Dim labelKeystring As String = .makeLabelKeystring
            Dim basicData As New clsMultiPlottingInputData(1, passthrclass.roaddata.roadname)
            basicData.read("")
            Dim reportData As IMultiPlotting = basicData.returnDrawingID(.groupID2)
            If reportData Is Nothing Then Exit Sub
            If reportData.FID <> Me.FID Then Exit Sub
            Dim checksection As clsfrmXsectGeneric50 = CType(reportData, clsfrmXsectGeneric50)
            Dim tmpCollection As New List(Of IMultiPlotting)
            tmpCollection.Add(checksection)
            'find position along section line 
            Dim chainage As Double
            Dim Level As Double
            ' addXsectData fills bandData for this form; in the non-standard branch bandData(0)
            ' supplies the GUID that selects the band's surface.
            Dim bandData As New List(Of IXsectCollect)
            addXsectData(bandData)

            Dim alignments As New List(Of String)
            ' Section chainages for the road are built before returnChainageGeometry asks for the
            ' full alignment that holds them.
            zdat.chainageData_Sections.addSectionChainages(passthrclass.roaddata.roadname, alignments, passthrclass.roaddata.RD, bandData)
            Dim fullAlignment As clsUniversalDataChainage0 = zdat.chainageData_Sections.returnChainageGeometry(passthrclass.roaddata.roadname)
            Dim chainageKey As String
            Dim tempchainageData As clsUniversalDataSection0
            Dim bandPoint As clsSectionWidth
            Dim foundpoint As clsTagsIntersection = Nothing
            ' The design and existing standards pick a surface by its standard name and read the
            ' level at the edit offset within 0.001. Any other selection is a band section or a
            ' layer, which is picked by GUID.
            If UCase(checksection.newData.baseSettings.cboStandardSelection) = "[DESIGN]" Or UCase(checksection.newData.baseSettings.cboStandardSelection) = "[EXISTING]" Then
                chainage = .chainage
                ' makeProfileKey turns the chainage into the key used to index chainageData, so
                ' both branches look up the same chainage entry.
                chainageKey = clsACW.makeProfileKey(chainage)
                surfaceIDNum = fullAlignment.findSurface(checksection.newData.baseSettings.cboStandardSelection)
                tempchainageData = fullAlignment.chainageData.Item(chainageKey)
                bandPoint = tempchainageData.surfaceData.Item(surfaceIDNum)
                bandPoint.section.FindLevelOnSection(.offset, Level, localIDNum, 0.001)
            Else
                'either band section or layer 

                chainage = .chainage
                chainageKey = clsACW.makeProfileKey(chainage)
                surfaceIDNum = fullAlignment.findGUID(bandData(0).GUID)
                tempchainageData = fullAlignment.chainageData.Item(chainageKey)
                bandPoint = tempchainageData.guidData.Item(surfaceIDNum)
                ' When the band point has no tagged points, the level is read from its section.
                ' Otherwise the first tagged point whose offset is within 0.001 of the edit offset
                ' becomes foundpoint, and its tag attributes are used below.
                If bandPoint.taggedpts Is Nothing Then
                    bandPoint.section.FindLevelOnSection(.offset, Level, localIDNum, 0.001)
                Else
                    For Each eachpoint As clsTagsIntersection In bandPoint.taggedpts


                        If Math.Abs(eachpoint.offset - .offset) < 0.001 Then
                            foundpoint = eachpoint
                            Exit For
                        End If
                    Next
                    If checksection.isLayer Then
                    End If
                End If
            End If


            ' newtag carries the level, offset, chainage and alignment name that addbanddata turns
            ' into plot variables.
            Dim newtag As New clsTagsIntersection
            newtag.tagclass = New clsTags
            newtag.level = Level
            newtag.offset = .offset
            newtag.chainage = .chainage
            newtag.alignmentname = passthrclass.roaddata.roadname

            'new layer code to be translated into profile surface
            If foundpoint Is Nothing Then
                newtag.tagclass.objectType = ""
                newtag.tagclass.layer = ""
                If localIDNum > 0 Then
                    newtag.tagclass.tagText = bandPoint.section.xsectCLS(localIDNum).desLabelQZ
                Else
                    newtag.tagclass.tagText = ""
                End If
            Else
                'polytype,polyLayer,pointtext
                newtag.tagclass.objectType = foundpoint.tagclass.objectType
                newtag.tagclass.layer = foundpoint.tagclass.layer
                newtag.tagclass.tagText = foundpoint.tagclass.layer
            End If
            With editstyle
                .clearData()
                addbanddata(editstyle, newtag)
            End With


            Dim templist As New List(Of clsMyObjectCollection)
            Dim templist1(), templist2() As String
            Dim scalechar As Integer
            'FINAL WRITE COMMAND
            templist1 = Split(passthrclass.entitystuff.xdata, "\G#@", , CompareMethod.Text)

            templist2 = Split(templist1(0), "|", , CompareMethod.Text)
            scalechar = CInt(Val(templist2(3)))
            Dim acadenttest As clsAutocadEntityReturn
            lookUpEntityType(passthrclass.acadEnt, passthrclass.entitystuff.entitytype, templist1(0), acadenttest)
            Dim rotation As Double = 0.0#
            'draw
            If passthrclass.isReset Then
                Dim idsFound As List(Of Integer) = editstyle.returnIDS
                If getInsertandDeletEedits(passthrclass.editxd.labelID1, labelKeystring, .groupID2, idsFound, insertX, insertY) Then
                    editSettings.resetLayoutCommand = True
                    editstyle.plot(passthrclass.editxd.labelID1, templist, False, CStr(.groupID2), insertX, insertY, True, rotation, labelKeystring, 1.0#, -1, Nothing, passthrclass.acadEnt, False, editSettings, Nothing)
                    editSettings.resetLayoutCommand = False
                    If templist.Count > 0 Then passthrclass.acadEnt.drawSetOutObjects(templist)
                End If
            Else
                editstyle.plot(passthrclass.editxd.labelID1, templist, False, CStr(.groupID2), 0.0#, 0.0#, False, 0.0#, labelKeystring, 1.0#, scalechar, acadenttest, passthrclass.acadEnt, False, editSettings, Nothing)
                If templist.Count > 0 Then
                    passthrclass.acadEnt.drawSetOutObjects(templist)
                    For Each eachitem As clsMyObjectCollection In templist
                        ' Section edits are recorded under the sections engine type; the rest of
                        ' the write step matches updateprofilesurface.
                        zdat.storedEditStuff.addData(modEnums.plotEngineType.sections, eachitem.setOutXData, .roadID, .profileNumber, 0)
                    Next
                    zdat.storedEditStuff.saveData()
                End If
            End If

        End With
    End Sub
    ''' <summary>
    ''' Passes the same x1 and x2 to every collection in the list so that all of their horizontal
    ''' line ends are adjusted together.
    ''' </summary>
    Public Sub adjustHorizontalEndsDetailsPolyLine(x1 As Double, x2 As Double, plotitems As List(Of clsMyObjectCollection))
        For Each eachitem As clsMyObjectCollection In plotitems
            eachitem.adjustHorizontalLineEnds(x1, x2)
        Next
    End Sub
    ''' <summary>
    ''' A blank or all-space symbol leaves every collection unchanged; otherwise each collection
    ''' gets the new left-hand symbol.
    ''' </summary>
    Public Sub adjustLeftHandSymbol(newSymbol As String, plotitems As List(Of clsMyObjectCollection))
        If Trim(newSymbol) = "" Then Exit Sub

        For Each eachitem As clsMyObjectCollection In plotitems

            eachitem.adjustLeftHandSymbol(newSymbol)
        Next
    End Sub
    ''' <summary>
    ''' Same as adjustLeftHandSymbol, applied to the right-hand end.
    ''' </summary>
    Public Sub adjustRightHandSymbol(newSymbol As String, plotitems As List(Of clsMyObjectCollection))
        If Trim(newSymbol) = "" Then Exit Sub
        For Each eachitem As clsMyObjectCollection In plotitems
            eachitem.adjustRightHandSymbol(newSymbol)
        Next
    End Sub
    ''' <summary>
    ''' Moves every collection in the list by the same VerticalAdjust.
    ''' </summary>
    Public Sub verticalTranslate(plotitems As List(Of clsMyObjectCollection), VerticalAdjust As Double)
        For Each eachitem As clsMyObjectCollection In plotitems
            eachitem.verticaltranslate(VerticalAdjust)
        Next
    End Sub
    ''' <summary>
    ''' A newStartY below -1.0E+29 makes the call do nothing. Otherwise only collections that have
    ''' polylines get their last Y value changed, but the text in every collection is shifted by
    ''' textYAdjust.
    ''' </summary>
    Public Sub adjustPolyLineEndPositions(plotitems As List(Of clsMyObjectCollection), newStartY As Double, textYAdjust As Double, setHiValue As Boolean)
        If newStartY < -1.0E+29 Then Exit Sub
        For Each eachitem As clsMyObjectCollection In plotitems
            If eachitem.polylines.Count > 0 Then
                eachitem.conditionalChangeLastYValue(newStartY, setHiValue)
            End If
            For Each eachtext As clsAutocadText In eachitem.text
                eachtext.y += textYAdjust
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the xdata key of the first collection only, taken by breaking up its set-out xdata;
    ''' an empty list returns Nothing.
    ''' </summary>
    Public Function returnXDataKey(plotitems As List(Of clsMyObjectCollection)) As String
        Dim tempString As String
        Dim breakup As clsXDataBreakUp
        For Each eachitem As clsMyObjectCollection In plotitems
            tempString = eachitem.setOutXData
            breakup = New clsXDataBreakUp
            breakup.breakString(tempString)
            Return breakup.xdataKey
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The same ByRef hival is passed in list order to each collection that has polylines, to
    ''' profileHighPoly when getHi is True and to profileLowPoly otherwise. Its final value is what
    ''' the last of those calls leaves.
    ''' </summary>
    Public Sub polylinefound(plotitems As List(Of clsMyObjectCollection), ByRef hival As Double, getHi As Boolean)
        If getHi Then
            For Each eachcollection As clsMyObjectCollection In plotitems
                'only collections with polylines 
                If eachcollection.polylines.Count > 0 Then

                    eachcollection.profileHighPoly(hival)
                End If
            Next
        Else
            For Each eachcollection As clsMyObjectCollection In plotitems
                'only collections with polylines 
                If eachcollection.polylines.Count > 0 Then

                    eachcollection.profileLowPoly(hival)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fills the vertical-curve label variables from a vcdataIP. The start and end points are added
    ''' only when hasVC is set, and the grades are scaled by 100, so 0.02 is written as 2.
    ''' </summary>
    Public Sub setupvc(vcip As vcdataIP, style As clsPlotDrawAllItems)
        Dim Temp As Double
        With style
            .clearData()
            If vcip.hasVC Then
                .addToPlotVarDouble("vcStartCh1", vcip.startch.chainage)
                .addToPlotVarDouble("vcStartZ2", vcip.startch.vcLevel)
                .addToPlotVarDouble("vcEndCh3", vcip.endch.chainage)
                .addToPlotVarDouble("vcEndZ4", vcip.endch.vcLevel)
            End If
            .addToPlotVarDouble("vcG1", vcip.g1 * 100)
            .addToPlotVarDouble("vcG2", vcip.g2 * 100)
            .addToPlotVarDouble("vcLength5", vcip.length)
            .addToPlotVarDouble("vcIPCh6", vcip.chainage)
            .addToPlotVarDouble("vcIPZ7", vcip.level)
            'k 
            Temp = (vcip.g2 - vcip.g1) * 100
            If Temp <> 0.0# Then
                .addToPlotVarDouble("vcK8", vcip.length / Math.Abs(Temp))
            Else
                .addToPlotVarDouble("vcK8", 0.0#)
            End If


            'r 
            If vcip.g1 <> vcip.g2 Then
                .addToPlotVarDouble("vcR9", Math.Abs(vcip.length / (vcip.g2 - vcip.g1)))
            Else
                .addToPlotVarDouble("vcR9", 0.0#)
            End If

            .addToPlotVarDouble("vcHiLo10", vcip.hix)
            .addToPlotVarDouble("vcHiLo11", vcip.hiy)
            ' hiType 1 selects the sag text, 2 selects the crest text, and any other value leaves
            ' the label text empty.
            If vcip.hiType = 1 Then
                .addToPlotVarString("vcHiLoType", zdat.sagcresttext.sagtext)
            ElseIf vcip.hiType = 2 Then
                .addToPlotVarString("vcHiLoType", zdat.sagcresttext.crestText)
            Else
                .addToPlotVarString("vcHiLoType", "")
            End If
        End With
    End Sub
    ''' <summary>
    ''' Fills the layer-label variables for a point at the given chainage and offset on alignment
    ''' alNo, including its plan position.
    ''' </summary>
    Public Sub setUpLayerProfile(style As clsPlotDrawAllItems, alNo As Integer, chainage As Double, offset As Double, ByVal level As Double)
        Dim xpos, ypos, angle As Double
        ' Any exception from pointLocation is swallowed, and xpos and ypos then keep their default
        ' 0, so the label is still set up with a zero position.
        Try
            myalign.pointLocation(alNo, chainage, offset, xpos, ypos, angle)
        Catch ex As Exception

        End Try
        With style
            .clearData()
            .addToPlotVarDouble("plotlayAlignCh-1", chainage)
            .addToPlotVarDouble("plotlayOffset-2", offset)
            .addToPlotVarDouble("plotlayLevel-3", level)

            .addToPlotVarDouble("plotlayX-4", xpos)
            .addToPlotVarDouble("plotlayY-5", ypos)
            .addToPlotVarString("plExtra", "")
            .addToPlotVarString("plBlank", "")
        End With
    End Sub
    ''' <summary>
    ''' Fills the same vertical-curve variables as the other setupvc overload, but reads the IP and
    ''' its high or low point from a clsVCCopy by ipno.
    ''' </summary>
    Public Sub setupvc(ipno As Integer, vc As clsVCCopy, style As clsPlotDrawAllItems, location As modEnums.vcGrades)
        Dim Temp As Double
        Dim chainage As Double, Level As Double, g1 As Double, g2 As Double, vcLength As Double
        Dim vcCount As Integer
        vc.getIP(ipno, chainage, Level, vcLength, vcCount, g1, g2)
        Dim hiChainage As Double
        Dim hiLevel As Double
        Dim hiType As Integer
        vc.GetHiLow(ipno, hiChainage, hiLevel, hiType)

        Dim tempChainage As Double, templevel As Double

        With style
            .clearData()
            ' Start and end points are written only for a curve longer than 0.1. With the IP at
            ' 200 and a length of 80, they sit at 160 and 240, and getLevel supplies each level.
            If vcLength > 0.1 Then
                tempChainage = chainage - vcLength * 0.5


                vc.getLevel(tempChainage, templevel)
                .addToPlotVarDouble("vcStartCh1", tempChainage)
                .addToPlotVarDouble("vcStartZ2", templevel)

                tempChainage = chainage + vcLength * 0.5
                vc.getLevel(tempChainage, templevel)
                .addToPlotVarDouble("vcEndCh3", tempChainage)
                .addToPlotVarDouble("vcEndZ4", templevel)
            End If
            ' location selects the grades that are shown: both at the IP, the incoming grade twice
            ' on approach, or the outgoing grade twice on departure. Any other value writes no
            ' grade variables.
            Select Case location
                Case modEnums.vcGrades.isIP
                    .addToPlotVarDouble("vcG1", g1 * 100)
                    .addToPlotVarDouble("vcG2", g2 * 100)
                Case modEnums.vcGrades.approach
                    .addToPlotVarDouble("vcG1", g1 * 100)
                    .addToPlotVarDouble("vcG2", g1 * 100)
                Case modEnums.vcGrades.departure
                    .addToPlotVarDouble("vcG1", g2 * 100)
                    .addToPlotVarDouble("vcG2", g2 * 100)
            End Select
            .addToPlotVarDouble("vcLength5", vcLength)
            .addToPlotVarDouble("vcIPCh6", chainage)
            .addToPlotVarDouble("vcIPZ7", Level)
            'k 
            Temp = (g2 - g1) * 100
            If Temp <> 0.0# Then
                .addToPlotVarDouble("vcK8", vcLength / Math.Abs(Temp))
            Else
                .addToPlotVarDouble("vcK8", 0.0#)
            End If
            'r 
            If g1 <> g2 Then
                .addToPlotVarDouble("vcR9", Math.Abs(vcLength / (g2 - g1)))
            Else
                .addToPlotVarDouble("vcR9", 0.0#)
            End If
            .addToPlotVarDouble("vcHiLo10", hiChainage)
            .addToPlotVarDouble("vcHiLo11", hiLevel)
            If hiType = 1 Then
                .addToPlotVarString("vcHiLoType", zdat.sagcresttext.sagtext)
            ElseIf hiType = 2 Then
                .addToPlotVarString("vcHiLoType", zdat.sagcresttext.crestText)
            Else
                .addToPlotVarString("vcHiLoType", "")
            End If
        End With
    End Sub
End Class
