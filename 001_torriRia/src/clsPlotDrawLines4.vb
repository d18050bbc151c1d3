' Describes a polyline plot item built from a list of offset points, with optional arrow blocks at
' either end. Its settings and points travel as one text record: makeARDString writes the
' pipe-separated header, a \G#@ marker and one sub-record per point followed by \#@, and
' breakString reads that layout back. readfromflex and writetoflex move the points to and from a
' four-column grid. At draw time the points are anchored to layout bands or to extents given
' earlier through storeTotalExtents, then scaled and rotated, and the resulting bounding box is
' kept for a later extents call. Option Compare Text makes the string comparisons here
' case-insensitive.
Option Compare Text
Imports System.Text
Imports System.Windows.Forms
Imports RoadsDrainsCommunicator
Imports Teigha.Geometry
Public Class clsPlotDrawLines4 : Implements IPlotItems
    ''' <summary>
    ''' "1" has two effects: draw uses each point's raw coordinates instead of the
    ''' Left/Right/Top/Bottom lookups, and extents adds this line's box to the running extents.
    ''' </summary>
    Public chkUseForExtents As String
    Public cboLineLayer As String
    Public cboEndArrow As String
    Public cboStartArrow As String
    Public chkInsertMarker As String
    ''' <summary>
    ''' The line's vertices, as offsets from the insertion point, each with x and y flags that pick
    ''' an anchor.
    ''' </summary>
    Public lineItems As New List(Of clsPlotTextLine0)
    Private _ID As Integer
    Public chkCannotMove As String
    ''' <summary>
    ''' Bounding box of the vertices made by the latest draw call; extents reads it, so it is
    ''' Nothing until draw has run.
    ''' </summary>
    Private localExtent As clsMaxMinXY 'use samg as line Coords so no need to keep it
    ''' <summary>
    ''' Overall extents supplied by the caller; draw reads it for points flagged Left, Right, Bottom
    ''' or Top.
    ''' </summary>
    Private totalExt As clsMaxMinXY
    Private edited As clsPlotItemEdited
    Private _objectSequence As String
    Public forceEndX As Double 'if bforce is set then move the end of the straight arrow line to this x value
    Public forceStartX As Double
    Public forceEndY As Double
    Public bforceEndX As Boolean
    Public bforceStartX As Boolean
    Public bforceEndY As Boolean
    Public cranking As List(Of clsPlotTextLine0) 'if "draw reference items" was on and line was draw from a reference string then the points are stored here in order to calculcate the tangent to the curve
    Public isSlopeLine As Boolean
    Public slopep1 As Point3d
    Public slopep2 As Point3d

    Public Property moveIsInvalid As Boolean
        Get
            ' Only the exact text "1" counts as locked; Nothing, "0" or any other value reads as
            ' movable.
            If chkCannotMove = "1" Then Return True Else Return False
        End Get
        Set(value As Boolean)
            If value Then chkCannotMove = "1" Else chkCannotMove = "0"
        End Set
    End Property

    Public Sub addEdit(editDetails As clsPlotItemEdited) Implements IPlotItems.addEdit
        edited = editDetails
    End Sub
    ''' <summary>
    ''' Once set, draw ignores lineItems and the insertion point and draws a single segment between
    ''' these two points.
    ''' </summary>
    Public Sub setSlopeLine(p1 As Point3d, p2 As Point3d)
        isSlopeLine = True
        slopep1 = p1
        slopep2 = p2
    End Sub
    Public Function returnEditClass() As clsPlotItemEdited Implements IPlotItems.returnEditClass
        ' Created on demand so callers always get an edit record, even after addEdit was given
        ' Nothing.
        If edited Is Nothing Then edited = New clsPlotItemEdited
        Return edited
    End Function
    Public Sub storeTotalExtents(ext As clsMaxMinXY)
        totalExt = ext
    End Sub
    Public Sub New()
        edited = New clsPlotItemEdited()
    End Sub

    ''' <summary>
    ''' Field order must match the indexes read back in breakString; the tag from FID goes first, so
    ''' breakString starts reading at index 1.
    ''' </summary>
    Public Function makeARDString() As String Implements IPlotItems.makeARDString
        Dim param1 As New StringBuilder
        appendItem(param1, FID)
        appendItem(param1, chkUseForExtents)
        appendItem(param1, cboLineLayer)
        appendItem(param1, cboEndArrow)
        appendItem(param1, cboStartArrow)
        appendItem(param1, _ID)
        appendItem(param1, chkInsertMarker)
        appendItem(param1, chkCannotMove)
        appendItem(param1, _objectSequence)
        param1.Append("\G#@")
        For Each txtline As clsPlotTextLine0 In lineItems
            param1.Append(txtline.makeARDString)
            param1.Append("\#@")
        Next
        Return param1.ToString
    End Function
    Public Function FID() As String Implements IPlotItems.FID
        FID = "plotL004"
    End Function
    ''' <summary>
    ''' Splits on the whole \G#@ marker: the part before it holds the settings and the part after
    ''' holds the point records.
    ''' </summary>
    Public Sub breakString(param As String) Implements IPlotItems.breakString
        Dim ss() As String
        ss = Split(param, "\G#@")
        param = ss(0)
        ' A record with too few fields stops at the first missing index; fields already read keep
        ' their new values and the rest keep their old ones.
        Try
            Dim tt() As String = Split(param, "|")
            chkUseForExtents = tt(1)
            cboLineLayer = tt(2)
            cboEndArrow = tt(3)
            cboStartArrow = tt(4)
            _ID = Val(tt(5))
            chkInsertMarker = Trim(tt(6))
            chkCannotMove = Trim(tt(7))
            _objectSequence = tt(8)

        Catch ex As Exception

        End Try
        ' lineItems is cleared before ss(1) is read, so a record with no \G#@ marker leaves the
        ' line with no points.
        Try
            lineItems = New List(Of clsPlotTextLine0)
            param = ss(1)
            Dim coord() As String = Split(param, "\#@")
            For Each s As String In coord
                ' Skips the empty piece left after the final \#@ separator.
                If Trim(s) <> "" Then
                    Dim newitem As New clsPlotTextLine0
                    newitem.breakstring(s)
                    lineItems.Add(newitem)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Public Function makeFormString(combolist As clsComboOptions) As String Implements IPlotItems.makeFormString
        Dim s As New StringBuilder
        ' Produces text such as "Line :-  layer startArrow endArrow [Marker]  (seq)", with the
        ' marker tag only when chkInsertMarker is "1".
        s.Append(getLocalText(-9999, "Line :- "))
        s.Append(" ")
        s.Append(cboLineLayer)
        s.Append(" ")
        s.Append(cboStartArrow)
        s.Append(" ")
        s.Append(cboEndArrow)
        If chkInsertMarker = "1" Then s.Append(" [Marker]")
        s.Append("  (" & _objectSequence & ")")
        makeFormString = s.ToString
    End Function
    ''' <summary>
    ''' Returns one more vertex than there are points: (x, y) first, then each offset scaled and
    ''' rotated by rotate radians about that origin.
    ''' </summary>
    Public Function computeInitialLine(x As Double, y As Double, rotate As Double, scale As Double) As clsAutocadPolyLine
        computeInitialLine = New clsAutocadPolyLine
        computeInitialLine.addNextPoint(x, y)
        Dim x1 As Double
        Dim y1 As Double
        For Each point1 As clsPlotTextLine0 In lineItems
            x1 = x + (point1.x1 * scale * Math.Cos(rotate)) - (point1.y1 * scale * Math.Sin(rotate))
            y1 = y + (point1.x1 * scale * Math.Sin(rotate)) + (point1.y1 * scale * Math.Cos(rotate))
            computeInitialLine.addNextPoint(x1, y1)
        Next
    End Function
    Public Function computeStraightReference(x As Double, y As Double, rotate As Double) As clsAutocadPolyLine
        computeStraightReference = New clsAutocadPolyLine
        computeStraightReference.addNextPoint(x, y)
        Dim x2 As Double
        Dim y2 As Double
        For Each point1 As clsPlotTextLine0 In lineItems
            myUtility.sPBBandD(x, y, rotate, 50, x2, y2)
            computeStraightReference.addNextPoint(x2, y2)
        Next
    End Function
    Public Sub draw(plotting As clsMyObjectCollection, autotext As clsAutoText, parent As clsPlotDrawAllItems, ByRef x As Double, ByRef y As Double, ByRef rotate As Double, scale As Double, editdraw As Boolean, firstLine As clsAutocadPolyLine, firstsymbol As clsAutocadBlock, ByRef extracount As Integer, deleteddraw As Boolean, moresettings As clsPlotSettings99, layerprefix As String) Implements IPlotItems.draw
        '"plotL004|1||plotLTy019||1|1|0|L2\G#@plotT006|L|1|Bottom|Top|0|0|//|0|0|1||0|||25|2|1 1 1|87\#@

        plotting.updatePolyLines = True
        Dim samgAutocadPolyline As New clsAutocadPolyLine
        localExtent = New clsMaxMinXY
        Dim y1 As Double = y
        ' Three ways to build the vertices: a stored slope segment, the deltas of a manual edit,
        ' or the stored points.
        If isSlopeLine Then
            samgAutocadPolyline.addNextPoint(slopep1.X, slopep1.Y)
            localExtent.checkPt(slopep1.X, slopep1.Y)
            samgAutocadPolyline.addNextPoint(slopep2.X, slopep2.Y)
            localExtent.checkPt(slopep2.X, slopep2.Y)
        ElseIf edited.insertEdit = "1" Then
            Dim x1 As Double
            Dim y1a As Double
            For Each deltas As clsXYPoint In edited.lineDeltas
                x1 = x + (deltas.x * scale)
                If lineItems.Count > 0 Then
                    Select Case lineItems(0).flagy
                        Case "plLayFromTop" : y = moresettings.layoutBandTop
                        Case "plLayFromMid" : y = moresettings.layoutBandMid
                        Case "plLayFromBottom" : y = moresettings.layoutBandBottom
                    End Select
                End If
                y1a = y + (deltas.y * scale)
                samgAutocadPolyline.addNextPoint(x1, y1a)
                localExtent.checkPt(x1, y1a)
            Next
        Else
            Dim x1 As Double
            Dim y1a As Double
            Dim xt As Double
            Dim yt As Double
            ' Each point starts again from the original y, so one point's band choice does not
            ' carry over to the next; because y is ByRef, the caller is left with the y used for
            ' the last point.
            For Each point1 As clsPlotTextLine0 In lineItems
                y = y1
                If Trim(point1.flagy) <> "" Then
                    ' A plLayFrom flag moves the y origin to that layout band; the same flag falls
                    ' to the Case Else below, so the point's own y1 is then used as the offset.
                    Select Case point1.flagy
                        Case "plLayFromTop" : y = moresettings.layoutBandTop
                        Case "plLayFromMid" : y = moresettings.layoutBandMid
                        Case "plLayFromBottom" : y = moresettings.layoutBandBottom
                    End Select
                End If
                If chkUseForExtents = "1" Then
                    'if use this line ofr extents then just use point value (which should be extents of other lines)
                    xt = point1.x1
                    yt = point1.y1
                Else
                    'use lookups
                    Select Case point1.flagx
                        Case "Left" : xt = totalExt.xMin
                        Case "Right" : xt = totalExt.xMax
                        Case Else : xt = point1.x1
                    End Select
                    Select Case point1.flagy
                        Case "Bottom" : yt = totalExt.yMin
                        Case "Top" : yt = totalExt.yMax
                        Case Else : yt = point1.y1
                    End Select
                End If
                ' Mirrors the offset about the x axis before rotation when the details are
                ' flipped.
                If moresettings.detailsFlipped Then yt = -yt
                ' Standard rotation of the scaled offset; e.g. offset (10, 0), scale 2 and rotate
                ' π/2 gives cos 0, sin 1, so the vertex lands at (x, y + 20).
                x1 = x + (xt * scale * Math.Cos(rotate)) - (yt * scale * Math.Sin(rotate))
                y1a = y + (xt * scale * Math.Sin(rotate)) + (yt * scale * Math.Cos(rotate))
                samgAutocadPolyline.addNextPoint(x1, y1a)
                localExtent.checkPt(x1, y1a)
            Next
        End If
        If deleteddraw Then
            ' Lines drawn as deleted go to a fixed delete layer instead of the prefixed line
            ' layer.
            samgAutocadPolyline.polyLineLayer = "CSDLabelDelete"
        Else
            samgAutocadPolyline.polyLineLayer = layerprefix & cboLineLayer
        End If
        samgAutocadPolyline.labellingISLine = 1
        plotting.polylines.Add(samgAutocadPolyline)
        ' Arrows need at least two vertices to find a direction; the arrow block name is the combo
        ' text itself.
        If Trim(cboStartArrow) <> "" And samgAutocadPolyline.coords.Count >= 2 Then
            'fix line so that it has direction arrows
            plotting.updateBlock = True
            Dim samgAutocadBlock As New clsAutocadBlock
            With samgAutocadBlock
                .x = samgAutocadPolyline.coords(0).X
                .y = samgAutocadPolyline.coords(0).Y
                If deleteddraw Then
                    .blockLayer = "CSDLabelDelete"
                Else
                    .blockLayer = layerprefix & cboLineLayer
                End If
                .name = cboStartArrow
                .xScale = scale
                .yScale = scale
                .zScale = 1
                .checkForAttributes = False
                ' The block angle comes from the bearing returned by calcbearing from the first
                ' vertex toward the second, turned as π/2 minus that bearing plus π.
                .angle = 1.570796326794895 - myUtility.calcbearing(samgAutocadPolyline.coords(0).X, samgAutocadPolyline.coords(0).Y, samgAutocadPolyline.coords(1).X, samgAutocadPolyline.coords(1).Y) + 3.14159265358979
            End With
            plotting.blocks.Add(samgAutocadBlock)
        End If
        If Trim(cboEndArrow) <> "" And samgAutocadPolyline.coords.Count >= 2 Then
            'fix line so that it has direction arrows
            plotting.updateBlock = True
            ' The end arrow takes its direction from the last vertex toward the one before it.
            Dim i As Integer = samgAutocadPolyline.coords.Count - 1
            Dim samgAutocadBlock As New clsAutocadBlock
            With samgAutocadBlock
                .x = samgAutocadPolyline.coords(i).X
                .y = samgAutocadPolyline.coords(i).Y
                If deleteddraw Then
                    .blockLayer = "CSDLabelDelete"
                Else
                    .blockLayer = layerprefix & cboLineLayer
                End If
                .name = cboEndArrow
                .xScale = scale
                .yScale = scale
                .zScale = 1
                .checkForAttributes = False
                .angle = 1.570796326794895 - myUtility.calcbearing(samgAutocadPolyline.coords(i).X, samgAutocadPolyline.coords(i).Y, samgAutocadPolyline.coords(i - 1).X, samgAutocadPolyline.coords(i - 1).Y) + 3.14159265358979
            End With
            plotting.blocks.Add(samgAutocadBlock)
        End If

    End Sub
    Public Sub extents(currentext As clsMaxMinXY) Implements IPlotItems.extents
        ' Lines not marked for extents contribute nothing; the others add the two opposite corners
        ' of the box from the last draw.
        If chkUseForExtents <> "1" Then Exit Sub
        currentext.checkPt(localExtent.xMin, localExtent.yMin)
        currentext.checkPt(localExtent.xMax, localExtent.yMax)
    End Sub
    ''' <summary>
    ''' Only widens the box: each coordinate replaces a bound it lies beyond.
    ''' </summary>
    Public Sub setmaxmin(x1 As Double, y1 As Double, maxmin As clsMaxMinXY)
        With maxmin
            If x1 > .xMax Then .xMax = x1
            If x1 < .xMin Then .xMin = x1
            If y1 > .yMax Then .yMax = y1
            If y1 < .yMin Then .yMin = y1
        End With
    End Sub
    ''' <summary>
    ''' Checks adjacent points only, using pointTheSame: points (0,0), (5,5), (5,5) return True at i
    ''' = 2, but (0,0), (5,5), (0,0) return False.
    ''' </summary>
    Public Function duplicateCoords() As Boolean
        For i As Integer = 1 To lineItems.Count - 1
            If pointTheSame(lineItems(i - 1).x1, lineItems(i - 1).y1, lineItems(i).x1, lineItems(i).y1) Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Grid columns are 0 x flag, 1 x value, 2 y flag, 3 y value; rows with a blank x value are
    ''' skipped, and non-numeric values become 0 through Val.
    ''' </summary>
    Public Sub readfromflex(flex As DataGridView, combolookupx As clsComboOptions, combolookupy As clsComboOptions)
        lineItems = New List(Of clsPlotTextLine0)
        Dim txtline As clsPlotTextLine0
        For Each row As DataGridViewRow In flex.Rows
            If Trim(row.Cells(1).Value) <> "" Then
                txtline = New clsPlotTextLine0
                lineItems.Add(txtline)
                txtline.flagx = combolookupx.readText(Trim(row.Cells(0).Value))
                txtline.flagy = combolookupy.readText(Trim(row.Cells(2).Value))
                txtline.x1 = Val(row.Cells(1).Value)
                txtline.y1 = Val(row.Cells(3).Value)
            End If
        Next
    End Sub
    Public Sub writetoflex(flexSomeData As DataGridView, combolookupx As clsComboOptions, combolookupy As clsComboOptions)
        Dim rowno As Integer = -1
        ' Clears the grid first and then adds rows only as needed, so the grid ends up with one
        ' row per point.
        clearFlex(flexSomeData, False)
        For Each txtline As clsPlotTextLine0 In lineItems
            rowno += 1
            addrowtoflexIfNeeded(rowno, flexSomeData)
            With flexSomeData.Rows(rowno)
                .Cells(0).Value = combolookupx.translatedText(txtline.flagx)
                .Cells(2).Value = combolookupy.translatedText(txtline.flagy)
                ' Numbers are formatted through fPbFormat with 10 and 3, then trimmed of padding.
                .Cells(1).Value = Trim(myUtility.fPbFormat(txtline.x1, 10, 3))
                .Cells(3).Value = Trim(myUtility.fPbFormat(txtline.y1, 10, 3))
            End With
        Next
    End Sub
    Public Property uniqueID As Integer Implements IPlotItems.uniqueID
        Get
            uniqueID = _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property
    Public Property insertmarker As String Implements IPlotItems.insertmarker
        Get
            insertmarker = chkInsertMarker
        End Get
        Set(value As String)
            chkInsertMarker = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the line layer without layerprefix; draw adds the prefix when it places the
    ''' polyline.
    ''' </summary>
    Public Function layer() As List(Of String) Implements IPlotItems.layer
        layer = New List(Of String)
        layer.Add(cboLineLayer)
    End Function

    ''' <summary>
    ''' Requires at least one point; an empty lineItems makes the index -1 and throws.
    ''' </summary>
    Public Function endYValue() As Double
        Return lineItems(lineItems.Count - 1).y1
    End Function

    Private bigTrans As clsTranslate1 = Nothing
    ''' <summary>
    ''' The translator is built once per instance on first use; an empty lookup falls back to
    ''' GETTEXT, and any exception returns the default text unchanged.
    ''' </summary>
    Private Function getLocalText(number As Integer, deftext As String) As String
        Try

            If bigTrans Is Nothing Then
                bigTrans = setUpTranslation(Me.ToString)
                If bigTrans Is Nothing Then bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
            End If
            If bigTrans.lookup.Count = 0 Then
                Return GETTEXT(number, deftext)
            Else
                Return gettextTRANS(number, deftext, bigTrans)
            End If
        Catch ex As Exception
            Return deftext
        End Try
    End Function


    Public Property objectTypeSequenceNo As String Implements IPlotItems.objectTypeSequenceNo
        Get
            Return _objectSequence
        End Get
        Set(value As String)
            _objectSequence = value
        End Set
    End Property


End Class
