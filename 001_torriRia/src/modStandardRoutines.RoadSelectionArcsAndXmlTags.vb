' Shared helper routines for the road design plugin: XML tag writers and matching string readers,
' colour conversion, selection-set and layout handling, alignment picking in the drawing, extra
' section chainages across curves and straights, and small geometry tests. The addTag overloads
' write Booleans as "T"/"F" and colours as "r|g|b|t", which checkTrueFalse and splitColour read
' back. The road pickers all work through myalign: they rebuild its alignment list, then rank
' alignments by the absolute offset that stationOffset gives for the picked point. Option Compare
' Text makes every "=", InStr and Replace string comparison in the module case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports Teigha.Geometry
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports BricscadApp
Imports BricscadDb

Partial Public Module modStandardRoutines

    ''' <summary>
    ''' Every number, including ones not listed in the cases, ends in makeWhite, so the output
    ''' colour does not depend on the number passed.
    ''' </summary>
    Public Sub matchAutoCadColour(number As Integer, ByRef colour As modStructFromRoads.myColourRec)
        Select Case number
            Case 1
                makeWhite(colour)
            Case 2
                makeWhite(colour)
            Case 3
                makeWhite(colour)
            Case 4
                makeWhite(colour)
            Case 5
                makeWhite(colour)
            Case 6
                makeWhite(colour)
            Case 7
                makeWhite(colour)
            Case Else
                makeWhite(colour)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the section's point count as its upper bound, so callers looping to this value with
    ''' a 1-based index visit each point once.
    ''' </summary>
    Public Function uboundX(ByVal sect As clsSection1) As Integer
        Return sect.ptCount
    End Function

    Public Sub printDebug(ByRef datString As Object, Optional ByRef addSemiColon As Boolean = False)
    End Sub

    ''' <summary>
    ''' Wraps the string in a stringTYPE record so it can go through filePutASC, which appends it to
    ''' dataList; getFromfile is the reading counterpart.
    ''' </summary>
    Public Sub putToFile(ByRef dataList As List(Of String), ByRef data As String)
        Dim temp As modStructFromRoads.stringTYPE

        temp.S = data
        filePutASC(dataList, temp)
    End Sub

    ''' <summary>
    ''' Reads one record with fileGetASC from the open reader and returns its string field; records
    ''' are read back in the order putToFile wrote them.
    ''' </summary>
    Public Sub getFromfile(ByRef fnum As clsMyFileRead, ByRef data As String)
        Dim temp As modStructFromRoads.stringTYPE

        fileGetASC(fnum, temp)
        data = temp.S
    End Sub

    ''' <summary>
    ''' Reads back the flag strings that the Boolean and CheckBox addTag overloads write: "T" or "t"
    ''' gives True, and anything else, including an empty string, gives False.
    ''' </summary>
    Public Function checkTrueFalse(ByVal data As String) As Boolean

        If data.ToUpper = "T" Then
            checkTrueFalse = True
        Else
            checkTrueFalse = False
        End If
    End Function

    ''' <summary>
    ''' Parses the "red|green|blue|transparent" text written by the colour addTag overload; each
    ''' field goes through Val, so non-numeric text becomes 0.
    ''' </summary>
    Public Function splitColour(ByVal data As String) As modStructFromRoads.myColourRec
        Dim tstring() As String

        tstring = Split(data, "|")
        ' If there are fewer than three fields, the failing index lookups are skipped, so the
        ' missing components keep their default of 0; "12|40" gives red 12, green 40, blue 0.
        On Error Resume Next
        splitColour.red = Val(tstring(0))
        splitColour.green = Val(tstring(1))
        splitColour.blue = Val(tstring(2))
        splitColour.transparent = Val(tstring(2))

        ' The returned colour's transparent field is 255 whatever the input text holds.
        splitColour.transparent = 255
    End Function

    ''' <summary>
    ''' Each addTag overload writes one element &lt;tag_name&gt;value&lt;/tag_name&gt;; the writer
    ''' must already be inside an open parent element, because this only starts and ends its own
    ''' element.
    ''' </summary>
    Public Sub addTag(ByVal xml_text_writer As XmlTextWriter, ByVal tag_name As String, ByVal Data As Integer)
        xml_text_writer.WriteStartElement(tag_name)
        xml_text_writer.WriteString(Data.ToString)
        xml_text_writer.WriteEndElement()
    End Sub

    Public Sub addTag(ByVal xml_text_writer As XmlTextWriter, ByVal tag_name As String, ByVal Data As Double)
        xml_text_writer.WriteStartElement(tag_name)
        xml_text_writer.WriteString(Data.ToString)
        xml_text_writer.WriteEndElement()
    End Sub

    Public Sub addTag(ByVal xml_text_writer As XmlTextWriter, ByVal tag_name As String, ByVal Data As String)
        xml_text_writer.WriteStartElement(tag_name)
        xml_text_writer.WriteString(Data)
        xml_text_writer.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Turns "|", "&lt;" and "&gt;" into "_" so the text cannot break the "|" field separation used
    ''' in stored strings; "a|b&lt;c&gt;" becomes "a_b_c_".
    ''' </summary>
    Public Function removeChar(ByVal textString As String) As String
        Dim answer As String
        answer = textString
        answer = Replace(answer, "|", "_")
        answer = Replace(answer, "<", "_")
        answer = Replace(answer, ">", "_")
        Return answer
    End Function

    ''' <summary>
    ''' Writes the control's current Text, so an empty box produces an empty element.
    ''' </summary>
    Public Sub addTag(ByVal xml_text_writer As XmlTextWriter, ByVal tag_name As String, ByVal Data As TextBox)
        xml_text_writer.WriteStartElement(tag_name)
        xml_text_writer.WriteString(Data.Text)
        xml_text_writer.WriteEndElement()
    End Sub

    Public Sub addTag(ByVal xml_text_writer As XmlTextWriter, ByVal tag_name As String, ByVal Data As ComboBox)
        xml_text_writer.WriteStartElement(tag_name)
        xml_text_writer.WriteString(Data.Text)
        xml_text_writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' The "T"/"F" written here is the form that checkTrueFalse turns back into a Boolean.
    ''' </summary>
    Public Sub addTag(ByVal xml_text_writer As XmlTextWriter, ByVal tag_name As String, ByVal Data As Boolean)
        xml_text_writer.WriteStartElement(tag_name)
        If Data Then
            xml_text_writer.WriteString("T")
        Else
            xml_text_writer.WriteString("F")
        End If

        xml_text_writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Stores the check state in the same "T"/"F" form as the Boolean overload, so either kind of
    ''' value can be read back with checkTrueFalse.
    ''' </summary>
    Public Sub addTag(ByVal xml_text_writer As XmlTextWriter, ByVal tag_name As String, ByVal Data As CheckBox)
        xml_text_writer.WriteStartElement(tag_name)
        If Data.Checked Then
            xml_text_writer.WriteString("T")
        Else
            xml_text_writer.WriteString("F")
        End If

        xml_text_writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Joins the four components with "|" in the order red, green, blue, transparent, which is the
    ''' field order that splitColour reads.
    ''' </summary>
    Public Sub addTag(ByVal xml_text_writer As XmlTextWriter, ByVal tag_name As String, ByVal Data As modStructFromRoads.myColourRec)
        xml_text_writer.WriteStartElement(tag_name)
        xml_text_writer.WriteString(Data.red.ToString & "|" & Data.green.ToString & "|" & Data.blue.ToString & "|" & Data.transparent.ToString)
        xml_text_writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Gets a named selection set, emptied and then filled with every drawing entity that matches
    ''' the filter arrays; filterType and filterData must be the same length, pairing each DXF group
    ''' code with its value.
    ''' </summary>
    Public Sub getSelSet(ByRef name As String, ByRef filterType As Short(), ByRef filterData As Object(), ByRef selset As AcadSelectionSet)
        Dim doc As AcadDocument

        doc = clsACW.acadDWG
        On Error Resume Next
        ' Adding a name that already exists in the drawing raises an error, so the error path
        ' falls back to fetching the existing set by name.
        selset = doc.SelectionSets.Add(name)
        If Err().Number <> 0 Then
            selset = doc.SelectionSets.Item(name)
            Err().Clear()
        End If
        On Error GoTo 0
        ' Error trapping is back on, so clearing or selecting raises to the caller; clearing first
        ' stops entities from an earlier use of the same named set staying in it.
        selset.Clear()

        selset.Select(AcSelect.acSelectionSetAll, , , filterType, filterData)
    End Sub

    ''' <summary>
    ''' Builds a throw-away bucketChainages only to get its key for this road and list name, then
    ''' removes that entry from zdat.bucketData; if the key is absent, nothing happens.
    ''' </summary>
    Public Sub deleteBucketChainage(roadname As String, chainageListName As String)
        Dim temp As bucketChainages
        Dim tstring As String

        temp = New bucketChainages("0001_CHAINAGE_LIST", roadname, chainageListName)
        tstring = temp.key
        If zdat.bucketData.ContainsKey(tstring) Then
            zdat.bucketData.Remove(tstring)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key construction as deleteBucketChainage, so both address the same entry;
    ''' returns Nothing when no chainage list is stored under that key.
    ''' </summary>
    Public Function returnBucketChainage(roadname As String, chainageListName As String) As bucketChainages
        Dim temp As bucketChainages
        Dim tstring As String

        temp = New bucketChainages("0001_CHAINAGE_LIST", roadname, chainageListName)
        tstring = temp.key
        If zdat.bucketData.ContainsKey(tstring) Then
            Return zdat.bucketData.Item(tstring)
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Appends chainages between tchain1 and tchain2 to inserts, starting at index counter+1, and
    ''' leaves counter on the last index written.
    ''' </summary>
    Public Sub makeExtraChainages(ByRef alignNum As Integer, ByRef tchain1 As Double, ByRef tchain2 As Double,
                                  ByRef inserts() As Double, ByRef counter As Integer)

        ' this makes extra chainages when a section spans across an alignment kink and there is a high arc radius for the curve in
        ' and the chord deviation distance is less than 10000mm.
        ' or when the tangent distance is more than 100m and a button is clicked to create extra sections
        Dim bearing As Double

        Dim chain1 As arcChordCalcTYPE
        Dim chain2 As arcChordCalcTYPE
        Dim pos1 As arcChordCalcTYPE
        Dim pos2 As arcChordCalcTYPE

        Dim intX As Double
        Dim intY As Double

        Dim length As Double
        Dim arcangle As Double
        Dim chordDeviation As Double
        Dim arcNum As Integer
        Dim arcDist As Double
        Dim fa As Double
        Dim mr As Double
        Dim no As Double
        Dim i As Integer

        Dim intersectExists As Boolean

        chain1.chain = tchain1
        ' Each chainage is located twice, on the alignment (offset 0) and 10 units off it, so
        ' chain1→pos1 and chain2→pos2 are the alignment's cross-section lines at the two
        ' chainages.
        myalign.pointLocation(alignNum, chain1.chain, 0, chain1.x, chain1.y, bearing)
        pos1.chain = chain1.chain
        myalign.pointLocation(alignNum, pos1.chain, 10.0#, pos1.x, pos1.y, bearing)
        chain2.chain = tchain2
        myalign.pointLocation(alignNum, chain2.chain, 0, chain2.x, chain2.y, bearing)
        pos2.chain = chain2.chain
        myalign.pointLocation(alignNum, pos2.chain, 10.0#, pos2.x, pos2.y, bearing)
        intersectExists = False
        ' The two cross-section lines meet near the curve centre, so the smaller distance from
        ' either alignment point to that meeting point, held in no, acts as the radius of the bend
        ' between them.
        If myUtility.LineIntersectPts(chain1.x, chain1.y, pos1.x, pos1.y, chain2.x, chain2.y, pos2.x, pos2.y, intX, intY, True, 0.001) Then
            ' has an intersection within reason
            no = myUtility.distance(chain1.x, chain1.y, intX, intY)
            mr = myUtility.distance(chain2.x, chain2.y, intX, intY)
            no = Math.Min(no, mr)
            ' A meeting point under 1 unit away means a sharp kink with no arc to follow, so
            ' nothing is added; at 10000 or more the case is handled as a straight below.
            If no < 1 Then
                ' a kink so no need for extra sections
                Exit Sub
            ElseIf no < 10000 Then
                intersectExists = True ' a curve with a chord deviation of less than 10m
            End If
        End If

        If intersectExists Then
            ' a curve with a chord deviation of less than 10m
            If zdat.myDefaults.txtArcChord > 0.001 Then
                ' we create more if the arc chord deviation is too great
                fa = 1 - zdat.myDefaults.txtArcChord / no
                arcangle = 2 * arcCos(fa)
                chordDeviation = arcangle * no
                length = chain2.chain - chain1.chain
                If length > chordDeviation Then
                    ' adding additional chainages
                    arcNum = length / chordDeviation + 1
                    arcDist = length / arcNum

                    For i = 1 To arcNum - 1
                        counter = counter + 1
                        ' The array grows by 100 slots beyond the needed index when full, so
                        ' repeated calls do not resize on every insert.
                        If counter > UBound(inserts) Then
                            ReDim Preserve inserts(counter + 100)
                        End If
                        inserts(counter) = chain1.chain + i * arcDist

                    Next i
                End If

            End If
        Else
            ' add more for straights
            If zdat.myDefaults.txtDMinimumTangentSpacing > 0.1 Then
                length = chain2.chain - chain1.chain
                If length > zdat.myDefaults.txtDMinimumTangentSpacing Then
                    ' Example with a spacing of 20 and a length of 50: 2.5 rounds to 2 and misses
                    ' the length by 10, which is more than 1, so arcNum becomes 3.5, rounded to 4,
                    ' giving 3 inserts 12.5 apart; a length of 100 gives exactly 5, so 4 inserts
                    ' 20 apart.
                    arcNum = length / zdat.myDefaults.txtDMinimumTangentSpacing
                    If Math.Abs(arcNum * zdat.myDefaults.txtDMinimumTangentSpacing - length) > 1 Then
                        arcNum = length / zdat.myDefaults.txtDMinimumTangentSpacing + 1
                    End If
                    arcDist = length / arcNum

                    For i = 1 To arcNum - 1
                        counter = counter + 1
                        If counter > UBound(inserts) Then
                            ReDim Preserve inserts(counter + 100)
                        End If
                        inserts(counter) = chain1.chain + i * arcDist

                    Next i
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Gives the radius at an offset from the line: for positive radii the offset is subtracted and
    ''' the result must stay positive; for negative radii it must stay negative. Example: 50 with
    ''' offset 10 gives 40 and True, 50 with offset 60 gives −10 and False, and −50 with offset −60
    ''' gives 10 and False.
    ''' </summary>
    Public Function totalRadius(ByVal radius As Double, ByVal offset As Double, ByRef finalRadius As Double) As Boolean
        ' setup the working radius - remove all work for a straight ( radius = 0m)

        If Math.Abs(radius) < 0.0001 Then Return False
        If radius > 0 Then
            finalRadius = radius - offset
            If finalRadius < 0.0001 Then Return False
        Else
            finalRadius = radius - offset
            If finalRadius > 0.0001 Then Return False
        End If

        If Math.Abs(finalRadius) < 0.0001 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Returns False when the chord between the two points is longer than the diameter, because no
    ''' arc of that radius joins them; otherwise it returns the signed arc angle, the positive arc
    ''' length and the centre.
    ''' </summary>
    Public Function arcLengthAngle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal totalRadius As Double,
                            ByRef arcangle As Double, ByRef arcLength As Double, ByRef cenx As Double, ByRef ceny As Double) As Boolean
        ' protection against too tight bends

        Dim distanceOfMid As Double
        Dim angle As Double
        Dim bearing As Double

        distanceOfMid = myUtility.distance(x1, y1, x2, y2)
        angle = distanceOfMid / 2 / totalRadius
        If Math.Abs(angle) >= 1 Then
            Return False
        End If

        ' Half the chord over the radius is the sine of half the arc angle. Example: a chord of 10
        ' with a radius of 10 gives asin(0.5) ≈ 0.5236, so arcangle ≈ 1.047 and arcLength ≈ 10.47.
        angle = Math.Asin(distanceOfMid / 2 / totalRadius)
        arcangle = 2 * angle
        arcLength = Math.Abs(arcangle * totalRadius)
        bearing = myUtility.calcbearing(x1, y1, x2, y2)
        ' The centre lies |R| from the first point, on a bearing turned by 90° minus the half
        ' angle away from the chord, toward one side or the other by the radius sign.
        angle = PI / 2 - Math.Abs(angle)
        If totalRadius > 0 Then
            bearing = bearing + angle
        Else
            bearing = bearing - angle
        End If
        myUtility.sPBBandD(x1, y1, bearing, Math.Abs(totalRadius), cenx, ceny)

        Return True
    End Function

    ''' <summary>
    ''' A thin wrapper over Math.Acos: the input must lie between −1 and 1, and outside that range
    ''' the result is NaN rather than an error.
    ''' </summary>
    Public Function arcCos(ByRef angle As Double) As Double
        ' my replacement for arccos as teigha.maths.bca.geometry is NOT installed
        ' ArcCOs does not work - Net does not have ArcCos only Acos
        Return Math.Acos(angle)

    End Function

    ''' <summary>
    ''' Adds a 2D line (z = 0) to model space of the drawing that clsACW.acadDWG returns, on the
    ''' named layer.
    ''' </summary>
    Public Sub drawAline(x1 As Double, y1 As Double, x2 As Double, y2 As Double, color As Integer, layerName As String)
        ' notice this works on the basis that a current drawing exists.
        Dim intoCAD As BricscadDb.AcadLine
        Dim doc As AcadDocument
        Dim ipoint(2) As Double
        Dim epoint(2) As Double
        ' The clsIgnoreObjectModify created here is reset once the line is finished, so the two
        ' bracket the drawing change.
        Dim ignoreM As New clsIgnoreObjectModify


        doc = clsACW.acadDWG

        ipoint(0) = x1
        ipoint(1) = y1

        epoint(0) = x2
        epoint(1) = y2

        intoCAD = doc.ModelSpace.AddLine(ipoint, epoint)
        Try
            ' Setting a layer that does not exist raises, so the catch creates the layer and
            ' assigns it again; a layer name the drawing refuses then raises from the second
            ' assignment.
            intoCAD.Layer = layerName
        Catch ex As Exception
            doc.Layers.Add(layerName)
            intoCAD.Layer = layerName
        End Try
        ' -1 (as modDTMRoutines passes) leaves the new line's default colour, ByLayer.
        If color >= 0 Then intoCAD.color = color

        ignoreM.resetIgnoreSetting()

    End Sub

    ''' <summary>
    ''' Returns False only when called during plugin initialisation and the advanced settings ask to
    ''' load only on the ARD command; in every other case it returns True.
    ''' </summary>
    Public Function okToReadData() As Boolean
        ' this function looks at the advanced XML file to determine whether to load Ardandd.dll and start reading the data  
        ' just after the drawing is open.

        If zdat.calledFromPluginInitialisation Then
            ' The advanced settings are loaded from disk lazily, the first time they are needed,
            ' and kept in zdat for later calls.
            If zdat.advancedsettings Is Nothing Then
                zdat.advancedsettings = New clsAdvancedSettings
                zdat.advancedsettings.readFromDisk()
            End If


            If zdat.advancedsettings.onlyLoadOnARDCommand Then Return False
        End If
        Return True


    End Function

    ''' <summary>
    ''' Has the side effect of clearing ignoreKerbSettings before the check; in silent mode the
    ''' result is simply the kerbsAreOn setting.
    ''' </summary>
    Public Function kerbsAreOn(ByVal silent As Boolean) As Boolean
        zdat.advancedsettings.ignoreKerbSettings = False
        If zdat.advancedsettings.kerbsAreOn Then Return True
        If silent Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Returns True with either selectedroad set and foundalignmentName cleared (an existing road
    ''' was picked), or selectedroad Nothing and foundalignmentName holding the chosen alignment; on
    ''' cancel it returns False.
    ''' </summary>
    Public Function nrselectRoadFORM(ByRef foundalignmentName As String, ByVal mustExist As Boolean, ByRef selectedroad As clsNRRoad) As Boolean

        ' this function is called when we want to add an item to a road but it isn't sure as to which road is involved
        ' or sometimes when we want to edit a road but once again it doesn't know which road to select

        ' we identify the road by selecting an alignment or choosing from a list of roads

        Dim select1 As Boolean = False
        Dim ralignmentName As String

        ' A pending right-click menu action consumes the flag and returns True at once, leaving
        ' the ByRef outputs as they came in.
        If zdat.rightClickMenuInProgress Then
            zdat.rightClickMenuInProgress = False
            Return True
        End If


againall:

        ' try handles if they choose a road attribute
        'database has to have data in it
        If drawingData.roads.count = 0 Then
            Dim mess As String
            mess = "Select alignment"
            If nrselectRoad(mess, ralignmentName) Then
                foundalignmentName = ralignmentName
                select1 = True
                selectedroad = Nothing
                Return select1
            Else

                foundalignmentName = ""
                select1 = False
                selectedroad = Nothing
                Return select1
            End If

        Else

            Dim mess As String
            mess = "Select alignment or press <Enter> to select from a list"

            Dim mess2 As String
            Dim tPoint As Teigha.Geometry.Point3d
            mess2 = vbCrLf
            Err.Clear()
            On Error Resume Next
            mess2 = mess2 + mess
            tPoint = clsACW.GetPoint(mess2)
            gPb.selectedpoint = tPoint
            ' GetPoint raises when the user enters input other than a point; an error mentioning
            ' "KEYWORD" is taken as the request for the list, and any other error ends the
            ' function with False.
            If Err().Number <> 0 Then
                If InStr(UCase(Err().Description), "KEYWORD") = 0 Then
                    Return select1
                Else
                    GoTo selectFromList

                End If
            Else
                If nrselectRoadPointKnown(tPoint, ralignmentName) Then

                    ' choosing an alignment must check whether the road exists via the alignmentname

                    select1 = True
                    foundalignmentName = ralignmentName

                    Dim ntry As clsNRRoad
                    ntry = drawingData.roads.findroadbyAlignment(foundalignmentName)
                    selectedroad = Nothing
                    If ntry IsNot Nothing Then
                        selectedroad = ntry
                        foundalignmentName = ""
                    End If

                    ' When mustExist is set and the picked alignment has no road, the message is
                    ' shown and the whole prompt starts again from againall.
                    If ntry Is Nothing And mustExist Then
                        mess = "Error.  Road has to exist"
                        MsgBox(mess, MsgBoxStyle.OkOnly, "Civil Site Design")
                        GoTo againall
                    End If
                    Return select1

                Else
                    Return select1

                End If
            End If
        End If

selectFromList:
        ' Error trapping is switched off again here, because the GoTo can arrive with Resume Next
        ' still active.
        On Error GoTo 0

        Dim inputurbanForm As New frmNRSelectRoad

        inputurbanForm.list = drawingData.roads.namelist()

        If Bricscad.ApplicationServices.Application.ShowModalDialog(inputurbanForm) = Windows.Forms.DialogResult.OK Then
            ' The list holds road names, so the road is looked up by name rather than by alignment
            ' here.
            foundalignmentName = inputurbanForm.ListBox1.SelectedItem
            selectedroad = drawingData.roads.findroadbyname(foundalignmentName)
            Return True
        End If


        selectedroad = Nothing
        foundalignmentName = ""
        Return False


    End Function

    ''' <summary>
    ''' Returns the alignment nearest the point by absolute offset; when more than two alignments
    ''' lie within 5 units, the user picks one from a dialog instead.
    ''' </summary>
    Public Function nrselectRoadPointKnown(ByRef point As Teigha.Geometry.Point3d, ByRef alignmentName As String) As Boolean
        Dim tPoint As Teigha.Geometry.Point3d
        Dim i As Integer
        Dim locChainage As Double
        Dim locOffset As Double
        Dim datum As Double
        Dim dp As Double = 100000000.0#
        Dim datumCLoc As Double
        Dim chainageFound As Integer
        Dim rtext As String
        Dim listOfFoundAlignments As List(Of clsSortItemValueWIthName)
        Dim item As clsSortItemValueWIthName
        Dim temp As frmNRSelectRoad
        Dim ntext As String
        Dim gtext As String
        Dim ftext As String
        Dim objectName As String

        alignmentName = ""
        On Error GoTo 0
        tPoint = point

        myalign.createAlignmentList()
        listOfFoundAlignments = New List(Of clsSortItemValueWIthName)

        ' we get a true if we hit a button
        For i = 1 To myalign.count
            Err.Clear()
            On Error Resume Next
            ' Only alignments whose bounding box, widened by 25, contains the point are measured;
            ' stationOffset errors are cleared so that one failing alignment does not stop the
            ' scan.
            If myalign.insideBoundingBox(i, tPoint.X, tPoint.Y, 25) Then

                myalign.stationOffset(i, tPoint.X, tPoint.Y, locChainage, locOffset, datum)
                If Err().Number <> 0 Then
                    Err().Clear()
                Else
                    If Math.Abs(locOffset) < 5.0# Then
                        item = New clsSortItemValueWIthName
                        item.actualValue = locOffset
                        item.absValue = Math.Abs(locOffset)
                        ntext = gettext(8019, " (? Offset= ")
                        gtext = gettext(-9999, "####0.000")
                        ftext = gettext(-9999, ")")
                        ' test to see if this is a GUID
                        objectName = myalign.name(i)
                        ' Alignments named by a GUID are listed under the name roadBridge gives
                        ' for that GUID, with the GUID kept on the list item.
                        If isGUID(myalign.name(i)) Then
                            objectName = roadBridge.nameForGradingGUID(myalign.name(i))
                            item.GUID = myalign.name(i)
                        End If
                        item.stringItem = objectName & ntext & Format(locOffset, gtext) & ftext

                        listOfFoundAlignments.Add(item)
                    End If
                    ' The nearest alignment is tracked for every alignment measured, even outside
                    ' the 5-unit listing limit, so a single close candidate is returned without a
                    ' dialog.
                    If Math.Abs(locOffset) < dp Then
                        dp = Math.Abs(locOffset)
                        datumCLoc = locChainage
                        alignmentName = myalign.name(i)
                        chainageFound = i
                    End If
                End If
            End If
        Next i
        If listOfFoundAlignments.Count > 2 Then
            temp = New frmNRSelectRoad
            temp.list = New List(Of String)
            listOfFoundAlignments.Sort()
            For Each item In listOfFoundAlignments
                temp.list.Add(item.stringItem)
            Next item

            If Bricscad.ApplicationServices.Application.ShowModalDialog(temp) = Windows.Forms.DialogResult.OK Then
                rtext = temp.ListBox1.SelectedItem
                ' The alignment name is recovered as the trimmed text before the "(? O" marker
                ' that was appended when the list entries were built.
                i = InStr(rtext, "(? O", CompareMethod.Text)
                alignmentName = Trim(Mid(rtext, 1, i - 1))
                Return True
            Else
                Return False

            End If
        End If

        If alignmentName = "" Then
            Return False
        End If
        On Error GoTo 0
        Return True
    End Function

    Public Function combineLF(ByVal str1 As String, ByVal str2 As String) As String
        Return str1 & vbCrLf & str2
    End Function
    Public Function combine(ByVal str1 As String, ByVal str2 As String, ByVal str3 As String) As String
        Return str1 & str2 & str3
    End Function
    ''' <summary>
    ''' Prompts for a point and returns the alignment with the smallest absolute offset to it across
    ''' all alignments, with no distance limit; it returns False with an empty name when there are
    ''' no alignments or the prompt fails.
    ''' </summary>
    Public Function nrselectRoad(ByRef myprompt As String, ByRef alignmentName As String) As Boolean
        ' we get a true if we hit a button

        Dim tPoint As Teigha.Geometry.Point3d
        Dim i As Integer
        Dim locChainage As Double
        Dim locOffset As Double
        Dim datum As Double
        Dim dp As Double = 100000000.0#
        Dim datumCLoc As Double
        Dim chainageFound As Integer
        Dim mess As String
        Dim mess1 As String = String.Empty
        Dim mess2 As String = String.Empty

        If myalign.count = 0 Then
            mess1 = (gettext(-9999, "Error. There are no alignments in the drawing."))
            mess2 = (gettext(-9999, "Please create 1 or more alignments to use this command."))
            mess1 = mess1 & vbCrLf & mess2
            alignmentName = ""
            Return False
        End If

getPoint:
        dp = 100000000.0#
        alignmentName = ""
        On Error GoTo 0
        mess = myprompt
        Err.Clear()
        On Error Resume Next

        Dim ed As Bricscad.EditorInput.Editor
        ed = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Dim pr As Bricscad.EditorInput.PromptPointResult
        pr = ed.GetPoint(mess)
        tPoint = pr.Value

        If Err().Number <> 0 Then
            alignmentName = ""
            Return False
        End If
        ' A returned point of exactly (0,0,0) is treated as a cancelled prompt, so a real pick at
        ' the origin also returns False.
        If tPoint.X = 0# And tPoint.Y = 0# And tPoint.Z = 0# Then
            alignmentName = ""
            Return False
        End If
        ' GetPoint returns coordinates in the current UCS; transforming by the UCS matrix gives
        ' world coordinates, which the alignment checks use.
        tPoint = tPoint.TransformBy(ed.CurrentUserCoordinateSystem)
        myalign.createAlignmentList()

        For i = 1 To myalign.count
            Err.Clear()
            On Error Resume Next
            myalign.stationOffset(i, tPoint.X, tPoint.Y, locChainage, locOffset, datum)

            If Err().Number <> 0 Then
                Err().Clear()
            Else
                If Math.Abs(locOffset) < dp Then
                    dp = Math.Abs(locOffset)
                    datumCLoc = locChainage
                    alignmentName = myalign.name(i)
                    chainageFound = i
                End If
            End If
        Next i

        ' If every stationOffset call failed, the user is told and the prompt repeats from
        ' getPoint, resetting the nearest distance and the name.
        If alignmentName = "" Then
            getMess1 = gettext(3992, "Unable to locate alignment.  Try again")
            MsgBox(getMess1, MsgBoxStyle.OkOnly, "Civil Site Design")
            GoTo getPoint

        End If
        On Error GoTo 0
        Return True
    End Function

    ''' <summary>
    ''' True when the xdata starts with "WXS"; under Option Compare Text, "wxs" also matches.
    ''' </summary>
    Public Function nodesobjectsmovedByUser(ByVal xdata As String) As Boolean
        If Mid(xdata, 1, 3) = "WXS" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' True for xdata starting with any of "XR-", "PN-1" or "PP-9", compared without regard to
    ''' case.
    ''' </summary>
    Public Function labelsObjectEdited(ByVal xdata As String) As Boolean
        If Mid(xdata, 1, 3) = "XR-" Then Return True
        If Mid(xdata, 1, 4) = "PN-1" Then Return True
        If Mid(xdata, 1, 4) = "PP-9" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Keeps prompting until the name is blank (returns "") or is unused and, when checkinvalid is
    ''' set, free of invalid characters.
    ''' </summary>
    Public Function getNewName(ByVal Checklist As List(Of String),
                                    ByVal prompt As String, ByVal errorM As String,
                                    ByVal title As String, ByVal checkinvalid As Boolean) As String

        Dim holder As String

again:

        holder = myInputBox(prompt, title, Nothing)
        If Trim(holder) = "" Then Return ""

        For Each name As String In Checklist

            ' is it an unique name in the roadtemplate dictionary
            If Trim(UCase(name)) = Trim(UCase(holder)) Then
                okMessage(errorM & "  " & holder)
                GoTo again
            End If
        Next

        If checkinvalid Then
            If invalidCharacterInName(holder) Then
                Dim mess As String
                mess = gettext(-9999, "Error. Invalid characters in")
                okMessage(mess & "  " & holder)
                GoTo again
            End If
        End If

        Return holder
    End Function

    ''' <summary>
    ''' Example: 10 items with 6 required gives removelow 6 and removeHigh 4 and returns True; with
    ''' 6 or fewer items it returns False and leaves both outputs unchanged.
    ''' </summary>
    Public Function computeRemove(listCount As Integer, requiredNum As Integer, ByRef removelow As Integer, ByRef removeHigh As Integer) As Boolean

        If listCount <= requiredNum Then Return False

        removeHigh = listCount - requiredNum
        removelow = requiredNum
        Return True


    End Function


    ''' <summary>
    ''' Removes every label whose key contains "plEdit" in any letter case.
    ''' </summary>
    Public Sub removeEdits(ByVal labelsHolder As Dictionary(Of String, textDataToDraw))
        Dim toRemoveLabels As New List(Of String)
        For Each lab As KeyValuePair(Of String, textDataToDraw) In labelsHolder
            If InStr(lab.Key, "plEdit", vbTextCompare) > 0 Then
                toRemoveLabels.Add(lab.Key)
            End If
        Next
        ' Keys are collected first and removed afterwards, because removing entries while a
        ' Dictionary is being enumerated raises an exception.
        For Each lab As String In toRemoveLabels
            labelsHolder.Remove(lab)
        Next
    End Sub


    ''' <summary>
    ''' Tests whether the rectangle spanned by (x1,y1) and (x2,y2), in either corner order, meets
    ''' the box; edges that just touch count as overlapping.
    ''' </summary>
    Public Function overLap(ByRef tXmin As Double,
                            ByRef tYMin As Double,
                            ByRef tXmax As Double,
                            ByRef tYmax As Double,
                            ByRef x1 As Double,
                            ByRef y1 As Double,
                            ByRef x2 As Double,
                            ByRef y2 As Double) As Boolean
        Dim leftK As Double
        Dim rightK As Double

        Dim botK As Double
        Dim topK As Double

        leftK = Math.Min(x1, x2)
        rightK = Math.Max(x1, x2)
        botK = Math.Min(y1, y2)
        topK = Math.Max(y1, y2)

        If leftK > tXmax Or rightK < tXmin Or botK > tYmax Or topK < tYMin Then
            Return False
        End If


        Return True

    End Function


    ''' <summary>
    ''' The one-axis form of the overlap test: True when the span x1–x2, taken in either order,
    ''' meets tXmin–tXmax, including touching ends.
    ''' </summary>
    Public Function overLap(ByRef tXmin As Double,
                            ByRef tXmax As Double,
                            ByRef x1 As Double,
                            ByRef x2 As Double) As Boolean
        'we don't know whether to press y1 and y2 toogether to get the x1,x2 sequence
        Dim leftK As Double
        Dim rightK As Double

        leftK = Math.Min(x1, x2)
        rightK = Math.Max(x1, x2)

        If leftK > tXmax Or rightK < tXmin Then
            Return False
        End If


        Return True

    End Function


    ''' <summary>
    ''' Axes at or under 0.0002 are raised to 0.001, so the ratio never divides by zero. The
    ''' major-axis vector goes along the longer axis and the ratio is minor over major, always 1 or
    ''' less. Example: x = 2, y = 5 gives vector (0,5) and ratio 0.4. vector needs at least two
    ''' elements.
    ''' </summary>
    Public Sub sortOutEllipse(ByRef xAxis As Double,
                              ByRef yAxis As Double,
                              ByRef vector() As Double,
                              ByRef radiusRatio As Double)

        ' the y axis is the minor radius
        If yAxis <= 0.0002 Then
            yAxis = 0.001
        End If
        If xAxis <= 0.0002 Then
            xAxis = 0.001
        End If

        If xAxis < yAxis Then
            vector(0) = 0
            vector(1) = yAxis
            radiusRatio = xAxis / yAxis
        Else
            vector(0) = xAxis
            vector(1) = 0
            radiusRatio = yAxis / xAxis

        End If

    End Sub

    Public Sub HeightInterpolate(ByRef x1 As Double,
                                 ByRef y1 As Double,
                                 ByRef z1 As Double,
                                 ByRef x2 As Double,
                                 ByRef y2 As Double,
                                 ByRef z2 As Double,
                                 ByRef x3 As Double,
                                 ByRef y3 As Double,
                                 ByRef z3 As Double)
        'x1,y1,z1

        ' z3 interpolate x2 with area of X1-x3,A-B
        ' z1 interpolate y3 with area of y1-y2,A-B

        ' interpolate z3 with x3 with the difference to next interpenetration

        ' along X - A is Y(n), B is y1
        If Math.Abs(x2 - x1) < 0.001 Then  'X
            ' When both x and y of the two points coincide there is nothing to interpolate along,
            ' so z3 is their mean height.
            If Math.Abs(y2 - y1) < 0.001 Then
                z3 = (z1 + z2) / 2
            Else
                ' When the x values coincide, y is used as the interpolation axis instead, because
                ' an x-based interpolation would divide by the near-zero x difference.
                myUtility.RoadPtsInterpolate(y1, z1, y2, z2, y3, z3)
            End If
        Else
            'x(N)=a, x(N+1)=b,DX(n) = y(n) x (B- A) / (b - a)
            myUtility.RoadPtsInterpolate(x1, z1, x2, z2, x3, z3)
        End If

        ' HOW THIS WORKS
        ' Z3 is unknown - x3 is known
        ' X1 & Z1 & x2 & z2 are known

    End Sub
    ''' <summary>
    ''' Makes the named paper-space layout current, creating it if needed, then applies the plot
    ''' settings; "Model" is ignored.
    ''' </summary>
    Public Sub AddLayout(ByVal name As String)
        Dim doc As AcadDocument

        If name = "Model" Then Return
        doc = clsACW.acadDWG
        removeInvalidChar(name)
        Dim im As New clsIgnoreObjectModify

        ' Selecting a layout that does not exist raises, so the catch tries to create it; if that
        ' creation fails too, the following Item lookup raises to the caller.
        Try
            doc.ActiveLayout = doc.Layouts.Item(name)
        Catch ex As Exception

            Try
                doc.Layouts.Add(name)
            Catch a As Exception
                ' can't create for some reason
            End Try

            doc.ActiveLayout = doc.Layouts.Item(name)
        End Try
        ' Runs only once the layout is active, so the plot settings apply to that layout.
        setPlotSettingsToCurrentLayout()
        im.resetIgnoreSetting()
    End Sub

End Module
