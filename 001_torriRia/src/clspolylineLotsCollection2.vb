' Holds the elevation rules that can be attached to lot points, and the collection of polyline
' lots that owns them and saves them to file. Each rule class keeps its editable fields in
' formVar, writes them as one line that starts with its id, reads them back by position, and sets
' a point's z in zval. The collection's read routes each file line by its leading id. A relation
' line is attached to the point read just before it, so line order in the file matters.
' Calculation runs setParent, then setNotComputed, then compute, and drawing follows. Option
' Compare Text makes the plain = tests on strings, such as "IP" and "DEF", ignore case.
Option Compare Text

''' <summary>
''' Rule for a point taken from another plate: it stores which surface, which point, a height
''' change, a slope and an omit flag. Its zval computes nothing and always hands back the -1.0E+30
''' sentinel.
''' </summary>
Public Class clsLotPlate
    Implements IPolyLotRelate
    ''' <summary>
    ''' The same objects are also added to formVar, so a change made through either reference is
    ''' seen by both makeString and formstring.
    ''' </summary>
    Public cboPlateName, cboPlatePoint, txtPlateDeltaz, txtPlateSlope, chkOmit As clsDataStorage
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formVar
    End Function
    Public formVar As New List(Of clsDataStorage)
    ''' <summary>
    ''' The order of the Add calls fixes each field's position in the saved line, so reordering them
    ''' would misread files that are already saved.
    ''' </summary>
    Public Sub New()
        cboPlateName = New clsDataStorage("cboPlateName", "", controltype.combo, comboSpecial.surfaces8)
        cboPlatePoint = New clsDataStorage("cboPlatePoint", "", controltype.combo, comboSpecial.platePointList57)
        txtPlateDeltaz = New clsDataStorage("txtPlateDeltaz", "", controltype.textbox)
        txtPlateSlope = New clsDataStorage("txtPlateSlope", "", controltype.textbox)
        chkOmit = New clsDataStorage("chkOmit", "", controltype.check)
        formVar.Add(cboPlateName)
        formVar.Add(cboPlatePoint)
        formVar.Add(txtPlateDeltaz)
        formVar.Add(txtPlateSlope)
        formVar.Add(chkOmit)
    End Sub

    ''' <summary>
    ''' The output line starts with fid, then one item per formVar entry in list order. Numeric
    ''' fields use "G17" so a double is written with enough digits to parse back to the same value.
    ''' </summary>
    Public Sub makeString(output As List(Of String)) Implements IPolyLotRelate.makestring
        Dim myout As New Text.StringBuilder
        appendItem(myout, Me.fid)
        For Each item In formVar
            If item.useValue = True Then
                appendItem(myout, item.Value.ToString("G17"))
            Else
                appendItem(myout, item.text)
            End If
        Next
        output.Add(myout.ToString)
    End Sub

    ''' <summary>
    ''' bits(0) holds the id, so field i is read from bits(i + 1). Fields with no matching item keep
    ''' their current values. For example, a line split into 3 bits has UBound 2, so only fields 0
    ''' and 1 are set.
    ''' </summary>
    Public Sub breakString(data As String) Implements IPolyLotRelate.breakstring
        Dim bits() As String = Split(data, "|")
        For i = 0 To formVar.Count - 1
            If i + 1 <= UBound(bits) Then
                If formVar(i).useValue Then
                    ' The field's own width and decimal places are passed back in, so the rebuilt
                    ' text is formatted the way the field expects.
                    Dim w As Integer = formVar(i).fW
                    Dim dp As Integer = formVar(i).dp
                    Dim v As Double = myUVal(bits(i + 1))
                    formVar(i).setValueAndText(v, w, dp)
                Else
                    formVar(i).setTextandCompute(bits(i + 1), 0)
                End If
            End If
        Next
    End Sub

    Public Function fid() As String Implements IPolyLotRelate.fid
        Return CStr(3112)
    End Function

    ''' <summary>
    ''' The parent's from-coordinates and error flag are reset before returning. It returns True
    ''' with no value, unlike clsLotFrontANDback, which returns False while its front or back point
    ''' is not yet computed.
    ''' </summary>
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False
        zv = -1.0E+30
        Return True
    End Function

    ''' <summary>
    ''' The label is the fixed "Another Plate" text followed by the chosen plate name and point,
    ''' separated by spaces.
    ''' </summary>
    Public Function formstring() As String Implements IPolyLotRelate.formstring
        Dim t As String
        t = GETTEXT(-9999, "Another Plate")
        t = t & " " & cboPlateName.text & " " & cboPlatePoint.text
        Return t
    End Function
End Class
''' <summary>
''' Rule with no fields: formVar stays empty, so makeString writes only the id 3115 and breakString
''' changes nothing. The collection's constructor gives each default point one of these.
''' </summary>
Public Class clsLotNoElevation
    Implements IPolyLotRelate
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formVar
    End Function
    Public formVar As New List(Of clsDataStorage)

    Public Sub makeString(output As List(Of String)) Implements IPolyLotRelate.makestring
        Dim myout As New Text.StringBuilder
        appendItem(myout, Me.fid)
        For Each item In formVar
            If item.useValue = True Then
                appendItem(myout, item.Value.ToString("G17"))
            Else
                appendItem(myout, item.text)
            End If
        Next
        output.Add(myout.ToString)
    End Sub

    Public Sub breakString(data As String) Implements IPolyLotRelate.breakstring
        Dim bits() As String = Split(data, "|")
        For i = 0 To formVar.Count - 1
            If i + 1 <= UBound(bits) Then
                If formVar(i).useValue Then
                    Dim w As Integer = formVar(i).fW
                    Dim dp As Integer = formVar(i).dp
                    Dim v As Double = myUVal(bits(i + 1))
                    formVar(i).setValueAndText(v, w, dp)
                Else
                    formVar(i).setTextandCompute(bits(i + 1), 0)
                End If
            End If
        Next
    End Sub

    Public Function fid() As String Implements IPolyLotRelate.fid
        Return CStr(3115)
    End Function

    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False
        zv = -1.0E+30
        Return True
    End Function

    Public Function formstring() As String Implements IPolyLotRelate.formstring
        Dim t As String
        t = GETTEXT(-9999, "No elevation")
        Return t
    End Function

End Class
''' <summary>
''' Rule that takes a point's z from its parent's front and back points, then adds a height change.
''' The line it saves holds the id 3114, the delta z and the omit flag.
''' </summary>
Public Class clsLotFrontANDback
    Implements IPolyLotRelate
    Public txtPlateDeltaz, chkOmit As clsDataStorage
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formVar
    End Function
    Public formVar As New List(Of clsDataStorage)
    Public Sub New()
        txtPlateDeltaz = New clsDataStorage("txtPlateDeltaz", "", controltype.textbox)
        formVar.Add(txtPlateDeltaz)
        chkOmit = New clsDataStorage("chkOmit", "", controltype.check)
        formVar.Add(chkOmit)
    End Sub

    Public Sub makeString(output As List(Of String)) Implements IPolyLotRelate.makestring
        Dim myout As New Text.StringBuilder
        appendItem(myout, Me.fid)
        For Each item In formVar
            If item.useValue = True Then
                appendItem(myout, item.Value.ToString("G17"))
            Else
                appendItem(myout, item.text)
            End If
        Next
        output.Add(myout.ToString)
    End Sub

    Public Sub breakString(data As String) Implements IPolyLotRelate.breakstring
        Dim bits() As String = Split(data, "|")
        For i = 0 To formVar.Count - 1
            If i + 1 <= UBound(bits) Then
                If formVar(i).useValue Then
                    Dim w As Integer = formVar(i).fW
                    Dim dp As Integer = formVar(i).dp
                    Dim v As Double = myUVal(bits(i + 1))
                    formVar(i).setValueAndText(v, w, dp)
                Else
                    formVar(i).setTextandCompute(bits(i + 1), 0)
                End If
            End If
        Next
    End Sub

    Public Function fid() As String Implements IPolyLotRelate.fid
        Return CStr(3114)
    End Function

    ''' <summary>
    ''' Result cases: a missing front or back point sets the error flag and its code and returns
    ''' True with zv at -1.0E+30. A front or back point that is not yet computed returns False with
    ''' no error set. Otherwise zv is computed and True is returned.
    ''' </summary>
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False
        ' The error code is cleared along with the flag, so a code from an earlier call cannot
        ' outlive a later call that succeeds.
        parent.zerror = Nothing

        zv = -1.0E+30
        If parent.frontPoint Is Nothing Then
            parent.zValueCalculateError = True
            parent.zerror = ERRORENUMS.missingFrontPoint9
            Return True
        End If
        If parent.backPoint Is Nothing Then
            parent.zValueCalculateError = True
            parent.zerror = ERRORENUMS.missingBackPoint8
            Return True
        End If
        If Not parent.frontPoint.hasBeenComputed Then
            Return False
        End If
        If Not parent.backPoint.hasBeenComputed Then
            Return False
        End If

        ' The distances are straight-line, not projected onto the front-back line. With front
        ' (0,0), back (20,0) and point (5,5), distFB is 20 and distFP is about 7.07, not 5. The
        ' front is passed as station 0 and the back as station distFB.
        Dim distFB As Double = myutilities.distance(parent.frontPoint.x, parent.frontPoint.y, parent.backPoint.x, parent.backPoint.y)
        Dim distFP As Double = myutilities.distance(parent.frontPoint.x, parent.frontPoint.y, x, y)
        zv = myutilities.RoadPtsInterpolate(parent.frontPoint.z, 0, parent.backPoint.z, distFB, distFP)
        ' txtPlateDeltaz is added after interpolation, so it shifts the result by a fixed amount
        ' whatever the point's position.
        zv = zv + txtPlateDeltaz.Value
        Return True
    End Function

    Public Function formstring() As String Implements IPolyLotRelate.formstring
        Dim t As String
        t = GETTEXT(-9999, "Front and Back")
        ' The delta is formatted with width 10 and 3 decimals, then trimmed. A delta of 0.25
        ' appears as "0.250" after the label.
        t = t & " " & Trim(myutilities.fPbFormat(txtPlateDeltaz.Value, 10, 3))
        Return t
    End Function
