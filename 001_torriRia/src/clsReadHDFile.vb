' Imports alignments from an XML coordinate-geometry file into the alignment store.
' readAlignmentNames lists every Alignment name in a file. readHDFile loads the same kind of
' document and reads the Units block to set the angle scale and to confirm the file is metric. For
' each selected Alignment it turns the Line, Spiral and Curve elements into an ordered list of
' AlignmentPtTYP records, carrying chainage from one element to the next. Each list is written to
' a new or existing alignment in myalign after any name clash is resolved, then saved and
' optionally drawn, and in-place rebuilds are recorded in belrezaAlignUpdates. Option Compare Text
' makes the = comparisons and Select Case tests on text in this file case-insensitive.
Option Compare Text
Public Class clsReadHDFile

    ''' <summary>
    ''' Replaces alignmentnames with a new list holding the name attribute of each Alignment
    ''' element, in document order. GetElementsByTagName searches the whole tree, so nested
    ''' Alignment elements are included and duplicate names are kept.
    ''' </summary>
    Public Sub readAlignmentNames(ByVal fileName As String, ByRef alignmentnames As List(Of String))
        Dim myDoc As New Xml.XmlDocument
        myDoc.Load(fileName)
        Dim default_branch As Xml.XmlNodeList = myDoc.GetElementsByTagName("Alignment")
        alignmentnames = New List(Of String)
        For Each node As Xml.XmlNode In default_branch
            Dim att As Xml.XmlAttributeCollection = node.Attributes
            Dim fromnode As Xml.XmlAttribute = att.ItemOf("name")
            alignmentnames.Add(fromnode.Value)
        Next
    End Sub

    ''' <summary>
    ''' readlist selects alignments by exact name through List.Contains, which ignores Option
    ''' Compare Text, so its case must match the file. overWrite 2 prompts for a new name when the
    ''' name already exists, 3 appends a counter such as (1), and any other value rebuilds the
    ''' existing alignment of that name in place. Draw adds drawing and labelling after saving, and
    ''' IPMethod asks for the IP method on each alignment that can support it.
    ''' </summary>
    Public Sub readHDFile(ByVal filename As String, ByVal readlist As List(Of String), ByVal overWrite As Integer, ByVal Draw As Boolean, Optional ByVal IPMethod As Boolean = False)
        'reads an xml file coord geom format and draws all
        'alignments in it
        Dim angularUnit As Double
        Dim directionUnit As Double
        ' Receive the arc midpoint from sPBBandD when a large curve is split in two.
        Dim ax12 As Double
        Dim ay12 As Double
        Dim barray As String()
        Dim myDoc As New Xml.XmlDocument
        myDoc.Load(filename)
        If myUtility Is Nothing Then myUtility = New clsMyUtility
        'first check stuff
        Dim defaultsFName As String = pbFixed(zdat.filePaths.datafolder) & "ARDV7Defaults.DEF"
        Dim f As New clsMyFileRead
        ' From here to the end of the procedure any runtime error skips the failing statement and
        ' carries on. A missing file, attribute or coordinate therefore leaves the affected
        ' variable at its previous or default value instead of stopping the import.
        On Error Resume Next
        f.open(defaultsFName)

        ' Defaults are read from ARDV7Defaults.DEF in the data folder only when none are loaded
        ' yet, although the file is opened either way.
        If zdat.myDefaults Is Nothing Then
            zdat.myDefaults = New clsDefaultValues(False)
            zdat.myDefaults.readFromDisk(f)
        End If
        ' check the xml is metric
        Dim default_branch As Xml.XmlNodeList = myDoc.GetElementsByTagName("Units")
        ' angularUnit stays 0 unless a Metric or Imperial element names radians or decimal degrees.
        ' It scales every curve delta below.
        Dim metrics As Boolean = False
        ' metrics turns True if any Units child is named Metric, in any case. When a document
        ' holds both Metric and Imperial, the recognised unit values of the later one overwrite
        ' those of the earlier one.
        For Each node As Xml.XmlNode In default_branch
            'iterate thru all children of this node
            For Each kid As Xml.XmlNode In node.ChildNodes
                Select Case kid.Name
                    Case "Metric", "Imperial"
                        If kid.Name = "Metric" Then metrics = True
                        Dim att As Xml.XmlAttributeCollection = kid.Attributes
                        Dim n As Xml.XmlAttribute = att.ItemOf("angularUnit")
                        Select Case n.Value
                            Case "radians"
                                angularUnit = 1
                            Case "decimal degrees"
                                angularUnit = pi / 180
                        End Select
                        n = att.ItemOf("directionUnit")
                        Select Case n.Value
                            Case "radians"
                                directionUnit = 1
                            Case "decimal degrees"
                                directionUnit = pi / 180
                        End Select

                End Select
            Next kid
        Next node
        ' Choosing No returns before belrezaAlignUpdates is reset, so the list from the previous
        ' import is left as it was.
        If metrics = False Then
            Dim r1 = MsgBox("XML is not metric. Do you still want to read it?", vbYesNo, "Civil Site Design")
            If r1 = vbYes Then GoTo getonworthy Else Return
        End If


