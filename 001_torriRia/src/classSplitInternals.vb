' Parses and rebuilds the delimited label strings that tie plotted text to the road, profile, pipe
' and pit data it labels. A full label string has a first part and optional trailing data
' separated by "\G#@". The first part is pipe-separated into label reference, group number, key
' and text number, and the key is caret-separated into fields whose layout depends on the kind of
' plot. clsSplitLabelling does the outer parse and builds the matching key object on demand, so
' breakstring must run before any of its split methods. Most key classes pair a parser with a
' makestring writer using the same field order, so an edited key can be written back.
Option Compare Text
Public Class clsSplitLabelling
    Public labelReference As String
    Public groupID As Integer
    Public key As String
    Public textID As Integer
    Public otherdata As String
    Public textkey As String

    Public roadkey As clsSplitRoadKey
    Public profilekey As clsSplitProfilePlotKey
    Public profileVCKey As clsSplitProfilePlotKeyVC
    Public planPlotVC As clsSplitVCPlanPlot45
    Public movedObjectType As String
    Public planPlotPipe As clsSplitPipePlanPlot
    Public planPlotPit As clsSplitPipePlanPlot
    Public profilePlotHGeom As clsSplitHGeomProfilePlot
    Public profilePlotVC As clsSplitVCProfilePlot
    Public profileSurfacePlotting As clsPlotLayers21ItemKey
    Public scale As Double
    Public entityXYFound As RoadsDrainsCommunicator.clsAutocadEntityReturn

    Public Sub New()

    End Sub


    Public Sub breakstring(data As String)
        Dim sects() As String

        sects = Split(data, "\G#@")
        ' textkey keeps the whole first part, trimmed, while labelReference below is left
        ' untrimmed.
        textkey = Trim(sects(0))
        Dim splitLabel() As String = Split(sects(0), "|")
        labelReference = splitLabel(0)
        groupID = Val(splitLabel(1))
        key = Trim(splitLabel(2))
        textID = Val(splitLabel(3))
        ' With no "\G#@" separator there is no second section; the exception is swallowed and
        ' otherdata keeps whatever it held before (Nothing on a new instance).
        Try
            otherdata = sects(1)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Each split method replaces its key object with a fresh one parsed from key, so it reflects
    ''' the last breakstring call.
    ''' </summary>
    Public Sub splitroadkey()
        roadkey = New clsSplitRoadKey
        roadkey.breakstring(key)
    End Sub
    Public Sub splitprofilekey()
        profilekey = New clsSplitProfilePlotKey
        profilekey.breakstring(key)
    End Sub
    Public Sub splitprofilekeyVC()
        profileVCKey = New clsSplitProfilePlotKeyVC
        profileVCKey.breakstring(key)
    End Sub
    Public Sub splitPlanKeyVC()
        planPlotVC = New clsSplitVCPlanPlot45
        planPlotVC.breakstring(key)
    End Sub
    Public Sub splitUSProfileKey()
        profilePlotVC = New clsSplitVCProfilePlot
        profilePlotVC.breakstring(key)
    End Sub
    Public Sub splitRoadSurfacePlotting()
        profileSurfacePlotting = New clsPlotLayers21ItemKey
        profileSurfacePlotting.breakstring(key)


    End Sub

End Class

Public Class clsSplitRoadKey
    Public roadname As String
    Public chainage As Double
    Public code As String
    Public plotStyleName As String

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Layout is roadname^chainage^code^plotStyleName. If the key has fewer fields, the assignments
    ''' stop at the first missing index and the exception is swallowed, so earlier fields are set
    ''' and later ones keep their old values.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            roadname = Trim(sects(0))
            ' The stored chainage carries an added 1,000,000, which is removed here: "1000250.5"
            ' gives 250.5 and "999990" gives -10.
            chainage = Val(sects(1)) - 1000000
            code = Trim(sects(2))
            plotStyleName = Trim(sects(3))
        Catch ex As Exception

        End Try
    End Sub


