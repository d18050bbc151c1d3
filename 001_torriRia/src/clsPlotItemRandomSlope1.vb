' Keeps a numbered list of slope labels for one labelling list and stores them in a text file
' named after listNumber. Each label is a pair of plan points. readfile and breakstring load a
' header line and then one item per line; writetofile and makestring write them back in the same
' order. redrawData, updateOnePoint and redrawOnePoint read heights from the surface named by
' surface1 and work out slope and bearing. They load the results into a plot style through
' addValuesForPlotting, then pass the built labels to the drawing cache, or to the model
' dictionary drawer when chkNoXDATA is "1". readfromflex and writetoflex copy items to and from a
' grid whose row order follows listofitems.
Option Compare Text

Imports System.Text
Imports RoadsDrainsCommunicator

''' <summary>
''' Implements IRedrawLabels, so code that knows only that interface can reload, redraw or strip the
''' labels of this list.
''' </summary>
Public Class clsPlotItemRandomSlope1
    Implements IRedrawLabels
    ''' <summary>
    ''' Order matters: grid row n and findnearest's return value both refer to position n in this
    ''' list, not to an item's number.
    ''' </summary>
    Public listofitems As New List(Of clsPlotItemRandomSlope0) 'clsPlotItemRandomSlope0
    ''' <summary>
    ''' Highest item number issued so far. additem increments it and uses it as the new number, and
    ''' deleting never lowers it, so the numbers this class issues are not reused. It is saved as
    ''' header field 0, so numbering continues after a reload.
    ''' </summary>
    Public lastCounter As Integer = 0
    Public listNumber As Integer
    Public description As String
    Public surface1 As String
    Public surface2 As String
    Public plotstyle As String
    ''' <summary>
    ''' Filled from header field 7 by breakstring.
    ''' </summary>
    Private dalignmentName As String
    ''' <summary>
    ''' Flags are kept as text; only "1" counts as set, and the hasAlignment and NOxData properties
    ''' map them to Boolean.
    ''' </summary>
    Public chkIsAlignment As String
    Public chkNoXDATA As String
    ''' <summary>
    ''' Always at least 0.0001 after readscalefactor, which replaces smaller or non-numeric values
    ''' with 1.
    ''' </summary>
    Public obsoleteScalefactor As Double
    Public scaling As New clsLabelsCanoScale
    ''' <summary>
    ''' Set from header field 9; breakstring replaces values below 0.1 with 10.
    ''' </summary>
    Public txtdWindowSize As Double
    ''' <summary>
    ''' Checks both endpoints of every item and returns the list index, not the item number, of the
    ''' closest one. The result is -1 for an empty list. Because the test is strict, the earlier
    ''' item wins a tie: with equal distances to items 0 and 1, the result is 0.
    ''' </summary>
    Public Function findnearest(x As Double, y As Double) As Integer
        Dim mindistance As Double = 1.0E+30
        Dim dist As Double
        Dim nearpoint As Integer = -1
        Dim counter As Integer = -1
        For Each s In listofitems
            counter += 1
            dist = myUtility.distance(x, y, s.x, s.y)
            If (dist < mindistance) Then
                mindistance = dist
                nearpoint = counter
            End If
            dist = myUtility.distance(x, y, s.x2, s.y2)
            If (dist < mindistance) Then
                mindistance = dist
                nearpoint = counter
            End If
        Next
        Return nearpoint
    End Function
    ''' <summary>
    ''' Removes this list's file; any error, such as a missing file, is swallowed.
    ''' </summary>
    Public Sub delete()
        Try
            My.Computer.FileSystem.DeleteFile(filename)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Val returns 0 for text it cannot read, so "abc", "0" or "-2" all end up as 1.
    ''' </summary>
    Public Sub readscalefactor(textScale As String)
        obsoleteScalefactor = Val(textScale)
        If (obsoleteScalefactor < 0.0001) Then obsoleteScalefactor = 1
    End Sub
    ''' <summary>
    ''' Field 2 of the first xdata section holds the item number. The item's own style is returned,
    ''' which may be blank, and "" is returned when no item matches. The xdata needs at least three
    ''' "|" fields.
    ''' </summary>
    Public Function returnstyle(ByVal xdata As String) As String
        Dim splitxdata() As String = Split(xdata, "\G#@")
        Dim smallArray() As String = Split(splitxdata(0), "|")

        For Each reclt As clsPlotItemRandomSlope0 In listofitems
            If (reclt.number = Val(Trim(smallArray(2)))) Then
                Return reclt.plotstyle
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Full redraw of every item. Existing cache keys for this list are collected first; each label
    ''' drawn through the cache removes its key from that set, and the keys left over are deleted at
    ''' the end, so labels of removed items disappear. resetflag is passed on through
    ''' plotsettings.resetEdits.
    ''' </summary>
    Public Sub redrawData(resetflag As Boolean)

        Dim surfaceNoA As Integer = zdat.mysurface.findSurface(surface1)
        Dim surfaceNoB As Integer = zdat.mysurface.findSurface(surface2)
        Dim keys As New Dictionary(Of String, clsAutocadARDApplication)
        ' Prefix shared by all cached labels of this list, used to find labels drawn earlier.
        Dim prefix As String = garsaTor.randomEntriesPartial("XR-SL", listNumber)
        keys = zdat.myCache.matchKeyListAlignAnnotate(prefix)


        ' Starts with the list-wide style; styleName records which style is currently loaded so it
        ' is fetched only when it changes.
        Dim plotstyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(Me.plotstyle)
        Dim styleName As String = Me.plotstyle
        Dim setoutarray As New List(Of clsMyObjectCollection)
        Dim plotsettings As New clsPlotSettings99
        plotsettings.resetEdits = resetflag
        '1-Jan-2020
        Dim myslope As clsSurfaceSlope
        Dim level1 As Double
        Dim level2 As Double
        Dim alignmentNo As Integer
        Dim alignValue As Double
        Dim slopebear As Double
        ' alignmentNo stays 0 unless the flag is "1", and a 0 skips the station/offset lookup
        ' further down.
        If Trim(chkIsAlignment) = "1" Then
            alignmentNo = myalign.findAlignment(alignmentName)
        End If
        Dim ent As clsAutocadEntities
        ' ent is fetched only in this mode, and it is used only in the matching no-xdata branches
        ' below.
        If chkNoXDATA = "1" Then
            ent = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
        End If
        For Each reclt In listofitems
            ' The style is only fetched again when this item's style name differs from the last
            ' one loaded. A blank item style uses the list style.
            If (reclt.plotstyle = styleName) Then
            Else
                If (Trim(reclt.plotstyle) = "") Then
                    plotstyle = zdat.localPlotItems.getstyle(Me.plotstyle)
                    styleName = Me.plotstyle
                Else
                    plotstyle = zdat.localPlotItems.getstyle(reclt.plotstyle)
                    styleName = reclt.plotstyle
                End If
            End If
            ' An item whose style cannot be found adds nothing to setoutarray. In cache mode its
            ' old key is then not removed from keys, so its label is deleted at the end.
            If plotstyle IsNot Nothing Then
                With plotstyle
                    ' Clears the previous item's plot variables so they do not carry over into
                    ' this label.
                    .clearData()
                    Try
                        ' A height that cannot be read becomes the -1.0E+30 marker, which the
                        ' slope test below treats as missing.
                        level1 = zdat.mysurface.getHeight(surfaceNoA, reclt.x, reclt.y)
                    Catch ex As Exception
                        level1 = -1.0E+30
                    End Try
                    Try
                        level2 = zdat.mysurface.getHeight(surfaceNoA, reclt.x2, reclt.y2)
                    Catch ex As Exception
                        level2 = -1.0E+30
                    End Try
                    ' Makes the first point the lower one by swapping the item's stored
                    ' coordinates. The swap stays in the item and is saved by the next
                    ' writetofile. Heights are read again rather than swapped. Example: 12.0 and
                    ' 10.5 become 10.5 and 12.0, so the slope is not negative. A missing first
                    ' height (the marker) never causes a swap.
                    If level1 > level2 Then
                        swapDouble(reclt.x, reclt.x2)
                        swapDouble(reclt.y, reclt.y2)
                        Try
                            level1 = zdat.mysurface.getHeight(surfaceNoA, reclt.x, reclt.y)
                        Catch ex As Exception
                            level1 = -1.0E+30
                        End Try
                        Try
                            level2 = zdat.mysurface.getHeight(surfaceNoA, reclt.x2, reclt.y2)
                        Catch ex As Exception
                            level2 = -1.0E+30
                        End Try
                    End If
                    ' Station and offset stay 0 when there is no alignment or stationOffset
                    ' throws.
                    Dim stn As Double = 0
                    Dim offset As Double = 0
                    If (alignmentNo <> 0) Then
                        Try
                            myalign.stationOffset(alignmentNo, reclt.x, reclt.y, stn, offset, alignValue)
                        Catch ex As Exception

                        End Try

                    End If
                    'End of 1-Jan-2020

                    slopebear = myUtility.calcbearing(reclt.x, reclt.y, reclt.x2, reclt.y2)
                    ' Turns the bearing into its complement from pi/2 radians, which becomes the
                    ' text angle.
                    slopebear = 1.570796326794895 - slopebear
                    myslope = New clsSurfaceSlope
                    myslope.textangle = slopebear
                    Dim dist As Double = myUtility.distance(reclt.x, reclt.y, reclt.x2, reclt.y2)
                    ' Slope is set to 0 when the points coincide or either height is missing.
                    ' Example: levels 10 and 12 over 40 units give 0.05, which
                    ' addValuesForPlotting shows as 5 percent and 1 in 20.
                    If dist <= 0 Or level1 < -1.0E+29 Or level2 < -1.0E+29 Then
                        myslope.slope = 0
                    Else
                        myslope.slope = (level2 - level1) / dist
                    End If

                    addValuesForPlotting(plotstyle, reclt.x, reclt.y, level1, level2, myslope.slope, myslope.textangle, reclt.text1, reclt.text2, stn, offset)
                End With
                plotstyle.setsurfacevalues()
                ' Key of the form number^styleID, for example "3^" followed by the style's
                ' internalID for item 3. writetoflex builds the same form to find rows marked in
                ' labelsdelete.
                Dim key As String = reclt.number & "^" & plotstyle.internalID

                If plotstyle.hasslope Then
                    If (myslope IsNot Nothing) Then
                        slopebear = myslope.textangle
                    End If
                End If

                'Depends if xdata==='
                plotstyle.setSlopeLine(reclt.x, reclt.y, reclt.x2, reclt.y2)

                ' In no-xdata mode a dictionary record carrying the list number, item number,
                ' insert point and style ID is built, and the label is collected through addLabel
                ' with the shared ent. Otherwise the style plots directly under the "XR-SL" prefix
                ' with the item key.
                If (chkNoXDATA = "1") Then
                    Dim myCollection As New clsDictionaryDraw(DictionaryDraw.randPlotSlope7)
                    myCollection._planObjectType4.text = listNumber.ToString
                    myCollection._randomLabelItemNumber21.text = reclt.number.ToString
                    myCollection.insertPt50.x = reclt.x
                    myCollection.insertPt50.y = reclt.y
                    myCollection.labelStyleId12 = plotstyle.internalID
                    plotstyle.addLabel(setoutarray, reclt.x, reclt.y, slopebear, scaling.returnScale, myCollection, ent, plotsettings)

                Else
                    plotstyle.plot("XR-SL", setoutarray, False, listNumber, reclt.x, reclt.y, True, slopebear, key, scaling.returnScale, -1, Nothing, zdat.myCache, False, plotsettings)
                End If
            End If
        Next
        ' No-xdata labels are drawn together in one call through ent. In cache mode, each key
        ' being redrawn (the first xdata section of each collected object) is removed from keys
        ' before drawing.
        If (chkNoXDATA = "1") Then
            ent.drawWithDictionary(setoutarray)

        Else
            For Each reclt In setoutarray
                Dim mysplit() As String = Split(reclt.setOutXData, "\G#@")
                If (keys.ContainsKey(mysplit(0))) Then
                    keys.Remove(mysplit(0))
                End If
            Next
            zdat.myCache.drawSetOutObjects(setoutarray)
        End If
        ' In no-xdata mode keys is never pruned, so every cached key matched by the prefix is
        ' passed here.
        zdat.myCache.deleteKey(keys)

    End Sub
    ''' <summary>
    ''' Matches the same prefix as redrawData and removes the stored xdata for every label of this
    ''' list.
    ''' </summary>
    Public Sub deleteXDATA() Implements IRedrawLabels.deleteXDATA
        Dim keys As New Dictionary(Of String, clsAutocadARDApplication)
        Dim prefix As String = garsaTor.randomEntriesPartial("XR-SL", listNumber)
        keys = zdat.myCache.matchKeyListAlignAnnotate(prefix)


        zdat.myCache.deleteXDATA(keys)
    End Sub

    ''' <summary>
    ''' Loads each value under the variable name the plot style looks up. Depth, cut and fill all
    ''' receive level1 minus level2, so levels 10 and 12 give -2.
    ''' </summary>
    Public Sub addValuesForPlotting(plotstyle As clsPlotDrawAllItems, x As Double, y As Double, level1 As Double, level2 As Double, slope As Double, slopebear As Double, text1 As String, text2 As String, chainage As Double, offset As Double)
        With plotstyle
            .addToPlotVarDouble("plsX1", x)
            .addToPlotVarDouble("plsY2", y)
            .addToPlotVarDouble("plslevel3", level1)
            .addToPlotVarDouble("plslevel4", level2)
            .addToPlotVarDouble("plsdepth5", level1 - level2)

            .addToPlotVarDouble("pls-cut-6", level1 - level2)
            .addToPlotVarDouble("pls-fill-7", level1 - level2)
            .addToPlotVarDouble("plsSlope%-8", slope * 100)
            ' A zero slope gets the text "Flat" instead of a reciprocal, which avoids dividing by
            ' zero. A slope of 0.05 gives 20.
            If (slope = 0) Then
                .addToPlotVarString("plsSlope1in-9", "Flat")
            Else
                .addToPlotVarDouble("plsSlope1in-9", 1 / slope)
            End If
            .addToPlotVarString("plBlank", "")
            .addToPlotVarString("plText1", text1)
            .addToPlotVarString("plText2", text2)
            .addToPlotVarDouble("plsSlopeBear-10", slopebear)

            .addToPlotVarDouble("plALCH", chainage)
            .addToPlotVarDouble("plALOFF", offset)
        End With
    End Sub

    ''' <summary>
    ''' Row n is read back into item n, so the grid must have at least as many rows as the list and
    ''' keep the same order. Val turns blank cells into 0, and column 8 goes through the item's own
    ''' readscale.
    ''' </summary>
    Public Sub readfromflex(flex As DataGridView)
        Dim rown As Integer = -1
        For Each reclt In listofitems
            rown += 1
            With flex.Rows(rown)
                reclt.number = Val(.Cells(0).Value)
                reclt.x = Val(.Cells(1).Value)
                reclt.y = Val(.Cells(2).Value)
                reclt.x2 = Val(.Cells(3).Value)
                reclt.y2 = Val(.Cells(4).Value)
                reclt.text1 = Trim(.Cells(5).Value)
                reclt.text2 = Trim(.Cells(6).Value)
                reclt.plotstyle = Trim(.Cells(7).Value)
                reclt.readscale(.Cells(8).Value)
            End With
        Next

    End Sub
    ''' <summary>
    ''' Row index equals list index. Selection moves only when the row's first cell is visible, and
    ''' errors from setting CurrentCell are ignored.
    ''' </summary>
    Public Sub setInitialRow(flex As DataGridView, ByVal pointno As Integer)
        Dim rown As Integer = -1
        For Each reclt In listofitems
            rown += 1
            If (reclt.number = pointno) Then
                If (flex.Rows(rown).Cells(0).Visible) Then
                    Try
                        flex.CurrentCell = flex.Rows(rown).Cells(0)
                    Catch ex As Exception

                    End Try
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the grid with one row per item, in list order, so readfromflex can map rows back.
    ''' Coordinates and scale are formatted through fPbFormat with 12 and 4.
    ''' </summary>
    Public Sub writetoflex(flex As DataGridView, ByVal defaultPlotStyle As String)
        Dim defaultplotstyle1 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(defaultPlotStyle)
        flex.Rows.Clear()
        Dim rowno As Integer = -1
        For Each reclt In listofitems
            rowno += 1
            addrowtoflexIfNeeded(rowno, flex)
            Dim row As DataGridViewRow = flex.Rows(rowno)
            With row
                .Cells(0).Value = reclt.number
                .Cells(1).Value = Trim(myUtility.fPbFormat(reclt.x, 12, 4))
                .Cells(2).Value = Trim(myUtility.fPbFormat(reclt.y, 12, 4))
                .Cells(3).Value = Trim(myUtility.fPbFormat(reclt.x2, 12, 4))
                .Cells(4).Value = Trim(myUtility.fPbFormat(reclt.y2, 12, 4))
                .Cells(5).Value = Trim(reclt.text1)
                .Cells(6).Value = Trim(reclt.text2)
                .Cells(7).Value = reclt.plotstyle
                .Cells(8).Value = Trim(myUtility.fPbFormat(reclt.scale, 12, 4))
            End With
            ' An item whose style is not found uses the default style's ID for its key. Rows whose
            ' key is listed in labelsdelete for "XR-SL" and this list number are shaded light
            ' blue.
            Dim defaultplotstyle20 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(reclt.plotstyle)
            Dim defaultplotstyle2 As clsPlotDrawAllItems
            If defaultplotstyle20 Is Nothing Then
                defaultplotstyle2 = defaultplotstyle1
            Else
                defaultplotstyle2 = defaultplotstyle20
            End If
            Dim key As String = reclt.number & "^" & defaultplotstyle2.internalID

            If (zdat.labelsdelete.hasKey("XR-SL", listNumber.ToString, key)) Then
                flex.Rows(rowno).DefaultCellStyle.BackColor = Color.LightBlue
            End If
        Next
    End Sub
    ''' <summary>
    ''' Starts at 1, the same value readscalefactor falls back to.
    ''' </summary>
    Public Sub New()
        obsoleteScalefactor = 1
    End Sub
    ''' <summary>
    ''' Overwrites the file with the header line first and then one line per item; readfile expects
    ''' exactly this layout.
    ''' </summary>
    Public Sub writetofile()
        Dim mylist As New List(Of String)

        mylist.Add(makestring())
        For Each reclt In listofitems
            mylist.Add(reclt.makeardstring)
        Next
        IO.File.WriteAllLines(filename(), mylist.ToArray)
    End Sub
    ''' <summary>
    ''' Both scaling.plotCounter and lastCounter advance. The new item's number is the updated
    ''' lastCounter, and its text fields are left unset.
    ''' </summary>
    Public Sub additem(ByVal x As Double, ByVal y As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal plotstyle As String, ByVal scale As Double)
        Dim record As New clsPlotItemRandomSlope0
        scaling.plotCounter += 1
        record.x = x
        record.y = y
        record.plotstyle = plotstyle
        record.scale = scale
        record.x2 = x2
        record.y2 = y2
        lastCounter += 1
        record.number = lastCounter
        listofitems.Add(record)
    End Sub
    ''' <summary>
    ''' The list and counter are reset before the existence check, so a missing file leaves an empty
    ''' list with numbering restarting at 1. The header then restores lastCounter, and every later
    ''' line becomes one item.
    ''' </summary>
    Public Sub readfile()
        listofitems = New List(Of clsPlotItemRandomSlope0)
        lastCounter = 0

        If PBFileExists(filename) = False Then Exit Sub
        Dim mylist() As String = IO.File.ReadAllLines(filename)
        breakstring(mylist(0))
        For rn = 1 To UBound(mylist)
            Dim item2 As New clsPlotItemRandomSlope0
            item2.breakstring(mylist(rn))
            listofitems.Add(item2)
        Next

    End Sub
    Public Function filename() As String

        ' Example: listNumber 4 gives the base folder followed by Labelling\RandomSlopes\4.txt.
        Dim mypath As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\RandomSlopes\" & listNumber.ToString & ".txt"
        Return mypath
    End Function
    ''' <summary>
    ''' Field order 0 to 10 must match the indexes breakstring reads. The window size uses G17 so
    ''' the number reads back unchanged. The scale settings follow after the section separator.
    ''' </summary>
    Function makestring() As String
        Dim addstring As New StringBuilder
        addstring.Append(lastCounter)
        addstring.Append("|")
        addstring.Append(listNumber)
        addstring.Append("|")
        addstring.Append(description) 'description
        addstring.Append("|")
        addstring.Append(surface1) 'surface1
        addstring.Append("|")
        addstring.Append(surface2) 'surface2
        addstring.Append("|")
        addstring.Append(plotstyle) 'plotstyle
        addstring.Append("|")
        addstring.Append(obsoleteScalefactor) ' scaleFactor
        addstring.Append("|")
        addstring.Append(alignmentName) 'alignmentName
        addstring.Append("|")
        addstring.Append(chkIsAlignment)
        addstring.Append("|")
        addstring.Append(txtdWindowSize.ToString("G17"))
        addstring.Append("|")
        addstring.Append(chkNoXDATA)
        addstring.Append("|")
        addstring.Append("\G#@")
        addstring.Append(scaling.makeString)
        Return addstring.ToString
    End Function
    ''' <summary>
    ''' Fields are read in order inside one Try, so a shorter header stops at the first missing
    ''' field and keeps the fields already read. scaling is replaced with a new default before
    ''' parsing, so it keeps its defaults when the second section is missing or unreadable.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim s() As String = Split(data, "\G#@")
        Dim splitdata() As String = Split(s(0), "|")
        Try
            lastCounter = Val(splitdata(0))
            listNumber = Val(splitdata(1))
            description = Trim(splitdata(2))
            surface1 = Trim(splitdata(3))
            surface2 = Trim(splitdata(4))
            plotstyle = Trim(splitdata(5))
            readscalefactor(Trim(splitdata(6)))
            dalignmentName = Trim(splitdata(7))
            chkIsAlignment = Trim(splitdata(8))
            txtdWindowSize = myUVal(splitdata(9))
            If txtdWindowSize < 0.1 Then
                txtdWindowSize = 10
            End If
            chkNoXDATA = splitdata(10)
        Catch ex As Exception

        End Try

        scaling = New clsLabelsCanoScale
        Try
            scaling.breakstring(s(1))
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Updates the one item named in a moved entity's xdata, where field 2 is the item number and
    ''' field 3 the label item number. With no entity found, the label is redrawn at the stored
    ''' points. When the moved part is the insert, its position and coords(1) become the item's two
    ''' points. Otherwise the points stay, and plot gets the label item number and found entity
    ''' instead of a position.
    ''' </summary>
    Public Sub updateOnePoint(xdataRandom As clsRandomMoveEntity)
        Dim splitxdata() As String = Split(xdataRandom.xdata, "\G#@")
        Dim smallArray() As String = Split(splitxdata(0), "|")
        Dim surfaceNoA As Integer = zdat.mysurface.findSurface(surface1)
        Dim surfaceNoB As Integer = zdat.mysurface.findSurface(surface2)

        Dim plotstyle As clsPlotDrawAllItems

        Dim setoutarray As New List(Of clsMyObjectCollection)
        Dim labelsInsert As clsAutocadEntityReturn
        Dim myclsIgnoreObjectModify As New clsIgnoreObjectModify
        Dim labelItemNo As Integer
        Dim splitExt As New clsSplitLabelling
        splitExt.breakstring(xdataRandom.xdata)
        Dim entityX As Double
        Dim entityY As Double
        Dim plotsettings As New clsPlotSettings99
        Dim slopebear As Double = 0
        Dim IsFromAutocad As Boolean
        Dim myslope As clsSurfaceSlope
        Dim alignmentNo As Integer
        Dim alignValue As Double

        For Each reclt As clsPlotItemRandomSlope0 In listofitems
            IsFromAutocad = False
            If (reclt.number = Val(Trim(smallArray(2)))) Then
                Dim styleName As String = reclt.plotstyle
                If (Trim(styleName) = "") Then
                    styleName = Me.plotstyle
                End If

                plotstyle = zdat.localPlotItems.getstyle(styleName)
                If plotstyle IsNot Nothing Then
                    labelsInsert = xdataRandom.entityXYFound
                    If (labelsInsert Is Nothing) Then
                        entityX = reclt.x
                        entityY = reclt.y
                        IsFromAutocad = True
                    ElseIf (plotstyle.movedEntityIsInsert(splitExt.textID)) Then
                        entityX = labelsInsert.x
                        entityY = labelsInsert.y
                        reclt.x = labelsInsert.x
                        reclt.y = labelsInsert.y
                        reclt.x2 = labelsInsert.coords(1).X
                        reclt.y2 = labelsInsert.coords(1).Y
                        IsFromAutocad = True
                    Else
                        entityX = reclt.x
                        entityY = reclt.y
                    End If
                    With plotstyle
                        .clearData()
                        Dim level1 As Double
                        Dim level2 As Double
                        Try
                            level1 = zdat.mysurface.getHeight(surfaceNoA, reclt.x, reclt.y)
                        Catch ex As Exception
                            level1 = -1.0E+30
                        End Try
                        Try
                            level2 = zdat.mysurface.getHeight(surfaceNoA, reclt.x2, reclt.y2)
                        Catch ex As Exception
                            level2 = -1.0E+30
                        End Try
                        ' Same ordering as in redrawData: the lower point becomes the first point,
                        ' and the swap is kept in the item.
                        If level1 > level2 Then
                            swapDouble(reclt.x, reclt.x2)
                            swapDouble(reclt.y, reclt.y2)
                            Try
                                level1 = zdat.mysurface.getHeight(surfaceNoA, reclt.x, reclt.y)
                            Catch ex As Exception
                                level1 = -1.0E+30
                            End Try
                            Try
                                level2 = zdat.mysurface.getHeight(surfaceNoA, reclt.x2, reclt.y2)
                            Catch ex As Exception
                                level2 = -1.0E+30
                            End Try
                        End If

                        Dim stn As Double = 0
                        Dim offset As Double = 0

                        ' Unlike redrawData, the alignment is looked up here for each call, and
                        ' only when the flag is "1".
                        If Trim(chkIsAlignment) = "1" Then
                            alignmentNo = myalign.findAlignment(alignmentName)
                            If (alignmentNo <> 0) Then
                                Try
                                    myalign.stationOffset(alignmentNo, reclt.x, reclt.y, stn, offset, alignValue)
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                        slopebear = myUtility.calcbearing(reclt.x, reclt.y, reclt.x2, reclt.y2)
                        slopebear = 1.570796326794895 - slopebear
                        myslope = New clsSurfaceSlope
                        myslope.textangle = slopebear

                        Dim dist As Double = myUtility.distance(reclt.x, reclt.y, reclt.x2, reclt.y2)
                        If dist <= 0 Or level1 < -1.0E+29 Or level2 < -1.0E+29 Then
                            myslope.slope = 0
                        Else
                            myslope.slope = (level2 - level1) / dist
                        End If

                        addValuesForPlotting(plotstyle, reclt.x, reclt.y, level1, level2, myslope.slope, myslope.textangle, reclt.text1, reclt.text2, stn, offset)

                    End With
                    plotstyle.setsurfacevalues()
                    labelItemNo = CInt(Val(smallArray(3)))
                    Dim key As String = reclt.number & "^" & plotstyle.internalID

                    If plotstyle.hasslope Then
                        If (myslope IsNot Nothing) Then
                            slopebear = myslope.textangle
                        End If
                    End If


                    plotstyle.setSlopeLine(reclt.x, reclt.y, reclt.x2, reclt.y2)

                    ' The first two cases above plot at the item's first point.
                    If (IsFromAutocad) Then
                        'x and y are from moving the text to new place.
                        plotstyle.plot("XR-SL", setoutarray, False, listNumber, reclt.x, reclt.y, True, slopebear, key, scaling.returnScale, -1, Nothing, zdat.myCache, False, plotsettings)
                    Else

                        plotstyle.plot("XR-SL", setoutarray, False, listNumber, 0, 0, False, slopebear, key, scaling.returnScale, labelItemNo, labelsInsert, zdat.myCache, False, plotsettings)

                    End If
                End If
                ' Only the first item with a matching number is handled.
                Exit For
            End If
        Next

        ' Nothing is drawn when no style was found or no item matched.
        If setoutarray.Count > 0 Then
            zdat.myCache.drawSetOutObjects(setoutarray)
        End If
        myclsIgnoreObjectModify.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Redraws one item from a moved entity. Unlike updateOnePoint, it reads the height and slope
    ''' at a single point on surface1 and takes level2 from surface2 when that surface is found, or
    ''' 0 otherwise. Only the first point can move. getHeight is not wrapped here, so a failed
    ''' height lookup raises an error to the caller.
    ''' </summary>
    Public Sub redrawOnePoint(xdataRandom As clsRandomMoveEntity)
        Dim splitxdata() As String = Split(xdataRandom.xdata, "\G#@")
        Dim smallArray() As String = Split(splitxdata(0), "|")
        Dim surfaceNoA As Integer = zdat.mysurface.findSurface(surface1)
        Dim surfaceNoB As Integer = zdat.mysurface.findSurface(surface2)

        Dim plotstyle As clsPlotDrawAllItems

        Dim setoutarray As New List(Of clsMyObjectCollection)
        Dim labelsInsert As clsAutocadEntityReturn
        Dim myclsIgnoreObjectModify As New clsIgnoreObjectModify
        Dim labelItemNo As Integer

        Dim splitExt As New clsSplitLabelling
        splitExt.breakstring(xdataRandom.xdata)
        Dim entityX As Double
        Dim entityY As Double
        Dim plotsettings As New clsPlotSettings99
        Dim myslope As clsSurfaceSlope
        Dim alignmentNo As Integer
        Dim alignValue As Double
        For Each reclt In listofitems
            If (reclt.number = Val(Trim(smallArray(2)))) Then
                Dim styleName As String = reclt.plotstyle
                If (Trim(styleName) = "") Then
                    styleName = Me.plotstyle
                End If

                plotstyle = zdat.localPlotItems.getstyle(styleName)
                If plotstyle IsNot Nothing Then
                    labelsInsert = xdataRandom.entityXYFound
                    ' The item's first point follows the entity only when one was found and the
                    ' moved part is the insert.
                    If (labelsInsert IsNot Nothing AndAlso plotstyle.movedEntityIsInsert(splitExt.textID) = True) Then

                        entityX = labelsInsert.x
                        entityY = labelsInsert.y
                        reclt.x = entityX
                        reclt.y = entityY
                    Else
                        entityX = reclt.x
                        entityY = reclt.y
                    End If

                    With plotstyle
                        .clearData()


                        Dim level1 As Double = zdat.mysurface.getHeight(surfaceNoA, entityX, entityY)
                        myslope = zdat.mysurface.getSlope(surfaceNoA, entityX, entityY)
                        Dim level2 As Double
                        If surfaceNoB > 0 Then
                            level2 = zdat.mysurface.getHeight(surfaceNoB, entityX, entityY)
                        Else
                            level2 = 0
                        End If

                        Dim stn As Double = 0
                        Dim offset As Double = 0

                        If Trim(chkIsAlignment) = "1" Then
                            alignmentNo = myalign.findAlignment(alignmentName)
                            If (alignmentNo <> 0) Then
                                Try
                                    myalign.stationOffset(alignmentNo, reclt.x, reclt.y, stn, offset, alignValue)
                                Catch ex As Exception

                                End Try
                            End If
                        End If

                        addValuesForPlotting(plotstyle, entityX, entityY, level1, level2, myslope.slope, myslope.textangle, reclt.text1, reclt.text2, stn, offset)
                    End With
                    plotstyle.setsurfacevalues()
                    labelItemNo = CInt(Val(smallArray(3)))
                    Dim key As String = reclt.number & "^" & plotstyle.internalID

                    ' The text angle stays 0 unless the style uses slope and getSlope returned a
                    ' result.
                    Dim slopewriting As Double = 0
                    If plotstyle.hasslope Then
                        If (myslope IsNot Nothing) Then
                            slopewriting = myslope.textangle
                        End If
                    End If


                    plotstyle.plot("XR-SL", setoutarray, False, listNumber, reclt.x, reclt.y, True, slopewriting, key, scaling.returnScale, -1, Nothing, zdat.myCache, False, plotsettings)

                End If
                Exit For
            End If
        Next
        If setoutarray.Count > 0 Then
            zdat.myCache.drawSetOutObjects(setoutarray)
        End If
        myclsIgnoreObjectModify.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Removes the first item with that number; when none matches, Remove is called with Nothing
    ''' and the list is unchanged.
    ''' </summary>
    Public Sub deleteEntry(ByVal itemNo As Integer)
        Dim rec As clsPlotItemRandomSlope0 = Nothing
        For Each item In listofitems
            If item.number = itemNo Then
                rec = item
                Exit For
            End If
        Next
        listofitems.Remove(rec)
    End Sub
    ''' <summary>
    ''' Returns the first item with that number, or Nothing.
    ''' </summary>
    Public Function returnEntry(ByVal itemNo As Integer) As clsPlotItemRandomSlope0
        Dim rec As clsPlotItemRandomSurface5 = Nothing
        For Each item In listofitems
            If (item.number = itemNo) Then
                Return item
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Same folder that filename uses; it is created here if needed before the path is returned.
    ''' </summary>
    Public Function labelsDirectory() As String Implements IRedrawLabels.labelsDirectory
        Dim dir As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\RandomSlopes\"
        My.Computer.FileSystem.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Exposes listNumber, which also selects the file path and cache prefix, to the labels
    ''' interface.
    ''' </summary>
    Public Property LabelslistNumber As Integer
        Get
            Return listNumber
        End Get
        Set(value As Integer)
            listNumber = value
        End Set
    End Property

    Public Sub Labelsreadfile()
        readfile()
    End Sub

    ''' <summary>
    ''' Interface redraw runs the full redraw with resetEdits turned off.
    ''' </summary>
    Public Sub redrawLabels() Implements RoadsDrainsCommunicator.IRedrawLabels.redrawLabels
        redrawData(False)
    End Sub

    ''' <summary>
    ''' Any stored value other than "1" reads as False; setting writes "1" or "0".
    ''' </summary>
    Public Property NOxData As Boolean Implements RoadsDrainsCommunicator.IRedrawLabels.NOxData
        Get
            If chkNoXDATA = "1" Then Return True
            Return False
        End Get
        Set(value As Boolean)
            If (value = True) Then
                chkNoXDATA = "1"
            Else
                chkNoXDATA = "0"
            End If
        End Set
    End Property

    Public Property hasAlignment As Boolean Implements RoadsDrainsCommunicator.IRedrawLabels.hasAlignment
        Get
            If chkIsAlignment = "1" Then Return True
            Return False
        End Get
        Set(value As Boolean)
            If (value = True) Then
                chkIsAlignment = "1"
            Else
                chkIsAlignment = "0"
            End If
        End Set
    End Property

    Public Property alignmentName As String Implements RoadsDrainsCommunicator.IRedrawLabels.alignmentName
        Set(value As String)
        End Set
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Exposes description, which is saved as header field 2.
    ''' </summary>
    Public Property descriptionINT As String Implements IRedrawLabels.descriptionINT
        Get
            Return description
        End Get
        Set(value As String)
            description = value
        End Set
    End Property
End Class