getonworthy:
        default_branch = myDoc.GetElementsByTagName("Alignment")
        ' Replaced on every import that gets past the units check, so it only describes alignments
        ' updated by this call.
        belrezaAlignUpdates = New List(Of clsAlignmentUpdates)
        For Each Anode As Xml.XmlNode In default_branch
            'iterate thru all children of this node
            Dim att As Xml.XmlAttributeCollection = Anode.Attributes
            Dim n As Xml.XmlAttribute = att.ItemOf("name")
            Dim name As String = n.Value
            n = att.ItemOf("staStart")
            ' Val reads the leading number and gives 0 for text that does not start with one.
            ' sstart is the running chainage advanced by each element, while ChainageWhenUpdated
            ' keeps the starting value for the alignment's reference chainage.
            Dim sstart As Double = Val(n.Value)
            Dim ChainageWhenUpdated As Double = sstart
            n = att.ItemOf("desc")
            ' desc is optional, and the null-conditional gives Nothing when it is absent. That
            ' Nothing then flows to SetDescription, add and the annotation lookup.
            Dim description As String = n?.Value

            n = att.ItemOf("length")
            Dim length As Double = Val(n.Value)

            ' Attributes are read before the filter, but an unselected alignment jumps to
            ' nextalign, the label just before Next, and nothing else happens to it.
            If readlist.Contains(name) = False Then GoTo nextalign
            Dim update1 As New clsAlignmentUpdates
            ' The lookup uses the name from the file, before any renaming below. The deep clone
            ' captures the alignment as it was before createAlignFromElements rebuilds it.
            update1.foundAlignment = myalign.GetAlignment(name, True)
            update1.name = name
            If update1.foundAlignment IsNot Nothing Then
                update1.oldAlignment = New clsMyAlignment(False)
                update1.foundAlignment.deepClone(update1.oldAlignment, True)
            End If

            ' Elements are added in file order, and each takes its startChainage from the previous
            ' one's EndChainage. The list therefore forms a continuous chainage run from staStart.
            Dim theConstruct As New List(Of AlignmentPtTYP)
            For Each kid As Xml.XmlNode In Anode.ChildNodes
                'iterate thru all children of this node
                Select Case UCase(kid.Name)
                    Case "COORDGEOM"
                        For Each subkid As Xml.XmlNode In kid
                            Select Case subkid.Name
                                Case "Line"
                                    Dim aline As New AlignmentPtTYP
                                    aline.sequenceCode = "TANGENT"
                                    For Each subkid2 As Xml.XmlNode In subkid
                                        Select Case subkid2.Name
                                            Case "Start"
                                                ' Points are given as "northing easting" separated
                                                ' by white space, so index 0 is Y and index 1 is
                                                ' X. Example: "6250.00 3120.50" gives X 3120.5, Y
                                                ' 6250. Runs of spaces, tabs or line breaks count as one.
                                                barray = splitPoint(subkid2.InnerText)
                                                aline.InTanX = Val(barray(1))
                                                aline.InTanY = Val(barray(0))
                                            Case "End"
                                                barray = splitPoint(subkid2.InnerText)
                                                aline.OutTanX = Val(barray(1))
                                                aline.OutTanY = Val(barray(0))
                                        End Select
                                    Next subkid2
                                    ' Example: Start 1000 2000 and End 1000 2100 give X from 2000
                                    ' to 2100 at Y 1000, a 100-unit line. With sstart 0 it runs
                                    ' from chainage 0 to 100, and the next element starts at 100.
                                    Dim ldist As Double = myUtility.distance(aline.InTanX, aline.InTanY, aline.OutTanX, aline.OutTanY)
                                    aline.startChainage = sstart
                                    aline.EndChainage = sstart + ldist
                                    sstart = aline.EndChainage
                                    aline.InBearing = myUtility.calcbearing(aline.InTanX, aline.InTanY, aline.OutTanX, aline.OutTanY)
                                    theConstruct.Add(aline)
                                ' A spiral is classed by its start radius alone. INF makes it an
                                ' INSPIRAL leaving a tangent, with its radius from radiusEnd,
                                ' while any other value makes it an OUTSPIRAL with its radius from
                                ' radiusStart. Its chainage grows by the length attribute, not by
                                ' a distance between points.
                                Case "Spiral"
                                    Dim aSpiral As New AlignmentPtTYP
                                    aSpiral.sequenceCode = "TANGENT" 'codeToBeAllocatedAtTheEnd
                                    att = subkid.Attributes
                                    n = att.ItemOf("length")
                                    Dim CurveLength As Double = Val(n.Value)
                                    n = att.ItemOf("rot")
                                    Dim rotation As String = n.Value
                                    n = att.ItemOf("radiusStart")
                                    Dim rstart As String = n.Value
                                    n = att.ItemOf("radiusEnd")
                                    Dim rend As String = n.Value
                                    aSpiral.startChainage = sstart
                                    aSpiral.EndChainage = sstart + CurveLength
                                    sstart = aSpiral.EndChainage
                                    ' Example: radiusStart INF, radiusEnd 250 and length 60 at
                                    ' sstart 100 give an INSPIRAL of radius 250 from chainage 100
                                    ' to 160, with the following curve starting at 160.
                                    If rstart = "INF" Then
                                        aSpiral.sequenceCode = "INSPIRAL"
                                        aSpiral.curveRadius = Val(rend)
                                        ' cw maps to iHand 1 and ccw to -1, and the same mapping
                                        ' is used for every element type. Any other rot value
                                        ' leaves iHand unset.
                                        Select Case rotation
                                            Case "cw"
                                                aSpiral.iHand = 1
                                            Case "ccw"
                                                aSpiral.iHand = -1
                                        End Select

                                        ' For an in-spiral, Start is the tangent point, End is
                                        ' where the circular curve begins and PI is the
                                        ' intersection point. InBearing runs from the tangent
                                        ' point toward the PI.
                                        For Each subkid2 As Xml.XmlNode In subkid
                                            Select Case subkid2.Name
                                                Case "Start"
                                                    barray = splitPoint(subkid2.InnerText)
                                                    aSpiral.InTanX = Val(barray(1))
                                                    aSpiral.InTanY = Val(barray(0))
                                                Case "End"
                                                    barray = splitPoint(subkid2.InnerText)
                                                    aSpiral.StartCveX = Val(barray(1))
                                                    aSpiral.StartCveY = Val(barray(0))
                                                Case "PI"
                                                    barray = splitPoint(subkid2.InnerText)
                                                    aSpiral.IpX = Val(barray(1))
                                                    aSpiral.IpY = Val(barray(0))
                                            End Select
                                        Next subkid2
                                        aSpiral.CurveInSpiral = CurveLength
                                        aSpiral.curveRadius = Val(rend)
                                        aSpiral.startcurveChainage = aSpiral.EndChainage
                                        aSpiral.InBearing = myUtility.calcbearing(aSpiral.InTanX, aSpiral.InTanY, aSpiral.IpX, aSpiral.IpY)
                                        theConstruct.Add(aSpiral)
                                    Else
                                        aSpiral.sequenceCode = "OUTSPIRAL"
                                        aSpiral.curveRadius = Val(rstart)
                                        Select Case rotation
                                            Case "cw"
                                                aSpiral.iHand = 1
                                            Case "ccw"
                                                aSpiral.iHand = -1
                                        End Select
                                        ' For an out-spiral, Start is where the circular curve
                                        ' ends and End is the tangent point. OutBearing runs from
                                        ' the PI to that tangent point, and the spiral's own start
                                        ' chainage marks where the out-spiral begins.
                                        For Each subkid2 As Xml.XmlNode In subkid
                                            Select Case subkid2.Name
                                                Case "Start"
                                                    barray = splitPoint(subkid2.InnerText)
                                                    aSpiral.EndCveX = Val(barray(1))
                                                    aSpiral.EndCveY = Val(barray(0))
                                                Case "End"
                                                    barray = splitPoint(subkid2.InnerText)
                                                    aSpiral.OutTanX = Val(barray(1))
                                                    aSpiral.OutTanY = Val(barray(0))
                                                Case "PI"
                                                    barray = splitPoint(subkid2.InnerText)
                                                    aSpiral.IpX = Val(barray(1))
                                                    aSpiral.IpY = Val(barray(0))
                                            End Select
                                        Next subkid2
                                        aSpiral.StartOutSpiralChainage = aSpiral.startChainage
                                        aSpiral.CurveOutSpiral = CurveLength
                                        aSpiral.curveRadius = Val(rstart)
                                        aSpiral.OutBearing = myUtility.calcbearing(aSpiral.IpX, aSpiral.IpY, aSpiral.OutTanX, aSpiral.OutTanY)
                                        theConstruct.Add(aSpiral)
                                    End If
                                ' The delta is scaled by angularUnit into the units the bearing
                                ' arithmetic below uses.
                                Case "Curve"
                                    att = subkid.Attributes
                                    n = att.ItemOf("rot")
                                    Dim rotation As String = n.Value
                                    n = att.ItemOf("delta")
                                    Dim deltaangle As Double = Val(n.Value) * angularUnit
                                    'single curve
                                    Dim aCurve As New AlignmentPtTYP
                                    aCurve.sequenceCode = "CURVE"
                                    Select Case rotation
                                        Case "cw"
                                            aCurve.iHand = 1
                                        Case "ccw"
                                            aCurve.iHand = -1
                                    End Select
                                    aCurve.MinorIntAngle = deltaangle
                                    For Each subkid2 As Xml.XmlNode In subkid
                                        Select Case subkid2.Name
                                            Case "Start"
                                                barray = splitPoint(subkid2.InnerText)
                                                aCurve.StartCveX = Val(barray(1))
                                                aCurve.StartCveY = Val(barray(0))
                                            Case "End"
                                                barray = splitPoint(subkid2.InnerText)
                                                aCurve.EndCveX = Val(barray(1))
                                                aCurve.EndCveY = Val(barray(0))
                                            Case "PI"
                                                barray = splitPoint(subkid2.InnerText)
                                                aCurve.IpX = Val(barray(1))
                                                aCurve.IpY = Val(barray(0))
                                            Case "Center"
                                                barray = splitPoint(subkid2.InnerText)
                                                aCurve.CurveCentrex = Val(barray(1))
                                                aCurve.CurveCentreY = Val(barray(0))
                                        End Select
                                    Next subkid2
                                    ' Radius is the distance from the Start point to Center, and
                                    ' arc length is delta times radius. Example: delta 90 in
                                    ' decimal degrees becomes pi/2, and with radius 100 the arc is
                                    ' about 157.08 long.
                                    Dim radius As Double = myUtility.distance(aCurve.StartCveX, aCurve.StartCveY, aCurve.CurveCentrex, aCurve.CurveCentreY)
                                    aCurve.curveRadius = radius
                                    Dim cLength As Double = deltaangle * radius
                                    aCurve.startChainage = sstart
                                    aCurve.EndChainage = sstart + cLength
                                    aCurve.startcurveChainage = aCurve.startChainage
                                    aCurve.StartOutSpiralChainage = aCurve.EndChainage
                                    sstart = aCurve.EndChainage
                                    ' Curves whose delta exceeds 0.8 pi, or 144 degrees, are
                                    ' replaced by two equal halves sharing the centre and radius.
                                    ' The midpoint is found by turning the start radial bearing by
                                    ' half the delta, added for cw and subtracted for ccw.
                                    ' Example: delta 160 degrees with radius 50 gives two arcs of
                                    ' 80 degrees, each about 69.81 long.
                                    If aCurve.MinorIntAngle > 0.8 * pi Then
                                        'split up into to curves
                                        aCurve.InBearingToCentre = myUtility.calcbearing(aCurve.CurveCentrex, aCurve.CurveCentreY, aCurve.StartCveX, aCurve.StartCveY)
                                        aCurve.OutBearingToCentre = myUtility.calcbearing(aCurve.CurveCentrex, aCurve.CurveCentreY, aCurve.EndCveX, aCurve.EndCveY)
                                        Select Case rotation
                                            Case "cw"
                                                myUtility.sPBBandD(aCurve.CurveCentrex, aCurve.CurveCentreY,
                                                                   aCurve.InBearingToCentre + deltaangle * 0.5, radius, ax12, ay12)
                                            Case "ccw"
                                                myUtility.sPBBandD(aCurve.CurveCentrex, aCurve.CurveCentreY,
                                                                   aCurve.InBearingToCentre - deltaangle * 0.5, radius, ax12, ay12)
                                        End Select
                                        ' The first half keeps the original start point and start
                                        ' chainage and ends at the midpoint.
                                        Dim aCurve1 As AlignmentPtTYP
                                        aCurve1.sequenceCode = "CURVE"
                                        aCurve1.CurveCentrex = aCurve.CurveCentrex
                                        aCurve1.CurveCentreY = aCurve.CurveCentreY
                                        aCurve1.curveRadius = radius
                                        aCurve1.StartCveX = aCurve.StartCveX
                                        aCurve1.StartCveY = aCurve.StartCveY
                                        aCurve1.EndCveX = ax12
                                        aCurve1.EndCveY = ay12
                                        aCurve1.startChainage = aCurve.startChainage
                                        aCurve1.startcurveChainage = aCurve.startChainage
                                        aCurve1.EndChainage = aCurve1.startcurveChainage + radius * deltaangle * 0.5
                                        aCurve1.StartOutSpiralChainage = aCurve1.EndChainage
                                        aCurve1.MinorIntAngle = deltaangle * 0.5
                                        aCurve1.iHand = aCurve.iHand
                                        aCurve1.InBearingToCentre = myUtility.calcbearing(aCurve1.CurveCentrex, aCurve1.CurveCentreY,
                                                                                          aCurve1.StartCveX, aCurve1.StartCveY)
                                        aCurve1.OutBearingToCentre = myUtility.calcbearing(aCurve1.CurveCentrex, aCurve1.CurveCentreY,
                                                                                           aCurve1.EndCveX, aCurve1.EndCveY)
                                        ' The tangent bearing is the radial bearing from the
                                        ' centre turned a quarter turn, plus for iHand 1 and minus
                                        ' for iHand -1, and the result is then passed through
                                        ' FixBearing.
                                        Select Case aCurve1.iHand
                                            Case 1
                                                aCurve1.InBearing = aCurve1.InBearingToCentre + 0.5 * pi
                                                FixBearing(aCurve1.InBearing)
                                                aCurve1.OutBearing = aCurve1.OutBearingToCentre + 0.5 * pi
                                                FixBearing(aCurve1.OutBearing)
                                            Case -1
                                                aCurve1.InBearing = aCurve1.InBearingToCentre - 0.5 * pi
                                                FixBearing(aCurve1.InBearing)
                                                aCurve1.OutBearing = aCurve1.OutBearingToCentre - 0.5 * pi
                                                FixBearing(aCurve1.OutBearing)
                                        End Select
                                        ' The second half starts at the midpoint and at the first
                                        ' half's end chainage, so the two halves together cover
                                        ' the original chainage run.
                                        Dim aCurve2 As AlignmentPtTYP
                                        aCurve2.sequenceCode = "CURVE"
                                        aCurve2.CurveCentrex = aCurve.CurveCentrex
                                        aCurve2.CurveCentreY = aCurve.CurveCentreY
                                        aCurve2.curveRadius = radius
                                        aCurve2.StartCveX = ax12
                                        aCurve2.StartCveY = ay12
                                        aCurve2.EndCveX = aCurve.EndCveX
                                        aCurve2.EndCveY = aCurve.EndCveY
                                        aCurve2.startChainage = aCurve1.EndChainage
                                        aCurve2.startcurveChainage = aCurve1.EndChainage
                                        aCurve2.EndChainage = aCurve2.startcurveChainage + radius * deltaangle * 0.5
                                        aCurve2.StartOutSpiralChainage = aCurve2.EndChainage
                                        aCurve2.MinorIntAngle = deltaangle * 0.5
                                        aCurve2.iHand = aCurve.iHand
                                        aCurve2.InBearingToCentre = myUtility.calcbearing(aCurve2.CurveCentrex, aCurve2.CurveCentreY,
                                                                                          aCurve2.StartCveX, aCurve2.StartCveY)
                                        aCurve2.OutBearingToCentre = myUtility.calcbearing(aCurve2.CurveCentrex, aCurve2.CurveCentreY,
                                                                                           aCurve2.EndCveX, aCurve2.EndCveY)
                                        Select Case aCurve2.iHand
                                            Case 1
                                                aCurve2.InBearing = aCurve2.InBearingToCentre + 0.5 * pi
                                                FixBearing(aCurve2.InBearing)
                                                aCurve2.OutBearing = aCurve2.OutBearingToCentre + 0.5 * pi
                                                FixBearing(aCurve2.OutBearing)
                                            Case -1
                                                aCurve2.InBearing = aCurve2.InBearingToCentre - 0.5 * pi
                                                FixBearing(aCurve2.InBearing)
                                                aCurve2.OutBearing = aCurve2.OutBearingToCentre - 0.5 * pi
                                                FixBearing(aCurve2.OutBearing)
                                        End Select
                                        ' Both halves are added in order in place of the single
                                        ' curve, so the element count grows by one.
                                        theConstruct.Add(aCurve1)
                                        theConstruct.Add(aCurve2)
                                    Else
                                        ' Curves up to 0.8 pi are kept whole, with their bearings
                                        ' derived the same way as for the halves.
                                        aCurve.InBearingToCentre = myUtility.calcbearing(aCurve.CurveCentrex, aCurve.CurveCentreY, aCurve.StartCveX, aCurve.StartCveY)
                                        aCurve.OutBearingToCentre = myUtility.calcbearing(aCurve.CurveCentrex, aCurve.CurveCentreY, aCurve.EndCveX, aCurve.EndCveY)
                                        Select Case aCurve.iHand
                                            Case 1
                                                aCurve.InBearing = aCurve.InBearingToCentre + 0.5 * pi
                                                FixBearing(aCurve.InBearing)
                                                aCurve.OutBearing = aCurve.OutBearingToCentre + 0.5 * pi
                                                FixBearing(aCurve.OutBearing)
                                            Case -1
                                                aCurve.InBearing = aCurve.InBearingToCentre - 0.5 * pi
                                                FixBearing(aCurve.InBearing)
                                                aCurve.OutBearing = aCurve.OutBearingToCentre - 0.5 * pi
                                                FixBearing(aCurve.OutBearing)
                                        End Select
                                        theConstruct.Add(aCurve)
                                    End If
                                    'end of single curve
                            End Select
                        Next subkid

                End Select
            Next kid
            Select Case overWrite
                ' Case 2 loops until the name is free, and a findAlignment result above zero
                ' counts as taken. A blank answer asks whether to skip this alignment: Yes jumps
                ' to nextalign and No asks again. A taken answer shows a message and returns to
                ' nochange, which rechecks the original name and so prompts again, while a free
                ' answer becomes name and leaves the Select.
                Case 2
                    Dim hold As String = name