End Class
Public Class clsSplitProfilePlotKey
    Public lineID As Integer
    Public source As String
    Public chainage As Double
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Layout is lineID^source^chainage, with the same 1,000,000 removal on chainage as the road
    ''' key.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            lineID = Val(sects(0))
            source = Trim(sects(1))
            chainage = Val(sects(2)) - 1000000
        Catch ex As Exception

        End Try
    End Sub

End Class
Public Class clsSplitProfilePlotKeyVC
    Public lineID As Integer
    Public source As String
    Public chainage As Double
    Public Sub New()

    End Sub
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            lineID = Val(sects(0))
            source = Trim(sects(1))
            ' Unlike clsSplitProfilePlotKey, chainage is read as stored with no 1,000,000 removed,
            ' so keys of this kind must hold the plain value.
            chainage = Val(sects(2))
        Catch ex As Exception

        End Try
    End Sub

End Class
Public Class clsSplitVCPlanPlot45
    Public alignmentName As String
    Public source As String
    Public VCNumber As Integer
    Public plotStyle As String
    Public plotStyleID As Integer


    Public Sub New()

    End Sub
    ''' <summary>
    ''' Layout is alignmentName^source^VCNumber^plotStyle^plotStyleID, the order makestring writes.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            alignmentName = Trim(sects(0))
            source = Trim(sects(1))
            VCNumber = Val(sects(2))
            plotStyle = Trim(sects(3))
            plotStyleID = Val(sects(4))

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Inverse of breakstring: fields joined by "^" in the same order with no trailing caret, so a
    ''' round trip gives back the same five sections.
    ''' </summary>
    Function makestring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(alignmentName)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(VCNumber)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotStyleID)

        s = sb.ToString
        Return s
    End Function

End Class
Public Class clsSplitPipePlanPlot
    Public pipenumber As Integer
    Public source As String
    Public plotStyle As String
    Public plotStyleID As Integer


    Public Sub New()

    End Sub
    ''' <summary>
    ''' Layout is pipenumber^source^plotStyle^plotStyleID; makestring below writes the same order.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            pipenumber = Val(sects(0))
            source = Trim(sects(1))
            plotStyle = Trim(sects(2))
            plotStyleID = Val(sects(3))
        Catch ex As Exception

        End Try
    End Sub

    Function makestring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(pipenumber)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotStyleID)

        s = sb.ToString
        Return s
    End Function
End Class

Public Class clsSplitPitPlanPlot
    Public pitnumber As Integer
    Public source As String
    Public plotStyle As String
    Public plotStyleID As Integer

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Same four-field layout as clsSplitPipePlanPlot, with the first field read as the pit number.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            pitnumber = Val(sects(0))
            source = Trim(sects(1))
            plotStyle = Trim(sects(2))
            plotStyleID = Val(sects(3))
        Catch ex As Exception

        End Try
    End Sub

    Function makestring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(pitnumber)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotStyleID)

        s = sb.ToString
        Return s
    End Function
End Class

Public Class clsSplitHGeomProfilePlot
    Public lineID As Integer
    Public source As String
    Public CurveNumber As Integer
    Public plotStyle As String
    Public plotStyleID As Integer

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Layout is lineID^source^CurveNumber^plotStyle^plotStyleID.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            lineID = Val(sects(0))
            source = Trim(sects(1))
            CurveNumber = Val(sects(2))
            plotStyle = Trim(sects(3))
            plotStyleID = Val(sects(4))
        Catch ex As Exception

        End Try
    End Sub

    Function makestring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(lineID)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(CurveNumber)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotStyleID)

        s = sb.ToString
        Return s
    End Function
End Class
''' <summary>
''' Implements ILabelsEditing only through an empty member, so instances can be handled wherever
''' that interface is expected.
''' </summary>
Public Class clsSplitVCProfilePlot
    Implements ILabelsEditing
    Public lineID As Integer
    Public source As String
    Public VCIPNumber As Integer
    Public plotStyle As String
    Public plotStyleID As Integer
    Public roadNumber As Integer
    Public profileNumber As Integer
    Public pageNumber As Integer

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Eight fields; the last three are stored in the order page, profile, road, which differs from
    ''' the field declaration order.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            lineID = Val(sects(0))
            source = Trim(sects(1))
            VCIPNumber = Val(sects(2))
            plotStyle = Trim(sects(3))
            plotStyleID = Val(sects(4))
            pageNumber = Val(sects(5))
            profileNumber = Val(sects(6))
            roadNumber = Val(sects(7))
        Catch ex As Exception

        End Try
    End Sub

    Function makestring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(lineID)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(VCIPNumber)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotStyleID)
        sb.Append("^")
        sb.Append(pageNumber)
        sb.Append("^")
        sb.Append(profileNumber)
        sb.Append("^")
        sb.Append(roadNumber)
        ' makestring ends with a trailing caret, so splitting its output gives a ninth, empty
        ' section that breakstring never reads.
        sb.Append("^")

        s = sb.ToString
        Return s
    End Function

    Public Sub dummyForClassFactory() Implements ILabelsEditing.dummyForClassFactory

    End Sub
