' Holds a road's labelled point strings and turns them into on-screen graphics and export data.
' The overrule draw methods walk each string's points in order and draw one world line per
' consecutive pair at the section's xQZ, yQZ and levelQZ. The save methods write the same points
' out as 2D polylines with offset radii taken from the named alignment, 3D polylines, feature-line
' text or MX GENIO text, and listStrings writes a text listing to the temp directory. The
' notForDrawing flag, set for example by turnoffcl, drops a string from overRule2DDraw and from
' the polyline and feature-line output, but overRule2DDrawMODEL, listStrings and saveAsMXGENIO
' ignore it. Option Compare Text makes label tests such as "C.L." case-insensitive.
Option Compare Text
Imports System.IO
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.BoundaryRepresentation
Imports Teigha.Colors


Public Class clsJoinLines2
    ''' <summary>
    ''' Each entry's points are drawn and exported in list order, so the point order defines the
    ''' line's shape.
    ''' </summary>
    Public strings As New List(Of clsJoinLines1)
    ''' <summary>
    ''' Used here only to name the listStrings output file.
    ''' </summary>
    Public roadName As String

    Public Sub drawSmallThing(x As Double, y As Double, wd As WorldDraw, br As BlockReference)
        'Draws a symbol at x,y  to indicate that this point was included in the join 
        'as it needed to be inserted to improve the joining of both roads
        Dim p1 As New Point3d(x, y, 0)
        ' The stroke is only 0.0001 units long in x and in y, so it shows as a dot at the point.
        Dim p2 As New Point3d(x + 0.0001, y + 0.0001, 0)
        wd.Geometry.WorldLine(p1, p2)
    End Sub
    Public Sub turnoffcl()
        ''CL 
        ''If you want to turn off the generation of a certain kerb line
        ''for some reason 
        Dim line As clsJoinLines1
        For Each line In strings
            ' Every string with this label is flagged, not just the first, and Option Compare Text
            ' also matches "c.l.".
            If line.label = "C.L." Then
                line.notForDrawing = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws only unflagged strings whose label matches, chaining their points into segments, so a
    ''' string with 0 or 1 point draws nothing. The colour is replaced only when
    ''' cboAutoStoreLayerOverR is non-blank and differs, ignoring case, from cboLayerForColour.
    ''' Otherwise the current SubEntityTraits colour is kept.
    ''' </summary>
    Public Sub overRule2DDraw(label As String, drawItem As clsRoadLayerDisplay0, wd As WorldDraw, br As Mline)
        '/////////////////// Overrule the colour ///////////////////////////
        Dim mycolor As New EntityColor
        Dim overruleColour As Boolean = False
        If Trim(drawItem.cboAutoStoreLayerOverR) <> "" Then
            If UCase(drawItem.cboAutoStoreLayerOverR) <> UCase(drawItem.cboLayerForColour) Then
                ' CByte raises an exception if any current colour component falls outside 0 to
                ' 255.
                mycolor = New EntityColor(CByte(drawItem.currentRed), CByte(drawItem.currentgreen), CByte(drawItem.currentBlue))
                overruleColour = True
            End If
        End If

        Dim line As clsJoinLines1
        For Each line In strings
            If line.notForDrawing = False Then
                If line.label = label Then
                    If line.points.Count > 1 Then
                        Dim p1 As Point3d = New Point3d(line.points(0).section.xQZ, line.points(0).section.yQZ, line.points(0).section.levelQZ)
                        For p = 1 To line.points.Count - 1
                            Dim p2 As Point3d = New Point3d(line.points(p).section.xQZ, line.points(p).section.yQZ, line.points(p).section.levelQZ)
                            If overruleColour Then
                                wd.SubEntityTraits.TrueColor = mycolor
                            End If
                            wd.Geometry.WorldLine(p1, p2)
                            ' The end of this segment becomes the start of the next one, so the
                            ' segments join into a continuous line.
                            p1 = p2
                        Next
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws every string segment by segment, ignoring notForDrawing. A segment is drawn only when
    ''' both of its end sections have sectionFlag 1. Its colour comes from the colours entry for the
    ''' string's label, or from the "Grey" entry when its start section is trimmed. When
    ''' disappearGrey is True, trimmed segments are left out instead.
    ''' </summary>
    Public Sub overRule2DDrawMODEL(wd As WorldDraw, br As Mline, colours As clsLayerListType, disappearGrey As Boolean)
        Dim redcolor As New EntityColor((255), 0, 0)
        Dim greenColor As New EntityColor(0, (255), 0)
        Dim colorgrey As New EntityColor(192, 192, 192)
        Dim colourCL As New EntityColor(0, 255, 0)
        Dim myrecol As New myColourRec
        Dim mytype As String
        ' myrecol is reused for every findlayer call, so each EntityColor is built straight after
        ' its own lookup.
        colours.findlayer("Grey", myrecol, mytype)
        colorgrey = New EntityColor(myrecol.red, myrecol.green, myrecol.blue)
        colours.findlayer("Default", myrecol, mytype)
        colourCL = New EntityColor(myrecol.red, myrecol.green, myrecol.blue)
        Dim line As clsJoinLines1
        For Each line In strings
            '/////////// find the required colour /////////////////////////////////////
            colours.findlayer(line.label, myrecol, mytype)
            ' The colour is looked up once per string and applied to all of that string's segments
            ' that are not trimmed.
            redcolor = New EntityColor(myrecol.red, myrecol.green, myrecol.blue)
            '////////////////////////////////////////////////////////////////////////
            For p = 0 To line.points.Count - 2
                ' For example, flags 1, 1, 0, 1 give only the first segment, because each later
                ' pair contains the 0.
                If line.points(p).section.sectionFlag = 1 And line.points(p + 1).section.sectionFlag = 1 Then
                    ' Only the start point's trimmed flag is tested, so a segment that runs from
                    ' an untrimmed point into a trimmed one keeps the label colour.
                    If line.points(p).section.trimmed = True Then
                        If disappearGrey = True Then
                            Continue For
                        Else
                            wd.SubEntityTraits.TrueColor = colorgrey
                        End If
                    Else
                        If line.points(p).section.stringCurrentModel = 1 And line.points(p + 1).section.stringCurrentModel = 1 Then
                            wd.SubEntityTraits.TrueColor = redcolor
                        Else
                            wd.SubEntityTraits.TrueColor = redcolor
                        End If

                    End If

                    Dim p1 As Point3d = New Point3d(line.points(p).section.xQZ, line.points(p).section.yQZ, line.points(p).section.levelQZ)
                    Dim p2 As Point3d = New Point3d(line.points(p + 1).section.xQZ, line.points(p + 1).section.yQZ, line.points(p + 1).section.levelQZ)
                    wd.Geometry.WorldLine(p1, p2)
                Else
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Every string is listed, flagged or not. Each point becomes one line of five 10-character
    ''' columns with 3 decimals: chainage, offsetQZ, levelQZ, xQZ and yQZ. Each string is preceded
    ''' by a "Design code" header framed by blank lines.
    ''' </summary>
    Public Sub listStrings()
        'Print all the lines which are to be plotted.

        Dim output As New List(Of String)
        Dim line As clsJoinLines1
        Dim sb As System.Text.StringBuilder
        For Each line In strings
            output.Add(" ")
            output.Add("Design code " & line.label)
            output.Add(" ")
            For p = 0 To line.points.Count - 1
                sb = New System.Text.StringBuilder
                sb.Append(myUtility.fPbFormat(line.points(p).chainage, 10, 3))
                sb.Append(myUtility.fPbFormat(line.points(p).section.offsetQZ, 10, 3))
                sb.Append(myUtility.fPbFormat(line.points(p).section.levelQZ, 10, 3))
                sb.Append(myUtility.fPbFormat(line.points(p).section.xQZ, 10, 3))
                sb.Append(myUtility.fPbFormat(line.points(p).section.yQZ, 10, 3))
                output.Add(sb.ToString)
            Next
        Next
        Dim myfilename As String = pbFixed(zdat.filePaths.tempDirectory) & Me.roadName & ".StringList.txt"
        ' WriteAllLines replaces any earlier listing for the same road.
        File.WriteAllLines(myfilename, output.ToArray)
    End Sub

    ''' <summary>
    ''' Each unflagged string gets a clsSegmentProcessing holding one clsJoinLinesSegment for each
    ''' consecutive point pair. Each end of a segment carries its chainage, its section and a radius
    ''' adjusted for that end's offset. The segments are then simplified and turned into a polyline,
    ''' which is added to newobjects.polylines. The layer is "ARD-2D-" plus the label, with
    ''' modelName and "-" inserted before the label when modelName is not blank.
    ''' </summary>
    Public Sub saveAs2DPolyLines(newobjects As clsMyObjectCollection, modelName As String, alignmentName As String)
        Dim ardlayerprefix As String = "ARD-2D-"

        Dim polyLine As clsAutocadPolyLine
        Dim alignment As Integer = myalign.findAlignment(alignmentName)
        Dim radius1, radius2, otherRadius As Double

        Dim seg As clsSegmentProcessing

        Dim bit As clsJoinLinesSegment
        'The use of l is an attempt to reduce the number of points in the polylines
        'especially if there are a large number of straight sections.

        Dim l As Double = 0.0005
        Dim newStation As Double


        For Each line As clsJoinLines1 In strings
            If Not line.notForDrawing Then
                polyLine = New clsAutocadPolyLine
                seg = New clsSegmentProcessing

                If Trim(modelName) = "" Then
                    polyLine.polyLineLayer = ardlayerprefix & line.label
                Else
                    polyLine.polyLineLayer = ardlayerprefix & modelName & "-" & line.label
                End If
                polyLine.roadLabel = line.label

                For p = 0 To line.points.Count - 2
                    newStation = line.points(p).chainage + l
                    ' The nudged station is clamped into the alignment's range, with endingStation
                    ' as the upper bound and myalign(alignment) as the lower bound.
                    If newStation > myalign.endingStation(alignment) Then newStation = myalign.endingStation(alignment)
                    If newStation < myalign(alignment) Then newStation = myalign(alignment)
                    Try
                        myalign.getRadius(alignment, newStation, radius1)
                    Catch ex As Exception
                        ' A failed radius lookup gives the same 1.0E+30 that is used when
                        ' totalRadius returns False.
                        radius1 = 1.0E+30
                    End Try
                    ' totalRadius combines the alignment radius with this point's offsetQZ. Its
                    ' result replaces radius1 only when it returns True.
                    If totalRadius(radius1, line.points(p).section.offsetQZ, otherRadius) Then
                        radius1 = otherRadius
                    Else
                        radius1 = 1.0E+30
                    End If
                    newStation = line.points(p + 1).chainage - l
                    If newStation > myalign.endingStation(alignment) Then newStation = myalign.endingStation(alignment)
                    If newStation < myalign(alignment) Then newStation = myalign(alignment)
                    Try
                        myalign.getRadius(alignment, newStation, radius2)
                    Catch ex As Exception
                        radius2 = 1.0E+30
                    End Try
                    If totalRadius(radius2, line.points(p + 1).section.offsetQZ, otherRadius) Then
                        radius2 = otherRadius
                    Else
                        radius2 = 1.0E+30
                    End If
                    bit = New clsJoinLinesSegment
                    seg.bits.Add(bit)
                    bit.pt1.chainage = line.points(p).chainage
                    bit.pt1.radius = radius1
                    bit.pt1.section = line.points(p).section
                    bit.pt2.chainage = line.points(p + 1).chainage
                    bit.pt2.radius = radius2
                    bit.pt2.section = line.points(p + 1).section
                    bit.addstatus()
                Next
                ' Simplification runs once every segment of the string has been added and before
                ' createPoly reads them. A string with fewer than two points adds no segments but
                ' still produces a polyline.
                seg.simplifyLines()
                seg.createPoly(polyLine)
                newobjects.polylines.Add(polyLine)
            End If
        Next
    End Sub

    Public Sub saveAs3DPolyLines(newobjects As clsMyObjectCollection, modelName As String)
        Dim ardlayerprefix As String = "ARD-3D-"

        Dim polyLine As clsAutocad3dPolyLine
        For Each line As clsJoinLines1 In strings
            If Not line.notForDrawing Then
                polyLine = New clsAutocad3dPolyLine
                ' The layer and roadLabel are assigned inside the point loop, so a string with no
                ' points is added without either of them being set.
                For Each pt In line.points

                    If Trim(modelName) = "" Then
                        polyLine.polyLineLayer = ardlayerprefix & line.label
                    Else
                        polyLine.polyLineLayer = ardlayerprefix & modelName & "-" & line.label
                    End If
                    polyLine.roadLabel = line.label
                    polyLine.addNextPoint(New Point3d(pt.section.xQZ, pt.section.yQZ, pt.section.levelQZ))
                Next
                newobjects.polyLine3D.Add(polyLine)
            End If
        Next


    End Sub


    ''' <summary>
    ''' Writes one block per unflagged string that has points. Each block starts with a "BL" header
    ''' holding the road's GUID text, the label and a running number, followed by one "x,y,level"
    ''' line per point. Because counter is ByRef, numbering carries on across calls. For example,
    ''' entering with 4 and writing two strings numbers them 5 and 6 and leaves counter at 6.
    ''' </summary>
    Public Sub saveAsFeatureLine(output As List(Of String), roadName As String, ByRef counter As Integer)
        Dim ardlayerprefix As String = "ARD-3D-"

        Dim line As clsAutocad3dPolyLine
        For Each strng As clsJoinLines1 In strings
            Dim text As String
            If Not strng.notForDrawing Then
                If strng.points.Count > 0 Then
                    counter += 1
                    output.Add("BL, " & myalign.guidstuffCH(roadName, GUIDSTuff.output) & " , " & strng.label & " , " & counter.ToString)
                    For Each pt In strng.points
                        ' ToString uses the current culture with no fixed precision.
                        text = pt.section.xQZ.ToString & "," & pt.section.yQZ.ToString & "," & pt.section.levelQZ.ToString
                        output.Add(text)
                    Next
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes each string that has points as an "080,&lt;code&gt;,7=3" header, then fixed 16-wide
    ''' 3-decimal x, y and level records, then a closing record of three zeros. notForDrawing is not
    ''' checked, and "C.L." strings are skipped only when omitCL is set. Without settings, every
    ''' such string is written with its label passed through MXLookUP. With settings, only labels
    ''' that findcode finds are written. A non-blank name from findcode replaces the label, and only
    ''' points whose chainage lies between actualStart and actualEnd, with a 0.001 tolerance, are
    ''' kept.
    ''' </summary>
    Public Sub saveAsMXGENIO(output As List(Of String), roadName As String,
                            ByRef counter As Integer, mxlookupwrite As clsMXLookupForWrite,
                            ferror As List(Of String), omitCL As Boolean,
                            settings As clsGenioSelect0)
        ' actualStart and actualEnd must be computed here, before the loop reads them.
        If settings IsNot Nothing Then settings.createActualChainages()
        Dim text As String
        Dim makeline1 As Boolean
        Dim overruleName As String
        For Each strng As clsJoinLines1 In strings

            If strng.points.Count > 0 Then
                makeline1 = True
                If omitCL Then
                    If strng.label = "C.L." Then
                        makeline1 = False
                    End If
                End If
                If makeline1 Then
                    If settings Is Nothing Then

                        Dim codeString As String = strng.label
                        codeString = mxlookupwrite.MXLookUP(codeString, ferror)
                        printLine1(output, {"080," & codeString & ",7=3"})
                        For Each pt In strng.points
                            text = myUtility.fPbFormat(pt.section.xQZ, 16, 3) &
                                    myUtility.fPbFormat(pt.section.yQZ, 16, 3) &
                                    myUtility.fPbFormat(pt.section.levelQZ, 16, 3)
                            output.Add(text)
                        Next
                        printLine1(output, {myUtility.fPbFormat(0, 16, 3) &
                                   myUtility.fPbFormat(0, 16, 3) &
                                   myUtility.fPbFormat(0, 16, 3)})
                    Else
                        'Find the name to be used.
                        Dim myname As String
                        Dim found As Boolean
                        settings.findcode(strng.label, myname, found)
                        If found Then
                            Dim codeString As String = strng.label
                            If Trim(myname) <> "" Then
                                codeString = myname
                            End If
                            codeString = mxlookupwrite.MXLookUP(codeString, ferror)
                            printLine1(output, {"080," & codeString & ",7=3"})
                            For Each pt In strng.points
                                If inBetweenWithTolerance(pt.chainage, settings.actualStart, settings.actualEnd, 0.001) Then
                                    text = myUtility.fPbFormat(pt.section.xQZ, 16, 3) &
                                       myUtility.fPbFormat(pt.section.yQZ, 16, 3) &
                                       myUtility.fPbFormat(pt.section.levelQZ, 16, 3)
                                    output.Add(text)

                                End If
                            Next
                            ' The closing record is written even when no point fell inside the
                            ' chainage range, which leaves a header followed directly by the
                            ' terminator.
                            printLine1(output, {myUtility.fPbFormat(0, 16, 3) &
                                   myUtility.fPbFormat(0, 16, 3) &
                                   myUtility.fPbFormat(0, 16, 3)})
                        End If
                    End If
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Creates one layer named "ARD-3D-" plus the name for each template label from 1 to
    ''' numberOfLabels, using the colour found in localRoadLayers and the Continuous linetype. These
    ''' are the layer names saveAs3DPolyLines gives strings when modelName is blank.
    ''' </summary>
    Public Sub saveAs3DPolyLines()
        Dim ardlayerprefix As String = "ARD-3D-"
        Dim bortype As New myColourRec
        Dim mytype As String
        For p = 1 To zdat.templateIDS.numberOfLabels
            Dim nameofroad = zdat.templateIDS.returnStringName(p)
            ' bortype is reused across iterations and is read by createLayer right after each
            ' lookup.
            zdat.localRoadLayers.findlayer(nameofroad, bortype, mytype)
            nameofroad = ardlayerprefix & nameofroad
            zdat.myLayers.createLayer(nameofroad, bortype, "Continuous", 0, False)
        Next
    End Sub


End Class