nochange:
                    Dim i = myalign.findAlignment(name)
                    If i > 0 Then
                        'look up to find another name
                        Dim r As String
ter1:
                        r = InputBox("Enter new name for " & name, "Civil Site Design")
                        If Trim(r) = "" Then
                            Dim x = MsgBox("Ignore alignment " & hold, vbYesNo, "Civil Site Design")
                            If x = vbYes Then GoTo nextalign
                            GoTo ter1
                        Else
                            'check the name
                            If myalign.findAlignment(r) > 0 Then
                                MsgBox("This name already in use.  Try again  " & r, vbOKOnly, "Civil Site Design")
                            Else
                                name = r
                                Exit Select
                            End If
                            GoTo nochange

                        End If
                    End If

                ' Case 3 tries name(1) up to name(1000) and takes the first one for which
                ' findAlignment gives 0. Example: with Main and Main(1) taken, the import becomes
                ' Main(2). If all 1000 are taken, name is unchanged and the existing alignment is
                ' rebuilt.
                Case 3
                    Dim r As String
                    For counter As Integer = 1 To 1000
                        r = name & "(" & counter.ToString & ")"
                        Dim z = myalign.findAlignment(r)
                        If z = 0 Then
                            name = r
                            Exit Select
                        End If
                    Next
            End Select
            ' An existing alignment with the final name only gets the new reference chainage,
            ' which is staStart, and the new description before its geometry is rebuilt. Otherwise
            ' a new alignment is added.
            Dim aligNo As Integer = myalign.findAlignment(name)
            If aligNo > 0 Then
                myalign.setReferenceChainage(aligNo, ChainageWhenUpdated)
                myalign.SetDescription(aligNo, description)
            Else
                aligNo = myalign.add(name, ChainageWhenUpdated, description, False)
            End If
            ' The annotation is chosen by description, falling back to the ROAD default. If both
            ' lookups give Nothing, the alignment keeps the annotation it already has.
            Dim aa As clsAlignAnnotation_cc = alignAnnotateStuffJob.returnDefaultAnnotation(description)
            If aa Is Nothing Then aa = alignAnnotateStuffJob.returnDefaultAnnotation("ROAD")
            Dim useAlign As clsMyAlignment = myalign.GetAlignment(name, True)
            ' IPMethod is applied to this alignment only where it can support it; later
            ' alignments are checked afresh.
            Dim useIPMethod As Boolean = IPMethod
            If useIPMethod Then
                If Not useAlign.canSupportIPMethod(theConstruct) Then useIPMethod = False
            End If
            ' The geometry is built from the element list and expanded, and the annotation is
            ' assigned before saveAlignment, so the save includes both.
            useAlign.createAlignFromElements(theConstruct, useIPMethod, useIPMethod, Nothing)
            useAlign.expandAlign()
            If aa IsNot Nothing Then useAlign.alignAnnotate_cc = aa
            useAlign.saveAlignment()
            ' The update is recorded only when an alignment existed under the file's name and the
            ' import kept that name, so imports renamed under overWrite 2 or 3 are not listed.
            ' Trim and Option Compare Text make this comparison ignore outer spaces and case.
            If update1.foundAlignment IsNot Nothing Then
                If Trim(update1.name) = Trim(name) Then
                    belrezaAlignUpdates.Add(update1)
                End If
            End If
            ' Drawing and labelling come after the save, so the alignment is stored even when Draw
            ' is False.
            If Draw Then
                useAlign.drawAlignment()
                useAlign.labelAlignment(False, False)
            End If
nextalign:
        Next Anode

    End Sub

    ''' <summary>
    ''' Empty or whitespace-only text gives an empty array.
    ''' </summary>
    Private Function splitPoint(ByVal text As String) As String()
        Return text.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function


End Class