End Class

''' <summary>
''' Holds every lot for one site, four default points and the site's display and zoom settings. All
''' of these are saved together in one file named by saveName.
''' </summary>
Public Class clsPolylineLotsCollection2 'myPolyCollection
    Public lots As New List(Of clsPolylineLotsOnePoly1)
    Public defaults As New List(Of clsPolylineLotsPoint0)
    Public txtdTextHeight As Double
    Public cboTextStyle, cboLayerName, name, saveName As String
    Public guid, chkAutoZoom As String
    Public zoomWindow As Double
    Public chkAutoZoomSide As String
    Public zoomWindowSide, txtDistToBuild, txtDistToSwale As Double
    Public highLightLineLayer As String

    Public cboSurface1, cboSurface2, cboalignment As String
    Public maxOffset As Double
    Public cboPolylinePointsLabelStyle As String
    Public siteNo As Integer

    ''' <summary>
    ''' Only lots whose plateNo differs from currentPlate are checked, so a point never counts as
    ''' taken because of its own plate.
    ''' </summary>
    Public Function xyLocationAssigned(checkPoint As clsPolylineLotsPoint0, currentPlate As Integer) As Boolean
        For Each p In lots
            If p.plateNo <> currentPlate Then
                If p.xyLocationAssigned(checkPoint.x, checkPoint.y) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    Public Sub deleteEntry(entry As clsPolylineLotsOnePoly1)
        lots.Remove(entry)
    End Sub
    ''' <summary>
    ''' Each lot adds its set-out objects to setoutdata. sort then gets the cached entities matched
    ''' by the "PL3D|siteNo|" key. Keys that appear again in the new data are removed from sort, so
    ''' deleteKey only receives entities that no lot produced this time. The removal must happen
    ''' before deleteKey, or current objects would be deleted too.
    ''' </summary>
    Public Sub create3DPoly(updateatend As Boolean)
        Dim setoutdata As New List(Of clsMyObjectCollection)
        For Each p In lots
            p.create3dpoly(setoutdata)
        Next
        Dim ents As clsAutocadEntities = zdat.myCache
        Dim sort As New Dictionary(Of String, clsAutocadARDApplication)
        Dim key As String = "PL3D|" & siteNo & "|"
        ents.matchKeyListAlignAnnotate(key, sort)
        For Each l In setoutdata
            If sort.ContainsKey(l.setOutXData) Then
                sort.Remove(l.setOutXData)
            End If
        Next
        ents.drawSetOutObjects(setoutdata)
        ents.deleteKey(sort)

        If updateatend Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub
    ''' <summary>
    ''' With calculatefirst, this runs the same three steps as calculationRoutine before every lot
    ''' draws into the model-space entities.
    ''' </summary>
    Public Sub draw(calculatefirst As Boolean, updateatend As Boolean)
        If calculatefirst Then
            setParent()
            setNotComputed()
            compute()
        End If
        Dim dictEnts As clsAutocadEntities = zdat.dictionaryData.returnENtities("_MODEL_", "", False)

        For Each p In lots
            p.draw(dictEnts)
        Next
        If updateatend Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub
    ''' <summary>
    ''' The order matters: parents are linked first, then every computed flag is cleared, then
    ''' points are computed. Front-and-back rules test hasBeenComputed, so flags left over from an
    ''' earlier run could let stale z values be used.
    ''' </summary>
    Public Sub calculationRoutine()
        setParent()
        setNotComputed()
        compute()
    End Sub
    Public Sub setParent()
        For Each l In lots
            l.setParent()
        Next
    End Sub

    Public Sub setNotComputed()
        For Each l In lots
            l.setNotComputed()
        Next
    End Sub
    Public Sub compute()
        For Each l In lots
            l.computePoints()
        Next
    End Sub

    ''' <summary>
    ''' Both the stored guid and the argument are trimmed and compared without case. The first match
    ''' wins, and Nothing is returned when none matches.
    ''' </summary>
    Public Function findalot(guid As String) As clsPolylineLotsOnePoly1
        guid = Trim(guid)
        For Each l In lots
            If Trim(l.guid).Equals(guid, StringComparison.CurrentCultureIgnoreCase) Then
                Return l
            End If
        Next
        Return Nothing
    End Function

    Public Function returnNames() As List(Of String)
        Dim lst As New List(Of String)
        For Each l In lots
            lst.Add(l.name)
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Only the argument is trimmed. A stored polyHandle with surrounding spaces would not match.
    ''' </summary>
    Public Function polylineinuse(handle As String) As Boolean
        handle = Trim(handle)
        For Each l In lots
            If l.polyHandle.Equals(handle, StringComparison.CurrentCultureIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Builds four default points marked "DEF", each with a no-elevation rule, before
    ''' setDefaultLabels indexes defaults 0 to 3.
    ''' </summary>
    Public Sub New()
        Dim p As clsPolylineLotsPoint0
        Dim onerel As clsLotNoElevation
        For i = 1 To 4
            p = New clsPolylineLotsPoint0
            p.defaultflag = "1"
            p.pointSource = "DEF"
            onerel = New clsLotNoElevation
            p.Relation = onerel
            defaults.Add(p)
        Next
        zoomWindow = 20
        setDefaultLabels()
    End Sub
    ''' <summary>
    ''' Assumes at least four defaults exist. The index of each entry sets its label and a
    ''' locationSetting of 1 to 4.
    ''' </summary>
    Public Sub setDefaultLabels()
        defaults(0).defaultDisplayText = "Front"
        defaults(0).locationSetting = 1
        defaults(1).defaultDisplayText = "Front Build"
        defaults(1).locationSetting = 2
        defaults(2).defaultDisplayText = "Back Swale"
        defaults(2).locationSetting = 3
        defaults(3).defaultDisplayText = "Back"
        defaults(3).locationSetting = 4
    End Sub

    Public Function fillcombo(cbo As ComboBox) As clsComboOptions
        Dim combo As clsComboOptions = returnCombos()
        combo.fillcombo(cbo, True)
        Return combo
    End Function
    Public Function returnCombos() As clsComboOptions
        Dim box As New clsComboOptions
        For Each item In lots
            box.addtrx2(item.guid, item.name)
        Next
        Return box
    End Function

    ''' <summary>
    ''' lots is cleared even when the file is missing, but defaults is cleared only after the file
    ''' is found. A missing file therefore leaves the current defaults in place with no lots.
    ''' </summary>
    Public Sub read(specFile As String)
        Dim file As String
        If Trim(specFile) <> "" Then
            file = specFile
        Else
            file = filename()
        End If
        lots.Clear()
        If PBFileExists(file) = False Then
            Exit Sub
        End If
        defaults.Clear()
        Dim lines() As String = IO.File.ReadAllLines(file)
        Dim oneLot As clsPolylineLotsOnePoly1 = Nothing
        Dim onep As clsPolylineLotsPoint0 = Nothing
        Dim Lotnumber As Integer
        For Each mline In lines
            If Trim(mline) <> "" Then
                ' Splitting with a limit of 2 gives just the leading tag and the rest of the line.
                ' The whole mline is still passed to each breakstring.
                Dim bits() As String = Split(mline, "|", 2)
                ' "IP" lines belong to the most recent lot header. Any that come before the first
                ' header are ignored.
                If bits(0) = "IP" Then
                    If Not oneLot Is Nothing Then
                        oneLot.alignIPString.Add(mline)
                        oneLot.polyalignment.addHorizIP(mline)
                    End If
                Else
                    ' Val of a tag that is not numeric gives 0, which matches none of the cases,
                    ' so that line is skipped.
                    Dim dType As DataID = CType(Val(bits(0)), DataID)
                    Select Case dType
                        Case DataID.onePlateHeaderData3100
                            oneLot = New clsPolylineLotsOnePoly1 'polyCollection
                            oneLot.breakstring(mline)
                            oneLot.parentCollection = Me
                            lots.Add(oneLot)
                        Case DataID.onePlatePointData3101
                            onep = New clsPolylineLotsPoint0
                            onep.breakString(mline)
                            ' "DEF" points go back to defaults. Every other point goes to the
                            ' current lot's list named by its source, and any unrecognised source
                            ' goes to onside.
                            If onep.pointSource = "DEF" Then
                                defaults.Add(onep)
                            Else
                                If onep.pointSource = "Poly" Then
                                    oneLot.polypoints.Add(onep)
                                ElseIf onep.pointSource = "Side1" Then
                                    oneLot.side1.Add(onep)
                                ElseIf onep.pointSource = "Side2" Then
                                    oneLot.side2.Add(onep)
                                ElseIf onep.pointSource = "Random" Then
                                    oneLot.random.Add(onep)
                                Else
                                    oneLot.onside.Add(onep)
                                End If
                            End If
                        ' Ids 3105 to 3112 and 3114 to 3117 are relation lines. The factory builds
                        ' the matching rule, which then replaces the Relation of the last point
                        ' read. Of these ids, 3112, 3114 and 3115 are the fids of the classes
                        ' above.
                        Case CType(3105, DataID) To CType(3112, DataID), CType(3114, DataID), CType(3115, DataID), CType(3116, DataID), CType(3117, DataID)
                            Dim pText As IPolyLotRelate = polylotClassFactory(dType)
                            pText.breakString(mline)
                            If Not onep Is Nothing Then
                                onep.Relation = pText
                            End If
                        Case DataID.onePlateSite3104
                            Me.breakstring(mline)
                    End Select
                End If
            End If
        Next
        ' Alignments are built only after every line is read, because a lot's IP lines can appear
        ' anywhere after its header.
        For Each l In lots
            l.polyalignment.makeAlign(Lotnumber)
            l.polyalignment.expandAlign()
            If l.polyalignment.closed Then
                ' For a closed alignment, the last polypoint slot is given the first point object
                ' itself, so both ends share one instance.
                l.polypoints.Item(l.polypoints.Count - 1) = l.polypoints.Item(0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Site line: the fid 3104 comes first and the fields follow at fixed positions. breakstring
    ''' reads these positions back, so both methods must change together.
    ''' </summary>
    Public Function makestring() As String
        Dim myout As New Text.StringBuilder
        appendItem(myout, fid)
        appendItem(myout, txtdTextHeight.ToString("G17"))
        appendItem(myout, cboTextStyle)
        appendItem(myout, cboLayerName)
        appendItem(myout, name)
        appendItem(myout, guid)
        appendItem(myout, cboSurface1)
        appendItem(myout, cboSurface2)
        appendItem(myout, cboalignment)
        appendItem(myout, maxOffset.ToString("G17"))
        appendItem(myout, cboPolylinePointsLabelStyle)
        appendItem(myout, siteNo)
        appendItem(myout, chkAutoZoom)
        appendItem(myout, zoomWindow.ToString("G17"))
        appendItem(myout, chkAutoZoomSide)
        appendItem(myout, zoomWindowSide.ToString("G17"))
        appendItem(myout, txtDistToBuild.ToString("G17"))
        appendItem(myout, txtDistToSwale.ToString("G17"))
        appendItem(myout, saveName)
        appendItem(myout, highLightLineLayer)
        Return myout.ToString
    End Function
    ''' <summary>
    ''' A short line throws at the first missing index and the Catch swallows it. Fields before that
    ''' index keep their new values and later ones keep their old values. For example, a 13-item
    ''' line sets everything through chkAutoZoom (index 12) and fails at zoomWindow. Index 18,
    ''' written from saveName, is not read here.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim bits() As String = Split(data, "|")
        Try
            txtdTextHeight = myUVal(bits(1))
            cboTextStyle = bits(2)
            cboLayerName = bits(3)
            name = bits(4)
            guid = bits(5)
            cboSurface1 = bits(6)
            cboSurface2 = bits(7)
            cboalignment = bits(8)
            maxOffset = myUVal(bits(9))
            cboPolylinePointsLabelStyle = bits(10)
            siteNo = Val(bits(11))
            chkAutoZoom = bits(12)
            zoomWindow = myUVal(bits(13))
            chkAutoZoomSide = bits(14)
            zoomWindowSide = myUVal(bits(15))
            txtDistToBuild = myVal(bits(16))
            txtDistToSwale = myUVal(bits(17))
            highLightLineLayer = bits(19)

        Catch ex As Exception

        End Try
    End Sub

    Public Function Fid() As String
        Return CStr(3104)
    End Function

    ''' <summary>
    ''' Writes the site line, then the defaults, then each lot's lines, replacing the whole file.
    ''' Forcing pointSource to "DEF" makes read send these points back into defaults.
    ''' </summary>
    Public Sub write(specfile As String)
        Dim lines As New List(Of String)
        lines.Add(makestring)
        For Each s In defaults
            s.pointSource = "DEF"
            s.makestring(lines)
        Next
        For Each l In lots
            l.save(lines)
        Next
        Dim file As String
        If Trim(specfile) <> "" Then
            file = specfile
        Else
            file = filename()
        End If
        IO.File.WriteAllLines(file, lines)
    End Sub
    ''' <summary>
    ''' The path is the data folder plus a "PolyGrading" folder, created if it is absent, followed
    ''' by saveName.
    ''' </summary>
    Public Function filename() As String
        Dim fpath As String = pbFixed(zdat.filePaths.datafolder)
        fpath = pbFixed(fpath & "PolyGrading")
        My.Computer.FileSystem.CreateDirectory(fpath)
        fpath = fpath & saveName
        Return fpath
    End Function
End Class
''' <summary>
''' Wraps a point list by reference, so changes made here, such as in addchainageAndOffset, affect
''' the caller's list.
''' </summary>
Public Class clspointListContainer
    Public points As List(Of clsPolylineLotsPoint0)
    Public allDone As Boolean
    Public forceOnToAlignment As Boolean
    Public Sub New(alist As List(Of clsPolylineLotsPoint0))
        points = alist
    End Sub
    ''' <summary>
    ''' Closed means the first and last points are within 0.001 in both x and y. A list of zero or
    ''' one point is never closed.
    ''' </summary>
    Public Function isClosed() As Boolean
        If points.Count <= 1 Then
            Return False
        End If
        Dim ub = points.Count - 1
        If ub > 0 Then
            If Math.Abs(points.Item(0).x - points.Item(ub).x) < 0.001 Then
                If Math.Abs(points.Item(0).y - points.Item(ub).y) < 0.001 Then
                    Return True
                End If

            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Matches a point within 0.001 in x and y whose locationSetting is nonzero. A matching point
    ''' with setting 0 does not count.
    ''' </summary>
    Public Function xyLocationAssigned(x As Double, y As Double) As Boolean
        For Each p In points
            If Math.Abs(p.x - x) < 0.001 Then
                If Math.Abs(p.y - y) < 0.001 Then
                    If p.locationSetting Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Points that checkOffsetSeg cannot place get -1.0E+30 chainage and offset. With
    ''' forceOnToAlignment, a placed point at chainage 12.5 and offset 3 is moved to the alignment
    ''' position at 12.5 with offset 0. Its z is left unchanged.
    ''' </summary>
    Public Sub addchainageAndOffset(align As clsMyAlignment)
        Dim chainage, offset, sx, sy, sz As Double
        For Each p In points
            If align.checkOffsetSeg(p.x, p.y, chainage, offset) Then
                p.chainage = chainage
                p.offset = offset
                If forceOnToAlignment Then
                    If align.pointLocation(chainage, 0, sx, sy, sz) Then
                        p.offset = 0
                        p.x = sx
                        p.y = sy
                    End If

                End If
            Else
                p.chainage = -1.0E+30
                p.offset = -1.0E+30
            End If
        Next
    End Sub
End Class