End Class
''' <summary>
''' The chainage field is kept as trimmed text rather than converted with Val, so its formatting
''' survives a round trip through makestring.
''' </summary>
Public Class clsSplitChainageProfilePlot
    Public lineID As Integer
    Public source As String
    Public chainagekey As String
    Public plotStyle As String
    Public plotstyleID As Integer

    Public Sub New()

    End Sub
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            lineID = Val(sects(0))
            source = Trim(sects(1))
            chainagekey = Trim(sects(2))
            plotStyle = Trim(sects(3))
            plotstyleID = Val(sects(4))
        Catch ex As Exception

        End Try
    End Sub
    Function makestring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(lineID)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(chainagekey)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotstyleID)
        s = sb.ToString
        Return s
    End Function
End Class
Public Class clsSplitPipeDetailsProfilePlot
    Public lineID As Integer
    Public source As String
    Public pipeInternalNumber As String
    Public plotStyle As String
    Public plotStyleID As Integer

    Public Sub New()

    End Sub
    ''' <summary>
    ''' pipeInternalNumber is kept as text, while the pit classes read their number through Val.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            lineID = Val(sects(0))
            source = Trim(sects(1))
            pipeInternalNumber = Trim(sects(2))
            plotStyle = Trim(sects(3))
            plotStyleID = Val(sects(4))
        Catch ex As Exception

        End Try
    End Sub
    Function makestring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(lineID)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(pipeInternalNumber)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotStyleID)

        s = sb.ToString
        Return s
    End Function

