' Holds the settings for one drain pit shape as an ordered list of stored fields and draws the pit
' as a cross-section. The constructor fixes the field order in formVar, and makestring,
' breakstring and compare all work by position in that list, so a record read back through
' breakstring fills the right fields only while that order is unchanged. plot reads the numeric
' field values, uses optTop to choose between computefromtop and computefrombottom, and adds wall,
' top and base outlines as polylines on the given layer. The GUID stays blank until createGUID
' runs, which makestring does on every save.
Option Compare Text
Imports STRINGS
Imports CDS

Public Class DATfrmDrainPitShape
    Implements IGetGUID
    ''' <summary>
    ''' Ordered field list shared by makestring, breakstring and compare; a field's index is its
    ''' position in the saved record.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage) 'public variables
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    ''' <summary>
    ''' Each field is added to formVar as soon as it is created, and that insertion order is the
    ''' record layout: TYPE at index 0, GUID at 1 and cboCurrentItem last at 20. A field inserted
    ''' anywhere but the end shifts every later index, so records written before the change would
    ''' load into the wrong fields.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        ' The type code from fid is stored as text in the first field, so every record makestring
        ' produces starts with 2001.
        dataType.text = fid()
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        ' No GUID value is assigned here; it stays blank until createGUID runs.
        formVar.Add(GUID)

        txtDTaperAngle = New clsDataStorage("txtDTaperAngle", "", controltype.textbox)
        formVar.Add(txtDTaperAngle)
        txtdWallThickness = New clsDataStorage("txtdWallThickness", "", controltype.textbox)
        formVar.Add(txtdWallThickness)
        optBottom = New clsDataStorage("optBottom", "", controltype.radio)
        formVar.Add(optBottom)
        optTop = New clsDataStorage("optTop", "", controltype.radio)
        formVar.Add(optTop)
        txtdBottomHeight = New clsDataStorage("txtdBottomHeight", "", controltype.textbox)
        formVar.Add(txtdBottomHeight)
        txtdBottomLength = New clsDataStorage("txtdBottomLength", "", controltype.textbox)
        formVar.Add(txtdBottomLength)
        txtdBottomWidth = New clsDataStorage("txtdBottomWidth", "", controltype.textbox)
        formVar.Add(txtdBottomWidth)
        txtdBottomDiameter = New clsDataStorage("txtdBottomDiameter", "", controltype.textbox)
        formVar.Add(txtdBottomDiameter)
        optBottomRectangle = New clsDataStorage("optBottomRectangle", "", controltype.radio)
        formVar.Add(optBottomRectangle)
        optBottomDiameter = New clsDataStorage("optBottomDiameter", "", controltype.radio)
        formVar.Add(optBottomDiameter)
        txtdBaseThickness = New clsDataStorage("txtdBaseThickness", "", controltype.textbox)
        formVar.Add(txtdBaseThickness)
        txtdTopHeight = New clsDataStorage("txtdTopHeight", "", controltype.textbox)
        formVar.Add(txtdTopHeight)
        txtdTopLength = New clsDataStorage("txtdTopLength", "", controltype.textbox)
        formVar.Add(txtdTopLength)
        txtdTopWidth = New clsDataStorage("txtdTopWidth", "", controltype.textbox)
        formVar.Add(txtdTopWidth)
        txtdTopDiameter = New clsDataStorage("txtdTopDiameter", "", controltype.textbox)
        formVar.Add(txtdTopDiameter)
        optTopRectangle = New clsDataStorage("optTopRectangle", "", controltype.radio)
        formVar.Add(optTopRectangle)
        optTopDiameter = New clsDataStorage("optTopDiameter", "", controltype.radio)
        formVar.Add(optTopDiameter)
        txtdTopThickness = New clsDataStorage("txtdTopThickness", "", controltype.textbox)
        formVar.Add(txtdTopThickness)

        cboCurrentItem = New clsDataStorage("cboCurrentItem", "", controltype.combo, comboSpecial.pitShape10)
        cboCurrentItem.noRead = True
        formVar.Add(cboCurrentItem)

    End Sub
    ''' <summary>
    ''' A non-blank GUID is kept, so repeated saves keep the same identifier; a blank or
    ''' whitespace-only one is replaced with a new GUID.
    ''' </summary>
    Public Sub createGUID()
        If Trim(GUID.text) = "" Then GUID.text = System.Guid.NewGuid.ToString
    End Sub
    ''' <summary>
    ''' createGUID runs first so the written record never carries an empty GUID, then each field's
    ''' text is appended in formVar order.
    ''' </summary>
    Public Function makestring() As String
        createGUID()
        Dim tempstring As New Text.StringBuilder
        For Each itm As clsDataStorage In formVar
            appendItem(tempstring, itm.text)
        Next
        Return tempstring.ToString()
    End Function

    Public Sub breakstring(data$)
        Dim splitString() As String = Split(data, "|")
        breakstring(splitString)
    End Sub
    ''' <summary>
    ''' Pieces are assigned by index. With a 10-piece record, fields 0 to 9 (TYPE through
    ''' txtdBottomDiameter) get new text and optBottomRectangle onward keep their current text;
    ''' pieces beyond the 21 fields are ignored. computeValue(0) runs only on fields that received
    ''' text.
    ''' </summary>
    Public Sub breakstring(avar() As String)
        For i As Integer = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Both lists are walked by the same index, so lastClass must hold at least as many fields as
    ''' this instance. Texts are trimmed and, under Option Compare Text, compared
    ''' case-insensitively, so "Yes " and "yes" count as equal and add nothing. Each differing field
    ''' adds one clsDataChecker holding both untrimmed texts and the drawing and road names passed
    ''' in.
    ''' </summary>
    Public Sub compare(lastClass As DATfrmDrainPitShape, changeList As List(Of clsDataChecker), drawingName$, roadname$)
        Dim help As clsDataChecker
        For i As Integer = 0 To formVar.Count - 1
            If Not (Trim(formVar.item(i).text) = Trim((lastClass.formVar.item(i).text))) Then
                help = New clsDataChecker
                help.controlName = formVar(i).controlName
                help.currentValue = formVar(i).text
                help.lastValue = lastClass.formVar(i).text
                help.roadName = roadname
                help.drawingName = drawingName
                help.combo = formVar(i).combo
                changeList.Add(help)
            End If
        Next
    End Sub
    Public txtDTaperAngle As clsDataStorage
    Public txtdWallThickness As clsDataStorage
    Public optBottom As clsDataStorage
    Public optTop As clsDataStorage
    Public txtdBottomHeight As clsDataStorage
    Public txtdBottomLength As clsDataStorage
    Public txtdBottomWidth As clsDataStorage
    Public txtdBottomDiameter As clsDataStorage
    Public optBottomRectangle As clsDataStorage
    Public optBottomDiameter As clsDataStorage
    Public txtdBaseThickness As clsDataStorage
    Public txtdTopHeight As clsDataStorage
    Public txtdTopLength As clsDataStorage
    Public txtdTopWidth As clsDataStorage
    Public txtdTopDiameter As clsDataStorage
    Public optTopRectangle As clsDataStorage
    Public optTopDiameter As clsDataStorage
    Public txtdTopThickness As clsDataStorage
    Public cboCurrentItem As clsDataStorage

    ''' <summary>
    ''' The constructor writes this code into the TYPE field.
    ''' </summary>
    Public Function fid() As Integer
        Return 2001
    End Function
    ''' <summary>
    ''' Blank for an instance that has never been through createGUID.
    ''' </summary>
    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function
    ''' <summary>
    ''' Reads the bottom diameter field whichever bottom shape option is set.
    ''' </summary>
    Public Function bottomWidth() As Double
        Return txtdBottomDiameter.Value
    End Function

    ''' <summary>
    ''' move all pointing left (-ve) so that the centerline is at x=0 then move x as needed
    ''' </summary>
    ''' <param name="hscale"></param>
    ''' <param name="vScale"></param>
    ''' <param name="xpos"></param>
    ''' <returns></returns>
    Public Function plot(hscale As Double, vScale As Double, xpos As Double, sumpLevel As Double, topLevel As Double, structurelayer$) As List(Of clsAutocadPolyLine)
        ' The result holds the main outline, plus an outer wall outline, a top slab and a base
        ' slab when each thickness is above its threshold, so it has one to four polylines.
        Dim polylist As New List(Of clsAutocadPolyLine)
        Dim wallThick As Double = 0
        Dim topThick As Double = 0
        Dim baseThick As Double = 0
        Dim Toptaper, bottaper As clsAutocadPolyLine
        ' Each thickness stays 0 unless its stored value exceeds 0.001. Wall thickness is scaled
        ' with hscale; top and base thickness are scaled with vScale.
        If txtdWallThickness.Value > 0.001 Then
            wallThick = plotmm(txtdWallThickness.Value, 0, 0, hscale)  'plot in units of real world X
        End If
        If txtdTopThickness.Value > 0.001 Then
            topThick = plotmm(txtdTopThickness.Value, 0, 0, vScale)
        End If
        If txtdBaseThickness.Value > 0.001 Then
            baseThick = plotmm(txtdBaseThickness.Value, 0, 0, vScale)
        End If

        ' Half widths come only from the diameter fields; the length and width fields are not read
        ' here. If plotmm gives 1.2 for the top diameter, hwTOP is 0.6 and the outline spans -0.6
        ' to 0.6 before it is moved to xpos.
        Dim hwTOP As Double = plotmm(txtdTopDiameter.Value, 0, 0, hscale) * 0.5
        Dim hwBOT As Double = plotmm(txtdBottomDiameter.Value, 0, 0, hscale) * 0.5
        Dim halfClearWidth As Double
        Dim halfBottomWidth As Double
        Dim clearSumpLevel As Double = sumpLevel
        Dim DrawHeightVscale As Double

        ' Only the exact text "1" in optTop selects the from-top profile; blank or any other text
        ' goes to computefrombottom.
        If optTop.text = "1" Then
            'draw from top
            Toptaper = computefromtop(xpos, vScale, sumpLevel, topLevel, hwTOP, hwBOT)
            polylist.Add(Toptaper)
            ' Set after computefromtop returns, replacing the "Red" layer that function assigns.
            Toptaper.polyLineLayer = structurelayer
            If wallThick > 0.0001 Then
                ' The outer outline reuses the same profile with both half widths widened
                ' horizontally by wallThick.
                Dim SecondTaper As clsAutocadPolyLine = computefromtop(xpos, vScale, sumpLevel, topLevel, hwTOP + wallThick, hwBOT + wallThick)
                polylist.Add(SecondTaper)
                SecondTaper.polyLineLayer = structurelayer
            End If
            If topThick > 0.0001 Then
                Dim Toptopline As New clsAutocadPolyLine
                ' The top slab spans the inner top width and runs from topThick below topLevel up
                ' to topLevel. The levels are used as given, while the thickness was scaled
                ' through plotmm.
                Toptopline.createFromMinAndMax(-hwTOP, topLevel - topThick, hwTOP, topLevel, xpos, 0)
                polylist.Add(Toptopline)
                Toptopline.polyLineLayer = structurelayer
            End If
            If baseThick > 0.0001 Then
                Dim ToptopBase As New clsAutocadPolyLine
                ' The base slab is widened to the outer wall, hwBOT + wallThick on each side, and
                ' hangs baseThick below sumpLevel.
                ToptopBase.createFromMinAndMax(-(hwBOT + wallThick), sumpLevel - baseThick, hwBOT + wallThick, sumpLevel, xpos, 0)
                polylist.Add(ToptopBase)
                ToptopBase.polyLineLayer = structurelayer
            End If
        Else
            'draw from bottom
            bottaper = computefrombottom(xpos, vScale, sumpLevel, topLevel, hwTOP, hwBOT)
            ' The wall, top and base handling matches the from-top branch; only the profile
            ' function differs.
            polylist.Add(bottaper)
            bottaper.polyLineLayer = structurelayer
            If wallThick > 0.0001 Then
                Dim SecondTaper As clsAutocadPolyLine = computefrombottom(xpos, vScale, sumpLevel, topLevel, hwTOP + wallThick, hwBOT + wallThick)
                polylist.Add(SecondTaper)
                SecondTaper.polyLineLayer = structurelayer
            End If
            If topThick > 0.0001 Then
                Dim Toptopline As New clsAutocadPolyLine
                Toptopline.createFromMinAndMax(-hwTOP, topLevel - topThick, hwTOP, topLevel, xpos, 0)
                polylist.Add(Toptopline)
                Toptopline.polyLineLayer = structurelayer
            End If
            If baseThick > 0.0001 Then
                Dim ToptopBase As New clsAutocadPolyLine
                ToptopBase.createFromMinAndMax(-(hwBOT + wallThick), sumpLevel - baseThick, hwBOT + wallThick, sumpLevel, xpos, 0)
                polylist.Add(ToptopBase)
                ToptopBase.polyLineLayer = structurelayer
            End If
        End If

        If txtdBaseThickness.Value > 0.001 Then

        End If
        Return polylist
    End Function

    ''' <summary>
    ''' take input as real world coords see DrainageInputForm for the importPlotMM function (not yet necessary)
    ''' </summary>
    ''' <param name="xpos"></param>
    ''' <param name="vscale"></param>
    ''' <param name="sumplevel"></param>
    ''' <param name="toplevel"></param>
    ''' <returns></returns>
    Public Function computefromtop(xpos As Double, vscale As Double, sumplevel As Double, toplevel As Double, halfwTOP As Double, halfwBOT As Double) As clsAutocadPolyLine
        ' Builds the right side of the outline: across the top, down a vertical section of
        ' txtdTopHeight, along the taper to x = halfwBOT, then down to sumplevel. It then mirrors
        ' that side about x = 0 and shifts the whole outline by xpos.
        Dim toptaper As New clsAutocadPolyLine
        toptaper.polyLineLayer = "Red"
        ' Only this height is scaled with vscale; toplevel and sumplevel are used as given.
        Dim topHeight As Double = plotmm(txtdTopHeight.Value, 0, 0, vscale)
        Dim startx, starty, startAngle, lineEndX, lineEndY, intersecX, intersecY As Double

        toptaper.addNextPoint(0, toplevel)
        toptaper.addNextPoint(halfwTOP, toplevel)
        startx = halfwTOP 'm
        starty = toplevel - topHeight 'm
        toptaper.addNextPoint(startx, starty)
        ' A quarter turn (π/2) plus the taper angle in radians. computefrombottom uses three
        ' quarter turns, half a turn away, so its taper runs the opposite way.
        startAngle = 1.570796326794895 + fDegToRadians(txtDTaperAngle.Value)
        ' The segment from the start point to the end point that sPBBandD returns for length 10000
        ' is intersected with a vertical line at x = halfwBOT, spanning y from -100000 to
        ' 100000000. That gives where the taper meets the bottom width.
        myUtility.sPBBandD(startx, starty, startAngle, 10000, lineEndX, lineEndY)
        'intercect with x=hwbottom
        myUtility.LineIntersectPts(startx, starty, lineEndX, lineEndY,
                         halfwBOT, -100000, halfwBOT, 100000000, intersecX, intersecY, True, 0)
        toptaper.addNextPoint(intersecX, intersecY)
        toptaper.addNextPoint(halfwBOT, sumplevel)
        'now to reflect
        Dim itemCount As Integer = toptaper.coords.Count - 1
        ' itemCount is taken before mirroring, so only the five original points are copied. They
        ' are walked last to first, giving ten points that run down the right side and back up the
        ' left; for example, (halfwBOT, sumplevel) gains the partner (-halfwBOT, sumplevel).
        For index As Integer = itemCount To 0 Step -1
            toptaper.addNextPoint(-toptaper.coords.Item(index).X, toptaper.coords.Item(index).Y)
        Next
        'now to move x pos
        toptaper.moveX(xpos)
        Return toptaper
    End Function

    Public Function computefrombottom(xpos As Double, vscale As Double, sumplevel As Double, toplevel As Double, halfwTOP As Double, halfwBOT As Double) As clsAutocadPolyLine
        ' Builds the profile upward from the sump: across the base, up a vertical run of
        ' txtdBottomHeight at halfwBOT, along the taper to x = halfwTOP, then up to toplevel.
        Dim bottaper As New clsAutocadPolyLine
        bottaper.polyLineLayer = "Red"
        Dim bottomHeight As Double = plotmm(txtdBottomHeight.Value, 0, 0, vscale)
        Dim startx, starty, startAngle, lineEndX, lineEndY, intersecX, intersecY As Double

        bottaper.addNextPoint(0, sumplevel)
        bottaper.addNextPoint(halfwBOT, sumplevel)
        startx = halfwBOT 'm
        starty = sumplevel + bottomHeight 'm
        bottaper.addNextPoint(startx, starty)
        startAngle = 4.712388980384685 + fDegToRadians(txtDTaperAngle.Value)
        myUtility.sPBBandD(startx, starty, startAngle, 10000, lineEndX, lineEndY)
        'intercect with x=hwtop
        myUtility.LineIntersectPts(startx, starty, lineEndX, lineEndY,
                         halfwTOP, -100000, halfwTOP, 100000000, intersecX, intersecY, True, 0)
        bottaper.addNextPoint(intersecX, intersecY)
        bottaper.addNextPoint(halfwTOP, toplevel)
        'now to reflect
        Dim itemCount As Integer = bottaper.coords.Count - 1
        ' Same reflection as computefromtop: the five points become ten, mirrored about x = 0
        ' before the xpos shift.
        For index As Integer = itemCount To 0 Step -1
            bottaper.addNextPoint(-bottaper.coords.Item(index).X, bottaper.coords.Item(index).Y)
        Next
        'now to move x pos
        bottaper.moveX(xpos)
        Return bottaper
    End Function

    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches

    End Sub
End Class
