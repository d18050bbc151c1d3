' Keeps one numbered list of free-standing label points placed on surfaces, saves it as a
' pipe-delimited text file, and exchanges it with a grid so the points can be edited. Redrawing
' takes one of two paths chosen by chkNoXData: a dictionary-keyed path that works per viewport
' through the model cache, or an xdata path keyed by "XR-S2" and the list number through
' zdat.myCache. For each point, both paths look up surface heights and slope and, when an
' alignment is switched on, chainage and offset. They load these values into the plot style with
' addValuesForPlotting, call setsurfacevalues, and then have the style build the label entities.
' Existing cache entries for the list are collected first, and those not produced again are
' deleted afterwards, so a redraw both refreshes and prunes. Points moved with grips go through
' updateOnePoint, redrawOnePoint or computeSUrfaceLevelsAndOffsets, which also change the stored
' coordinates.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.IO
Imports RoadsDrainsCommunicator

''' <summary>
''' Despite the trailing remark, one instance holds a whole list of points plus the settings they
''' share (surfaces, default style, alignment, scaling), and it serves them to callers through
''' IRedrawLabels.
''' </summary>
Public Class clsPlotItemRandomSurface6 'this single class has all the data for one item of a particular type
    Implements IRedrawLabels

    ''' <summary>
    ''' List order matters: writetoflex and readfromflex pair item i with grid row i, and
    ''' writetofile writes items in this order after the header line.
    ''' </summary>
    Public listofitems As New List(Of clsPlotItemRandomSurface5)
    ''' <summary>
    ''' Highest number issued by additem. It is saved as the first header field, and deleteEntry
    ''' does not lower it, so item numbers are not reused after a deletion.
    ''' </summary>
    Public lastCounter As Integer = 0
    ''' <summary>
    ''' Names the file (for example 3 gives "3.txt") and goes into every cache key built for this
    ''' list, both the "XR-S2" partial key and the dictionary _planObjectType4 field.
    ''' </summary>
    Public listNumber As Integer
    Public description As String
    ''' <summary>
    ''' Looked up by name through findSurface on every redraw. Some paths treat a result of 0 as no
    ''' surface, while surface2 is used only when its result is above 0.
    ''' </summary>
    Public surface1 As String 'should be surface name. May not work if saved
    Public surface2 As String '"  " " " - ditto
    Public plotstyle As String
    ''' <summary>
    ''' Saved with "G17" so the Double reads back exactly. breakstring replaces any value below 0.1
    ''' with 10.
    ''' </summary>
    Public txtdWindow As Double 'delta bearing to either side when combining objects
    ''' <summary>
    ''' Only the exact text "1" selects the dictionary redraw path; any other value, including
    ''' empty, selects the xdata path.
    ''' </summary>
    Public chkNoXData As String
    ''' <summary>
    ''' Backing field for alignmentName, stored as the eighth header field (index 7).
    ''' </summary>
    Private dalignmentName As String

    ''' <summary>
    ''' When equal to "1", each point gets alignment chainage and offset, and its text angle is
    ''' taken from textangleRandomOffsets.
    ''' </summary>
    Public chkIsAlignment As String
    ''' <summary>
    ''' Saved as header field 6. readscalefactor turns any value below 0.0001 into 1.
    ''' </summary>
    Public obsoleteScalefactor As Double = 1
    ''' <summary>
    ''' Written after the "\G#@" separator in the header line. returnScale supplies the scale for
    ''' every label drawn, and additem bumps its plotCounter.
    ''' </summary>
    Public scaling As New clsLabelsCanoScale

    ''' <summary>
    ''' Removes this list's file. Any error, such as the file not existing, is swallowed.
    ''' </summary>
    Public Sub delete()
        Try
            My.Computer.FileSystem.DeleteFile(filename())
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Val reads leading numeric text, so "abc", "0" and negative values all fall under the 0.0001
    ''' floor and become 1, while "0.5" stays 0.5.
    ''' </summary>
    Public Sub readscalefactor(ByVal textScale As String)
        obsoleteScalefactor = Val(textScale)
        If obsoleteScalefactor < 0.0001 Then obsoleteScalefactor = 1
    End Sub

    ''' <summary>
    ''' Takes the part of the xdata before the first "\G#@", splits it on "|", and matches the third
    ''' field to an item number. For example, "a|b|7|..." returns item 7's own style, which may be
    ''' blank, and "" comes back when no item matches.
    ''' </summary>
    Public Function returnstyle(ByVal xdata As String) As String
        Dim Parts() As String = Split(xdata, "\G#@")
        Dim params() As String = Split(Parts(0), "|")
        For Each x As clsPlotItemRandomSurface5 In listofitems
            If x.number = Val(Trim(params(2))) Then Return x.plotstyle
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Dispatches on chkNoXData. The dictionary path is asked to refresh the drawing and uses model
    ''' space only, because no viewports are passed.
    ''' </summary>
    Public Sub redrawData(resetflag As Boolean)
        If Me.chkNoXData = "1" Then
            redrawDataNOXDATA(resetflag, True, Nothing)
        Else
            redrawDataWITHXDATA(resetflag)
        End If
    End Sub
    ''' <summary>
    ''' Redraws every point through the dictionary cache, once per viewport. In each pass, points
    ''' outside the viewport polygon are skipped, all produced entities are drawn together, and any
    ''' entry for this list that was not produced again in that pass is deleted.
    ''' </summary>
    Public Sub redrawDataNOXDATA(resetflag As Boolean, ByVal updateDrawing As Boolean, vp As List(Of clsARDViewport))


        ' noxComputeaNDdRAWData treats 0 as no first surface and uses the second surface only when
        ' its number is above 0.
        Dim surfno As Integer = zdat.mysurface.findSurface(surface1)
        Dim surfNo2 As Integer = zdat.mysurface.findSurface(surface2)

        Dim plotstyleClass As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(Me.plotstyle)

        Dim plotstyle As String = Me.plotstyle
        Dim PLOTTING As New List(Of clsMyObjectCollection)
        Dim delPLOTTING As New List(Of clsMyObjectCollection)

        Dim moresettings As New clsPlotSettings99
        moresettings.resetEdits = resetflag

        Dim setSlope As clsSurfaceSlope
        Dim insertsurface1Level As Double
        Dim insertsurface2Level As Double
        Dim alNum As Integer
        Dim ppDict As New Dictionary(Of String, clsAutocadARDApplication)
        ' alNum stays 0 when the alignment option is off, and noxComputeaNDdRAWData skips the
        ' chainage and offset work for 0.
        If Trim(chkIsAlignment) = "1" Then
            alNum = myalign.findAlignment(alignmentName)
        End If


        Dim cache As clsAutocadEntities = zdat.dictionaryData.returnENtities("_MODEL_", "", True)

        'get the labels from the dictionary
        'this returns them in a drawing independent way that is stored in the dictionary
        'however not plotstyle independent
        Dim itemDataClass As New clsDictionaryDraw(DictionaryDraw.RandPlotSurface3)
        itemDataClass._planObjectType4.text = Me.listNumber
        ' The list number is set before the short key is read, so the key matches this list's
        ' entries. The style ID is assigned only after this key is taken, and before
        ' makePartialKey is called in the viewport loop.
        Dim shortkey As String = itemDataClass.shortPartialKeyViewports 'make idKey 'type|StyleName|number

        ' dictItems holds the entries already in the cache for this list. Entries redrawn below
        ' are removed from it.
        Dim dictItems As Dictionary(Of String, clsAutocadARDApplication) = cache.matchKeyListAlignAnnotate(shortkey)

        itemDataClass._labelStyleID12.text = plotstyleClass.internalID

        'ensure the cache contains the default plotstyle in the modeL_
        Dim newPlotStyles As New List(Of clsPlotDrawAllItems)
        newPlotStyles.Add(plotstyleClass)
        'nedd to read plotstyles from the model_
        For Each x As clsPlotItemRandomSurface5 In listofitems
            If Trim(x.plotstyle) <> "" Then
                plotstyleClass = zdat.localPlotItems.getstyle(x.plotstyle)
                If Not newPlotStyles.Contains(plotstyleClass) Then newPlotStyles.Add(plotstyleClass)
            End If
        Next
        Dim layers As New List(Of clsMatchedStrings)
        For Each style As clsPlotDrawAllItems In newPlotStyles
            style.returnLayers(layers)
        Next

        ' With no viewports given, a single entry with ID -1 is used. The negative ID leaves
        ' vpPoly as Nothing below, so every point is accepted, which is why this means model
        ' space.
        If vp Is Nothing Then
            vp = New List(Of clsARDViewport)
            'the line below ensures that we are in model space.
            Dim x As New clsARDViewport
            x.csdInternlVPGUID = -1
            vp.Add(x)
        End If
        For Each item As clsARDViewport In vp
            'test whether in the wrong viewport
            Dim vpPoly As clsPoly
            ' A viewport without a polygon, or with a negative ID, does no clipping. Otherwise the
            ' polygon is prepared once here so InPoly can be called for every point.
            If item.poly Is Nothing Then
                vpPoly = Nothing
            ElseIf CDbl(item.csdInternlVPGUID) < 0 Then
                vpPoly = Nothing
            Else
                vpPoly = item.poly.setUpForPointInPolygon
            End If

            ' ppDict is refilled for each viewport with the candidate entries matching the partial
            ' key. Whatever remains in it after redrawn keys are removed is deleted at the end of
            ' the pass.
            ppDict.Clear()
            Dim shortkeyA As String = itemDataClass.makePartialKey

            cache.matchKeyListAlignAnnotate(shortkeyA, ppDict, dictItems)
            'now need to add the plotStyleName
            For Each x As clsMatchedStrings In layers
                ' Layer names are rebuilt on each pass from the prefix given by the current
                ' itemDataClass.
                x.newName = Trim(layerPrefixKey(itemDataClass) & x.oldName)
            Next
            delPLOTTING.Clear()

            ' Resets to the default style at the start of each viewport, so the style-switch logic
            ' below begins from the same state every pass.
            plotstyle = Me.plotstyle
            plotstyleClass = zdat.localPlotItems.getstyle(plotstyle)
            For Each x As clsPlotItemRandomSurface5 In Me.listofitems
                'if x is outside of a window then neglect it
                Dim ok As Boolean
                If vpPoly Is Nothing Then
                    ok = True
                Else
                    ok = vpPoly.InPoly(x.x, x.y)
                End If
                If ok Then
                    ' Reuses the current style class when the item's style matches the running
                    ' name, falls back to the default for a blank, and otherwise looks up the
                    ' item's style. With Option Compare Text on, names differing only in case
                    ' count as equal. For items styled "", "A", "A", "", the passes are default,
                    ' lookup A, reuse A, then default.
                    If x.plotstyle = plotstyle Then 'exit the loop as before
                        'continue to addLabels call
                    ElseIf Trim(x.plotstyle) = "" Then
                        plotstyle = Me.plotstyle
                        plotstyleClass = zdat.localPlotItems.getstyle(plotstyle)
                    Else
                        plotstyleClass = zdat.localPlotItems.getstyle(x.plotstyle)
                        plotstyle = x.plotstyle
                    End If


                    If plotstyleClass IsNot Nothing Then
                        ' noxComputeaNDdRAWData clears PLOTTING and refills it with this point's
                        ' entities. Copying them into delPLOTTING lets the whole viewport be drawn
                        ' in one call.
                        noxComputeaNDdRAWData(plotstyleClass, x.number, surfno, surfNo2, x.x, x.y, alNum, x.text1, x.text2, PLOTTING, cache, moresettings, item)
                        If PLOTTING.Count > 0 Then delPLOTTING.AddRange(PLOTTING)

                    End If
                End If
            Next
            cache.drawWithDictionary(delPLOTTING)

            'reassign dictionary cache items not drawn so can be deleted
            For Each itempair As clsMyObjectCollection In delPLOTTING
                'itempair is paired entities (object and leader)
                Dim ok As String
                ' Each drawn entity's key is taken out of both ppDict and dictItems, so the
                ' deleteKey call only removes entries that were not produced again.
                ok = itempair.dictionaryData.makeKey()
                If ppDict.ContainsKey(ok) Then 'no longer needs delete
                    ppDict.Remove(ok)
                    dictItems.Remove(ok)
                End If
            Next
            cache.deleteKey(ppDict)
        Next
        ' Callers that pass false can batch several redraws before refreshing the drawing.
        If updateDrawing Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub

    ''' <summary>
    ''' Redraws every point through the xdata cache, with no viewport clipping. Existing "XR-S2"
    ''' entries for this list are gathered first, and those not matched by a newly built entity are
    ''' deleted after drawing.
    ''' </summary>
    Public Sub redrawDataWITHXDATA(resetflag As Boolean)


        Dim surfno As Integer = zdat.mysurface.findSurface(surface1)
        Dim surfNo2 As Integer = zdat.mysurface.findSurface(surface2)

        Dim setSurfaceItems As New Dictionary(Of String, clsAutocadARDApplication)

        ' setSurfaceItems starts with every cache entry for this list. Entries matched at the end
        ' are removed, and the rest are deleted.
        Dim shortKey = garsaTor.randomEntriesPartial("XR-S2", Me.listNumber)
        setSurfaceItems = zdat.myCache.matchKeyListAlignAnnotate(shortKey)

        Dim plotstyleClass As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(Me.plotstyle)

        Dim plotstyle As String = Me.plotstyle
        Dim PLOTTING As New List(Of clsMyObjectCollection)
        Dim delPLOTTING As New List(Of clsMyObjectCollection)

        Dim moresettings As New clsPlotSettings99
        moresettings.resetEdits = resetflag

        Dim setSlope As clsSurfaceSlope
        Dim insertsurface1Level As Double
        Dim insertsurface2Level As Double
        Dim z As Double
        Dim alNum As Integer
        If Trim(chkIsAlignment) = "1" Then
            alNum = myalign.findAlignment(alignmentName)
        End If
        ' Uses the same style-switch rule as the dictionary path: keep the current class on a
        ' matching name, use the default for a blank, otherwise look the style up.
        For Each x As clsPlotItemRandomSurface5 In listofitems
            If x.plotstyle = plotstyle Then 'exit the loop as before
                'continue to addLabels call
            ElseIf Trim(x.plotstyle) = "" Then
                plotstyle = Me.plotstyle
                plotstyleClass = zdat.localPlotItems.getstyle(plotstyle)
            Else
                plotstyleClass = zdat.localPlotItems.getstyle(x.plotstyle)
                plotstyle = x.plotstyle
            End If


            If plotstyleClass IsNot Nothing Then
                Dim off As Double = 0
                With plotstyleClass
                    .clearData()
                    Try
                        ' This path calls getHeight without checking surfno. A failure leaves
                        ' -1.0E+30 as the level, and a failed slope lookup gives a slope of -99.
                        insertsurface1Level = zdat.mysurface.getHeight(surfno, x.x, x.y)

                    Catch ex As Exception
                        insertsurface1Level = -1.0E+30
                    End Try
                    Try
                        setSlope = zdat.mysurface.getSlope(surfno, x.x, x.y)
                    Catch ex As Exception
                        Dim surfSlope As New clsSurfaceSlope() With {.slope = -99}
                        setSlope = surfSlope

                    End Try
                    ' A missing slope object is replaced by a default one, so setSlope.slope and
                    ' setSlope.textangle can be read below.
                    If setSlope Is Nothing Then setSlope = New clsSurfaceSlope 'changed for random plot "US3"
                    ' Without a second surface, level2 is 0, so depth, cut and fill all equal
                    ' level1.
                    If surfNo2 > 0 Then
                        Try
                            insertsurface2Level = zdat.mysurface.getHeight(surfNo2, x.x, x.y)
                        Catch ex As Exception
                            insertsurface2Level = -1.0E+30
                        End Try

                    Else
                        insertsurface2Level = 0   'new Feb 2014
                    End If

                    'need chainage and offset to displey in plot style points
                    'new 02/02/10
                    Dim ch As Double = 0
                    ' stationOffset returns chainage, offset and z for the point. For a non-3D
                    ' alignment, pointLocation at offset 0 replaces z, and the angle becomes PIE/2
                    ' - z; for example, z = 0.5 gives about 1.0708. Errors are swallowed, leaving
                    ' chainage and offset at 0.
                    If alNum <> 0 Then
                        Try
                            myalign.stationOffset(alNum, x.x, x.y, ch, off, z)
                            If myalign.isc3d(alNum) = False Then myalign.pointLocation(alNum, ch, 0, Nothing, Nothing, z)
                            setSlope.textangle = PIE / 2 - z
                        Catch ex As Exception

                        End Try
                    End If

                    addValuesForPlotting(plotstyleClass, x.x, x.y, insertsurface1Level, insertsurface2Level, setSlope.slope, setSlope.textangle, x.text1, x.text2, ch, off)
                    .setsurfacevalues()

                End With
                ' Uses the form number^styleID, for example "7^12". writetoflex builds the same
                ' form to check for deleted labels.
                Dim itemNumberID As String = x.number & "^" & plotstyleClass.internalID()

                ' The slope bearing is used only for styles with a slope. When the alignment
                ' option is "1", the final angle comes from textangleRandomOffsets(off, z).
                Dim textangle As Double = 0
                If plotstyleClass.hasslope Then
                    If setSlope IsNot Nothing Then textangle = setSlope.textangle
                End If
                If chkIsAlignment = "1" Then textangle = PIE / 2 - z 'adjust the text angle if an alignment present
                If chkIsAlignment = "1" Then textangle = textangleRandomOffsets(off, z)

                ' The style appends this point's entities to PLOTTING, tagged with "XR-S2", the
                ' list number and itemNumberID, at the point's position and the list scale.
                plotstyleClass.plot("XR-S2", PLOTTING, False, Me.listNumber, x.x, x.y, True, textangle, itemNumberID, scaling.returnScale, -1, Nothing, zdat.myCache, False, moresettings)

            End If


        Next
        'reassign dictionary cache items not drawn so can be deleted
        For Each ppp As clsMyObjectCollection In PLOTTING

            ' The key of each new entity is the text before the first "\G#@" in its set-out xdata.
            ' Matching entries are kept out of the deletion set.
            Dim hh() As String = Split(ppp.setOutXData, "\G#@")
            If setSurfaceItems.ContainsKey(hh(0)) Then setSurfaceItems.Remove(hh(0))
        Next

        zdat.myCache.drawSetOutObjects(PLOTTING)

        zdat.myCache.deleteKey(setSurfaceItems)

    End Sub
    ''' <summary>
    ''' Finds every "XR-S2" cache entry for this list with the same partial key the redraw uses, and
    ''' removes their xdata.
    ''' </summary>
    Public Sub deleteXDATA() Implements IRedrawLabels.deleteXdata

        Dim setSurfaceItems As New Dictionary(Of String, clsAutocadARDApplication)

        Dim shortKey = garsaTor.randomEntriesPartial("XR-S2", Me.listNumber)
        setSurfaceItems = zdat.myCache.matchKeyListAlignAnnotate(shortKey)

        zdat.myCache.deleteXDATA(setSurfaceItems)

    End Sub
    ''' <summary>
    ''' Clears the style's variables and loads the values its labels can show. Depth, cut and fill
    ''' are all level1 - level2; for example, 12.5 and 10.0 give 2.5 for each. A slope of 0.04 gives
    ''' 4 for the percent value and 25 for "1 in". A slope of exactly 0 gives the text "Flat"
    ''' instead of a division by zero.
    ''' </summary>
    Sub addValuesForPlotting(ByVal plotstyle As clsPlotDrawAllItems, ByVal x As Double, ByVal y As Double, ByVal level1 As Double, ByVal level2 As Double,
                             ByVal slope As Double, ByVal slopebear As Double, ByVal text1 As String, ByVal text2 As String, ByVal chainage As Double, ByVal offset As Double)


        With plotstyle
            .clearData()
            .addToPlotVarDouble("plsX1", x)
            .addToPlotVarDouble("plsY2", y)
            .addToPlotVarDouble("plslevel3", level1)
            .addToPlotVarDouble("plslevel4", level2)
            .addToPlotVarDouble("plsdepth5", level1 - level2)
            .addToPlotVarDouble("pls-cut-6", level1 - level2)
            .addToPlotVarDouble("pls-fill-7", level1 - level2)
            .addToPlotVarDouble("plsSlope%-8", slope * 100)
            If slope = 0 Then
                .addToPlotVarString("plsSlope1in-9", "Flat")
            Else
                .addToPlotVarDouble("plsSlope1in-9", 1 / slope)
            End If

            .addToPlotVarString("plText1", text1)
            .addToPlotVarString("plText2", text2)
            .addToPlotVarString("plBlank", "")
            .addToPlotVarDouble("plsSlopeBear-10", slopebear)

            .addToPlotVarDouble("plALCH", chainage)
            .addToPlotVarDouble("plALOFF", offset)

        End With


    End Sub

    ''' <summary>
    ''' Copies grid rows back into the items by position. Row i must correspond to item i as written
    ''' by writetoflex, so the grid needs at least as many rows as there are items. Columns 0 to 6
    ''' are number, x, y, text1, text2, style and scale.
    ''' </summary>
    Public Sub readfromflex(ByVal flex As System.Windows.Forms.DataGridView)

        '2
        Dim rowcounter As Integer = -1
        For Each item As clsPlotItemRandomSurface5 In Me.listofitems

            Dim selectrow As DataGridViewRow
            rowcounter += 1


            selectrow = flex.Rows.Item(rowcounter)
            item.number = Val(selectrow.Cells(0).Value)
            item.x = Val(selectrow.Cells(1).Value)
            item.y = Val(selectrow.Cells(2).Value)
            item.text1 = Trim(selectrow.Cells(3).Value)
            item.text2 = Trim(selectrow.Cells(4).Value)
            item.plotstyle = Trim(selectrow.Cells(5).Value)
            item.readscale(selectrow.Cells(6).Value)


            selectrow = Nothing

        Next

    End Sub
    ''' <summary>
    ''' Selects the grid row of the item with the given number, using the item's list position as
    ''' the row index. Hidden rows are left unselected, errors from setting CurrentCell are ignored,
    ''' and the search stops at the first match.
    ''' </summary>
    Public Sub setInitialRow(ByVal flex As System.Windows.Forms.DataGridView, ByVal pointno As Integer)
        Dim rowcounter As Integer = -1
        Dim selectrow As DataGridViewRow
        For Each item As clsPlotItemRandomSurface5 In Me.listofitems
            rowcounter += 1
            If item.number = pointno Then

                If flex.Rows.Item(rowcounter).Cells(0).Visible Then
                    Try
                        flex.CurrentCell = flex.Rows(rowcounter).Cells(0)
                    Catch ex As Exception

                    End Try
                End If
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the items, one row per item in list order, with the same column
    ''' layout readfromflex reads. A row is hidden when its label is recorded in zdat.labelsdelete,
    ''' and the key is built in the form used by the active redraw mode.
    ''' </summary>
    Public Sub writetoflex(ByVal flex As System.Windows.Forms.DataGridView, defaultPlotStyle As String)

        Dim localPlotstyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(defaultPlotStyle)

        'reset flex
        flex.Rows.Clear()
        Dim plotstyleClass As clsPlotDrawAllItems
        Dim plotstyleClass1 As clsPlotDrawAllItems

        '2
        Dim counter As Integer = -1
        For Each item As clsPlotItemRandomSurface5 In Me.listofitems
            Dim selectrow As DataGridViewRow

            counter += 1
            addrowtoflexIfNeeded(counter, flex)

            selectrow = flex.Rows.Item(counter)


            selectrow.Cells(0).Value = item.number
            selectrow.Cells(1).Value = Trim(myUtility.fPbFormat(item.x, 12, 4))
            selectrow.Cells(2).Value = Trim(myUtility.fPbFormat(item.y, 12, 4))
            selectrow.Cells(3).Value = Trim(item.text1)
            selectrow.Cells(4).Value = Trim(item.text2)

            selectrow.Cells(5).Value = item.plotstyle
            selectrow.Cells(6).Value = Trim(myUtility.fPbFormat(item.scale, 12, 4))
            selectrow = Nothing


            ' An item whose style cannot be found is checked under the default style, so its
            ' lookup key still has a style ID.
            plotstyleClass1 = zdat.localPlotItems.getstyle(item.plotstyle)
            If plotstyleClass1 Is Nothing Then
                plotstyleClass = localPlotstyle
            Else
                plotstyleClass = plotstyleClass1
            End If

            ' In dictionary mode, the lookup key comes from setUpDictDraw. In xdata mode, the
            ' "XR-S2" list key and number^styleID are checked.
            If Me.chkNoXData = "1" Then
                Dim itemDataClass As clsDictionaryDraw = setUpDictDraw(item.number, plotstyleClass, Nothing)
                Dim var As String = itemDataClass.makeLookUpKeyNoitemUniqueID
                If zdat.labelsdelete.delete.Contains(var) Then
                    flex.Rows.Item(counter).Visible = False
                End If
            Else


                Dim var As String = item.number & "^" & plotstyleClass.internalID()
                If zdat.labelsdelete.hasKey("XR-S2", Me.listNumber, var) Then
                    flex.Rows.Item(counter).Visible = False
                End If
            End If
        Next

    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Overwrites the file with the header line from makestring, followed by one line per item from
    ''' makeardstring.
    ''' </summary>
    Public Sub writetofile()
        Dim towrite As New List(Of String)

        towrite.Add(makestring())


        For Each items As clsPlotItemRandomSurface5 In listofitems
            towrite.Add(items.makeardstring())
        Next

        System.IO.File.WriteAllLines(filename, towrite.ToArray)
    End Sub


    ''' <summary>
    ''' Numbers each new item one past lastCounter; for example, with lastCounter at 5 the item
    ''' becomes 6 and 6 is returned. Text fields keep their defaults, and scaling.plotCounter is
    ''' also bumped.
    ''' </summary>
    Public Function additem(ByVal x As Double, ByVal y As Double, ByVal plotstyle As String, ByVal scale As Double) As Integer
        Dim newitem As New clsPlotItemRandomSurface5

        scaling.plotCounter += 1
        newitem.x = x
        newitem.y = y

        newitem.plotstyle = plotstyle
        newitem.scale = scale

        lastCounter += 1
        newitem.number = lastCounter
        listofitems.Add(newitem)
        Return newitem.number
    End Function


    Public Sub readfile()
        listofitems = New List(Of clsPlotItemRandomSurface5)
        lastCounter = 0

        Dim data() As String
        If PBFileExists(filename) = False Then Exit Sub
        data = System.IO.File.ReadAllLines(filename)
        breakstring(data(0))

        For x As Integer = 1 To UBound(data)

            Dim newitem As New clsPlotItemRandomSurface5
            newitem.breakstring(data(x))

            listofitems.Add(newitem)
        Next


    End Sub

    ''' <summary>
    ''' For example, listNumber 3 gives the fixed base folder followed by
    ''' "Labelling\RandomPoints\3.txt". labelsDirectory uses the same folder.
    ''' </summary>
    Function filename() As String

        filename = pbFixed(zdat.filePaths.baseFolder) & "Labelling\RandomPoints\" & listNumber.ToString & ".txt"

    End Function

    ''' <summary>
    ''' Builds the header line. Field order must match the indexes breakstring reads: 0 counter, 1
    ''' list number, 2 description, 3 and 4 surfaces, 5 style, 6 scale factor, 7 alignment, 8
    ''' alignment flag, 9 window, 10 no-xdata flag. Then comes "\G#@" and the scaling string.
    ''' </summary>
    Function makestring() As String
        Dim myString As New Text.StringBuilder

        myString.Append(lastCounter)
        myString.Append("|")
        myString.Append(listNumber)
        myString.Append("|")
        myString.Append(description)
        myString.Append("|")
        myString.Append(surface1)
        myString.Append("|")
        myString.Append(surface2)
        myString.Append("|")
        myString.Append(plotstyle)
        myString.Append("|")
        myString.Append(obsoleteScalefactor)
        myString.Append("|")
        myString.Append(Me.alignmentName)
        myString.Append("|")
        myString.Append(Me.chkIsAlignment)
        myString.Append("|")
        myString.Append(txtdWindow.ToString("G17"))
        myString.Append("|")

        myString.Append(chkNoXData)
        myString.Append("|")


        myString.Append("\G#@")
        myString.Append(Me.scaling.makeString)

        Return myString.ToString
    End Function

    ''' <summary>
    ''' Parses a header line written by makestring. A single Try covers all fields, so a line with
    ''' fewer fields stops at the first missing index and keeps the values already read. chkNoXData
    ''' is taken untrimmed.
    ''' </summary>
    Sub breakstring(ByVal data As String)

        Dim parts As String() = Split(data, "\G#@")
        Dim bits As String() = Split(parts(0), "|")
        Try
            lastCounter = Val(bits(0))
            listNumber = Val(bits(1))
            Me.description = Trim(bits(2))
            surface1 = Trim(bits(3))
            surface2 = Trim(bits(4))
            Me.plotstyle = Trim(bits(5))

            readscalefactor(Trim(bits(6)))
            dalignmentName = Trim(bits(7))
            chkIsAlignment = Trim(bits(8))
            txtdWindow = myUVal(bits(9))
            ' A missing or tiny window, below 0.1, becomes 10, which the existing remark reads as
            ' degrees.
            If Me.txtdWindow < 0.1 Then Me.txtdWindow = 10 'set default of 10 degrees
            chkNoXData = bits(10)
        Catch ex As Exception

        End Try
        ' scaling is always replaced before parsing, so a line with no "\G#@" part leaves it at
        ' its defaults rather than keeping old values.
        Me.scaling = New clsLabelsCanoScale
        Try

            Me.scaling.breakstring(parts(1))

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Returns the list index of the closest item, not its item number, or -1 for an empty list.
    ''' Ties keep the earlier item, because only a strictly smaller distance replaces the current
    ''' one.
    ''' </summary>
    Function findnearest(ByVal x As Double, ByVal y As Double) As Integer
        Dim mindist As Double = 1.0E+30
        Dim dist As Double
        Dim found As Integer = -1
        Dim counter As Integer = -1
        For Each z As clsPlotItemRandomSurface5 In Me.listofitems


            dist = myUtility.distance(x, y, z.x, z.y)
            counter += 1
            If dist < mindist Then
                mindist = dist
                found = counter
            End If
        Next

        Return found
    End Function
    ''' <summary>
    ''' Redraws one label after one of its entities is moved. The item number is the third "|" field
    ''' of the xdata. If the style reports that the moved entity is the insert, the item takes the
    ''' entity's new position; otherwise the stored position is used. The label is then rebuilt
    ''' through the xdata cache.
    ''' </summary>
    Public Sub updateOnePoint(ByVal xdataRandom As clsRandomMoveEntity)

        'now we need to get the value of the layer and it's setting
        'then redraw assuming that the objects are selected.
        'best just to reset everything

        'first work out which class we will redraw

        Dim Parts() As String = Split(xdataRandom.xdata, "\G#@")
        Dim params() As String = Split(Parts(0), "|") 'not the first item
        Dim surfno As Integer = zdat.mysurface.findSurface(surface1)
        Dim surfNo2 As Integer = zdat.mysurface.findSurface(surface2)
        'move the point to this line (which is linked to PBPLOTTYPE.RANDOM)


        Dim plotstyleClass As clsPlotDrawAllItems

        Dim PLOTTING As New List(Of clsMyObjectCollection)

        Dim moreInfo As clsAutocadEntityReturn

        Dim ignore As New clsIgnoreObjectModify

        Dim zzz As Integer
        Dim splitlabel As New clsSplitLabelling 'has to be by name of labelling
        splitlabel.breakstring(xdataRandom.xdata)

        Dim insertx As Double
        Dim inserty As Double

        'for the random labelling points the default point will be the xdata point
        'for other labelling types the point will be the one contained in the xdata

        'need to work out the new label point from the entity moved


        Dim moresettings As New clsPlotSettings99



        Dim setSlope As clsSurfaceSlope
        Dim insertsurface1Level As Double
        Dim insertsurface2Level As Double
        Dim z As Double
        Dim alNum As Integer

        For Each z1 As clsPlotItemRandomSurface5 In listofitems
            If z1.number = Val(Trim(params(2))) Then
                Dim myplotstyle As String = z1.plotstyle
                'now plot
                If Trim(myplotstyle) = "" Then myplotstyle = Me.plotstyle
                plotstyleClass = zdat.localPlotItems.getstyle(myplotstyle) 'so handles a set plotstyle not just the default one
                If plotstyleClass IsNot Nothing Then
                    moreInfo = xdataRandom.entityXYFound
                    If plotstyleClass.movedEntityIsInsert(splitlabel.textID) Then
                        insertx = moreInfo.x
                        inserty = moreInfo.y
                        z1.x = insertx
                        z1.y = inserty
                    Else
                        insertx = z1.x
                        inserty = z1.y
                    End If

                    Dim off As Double = 0
                    With plotstyleClass
                        .clearData()
                        ' With no first surface, level1 keeps its default of 0 and a default slope
                        ' object is used.
                        If surfno <> 0 Then
                            insertsurface1Level = zdat.mysurface.getHeight(surfno, insertx, inserty)
                            setSlope = zdat.mysurface.getSlope(surfno, insertx, inserty)
                        Else
                            setSlope = New clsSurfaceSlope
                        End If
                        If surfNo2 > 0 Then
                            insertsurface2Level = zdat.mysurface.getHeight(surfNo2, insertx, inserty)
                        Else
                            insertsurface2Level = 0
                        End If
                        'need chainage and offset to displey in plot style points
                        'new 02/02/10
                        Dim ch As Double = 0
                        If Trim(chkIsAlignment) = "1" Then
                            alNum = myalign.findAlignment(alignmentName)
                            If alNum <> 0 Then

                                Try
                                    myalign.stationOffset(alNum, z1.x, z1.y, ch, off, z)
                                    If myalign.isc3d(alNum) = False Then myalign.pointLocation(alNum, ch, 0, Nothing, Nothing, z)
                                    setSlope.textangle = PIE / 2 - z
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                        addValuesForPlotting(plotstyleClass, insertx, inserty, insertsurface1Level, insertsurface2Level, setSlope.slope, setSlope.textangle, z1.text1, z1.text2, ch, off)

                        .setsurfacevalues()

                    End With
                    ' The fourth xdata field is passed to plot together with the moved entity's
                    ' details from entityXYFound.
                    Dim ii As Integer = Val(params(3))
                    Dim itemNumberID As String = z1.number & "^" & plotstyleClass.internalID() 'key1|key2 etc


                    Dim textangle As Double = 0
                    If plotstyleClass.hasslope Then
                        If setSlope IsNot Nothing Then textangle = setSlope.textangle
                    End If
                    If chkIsAlignment = "1" Then textangle = textangleRandomOffsets(off, z)

                    ' Unlike redrawOnePoint, this call passes 0,0 with False for the position, and
                    ' supplies the xdata index and moved-entity details instead.
                    plotstyleClass.plot("XR-S2", PLOTTING, False, Me.listNumber, 0, 0, False, textangle, itemNumberID, scaling.returnScale, ii, moreInfo, zdat.myCache, False, moresettings)

                End If
                ' Only the first item with the matching number is redrawn.
                Exit For 'assume only one label required
            End If

        Next
        ' Drawing is skipped when no item matched or the style was not found.
        If PLOTTING.Count > 0 Then
            zdat.myCache.drawSetOutObjects(PLOTTING)
        End If
        ignore.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Overload that starts from an item number. It reads the item's stored position into newx and
    ''' newy, which are ByRef, then recomputes the style values there. The item must exist, because
    ''' itm is used without a check.
    ''' </summary>
    Sub computeSUrfaceLevelsAndOffsets(ByVal itemDataClass As clsDictionaryDraw, ByVal pointNo As Integer, ByRef newx As Double, ByRef newy As Double, ByVal plotstyleClass As clsPlotDrawAllItems, ByRef bearing As Double)
        'need to add z point to text angles somehow
        Dim itm As clsPlotItemRandomSurface5 = returnEntry(pointNo)
        newx = itm.x
        newy = itm.y
        computeSUrfaceLevelsAndOffsets(itemDataClass, newx, newy, plotstyleClass, bearing)

    End Sub
    ''' <summary>
    ''' Moves the item named by itemDataClass._randomLabelItemNumber21 to newx and newy and loads
    ''' the style's surface and alignment values there. It returns the text angle through bearing
    ''' and then saves the file. bearing is changed only for slope styles or when the alignment flag
    ''' is "1", so otherwise the caller's value stands.
    ''' </summary>
    Sub computeSUrfaceLevelsAndOffsets(ByVal itemDataClass As clsDictionaryDraw, ByVal newx As Double, ByVal newy As Double, ByVal plotstyleClass As clsPlotDrawAllItems, ByRef bearing As Double)

        'Used when the point has been moved using grips
        Dim surfno As Integer = zdat.mysurface.findSurface(surface1)
        Dim surfNo2 As Integer = zdat.mysurface.findSurface(surface2)
        Dim PLOTTING As New List(Of clsMyObjectCollection)

        Dim moreInfo As clsAutocadEntityReturn

        Dim ignore As New clsIgnoreObjectModify

        Dim zzz As Integer
        Dim moresetting As New clsPlotSettings99
        Dim setSlope As clsSurfaceSlope
        Dim insertsurface1Level As Double
        Dim insertsurface2Level As Double
        Dim chainageX As Double
        Dim offsetX As Double
        Dim alNum As Integer
        Dim z As Double
        Dim z1x As Double
        For Each z1 As clsPlotItemRandomSurface5 In listofitems
            If z1.number = Val(itemDataClass._randomLabelItemNumber21.text) Then
                z1.x = newx
                z1.y = newy
                'now plot

                With plotstyleClass
                    .clearData()
                    If surfno <> 0 Then
                        insertsurface1Level = zdat.mysurface.getHeight(surfno, newx, newy)
                        setSlope = zdat.mysurface.getSlope(surfno, newx, newy)
                    Else
                        setSlope = New clsSurfaceSlope
                    End If
                    If surfNo2 > 0 Then
                        insertsurface2Level = zdat.mysurface.getHeight(surfNo2, newx, newy)
                    Else
                        insertsurface2Level = 0
                    End If
                    'need chainage and offset to displey in plot style points
                    'new 02/02/10
                    chainageX = 0
                    offsetX = 0


                    If Trim(chkIsAlignment) = "1" Then
                        alNum = myalign.findAlignment(alignmentName)
                        If alNum <> 0 Then

                            Try
                                myalign.stationOffset(alNum, z1.x, z1.y, chainageX, offsetX, z1x)
                                If myalign.isc3d(alNum) = False Then myalign.pointLocation(alNum, chainageX, 0, Nothing, Nothing, z1x)
                                setSlope.textangle = PIE / 2 - z1x
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                    addValuesForPlotting(plotstyleClass, newx, newy, insertsurface1Level, insertsurface2Level, setSlope.slope, setSlope.textangle,
                                         z1.text1, z1.text2, chainageX, offsetX)

                    .setsurfacevalues()
                    If plotstyleClass.hasslope Then
                        If setSlope IsNot Nothing Then bearing = setSlope.textangle
                    End If
                    If chkIsAlignment = "1" Then bearing = textangleRandomOffsets(offsetX, z1x)
                End With
                Exit For

            End If


        Next
        ' Saves straight away so the new position survives. This runs even when no item matched.
        Me.writetofile() 'write Me the data to a file

    End Sub
    ''' <summary>
    ''' Same lookup and move logic as updateOnePoint. Here the label is rebuilt at the item's stored
    ''' position with True and -1, and no moved-entity details are passed, as with a fresh
    ''' placement.
    ''' </summary>
    Public Sub redrawOnePoint(ByVal xdataRandom As clsRandomMoveEntity)
        'added for dictionary labelling version

        'the only difference here is that the entities to be drawn are NOT added to the cache but 
        'are recored in the dictionary at the end of the routine
        'used for random point labelling only

        'now we need to get the value of the layer and it's setting
        'then redraw assuming that the objects are selected.
        'best just to reset everything

        'first work out which class we will redraw

        Dim Parts() As String = Split(xdataRandom.xdata, "\G#@")
        'the point move of a random label should always be the insert point
        Dim params() As String = Split(Parts(0), "|") 'not the first item
        Dim surfno As Integer = zdat.mysurface.findSurface(surface1)
        Dim surfNo2 As Integer = zdat.mysurface.findSurface(surface2)

        Dim plotstyleClass As clsPlotDrawAllItems

        Dim PLOTTING As New List(Of clsMyObjectCollection)

        Dim moreInfo As clsAutocadEntityReturn

        Dim ignore As New clsIgnoreObjectModify

        Dim zzz As Integer
        Dim splitlabel As New clsSplitLabelling 'has to be by name of labelling
        splitlabel.breakstring(xdataRandom.xdata)

        Dim insertx As Double
        Dim inserty As Double

        'for the random labelling points the default point will be the xdata point
        'for other labelling types the point will be the one contained in the xdata

        'need to work out the new label point from the entity moved


        Dim moresettings As New clsPlotSettings99



        Dim setSlope As clsSurfaceSlope
        Dim insertsurface1Level As Double
        Dim insertsurface2Level As Double
        Dim z As Double
        Dim alNum As Integer

        For Each z1 As clsPlotItemRandomSurface5 In listofitems
            If z1.number = Val(Trim(params(2))) Then
                Dim myplotstyle As String = z1.plotstyle
                'now plot
                If Trim(myplotstyle) = "" Then myplotstyle = Me.plotstyle
                plotstyleClass = zdat.localPlotItems.getstyle(myplotstyle) 'so handles a set plotstyle not just the default one
                If plotstyleClass IsNot Nothing Then
                    moreInfo = xdataRandom.entityXYFound
                    If plotstyleClass.movedEntityIsInsert(splitlabel.textID) Then
                        insertx = moreInfo.x
                        inserty = moreInfo.y
                        z1.x = insertx
                        z1.y = inserty
                    Else

                        insertx = z1.x
                        inserty = z1.y
                    End If

                    Dim off As Double = 0
                    With plotstyleClass
                        .clearData()
                        If surfno <> 0 Then
                            insertsurface1Level = zdat.mysurface.getHeight(surfno, insertx, inserty)
                            setSlope = zdat.mysurface.getSlope(surfno, insertx, inserty)
                        Else
                            setSlope = New clsSurfaceSlope
                        End If
                        If surfNo2 > 0 Then
                            insertsurface2Level = zdat.mysurface.getHeight(surfNo2, insertx, inserty)
                        Else
                            insertsurface2Level = 0
                        End If
                        'need chainage and offset to displey in plot style points
                        'new 02/02/10
                        Dim ch As Double = 0
                        If Trim(chkIsAlignment) = "1" Then
                            alNum = myalign.findAlignment(alignmentName)
                            If alNum <> 0 Then

                                Try
                                    myalign.stationOffset(alNum, z1.x, z1.y, ch, off, z)
                                    If myalign.isc3d(alNum) = False Then myalign.pointLocation(alNum, ch, 0, Nothing, Nothing, z)
                                    setSlope.textangle = PIE / 2 - z
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                        addValuesForPlotting(plotstyleClass, insertx, inserty, insertsurface1Level, insertsurface2Level, setSlope.slope, setSlope.textangle, z1.text1, z1.text2, ch, off)

                        .setsurfacevalues()

                    End With
                    Dim ii As Integer = Val(params(3))
                    Dim itemNumberID As String = z1.number & "^" & plotstyleClass.internalID() 'key1|key2 etc


                    Dim textangle As Double = 0
                    If plotstyleClass.hasslope Then
                        If setSlope IsNot Nothing Then textangle = setSlope.textangle
                    End If
                    If chkIsAlignment = "1" Then textangle = textangleRandomOffsets(off, z)
                    plotstyleClass.plot("XR-S2", PLOTTING, False, Me.listNumber, z1.x, z1.y, True, textangle, itemNumberID, scaling.returnScale, -1, Nothing, zdat.myCache, False, moresettings, Nothing)

                End If
                Exit For 'assume only one label required
            End If

        Next
        If PLOTTING.Count > 0 Then
            zdat.myCache.drawSetOutObjects(PLOTTING)
        End If
        ignore.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Removes the first item with the given number. If none matches, Remove gets Nothing and the
    ''' list is unchanged. lastCounter is left alone, so the number is not issued again.
    ''' </summary>
    Sub deleteEntry(ByVal itemNo As Integer)
        Dim thisLabel As clsPlotItemRandomSurface5 = Nothing
        For Each z As clsPlotItemRandomSurface5 In listofitems
            If z.number = itemNo Then
                thisLabel = z
                Exit For
            End If
        Next
        listofitems.Remove(thisLabel)
    End Sub
    ''' <summary>
    ''' Returns the first item with the given number, or Nothing when none matches.
    ''' </summary>
    Function returnEntry(ByVal itemNo As Integer) As clsPlotItemRandomSurface5
        Dim thisLabel As clsPlotItemRandomSurface5 = Nothing
        For Each z As clsPlotItemRandomSurface5 In listofitems
            If z.number = itemNo Then
                Return z
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the folder holding every list's file and creates it when needed. CreateDirectory
    ''' does not fail when the folder already exists.
    ''' </summary>
    Function labelsDirectory() As String Implements IRedrawLabels.labelsDirectory
        labelsDirectory = pbFixed(zdat.filePaths.baseFolder) & "Labelling\RandomPoints\"
        My.Computer.FileSystem.CreateDirectory(labelsDirectory)

    End Function
    Public Property LabelslistNumber As Integer
        Get
            Return Me.listNumber
        End Get
        Set(value As Integer)
            Me.listNumber = value
        End Set

    End Property
    Public Sub Labelsreadfile()

        readfile()
    End Sub
    ''' <summary>
    ''' Redraws with resetflag False, so moresettings.resetEdits stays False for the
    ''' interface-driven redraw.
    ''' </summary>
    Public Sub redrawLabels() Implements IRedrawLabels.redrawLabels
        redrawData(False)
    End Sub


    ''' <summary>
    ''' Maps chkNoXData to a Boolean. Only the text "1" reads as True, and setting writes "1" or
    ''' "0".
    ''' </summary>
    Public Property NOxData As Boolean Implements IRedrawLabels.NOxData
        Get
            If Me.chkNoXData = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value Then
                chkNoXData = "1"
            Else
                chkNoXData = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always reports True. Assigned values are discarded.
    ''' </summary>
    Public Property hasAlignment As Boolean Implements IRedrawLabels.hasAlignment
        Get
            Return True
        End Get
        Set(value As Boolean)

        End Set
    End Property
    Public Property alignmentName As String Implements IRedrawLabels.alignmentName
        Get
            Return dalignmentName
        End Get
        Set(value As String)
            dalignmentName = value
        End Set

    End Property

    Public Property descriptionINT As String Implements IRedrawLabels.descriptionINT
        Get
            Return Me.description
        End Get
        Set(value As String)
            Me.description = value
        End Set

    End Property

    ''' <summary>
    ''' Computes one point's surface and alignment values, loads them into the style, and asks the
    ''' style to add the label to PLOTTING. PLOTTING is cleared first, so on return it holds only
    ''' this point's entities, and the caller must copy them out before the next point.
    ''' </summary>
    Public Sub noxComputeaNDdRAWData(ByVal plotstyleClass As clsPlotDrawAllItems, ByVal POINTnO As Integer, ByVal surfno As Integer, surfNo2 As Integer, testx As Double, testy As Double, alNum As Integer, text1 As String, text2 As String, ByVal PLOTTING As List(Of clsMyObjectCollection), ByVal thecache As clsAutocadEntities, ByVal moresettings As clsPlotSettings99, ByVal tvp As clsARDViewport)
        'This routine does the plotstyleClass.addLabels calculated here rather than in the cache.draw routine
        Dim insertsurface1Level As Double
        Dim insertsurface2Level As Double
        Dim setSlope As clsSurfaceSlope
        ' With surfno 0, level1 stays 0 and a default slope object is used, so slope and textangle
        ' can still be read below.
        If surfno <> 0 Then
            insertsurface1Level = zdat.mysurface.getHeight(surfno, testx, testy)
            setSlope = zdat.mysurface.getSlope(surfno, testx, testy)
        Else
            setSlope = New clsSurfaceSlope
        End If
        If surfNo2 > 0 Then
            insertsurface2Level = zdat.mysurface.getHeight(surfNo2, testx, testy)
        Else
            insertsurface2Level = 0
        End If

        'need chainage and offset to displey in plot style points
        'new 02/02/10
        Dim ch As Double = 0
        Dim off As Double = 0
        Dim z As Double
        ' Errors from the alignment calls are swallowed, leaving chainage and offset at 0 and the
        ' slope's own angle unchanged.
        If alNum <> 0 Then
            Try
                myalign.stationOffset(alNum, testx, testy, ch, off, z)
                If myalign.isc3d(alNum) = False Then myalign.pointLocation(alNum, ch, 0, Nothing, Nothing, z)
                setSlope.textangle = PIE / 2 - z
            Catch ex As Exception

            End Try

        End If
        addValuesForPlotting(plotstyleClass, testx, testy, insertsurface1Level, insertsurface2Level, setSlope.slope, setSlope.textangle, text1, text2, ch, off)

        plotstyleClass.setsurfacevalues()
        Dim textangle As Double = 0
        If plotstyleClass.hasslope Then
            If setSlope IsNot Nothing Then textangle = setSlope.textangle
        End If
        ' With the alignment flag at "1", the angle ends up from textangleRandomOffsets(off, z).
        If chkIsAlignment = "1" Then textangle = PIE / 2 - z 'adjust the text angle if an alignment present
        If chkIsAlignment = "1" Then textangle = textangleRandomOffsets(off, z)

        ' Carries the list number, item number, insertion point and style ID, so addLabel can key
        ' the new entities in the dictionary the same way the redraw matches existing ones.
        Dim itemDataClass As New clsDictionaryDraw(DictionaryDraw.RandPlotSurface3)
        itemDataClass._planObjectType4.text = Me.listNumber
        itemDataClass._randomLabelItemNumber21.text = POINTnO
        itemDataClass.insertPt50.x = testx
        itemDataClass.insertPt50.y = testy
        itemDataClass.labelStyleID12 = plotstyleClass.internalID


        PLOTTING.Clear()
        plotstyleClass.addLabel(PLOTTING, testx, testy, textangle, scaling.returnScale(), itemDataClass, thecache, moresettings)


    End Sub
    ''' <summary>
    ''' Builds the dictionary identity of one point, with list number, item number and style ID but
    ''' no insertion point, for writetoflex's deleted-label lookup. With no As clause and Option
    ''' Strict Off, the result is typed Object.
    ''' </summary>
    Public Function setUpDictDraw(ByVal pointNo As Integer, ByVal plotstyleClass As clsPlotDrawAllItems, ByVal tvp As clsARDViewport)
        Dim itemDataClass As New clsDictionaryDraw(DictionaryDraw.RandPlotSurface3)
        itemDataClass._planObjectType4.text = Me.listNumber
        itemDataClass._randomLabelItemNumber21.text = pointNo
        itemDataClass.labelStyleID12 = plotstyleClass.internalID
        Return itemDataClass
    End Function
End Class