End Class
Public Class clsSplitPitRimPlotProfile
    Public lineID As Integer
    Public source As String
    Public pitInternalNumber As Integer
    Public plotStyle As String
    Public plotStyleID As Integer
    Public completeXData As String

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Reads only the five-field key; completeXData is not filled by this method.
    ''' </summary>
    Public Sub breakKEYstring(data As String)
        Dim sects() As String = Split(data, "^")

        Try
            lineID = Val(sects(0))
            source = Trim(sects(1))
            pitInternalNumber = Val(sects(2))
            plotStyle = Trim(sects(3))
            plotStyleID = Val(sects(4))
        Catch ex As Exception

        End Try
    End Sub
    Function makestring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(lineID)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(pitInternalNumber)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotStyleID)

        s = sb.ToString
        Return s
    End Function

End Class
''' <summary>
''' Holds both the outer label parts (the fields ending in 1 to 4) and the thirteen key fields
''' parsed from the third of them.
''' </summary>
Public Class clsXDATAProfilePlot
    Implements ILabelsEditing
    Public groupORlineID As Integer
    Public source As String
    Public curveNumber As Integer
    Public plotStyle As String
    Public plotStyleID As Integer
    Public roadID As Integer
    Public profileNumber As Integer
    Public pageNumber As Integer
    Public chainage As Double
    Public offset As Double
    Public curveType As plottingCurveType
    Public pipeID As String
    Public pipeStructureID As String

    Public xdata As String


    Public entitySearchKey As String
    Public labelID1 As String
    Public groupID2 As Integer
    Public xdataKey3 As String
    Public styleLineID4 As Integer

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Keeps the full string in xdata, then splits the first part on "|" and parses the key. As in
    ''' clsSplitLabelling, there is no Try here, so fewer than four pipe fields throws; xdataKey3 is
    ''' not trimmed before parsing.
    ''' </summary>
    Public Sub breakXDataString(dXData As String)
        xdata = dXData

        Dim sects() As String = Split(xdata, "\G#@")
        entitySearchKey = sects(0)
        Dim splitLabel() As String = Split(sects(0), "|")
        labelID1 = splitLabel(0)
        groupID2 = Val(splitLabel(1))
        xdataKey3 = splitLabel(2)
        breakKEYstring(xdataKey3)
        styleLineID4 = Val(splitLabel(3))
    End Sub

    Public Sub breakKEYstring(data As String)
        Dim sects() As String = Split(data, "^")

        ' Fields 0 to 12 in order. Any missing trailing field stops parsing at that index with
        ' earlier fields already set, and sections beyond index 12 are ignored.
        Try
            groupORlineID = Val(sects(0))
            source = Trim(sects(1))
            curveNumber = Val(sects(2))
            plotStyle = Trim(sects(3))
            plotStyleID = Val(sects(4))
            pageNumber = Val(sects(5))
            profileNumber = Val(sects(6))
            roadID = Val(sects(7))
            chainage = myUVal(sects(8))
            offset = myUVal(sects(9))
            ' The number from Val is converted to plottingCurveType, so the field holds the enum's
            ' underlying number.
            curveType = Val(sects(10))
            pipeID = sects(11)
            pipeStructureID = sects(12)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the first part in the order breakXDataString reads it, but the key is regenerated
    ''' from the current fields, so edits made after parsing are included. Any data after "\G#@" is
    ''' not part of the result.
    ''' </summary>
    Public Function makeFullFirstPart() As String
        Dim sbString As New Text.StringBuilder
        sbString.appendItem(labelID1)
        sbString.appendItem(groupID2)
        sbString.appendItem(makeLabelKeystring())
        sbString.appendItem(styleLineID4)

        Return sbString.ToString
    End Function
    ''' <summary>
    ''' The first three key fields, each followed by a caret. That is the same text
    ''' makeLabelKeystring starts with, so it can serve as a prefix that matches every style, page
    ''' and chainage for one curve.
    ''' </summary>
    Function partialKeyString() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(groupORlineID)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(curveNumber)
        sb.Append("^")

        s = sb.ToString
        Return s

    End Function

    ''' <summary>
    ''' Writes all thirteen key fields in the order breakKEYstring reads them, so a parsed key can
    ''' be edited and written back.
    ''' </summary>
    Function makeLabelKeystring() As String
        Dim s As String
        Dim sb As New Text.StringBuilder
        sb.Append(groupORlineID)
        sb.Append("^")
        sb.Append(source)
        sb.Append("^")
        sb.Append(curveNumber)
        sb.Append("^")
        sb.Append(plotStyle)
        sb.Append("^")
        sb.Append(plotStyleID)
        sb.Append("^")
        sb.Append(pageNumber)
        sb.Append("^")
        sb.Append(profileNumber)
        sb.Append("^")
        sb.Append(roadID)
        sb.Append("^")
        ' Chainage is written only for nocurve labels; every other curve type writes -999.000 in
        ' its place. Format gives three decimals, so 12.5 becomes "12.500".
        If curveType = plottingCurveType.nocurve Then
            sb.Append(Trim(Format(chainage, "#######0.000")))
        Else
            sb.Append(Trim(Format(-999#, "#######0.000")))
        End If
        sb.Append("^")
        sb.Append(Trim(Format(offset, "#######0.000")))
        sb.Append("^")
        sb.Append(curveType)
        sb.Append("^")
        sb.Append(pipeID)
        sb.Append("^")
        sb.Append(pipeStructureID)
        sb.Append("^")
        ' Six carets follow pipeStructureID, leaving six empty sections after index 12;
        ' breakKEYstring stops at index 12, so they do not affect a re-read.
        sb.Append("^")
        sb.Append("^")
        sb.Append("^")
        sb.Append("^")
        sb.Append("^")
        s = sb.ToString
        Return s

    End Function
    ''' <summary>
    ''' Label ID and group followed by the three-field partial key, for matching all labels of one
    ''' curve regardless of the later fields.
    ''' </summary>
    Function partKeyForDelete() As String
        Dim sbString As New Text.StringBuilder
        sbString.appendItem(labelID1)
        sbString.appendItem(groupID2)
        sbString.Append(partialKeyString)

        Return sbString.ToString
    End Function
    ''' <summary>
    ''' Shorter prefix than partKeyForDelete: it stops after line ID and source, so it matches every
    ''' curve number on that line.
    ''' </summary>
    Function keyForDeleteChainages() As String
        Dim sbString As New Text.StringBuilder
        sbString.appendItem(labelID1)
        sbString.appendItem(groupID2)
        sbString.Append(groupORlineID)
        sbString.Append("^")
        sbString.Append(source)
        sbString.Append("^")
        Return sbString.ToString
    End Function

    Public Sub dummyForClassFactory() Implements ILabelsEditing.dummyForClassFactory

    End Sub
End Class

Public Class clsSplitShareString
    Public chainage As Double
    Public surface As String
    Public ID As Integer
    Public xData() As sectionTYPEQZ

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Section 0 is skipped; sections 1 to 3 are chainage, ID and surface. With shortForm True,
    ''' parsing stops there and xData is left unchanged.
    ''' </summary>
    Public Sub breakString(data As String, shortForm As Boolean)

        Dim sects() As String
        sects = Split(data, "|")
        chainage = Val(sects(1))
        ID = Val(sects(2))
        surface = sects(3)
        If shortForm = True Then Exit Sub

        Dim noOfonKerbEntries As Integer
        Dim inum As Integer
        Dim n As Integer


        ' Counts the offset, level and label triples after section 3; ten sections (UBound 9) give
        ' (9 - 3) / 3 = 2 entries.
        noOfonKerbEntries = (UBound(sects) - 3) / 3

        ' ReDim gives indexes 0 to noOfonKerbEntries, but the entries are filled from 1, so
        ' xData(0) stays Nothing.
        ReDim xData(noOfonKerbEntries)

        inum = 4
        For n = 1 To noOfonKerbEntries

            xData(n) = New sectionTYPEQZ
            sectCheck(175) = 1
            xData(n).offsetQZ = Val(sects(inum))
            inum += 1
            xData(n).levelQZ = Val(sects(inum))
            inum += 1
            xData(n).desLabelQZ = sects(inum)
            inum += 1
        Next

    End Sub

    ''' <summary>
    ''' Compares each list entry n with xData(n + 1) to allow for the 1-based fill. Levels and
    ''' offsets count as different only beyond 0.0001, and each difference adds a message to output.
    ''' It needs a long-form breakString call first, with at least data.Count triples parsed.
    ''' </summary>
    Public Sub testRead(data As List(Of sectionTYPEQZ), output As List(Of String))

        For n = 0 To data.Count - 1
            If Math.Abs(data(n).levelQZ - xData(n + 1).levelQZ) > 0.0001 Then output.Add("splitcheck " & n & " levels " & data(n).levelQZ & "  " & xData(n + 1).levelQZ)
            If Math.Abs(data(n).offsetQZ - xData(n + 1).offsetQZ) > 0.0001 Then output.Add("splitcheck " & n & " offset " & data(n).offsetQZ & "  " & xData(n + 1).offsetQZ)
            ' Because of Option Compare Text, this label comparison ignores case.
            If data(n).desLabelQZ <> xData(n + 1).desLabelQZ Then output.Add("splitcheck " & n & " label " & data(n).desLabelQZ & "  " & xData(n + 1).desLabelQZ)
        Next
    End Sub
End Class
Public Class clsSplitSubgradeREMOVED
    Public subgradeTYPE As String
    Public param1 As String
    Public param2 As String
    Public param3 As String
    Public param4 As String

    Public paramString As String

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Comma-separated with section 0 skipped. On Error Resume Next makes each missing section
    ''' leave its field unchanged instead of raising an error.
    ''' </summary>
    Public Sub splitString(ByRef aString As String)
        Dim sects() As String
        paramString = aString

        sects = Split(aString, ",")

        On Error Resume Next
        subgradeTYPE = sects(1)

        param1 = sects(2)
        param2 = sects(3)
        param3 = sects(4)
        param4 = sects(5)

    End Sub

    ''' <summary>
    ''' Writes the fields back comma-separated with "[]" in section 0 and a trailing comma, matching
    ''' the layout splitString reads.
    ''' </summary>
    Function makeARDString() As String
        Return "[]," & subgradeTYPE & "," & param1 & "," & param2 & "," & param3 & "," & param4 & ","

    End Function
End Class
Public Class clsSplitText0
    Public x As Double
    Public y As Double
    Public text As String
    Public width As Double
    Public angle As Integer
    Public Sub New()

    End Sub
End Class
