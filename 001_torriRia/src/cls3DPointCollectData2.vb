' Manages one named collection of 3D points. It holds a heading of shared display settings, an
' ordered list of rows cast to cls3DPointCollectData1, and a parent whose sequenceNo counter
' numbers new rows. Each reference row starts a section; the rows after it, up to the next
' reference, take their heights and drawn lines from it. addNewItem numbers and appends a row,
' computeRLs recalculates heights in list order, and draw regenerates CAD objects tagged "X3D|"
' plus the sequence number. genericWriteToFlex fills a grid, and addToOutput writes tagged text
' records.
Option Compare Text
Imports System.Drawing
Imports System.Windows.Forms

Public Class cls3DPointCollectData2
    Public headingdata As cls3DPointCollectData0
    Public list As List(Of IFlexWriter)
    Public cboCOllectionName As String
    Public parentClass As cls3DPointCollectData3
    Public Sub New()
        headingdata = New cls3DPointCollectData0
        list = New List(Of IFlexWriter)
    End Sub
    ''' <summary>
    ''' Removes the row at startPos and each row after it, up to but not including the next
    ''' reference, after a Yes/No prompt. Example: with references at 0 and 3 and startPos 0, EndPos
    ''' becomes 2 and three rows go. With no later reference the range runs to the end of the list,
    ''' and a startPos at the last index deletes one row.
    ''' </summary>
    Public Sub deleteToNextReference(ByVal startPos As Integer)
        Dim anitem As cls3DPointCollectData1
        Dim EndPos As Integer = startPos
        For i As Integer = startPos + 1 To list.Count - 1
            anitem = list(i)
            EndPos = i
            If anitem.isReference Then
                EndPos = i - 1
                Exit For
            End If
        Next i
        If EndPos >= 0 Then
            Dim NItemsToDelete As Integer
            NItemsToDelete = EndPos - startPos + 1
            Dim mymsg As MsgBoxResult
            Dim msg As String = "Warning. You are about to delete"
            Dim msgEnd As String = "entries.  Continue??"
            msg = msg & " " & NItemsToDelete & " " & msgEnd
            mymsg = MsgBox(msg, vbYesNo, "Civil Site Design")
            If mymsg = vbYes Then
                list.RemoveRange(startPos, NItemsToDelete)
            End If
        End If
    End Sub
    Public Sub genericWriteToFlex(ByVal flex As DataGridView, ByVal combolist As clsComboList)
        flex.Rows.Clear()
        Dim currentRowIndex As Integer = -1
        If combolist Is Nothing Then
            combolist = New clsComboList
        End If


        flex.Visible = False
        If list.Count = 0 Then
            flex.Visible = True
            Exit Sub
        End If


        Dim acomboitem As clsComboOptions
        Dim adatapoint As clsDataStorage
        Dim aitem As cls3DPointCollectData1
        Dim amycolno(list(0).list.Count) As Integer ' clsDataStorage
        Dim myflexcolno(list(0).list.Count) As Integer ' clsDataStorage
        'for datasource
        Dim acolno As Integer

        ' Column positions are taken from the first row only, which works because every row has
        ' the same item order. A negative index means the item has no grid column.
        For i As Integer = 0 To list(0).list.Count - 1

            adatapoint = list(0).list(i)
            amycolno(i) = FINDCOLUMN(flex, adatapoint.controlName)
        Next i
        myflexcolno(4) = FINDCOLUMN(flex, "col4a")
        myflexcolno(5) = FINDCOLUMN(flex, "col5a")
        myflexcolno(6) = FINDCOLUMN(flex, "col6a")
        myflexcolno(7) = FINDCOLUMN(flex, "col7a")
        myflexcolno(8) = FINDCOLUMN(flex, "col8a")


        For i As Integer = 0 To list.Count - 1
            currentRowIndex += 1
            addrowtoflexIfNeeded(currentRowIndex, flex)
            aitem = list(i)

            If aitem.isReference Then
                flex.Rows(i).DefaultCellStyle.BackColor = Color.LightGreen
            End If
            For j As Integer = 0 To aitem.list.Count - 1
                If amycolno(j) < 0 Then
                    'adatapoint do nothing
                Else
                    acolno = amycolno(j)
                    adatapoint = aitem.list(j)
                    Try
                        ' A combo list entry for the item's control shows translated text.
                        ' Otherwise numeric items are formatted with their width and decimal
                        ' places, and text items are shown as stored. An error in one cell is
                        ' caught so the rest of the row still fills.
                        acomboitem = combolist.find(adatapoint.controlProp)
                        If acomboitem Is Nothing Then
                            If adatapoint.useValue = True Then
                                flex.Rows(i).Cells(acolno).Value = Trim(myUtility.fPbFormat(adatapoint.Value, adatapoint.fW, adatapoint.dp))
                            Else
                                flex.Rows(i).Cells(acolno).Value = adatapoint.textProp
                            End If

                        Else
                            flex.Rows(i).Cells(acolno).Value = acomboitem.translatedText(adatapoint.textProp)
                        End If
                    Catch ex As Exception
                        Dim bd As String = adatapoint.controlProp
                    End Try
                    ' Columns that do not apply to the row are blanked. A reference has no
                    ' distance or slope (col4a, col5a), and a dependent row has no source, source
                    ' data or height adjust (col6a to col8a). This runs after each cell, so those
                    ' columns end empty whatever was written there.
                    If aitem.isReference Then

                        flex.Rows(i).Cells(myflexcolno(4)).Value = ""
                        flex.Rows(i).Cells(myflexcolno(5)).Value = ""
                    Else
                        flex.Rows(i).Cells(myflexcolno(6)).Value = ""
                        flex.Rows(i).Cells(myflexcolno(7)).Value = ""
                        flex.Rows(i).Cells(myflexcolno(8)).Value = ""
                    End If

                End If
            Next

        Next
        flex.Visible = True
    End Sub
    Public Sub addNewItem(ByVal item As cls3DPointCollectData1)

        ' The counter lives on the parent and is incremented before use. A parent at 7 gives this
        ' item 8, and a reference gets the ID "Start 8".
        parentClass.sequenceNo += 1
        item.sequenceNo.text = parentClass.sequenceNo


        If item.isReference Then
            item.ID.text = "Start " & parentClass.sequenceNo

        Else
            item.ID.text = parentClass.sequenceNo
        End If


        list.Add(item)
        computeRLs()
        draw()
    End Sub
    Public Sub computeRLs()
        Dim ref As cls3DPointCollectData1 = Nothing
        Dim aitem As cls3DPointCollectData1
        Dim aline As Double
        Dim acut As Double
        Dim falseorTrue As Double
        ' The list must begin with a reference, because ref stays Nothing until the first one and
        ' dependent rows read its coordinates. Rows are visited in order, so each dependent row
        ' uses the nearest reference above it.
        For Each anitem As IFlexWriter In list
            aitem = anitem

            If aitem.isReference Then
                ref = aitem
                ref.txtDHtAdjust.computeVal()
                ' The source value selects where the reference height comes from. Cases 2, 3 and 5
                ' set z to 0 first, so a failed lookup leaves 0 rather than the old height.
                Select Case Val(ref.source.text)

                    Case 1          'height only
                        ref.txtdzVALUE.Value = ref.sourceData.Value
                    Case 2          'surface
                        ' A surface number of 0 means the name was not found. A height lookup that
                        ' throws is also ignored.
                        Dim surfaceno As Integer = zdat.mysurface.findSurface(ref.sourceData.text)
                        ref.txtdzVALUE.Value = 0
                        If surfaceno = 0 Then

                        Else
                            Try
                                ref.txtdzVALUE.Value = zdat.mysurface.getHeight(surfaceno, ref.txtdxValue.Value, ref.txtdyValue.Value)
                            Catch ex As Exception
                            End Try
                        End If

                    Case 3          'road
                        ref.txtdzVALUE.Value = 0
                        ' Only the text before the first "/" in sourceData is passed, along with
                        ' the road name and the plan position. A returned third value above
                        ' -1.0E+29 counts as success and replaces x, y and z; otherwise x and y
                        ' are kept.
                        Dim Mrastr() As String = Split(ref.sourceData.text, "/")

                        roadBridge.returnXYZRoad(ref.cboRoadName.text, Mrastr(0), aitem.txtdxValue.Value, aitem.txtdyValue.Value, aline, acut, falseorTrue)
                        If falseorTrue > -1.0E+29 Then
                            ref.txtdxValue.Value = aline
                            ref.txtdyValue.Value = acut
                            ref.txtdzVALUE.Value = falseorTrue
                        End If
                    Case 4          'manual entry
                        'handled elsewhere
                    Case 5          'point collection entry
                        Dim anno As Integer
                        Dim pt2 As cls3DPointCollectData1
                        ' sourceData holds another row's sequence number, and that row's current z
                        ' is copied. A row further down the list therefore supplies the height it
                        ' had before this pass.
                        anno = Val(ref.sourceData.Value)
                        pt2 = findPoint(anno)
                        ref.txtdzVALUE.Value = 0
                        If pt2 Is Nothing Then ' do nothing
                        Else
                            ref.txtdzVALUE.Value = pt2.txtdzVALUE.Value
                        End If
                End Select

            Else
                Dim distance As Double
                ' Example: reference z 100, height adjust 0.5, plan distance 10 and slope 0.02
                ' give rise 0.2 and z 100.7. The slope is a ratio, so a negative value lowers the
                ' point.
                distance = myUtility.distance(ref.txtdxValue.Value, ref.txtdyValue.Value, aitem.txtdxValue.Value, aitem.txtdyValue.Value)
                aitem.distanceVALUE.Value = distance
                Dim rise As Double
                rise = distance * aitem.slopeVALUE.Value
                aitem.txtdzVALUE.Value = ref.txtdzVALUE.Value + rise + ref.txtDHtAdjust.Value

            End If
        Next
    End Sub
    Public Function lastitem() As cls3DPointCollectData1
        Dim itemno As Integer = list.Count - 1

        lastitem = list(itemno)
    End Function
    ''' <summary>
    ''' Returns the ID of the closest row strictly within tolerance and moves newx and newy onto it,
    ''' or -1 when no row is close enough. A tolerance under 0.0001 returns 0 and leaves newx and
    ''' newy unchanged. Val reads "Start 8" as 0, so snapping to a reference also returns 0.
    ''' Example: rows at 0.3 and 0.2 with tolerance 0.5 pick the 0.2 row.
    ''' </summary>
    Public Function snap(ByVal x1 As Double, ByVal y1 As Double, ByRef newx As Double, ByRef newy As Double, ByVal tolerance As Double) As Integer
        Dim mindist As Double = 1E+30
        Dim adist As Double
        Dim pno As Integer = -1
        If tolerance < 0.0001 Then
            Exit Function
        End If
        Dim anitem As cls3DPointCollectData1
        For i As Integer = 0 To list.Count - 1
            anitem = list(i)
            adist = myUtility.distance(x1, y1, anitem.txtdxValue.Value, anitem.txtdyValue.Value)
            If adist < tolerance Then
                If adist < mindist Then
                    mindist = adist
                    pno = i
                End If
            End If
        Next
        If pno >= 0 Then
            If mindist < tolerance Then
                anitem = list(pno)
                newx = anitem.txtdxValue.Value
                newy = anitem.txtdyValue.Value
                snap = Val(anitem.ID.text)
                Exit Function
            End If
        End If
        snap = pno
    End Function
    Public Function findPoint(ByVal pointNo As Integer) As cls3DPointCollectData1
        Dim apoint As cls3DPointCollectData1


        For Each anitem In list
            apoint = anitem
            ' Matches the sequence number, not the shown ID, and returns the first match or
            ' Nothing.
            If Val(apoint.sequenceNo.text) = pointNo Then
                Return apoint
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Writes record 1 (collection name), then record 2 (heading), then one record 3 per row in
    ''' list order.
    ''' </summary>
    Public Sub addToOutput(ByVal output As List(Of String))
        Dim aitem As cls3DPointCollectData1
        output.Add(makestring())
        output.Add(headingdata.makeString())
        For Each anitem In list
            aitem = anitem
            output.Add(aitem.makeString)
        Next
    End Sub
    Public Function makestring() As String
        Dim output As New System.Text.StringBuilder
        output.Append(1)
        output.Append("/*\")
        appendItem(output, cboCOllectionName)
        Return output.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim strArray() As String
        strArray = Split(data, "|")
        cboCOllectionName = strArray(0)
    End Sub
    Public Sub draw()
        Dim myobjectcollectin As New List(Of clsMyObjectCollection)
        ' Cache entries whose keys match "X3D|" are gathered first. The overload removes the keys
        ' of the dependent rows it rebuilds, so deleteKey receives everything else the search
        ' returned, references included, before the new objects are drawn.
        Dim searchstr As String = "X3D|" 'get points belonging to me

        Dim iscontrol As New Dictionary(Of String, clsAutocadARDApplication)
        iscontrol = zdat.myCache.matchKeyListAlignAnnotate(searchstr)

        draw(myobjectcollectin, iscontrol)
        zdat.myCache.deleteKey(iscontrol)
        zdat.myCache.drawSetOutObjects(myobjectcollectin)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub
    Public Sub draw(ByVal myobj As List(Of clsMyObjectCollection), ByVal alreadyPlotted As Dictionary(Of String, clsAutocadARDApplication))
        Dim mob As clsMyObjectCollection
        Dim anitem As cls3DPointCollectData1
        Dim aline As clsAutocadLine
        Dim lastpt As New clsXYPoint
        ' A blank layer becomes "0" and is written back into the heading, so it is also saved that
        ' way.
        If Trim(headingdata.cboLayerName.text) = "" Then
            headingdata.cboLayerName.text = "0"
        End If
        clsACW.addLayer(headingdata.cboLayerName.text)
        Dim lastvar As cls3DPointCollectData1 = Nothing
        For Each anitem1 In list
            anitem = anitem1
            ' A reference moves the anchor for the rows after it. It is drawn, with the start
            ' symbol, only when chkIsReference is 1.
            If anitem.isReference Then


                lastpt.x = anitem.txtdxValue.Value
                lastpt.y = anitem.txtdyValue.Value
                lastvar = anitem
                If Val(anitem.chkIsReference.text) = 1 Then ' show the start of each section only
                    mob = New clsMyObjectCollection
                    mob.setOutXData = "X3D|" & anitem.sequenceNo.text
                    mob.updateLines = True
                    mob.updateText = True
                    mob.updateBlock = True
                    mob.updatePoints = True
                    addtext(anitem, mob)
                    addblock(anitem, mob, headingdata.cboStartSymbol.text)
                    addpoint(anitem, mob)
                    myobj.Add(mob)
                End If
            Else
                mob = New clsMyObjectCollection
                mob.updateLines = True
                mob.updateText = True
                mob.updateBlock = True
                mob.updatePoints = True
                ' Each line runs from the section's reference to this row, not from the previous
                ' row, so a section draws as a fan from its start.
                aline = New clsAutocadLine
                aline.lineLayer = headingdata.cboLayerName.text
                aline.x1 = lastpt.x
                aline.y1 = lastpt.y
                aline.x2 = anitem.txtdxValue.Value
                aline.y2 = anitem.txtdyValue.Value

                mob.lines.Add(aline)
                addtext(anitem, mob)
                addblock(anitem, mob, headingdata.cboPointSymbol.text)
                addpoint(anitem, mob)
                addSlope(anitem, mob, lastvar)
                mob.setOutXData = "X3D|" & anitem.sequenceNo.text

                If alreadyPlotted.ContainsKey(mob.setOutXData) Then
                    alreadyPlotted.Remove(mob.setOutXData)
                End If

                myobj.Add(mob)
            End If

        Next
    End Sub
    Public Sub addSlope(ByVal anitem As cls3DPointCollectData1, ByVal anobj As clsMyObjectCollection, ByVal last As cls3DPointCollectData1)
        If headingdata.chkShowSlope.text <> "1" Then
            Exit Sub
        End If
        Dim atext As New clsAutocadText
        atext.x = (anitem.txtdxValue.Value + last.txtdxValue.Value) * 0.5
        atext.y = (anitem.txtdyValue.Value + last.txtdyValue.Value) * 0.5
        atext.textLayer = headingdata.cboLayerName.text
        atext.textStyle = headingdata.cboTextStyle.text
        atext.textSize = headingdata.txtdTextHeight.Value
        If atext.textSize < 0.0001 Then
            atext.textSize = 1.5
        End If
        Dim cutfill As Double
        ' Subtracting the reference's height adjust makes cutfill equal the rise from computeRLs.
        ' A rise of 0.2 over distance 10 gives 2 as a percentage or 1:50 as a ratio. Magnitudes
        ' under 0.0001 become +0.0001 to avoid dividing by zero, which also turns a tiny fall
        ' positive.
        cutfill = anitem.txtdzVALUE.Value - last.txtdzVALUE.Value - last.txtDHtAdjust.Value
        If Math.Abs(cutfill) < 0.0001 Then
            cutfill = 0.0001
        End If
        Dim distance As Double
        distance = myUtility.distance(anitem.txtdxValue, anitem.txtdyValue, last.txtdxValue, last.txtdyValue)
        If distance < 0.0001 Then
            distance = 0.0001
        End If
        ' A "%" anywhere in the slope display text selects a percentage; any other text gives the
        ' 1:n form.
        If InStr(anitem.slopeSettingDISPLAY.text, "%") > 0 Then
            atext.text = myUtility.fPbFormat(cutfill * 100 / distance, 10, 2) & "%"
        Else
            atext.text = "1:" & Trim(myUtility.fPbFormat(distance / cutfill, 10, 2))
        End If
        Dim angr As Double
        ' The angle is PI/2 minus the bearing from the reference to the row. It passes through
        ' planReadableSoAngleChanged before being set.
        angr = Math.PI / 2 - myUtility.calcbearing(last.txtdxValue.Value, last.txtdyValue.Value, anitem.txtdxValue.Value, anitem.txtdyValue.Value)

        planReadableSoAngleChanged(angr)
        atext.textAngle = angr
        atext.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextMid
        atext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextTop
        anobj.text.Add(atext)
        Exit Sub
    End Sub

    Public Sub addblock(ByVal anitem As cls3DPointCollectData1, ByVal anobj As clsMyObjectCollection, ByVal symbol As String)


        If Trim(symbol) = "" Then
            Exit Sub
        End If
        Dim atext As New clsAutocadBlock
        atext.x = anitem.txtdxValue.Value
        atext.y = anitem.txtdyValue.Value
        atext.z = anitem.txtdzVALUE.Value
        atext.name = symbol
        atext.blockLayer = headingdata.cboLayerName.text
        anobj.blocks.Add(atext)
        Exit Sub
    End Sub


    Public Sub addpoint(ByVal anitem As cls3DPointCollectData1, ByVal anobj As clsMyObjectCollection)

        Dim atext As New clsAutocadPoint
        atext.x = anitem.txtdxValue.Value
        atext.y = anitem.txtdyValue.Value
        atext.z = anitem.txtdzVALUE.Value

        atext.pointLayer = headingdata.cboLayerName.text
        anobj.points3d.Add(atext)
        Exit Sub
    End Sub
    Public Sub addtext(ByVal anitem As cls3DPointCollectData1, ByVal anobj As clsMyObjectCollection)

        Dim atext As New clsAutocadText

        atext.x = anitem.txtdxValue.Value
        atext.y = anitem.txtdyValue.Value

        atext.textLayer = headingdata.cboLayerName.text
        atext.textStyle = headingdata.cboTextStyle.text
        ' Text height falls back to 1.5 when the heading value is below 0.0001. The angle setting
        ' is in degrees and is converted to radians.
        atext.textSize = headingdata.txtdTextHeight.Value
        If atext.textSize < 0.0001 Then
            atext.textSize = 1.5
        End If
        atext.textAngle = fDegToRadians(headingdata.cboTextangle.Value)
        ' With point numbers on, the label is the sequence number in parentheses, followed by the
        ' height formatted to 3 decimals.
        If headingdata.chkSHowPN.text = "1" Then
            atext.text = "(" & anitem.sequenceNo.text & ") " & Trim(myUtility.fPbFormat(anitem.txtdzVALUE.Value, 10, 3))
        Else
            atext.text = Trim(myUtility.fPbFormat(anitem.txtdzVALUE.Value, 10, 3))
        End If

        anobj.text.Add(atext)
        Exit Sub
    End Sub

End Class
