' Loads, holds and saves named decision tables from a line-based text file, and supplies the step
' types that add cross-section points outward from a centre line. clsDecisionTables reads the file
' when constructed. A leading counter line comes first; a "<Name>" line opens a table, "<Check>"
' and "<ZERO>" lines set fields on it, and "<Cut>"/"<Fill>" choose which list later step lines
' join. Every other line is split on "|", and its first field picks a step class that implements
' IDecisionCalcs. Each step parses and rebuilds its own line and, in calculate, writes one new
' point into a shared calcs array by moving the left or right ByRef counter. Option Compare Text
' makes the =, InStr and Select Case string tests in this code case-insensitive.
Option Compare Text

''' <summary>
''' Decision tables keyed by table name; construction leaves at least one table in the collection.
''' </summary>
Public Class clsDecisionTables
    ''' <summary>
    ''' Keys use the Dictionary's default comparer, so they stay case-sensitive despite Option
    ''' Compare Text; a repeated "&lt;Name&gt;" in the file makes Add throw, which ends parsing in
    ''' read(file).
    ''' </summary>
    Public decisionCollection As New Dictionary(Of String, clsDecisionTable0)
    ''' <summary>
    ''' Read from the first line of the file and written back as the first line by save; nothing
    ''' else here changes it.
    ''' </summary>
    Private lastID As Integer
    ''' <summary>
    ''' Chooses the common folder over the data folder for defaultFileName; it starts False, so the
    ''' constructor reads the data-folder copy.
    ''' </summary>
    Public isCommon As Boolean
    Public Sub New()
        read()
        ' The collection is empty when the file is missing, unreadable or holds only the counter
        ' line, so a single "Standard" table is supplied in memory; it is not saved here.
        If decisionCollection.Count = 0 Then
            Dim decline As New clsDecisionTable0
            decline.tableName = "Standard"
            decisionCollection.Add(decline.tableName, decline)
        End If
    End Sub
    ''' <summary>
    ''' Returns whatever entry the dictionary enumeration yields first, or Nothing when there are no
    ''' tables.
    ''' </summary>
    Public Function firstItem() As clsDecisionTable0
        For Each kvp As KeyValuePair(Of String, clsDecisionTable0) In decisionCollection
            Return kvp.Value
        Next
        Return Nothing
    End Function
    Public Function defaultFileName() As String
        If isCommon Then
            Return zdat.filePaths.commonFolder & "DecisionTable.decTab"
        Else
            Return zdat.filePaths.datafolder & "DecisionTable.decTab"
        End If
    End Function
    ''' <summary>
    ''' When the data-folder copy is missing, it is seeded from the common copy. isCommon is flipped
    ''' so the nested read loads the common file, then flipped back so save writes that content to
    ''' the data-folder path, and the final read loads the new file. The nested call has isCommon
    ''' True, so it skips this branch and recurses only one level. If the common file is also
    ''' missing, save writes just the counter line (0 on first use), and the constructor then adds
    ''' "Standard".
    ''' </summary>
    Public Sub read()
        Dim fn As String = defaultFileName()
        If isCommon = False Then
            If Not PBFileExists(fn) Then
                isCommon = True
                read()
                isCommon = False
                save()
            End If
        End If
        read(defaultFileName)
    End Sub
    ''' <summary>
    ''' The collection is replaced before parsing, so a failed read leaves it empty or holding only
    ''' the tables parsed before the failure. Any exception stops parsing without a report. This
    ''' includes a missing file, a duplicate name, or a step, "&lt;Check&gt;" or "&lt;ZERO&gt;" line
    ''' that comes before any "&lt;Name&gt;" while dt is still Nothing.
    ''' </summary>
    Public Sub read(readFileName As String)
        Dim surfaces() As String
        Dim srfName() As String
        Dim lfirst As Boolean
        lfirst = True
        decisionCollection = New Dictionary(Of String, clsDecisionTable0)
        Dim dlc As IDecisionCalcs
        Dim dt As clsDecisionTable0
        Try
            ' Not reset when a new table starts, so a table with no "<Cut>"/"<Fill>" marker
            ' inherits the previous table's setting; before any marker it is False, so step lines
            ' go to the fill list.
            Dim isCut As Boolean
            surfaces = System.IO.File.ReadAllLines(readFileName)
            For Each currLine As String In surfaces
                If lfirst Then
                    lfirst = False
                    ' Val reads only a leading number, so a non-numeric first line gives 0.
                    lastID = Val(currLine)
                Else
                    ' The tags are found anywhere on the line and are tested in this order, so any
                    ' line containing "<Name>" starts a new table even if it also looks like a
                    ' step.
                    If InStr(currLine, "<Name>") > 0 Then
                        Dim tableName As String = Replace(currLine, "<Name>", "")
                        dt = New clsDecisionTable0
                        dt.tableName = tableName
                        decisionCollection.Add(tableName, dt)
                    ElseIf InStr(currLine, "<Check>") > 0 Then
                        Dim chk As String = Replace(currLine, "<Check>", "")
                        dt.chkApplyAsCut = chk
                    ElseIf InStr(currLine, "<ZERO>") > 0 Then
                        Dim zr As String = Replace(currLine, "<ZERO>", "")
                        dt.cbozerodepthcutfilsetting = zr
                    ElseIf currLine = "<Cut>" Then
                        isCut = True
                    ElseIf currLine = "<Fill>" Then
                        isCut = False
                    Else
                        ' Field 0 names the step type; the factory returns Nothing for an unknown
                        ' type and the line is skipped. breakString gets the whole line, so each
                        ' step's own fields start at index 1.
                        srfName = Split(currLine, "|")
                        dlc = decisionTableClassFactory(srfName(0))
                        If dlc IsNot Nothing Then
                            dlc.breakString(currLine)
                            ' The step is appended to the current table, in the cut or fill list
                            ' chosen by isCut.
                            dt.decisionTableAdd(dlc, isCut, -1, Nothing, Nothing)
                        End If
                    End If

                End If
            Next
        Catch ex As Exception

        End Try
        ' Runs even after a parse failure, so every table that was loaded gets its defaults.
        For Each kvp As KeyValuePair(Of String, clsDecisionTable0) In decisionCollection
            kvp.Value.assigndefaults()
        Next
    End Sub
    ''' <summary>
    ''' Writes the counter line, then each table appends its own lines, overwriting the file for the
    ''' current isCommon setting; write errors are not caught here.
    ''' </summary>
    Public Sub save()
        Dim s As New List(Of String)
        s.Add(lastID)
        For Each kvp As KeyValuePair(Of String, clsDecisionTable0) In decisionCollection
            kvp.Value.save(s)
        Next
        System.IO.File.WriteAllLines(defaultFileName(), s.ToArray())
    End Sub
    ''' <summary>
    ''' A single space is placed at index 0 as a blank choice, so table names start at index 1, in
    ''' dictionary enumeration order.
    ''' </summary>
    Public Sub fillcombo(cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Items.Add(" ")
        For Each kvp As KeyValuePair(Of String, clsDecisionTable0) In decisionCollection
            cbo.Items.Add(kvp.Value.tableName)
        Next
    End Sub
End Class
''' <summary>
''' One named default level and offset, optionally backed by real section data.
''' </summary>
Public Class clsDecTableLookups0
    Public logicalName As String
    Public realName As String
    Public ARDNumber As Integer
    Public ARDAlignmentNo As Integer
    Public defaultLevel As Double
    Public defaultoffset As Double
    Public sectionData As clsSection2a
    Public Sub New(mylogicalName As String, mydefaultLevel As Double, mydefaultOffset As Double)
        logicalName = mylogicalName
        defaultLevel = mydefaultLevel
        defaultoffset = mydefaultOffset
        sectionData = Nothing
    End Sub
    Public Sub New()
        sectionData = Nothing
    End Sub
    ''' <summary>
    ''' Only level and offset are stored; for level 101 and offset 1 this gives "101|1". The name
    ''' and other fields are not included.
    ''' </summary>
    Public Function makeString() As String
        Dim mystring As String
        mystring = defaultLevel & "|" & defaultoffset
        Return mystring
    End Function
    ''' <summary>
    ''' Needs at least two fields; a string without "|" throws on bits(1).
    ''' </summary>
    Public Sub breakString(param As String)
        Dim bits() As String = Split(param, "|")
        defaultLevel = Val(bits(0))
        defaultoffset = Val(bits(1))
    End Sub
End Class
''' <summary>
''' The surface, alignment and profile defaults for one of cut or fill.
''' </summary>
Public Class clsDecTableCutFillLookUp
    Public surfaces As New List(Of clsDecTableLookups0)
    Public alignments As New List(Of clsDecTableLookups0)
    Public profiles As New List(Of clsDecTableLookups0)
    Public Sub New()
    End Sub
    Public Sub clear()
        surfaces.Clear()
        profiles.Clear()
        alignments.Clear()
    End Sub
    ''' <summary>
    ''' Appends levels only, in list order, to the caller's list without clearing it first.
    ''' </summary>
    Public Sub copySurfaceToList(surf As List(Of Double))
        For Each rec As clsDecTableLookups0 In surfaces
            surf.Add(rec.defaultLevel)
        Next
    End Sub
    ''' <summary>
    ''' Each record becomes a point with x taken from the offset and y from the level, appended
    ''' after any points already in the list.
    ''' </summary>
    Public Sub copyprofiletolist(profile As List(Of clsXYPoint))
        Dim xyp As clsXYPoint
        For Each rec As clsDecTableLookups0 In profiles
            xyp = New clsXYPoint
            xyp.x = rec.defaultoffset
            xyp.y = rec.defaultLevel
            profile.Add(xyp)
        Next
    End Sub
End Class
''' <summary>
''' Default lookups for cut and fill, queried by logical name when a table is evaluated.
''' </summary>
Public Class clsDecTableLookups1
    Public cutLookUp As New clsDecTableCutFillLookUp
    Public fillLookUp As New clsDecTableCutFillLookUp
    Public insertedMarkers As Dictionary(Of String, Integer)
    Public mode As Integer
    ''' <summary>
    ''' Replaces both lookups with five entries per list. Cut levels are 100+i and fill levels are
    ''' 100-i; offsets are +i when side &gt; 0 and -i otherwise, including side 0. For example, with
    ''' i=2 and side 1, cut "Surface2" is level 102 at offset 2 and fill "Surface2" is level 98 at
    ''' offset 2.
    ''' </summary>
    Public Sub adddefaults(side As Integer)
        cutLookUp = New clsDecTableCutFillLookUp
        fillLookUp = New clsDecTableCutFillLookUp
        Dim nrec As clsDecTableLookups0

        If side > 0 Then
            For i As Integer = 1 To 5
                nrec = (New clsDecTableLookups0("Surface" & i, 100 + i, i))
                cutLookUp.surfaces.Add(nrec)
                nrec = (New clsDecTableLookups0("Profile" & i, 100 + i, i))
                cutLookUp.profiles.Add(nrec)
                nrec = (New clsDecTableLookups0("Align" & i, 100 + i, i))
                cutLookUp.alignments.Add(nrec)

                nrec = (New clsDecTableLookups0("Surface" & i, 100 - i, i))
                fillLookUp.surfaces.Add(nrec)
                nrec = (New clsDecTableLookups0("Profile" & i, 100 - i, i))
                fillLookUp.profiles.Add(nrec)
                nrec = (New clsDecTableLookups0("Align" & i, 100 - i, i))
                fillLookUp.alignments.Add(nrec)
            Next
        Else
            For i As Integer = 1 To 5

                nrec = (New clsDecTableLookups0("Surface" & i, 100 + i, -i))
                cutLookUp.surfaces.Add(nrec)
                nrec = (New clsDecTableLookups0("Profile" & i, 100 + i, -i))
                cutLookUp.profiles.Add(nrec)
                nrec = (New clsDecTableLookups0("Align" & i, 100 + i, -i))
                cutLookUp.alignments.Add(nrec)

                nrec = (New clsDecTableLookups0("Surface" & i, 100 - i, -i))
                fillLookUp.surfaces.Add(nrec)
                nrec = (New clsDecTableLookups0("Profile" & i, 100 - i, -i))
                fillLookUp.profiles.Add(nrec)
                nrec = (New clsDecTableLookups0("Align" & i, 100 - i, -i))
                fillLookUp.alignments.Add(nrec)
            Next
        End If

    End Sub
    ''' <summary>
    ''' side is converted to Integer when passed, so for example 0.4 becomes 0 and takes the
    ''' negative-offset branch; defaults are built whatever usedefaults holds.
    ''' </summary>
    Public Sub New(side As Double, usedefaults As Boolean)
        adddefaults(side)
    End Sub
    ''' <summary>
    ''' Leaves the empty lookups from the field initialisers, and insertedMarkers stays Nothing.
    ''' </summary>
    Public Sub New(DoNothing As Integer)
    End Sub
    ''' <summary>
    ''' Falls back to offset 0 and level 100 when no name matches. The first matching record wins,
    ''' and the name test ignores case.
    ''' </summary>
    Public Sub returnSUrface(ByVal logical As String, ByRef offset As Double, ByRef level As Double, iscut As Boolean)
        offset = 0
        level = 100
        If iscut Then
            For Each rec As clsDecTableLookups0 In cutLookUp.surfaces
                If logical = rec.logicalName Then
                    offset = rec.defaultoffset
                    level = rec.defaultLevel
                    Exit For
                End If
            Next
        Else
            For Each rec As clsDecTableLookups0 In fillLookUp.surfaces
                If logical = rec.logicalName Then
                    offset = rec.defaultoffset
                    level = rec.defaultLevel
                    Exit For
                End If
            Next


        End If

    End Sub
    ''' <summary>
    ''' A matching record without sectionData yields a flat two-point section from offset -1000 to
    ''' 1000 at its default level. A record with data returns its stored section. If nothing
    ''' matches, section is set to Nothing and the result is False.
    ''' </summary>
    Public Function returnSection(ByVal logical As String, ByRef section As clsSection1, iscut As Boolean) As Boolean
        Dim pt As sectionTYPEQZ

        If iscut Then
            For Each rec As clsDecTableLookups0 In cutLookUp.surfaces
                If logical = rec.logicalName Then
                    If logical = rec.logicalName Then
                        If rec.sectionData Is Nothing Then
                            section = New clsSection1
                            pt = New sectionTYPEQZ
                            sectCheck(124) = 1
                            pt.setOffsetAndLevel(-1000, rec.defaultLevel)
                            section.addPoint(pt)
                            pt = New sectionTYPEQZ
                            sectCheck(125) = 1
                            pt.setOffsetAndLevel(1000, rec.defaultLevel)
                            section.addPoint(pt)
                            Return True
                        Else
                            section = rec.sectionData.section
                            Return True
                        End If
                    End If
                End If
            Next
        Else
            For Each rec As clsDecTableLookups0 In fillLookUp.surfaces
                If logical = rec.logicalName Then
                    If rec.sectionData Is Nothing Then
                        section = New clsSection1
                        pt = New sectionTYPEQZ
                        sectCheck(126) = 1
                        pt.setOffsetAndLevel(-1000, rec.defaultLevel)
                        section.addPoint(pt)
                        pt = New sectionTYPEQZ
                        sectCheck(127) = 1
                        pt.setOffsetAndLevel(1000, rec.defaultLevel)
                        section.addPoint(pt)
                        Return True
                    Else
                        section = rec.sectionData.section
                        Return True
                    End If
                End If
            Next
        End If
        section = Nothing
        Return False
    End Function
    ''' <summary>
    ''' Same lookup as returnSUrface, but over the profile lists, with the same 0/100 fallback.
    ''' </summary>
    Public Sub returnProfile(ByVal logical As String, ByRef offset As Double, ByRef level As Double, iscut As Boolean)
        offset = 0
        level = 100
        If iscut Then
            For Each rec As clsDecTableLookups0 In cutLookUp.profiles
                If logical = rec.logicalName Then
                    offset = rec.defaultoffset
                    level = rec.defaultLevel
                    Exit For
                End If
            Next
        Else
            For Each rec As clsDecTableLookups0 In fillLookUp.profiles
                If logical = rec.logicalName Then
                    offset = rec.defaultoffset
                    level = rec.defaultLevel
                    Exit For
                End If
            Next


        End If

    End Sub


End Class
''' <summary>
''' A step that moves out by a width and changes level either by a fixed height or by width divided
''' by slope.
''' </summary>
Public Class clsDecTableWidthSlope : Implements IDecisionCalcs
    Public txtSComment As String
    Public txtSCode As String
    Public txtdSlope As Double
    Public txtDHeight As Double
    Public txtDWidth As Double
    Public _itemID As Integer
    Public useHT As Integer
    Public chkDecBatPlotFlag As String = "1"
    ''' <summary>
    ''' Field 0 is the type id. On Error Resume Next means a line with missing trailing fields keeps
    ''' the earlier values, for example chkDecBatPlotFlag stays "1".
    ''' </summary>
    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString
        Dim bits() As String = Split(param, "|")
        On Error Resume Next
        txtSComment = bits(1)
        txtSCode = bits(2)
        txtdSlope = Val(bits(3))
        txtDHeight = Val(bits(4))
        txtDWidth = Val(bits(5))
        _itemID = Val(bits(6))
        useHT = Val(bits(7))
        chkDecBatPlotFlag = Trim(bits(8))

    End Sub
    Public ReadOnly Property FID As String Implements IDecisionCalcs.FID
        Get
            Return "RDWidthSlope"
        End Get
    End Property
    Public Property itemID As Integer Implements IDecisionCalcs.itemID
        Get
            Return _itemID
        End Get
        Set(value As Integer)
            _itemID = value
        End Set
    End Property
    ''' <summary>
    ''' Adds two spaces per indent level; zero or negative indents add none.
    ''' </summary>
    Public Function makeFormString(indent As Integer) As String Implements IDecisionCalcs.makeFormString
        Dim ss As String = ""
        Dim indentSize As Integer = 2
        If indent > 0 Then ss = Space(indentSize * indent)
        Return ss & "Width/Slope W= " & Trim(myUtility.fPbFormat(txtDWidth, 10, 3)) & " " & txtSCode & " Comment:-" & txtSComment
    End Function
    ''' <summary>
    ''' Writes FID first, then the fields in the order breakString reads them from index 1, so saved
    ''' lines parse back through read.
    ''' </summary>
    Public Function makeString() As String Implements IDecisionCalcs.makeString

        Dim sb As New System.Text.StringBuilder()
        appendItem(sb, FID)
        appendItem(sb, txtSComment)
        appendItem(sb, txtSCode)
        appendItem(sb, txtdSlope)
        appendItem(sb, txtDHeight)
        appendItem(sb, txtDWidth)
        appendItem(sb, _itemID)
        appendItem(sb, useHT)
        appendItem(sb, chkDecBatPlotFlag)

        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Starts from the last point already placed on the given side. cf is +1 for cut and -1 for
    ''' fill. With width 3, slope 2 and the last point at offset 5 and level 100 on the right, cut
    ''' gives offset 8 at 101.5 and fill gives 98.5. A slope of 0 in the non-height branch gives an
    ''' infinite level rather than an exception, because the division is Double.
    ''' </summary>
    Public Function calculate(section As clsSection2,
                              iscut As Boolean,
                              side As String,
                              labelsTable As Dictionary(Of String, clsLabelNo),
                              computedpoints As List(Of sectionTYPEQZ),
                              calcs() As sectionTYPEQZ,
                              ByRef leftcounter As Integer,
                              ByRef rightcounter As Integer,
                              surfaceNo As Integer,
                              alignmentNo As Integer,
                              lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate

        Dim lastOffset As Double, lasthgt As Double
        lastoffsetAndLevel(calcs, leftcounter, rightcounter, side, lastOffset, lasthgt)
        ' The label is the side letter plus the code in upper case; side "L" with code "ch" gives
        ' "LCH".
        Dim dbLabel As String = UCase(side & txtSCode)
        Dim cf As Double
        If iscut Then
            cf = 1
        Else
            cf = -1

        End If
        ' Only "L" (any case) builds leftward; any other side value builds rightward.
        Select Case side
            Case "L"
                ' The left side fills downward from the centre and stops at index 1; "END" is
                ' returned without writing when no slot is left.
                If leftcounter = 1 Then Return "END"
                leftcounter = leftcounter - 1
                calcs(leftcounter) = New sectionTYPEQZ
                sectCheck(128) = 1
                With calcs(leftcounter)
                    .offsetQZ = lastOffset - txtDWidth
                    .colour = _itemID
                    If useHT = 1 Then
                        .levelQZ = lasthgt + (txtDHeight * cf)
                    Else
                        .levelQZ = lasthgt + (cf * txtDWidth / txtdSlope)
                    End If
                End With
                addcode(labelsTable, dbLabel, calcs(leftcounter), chkDecBatPlotFlag)
            Case Else
                ' The right side fills upward and stops at the array's upper bound.
                If rightcounter = UBound(calcs) Then Return "END"
                rightcounter = rightcounter + 1
                calcs(rightcounter) = New sectionTYPEQZ
                sectCheck(129) = 1
                With calcs(rightcounter)
                    .offsetQZ = lastOffset + txtDWidth
                    .colour = _itemID
                    If useHT = 1 Then
                        .levelQZ = lasthgt + (txtDHeight * cf)
                    Else
                        .levelQZ = lasthgt + (cf * txtDWidth / txtdSlope)
                    End If
                End With
                addcode(labelsTable, dbLabel, calcs(rightcounter), chkDecBatPlotFlag)

        End Select
        Return ""

    End Function

End Class


''' <summary>
''' A step that places no point: calculate returns an empty string and leaves the counters and array
''' untouched.
''' </summary>
Public Class clsDecTableLabel : Implements IDecisionCalcs
    Public txtsLabel As String
    Public _itemID As Integer
    Public txtSComment As String
    ''' <summary>
    ''' There is no On Error here, so a line with fewer than four fields throws, and the enclosing
    ''' read(file) stops loading.
    ''' </summary>
    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString

        Dim bits() As String = Split(param, "|")
        txtsLabel = bits(1)
        _itemID = Val(bits(2))
        txtSComment = bits(3)

    End Sub
    ''' <summary>
    ''' Ignores indent, unlike the width steps.
    ''' </summary>
    Public Function makeFormString(indent As Integer) As String Implements IDecisionCalcs.makeFormString
        Return "Label " & txtsLabel & " Comment:- " & txtSComment
    End Function
    Public ReadOnly Property FID As String Implements IDecisionCalcs.FID
        Get
            Return "RDLabel"
        End Get
    End Property

    Public Property itemID As Integer Implements IDecisionCalcs.itemID
        Get
            Return _itemID
        End Get
        Set(value As Integer)
            _itemID = value
        End Set
    End Property

    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim sb As New System.Text.StringBuilder()

        appendItem(sb, FID)
        appendItem(sb, txtsLabel)
        appendItem(sb, _itemID)
        appendItem(sb, txtSComment)


        Return sb.ToString()
    End Function

    Public Function calculate(section As clsSection2,
                              iscut As Boolean,
                              side As String,
                              labelsTable As Dictionary(Of String, clsLabelNo),
                              computedpoints As List(Of sectionTYPEQZ),
                              calcs() As sectionTYPEQZ,
                              ByRef leftcounter As Integer,
                              ByRef rightcounter As Integer,
                              surfaceNo As Integer,
                              alignmentNo As Integer,
                              lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate
        Return ""
    End Function


End Class

''' <summary>
''' A step that moves out by a width and changes level either by a fixed height or by a percentage
''' cross-fall.
''' </summary>
Public Class clsDecTableWidthXFall : Implements IDecisionCalcs
    Public txtSComment As String
    Public txtSCode As String
    Public txtDWidth As Double
    Public txtdCrossFall As Double
    Public useHt As Integer
    Public txtDHeight As Double
    Public _itemID As Integer
    Public chkDecBatPlotFlag As String = "1"
    ''' <summary>
    ''' The field order differs from the width/slope step: width comes before cross-fall, then the
    ''' height flag, the height, the item id and the plot flag.
    ''' </summary>
    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString
        Dim bits() As String = Split(param, "|")
        On Error Resume Next
        txtSComment = bits(1)
        txtSCode = bits(2)
        txtDWidth = Val(bits(3))
        txtdCrossFall = Val(bits(4))
        useHt = Val(bits(5))
        txtDHeight = Val(bits(6))
        _itemID = Val(bits(7))
        chkDecBatPlotFlag = Trim(bits(8))

    End Sub
    Public ReadOnly Property FID As String Implements IDecisionCalcs.FID
        Get
            Return "RDWidthXFall"
        End Get
    End Property
    Public Property itemID As Integer Implements IDecisionCalcs.itemID
        Get
            Return _itemID
        End Get
        Set(value As Integer)
            _itemID = value
        End Set
    End Property
    Public Function makeFormString(indent As Integer) As String Implements IDecisionCalcs.makeFormString
        Dim ss As String = ""
        Dim indentSize As Integer = 2
        If indent > 0 Then ss = Space(indentSize * indent)
        Return ss & "Width/XFall W= " & Trim(myUtility.fPbFormat(txtDWidth, 10, 3)) & " " & txtSCode & " Comment:- " & txtSComment
    End Function

    Public Function makeString() As String Implements IDecisionCalcs.makeString

        Dim sb As New System.Text.StringBuilder()
        appendItem(sb, FID)
        appendItem(sb, txtSComment)
        appendItem(sb, txtSCode)
        appendItem(sb, txtDWidth)
        appendItem(sb, txtdCrossFall)
        appendItem(sb, useHt)
        appendItem(sb, txtDHeight)
        appendItem(sb, _itemID)
        appendItem(sb, chkDecBatPlotFlag)

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Follows the same side and counter rules as the width/slope step. In the cross-fall branch
    ''' the change is width × cross-fall × 0.01 × cf; width 4 with cross-fall 2.5 gives +0.1 in cut
    ''' and -0.1 in fill.
    ''' </summary>
    Public Function calculate(section As clsSection2,
                              iscut As Boolean,
                              side As String,
                              labelsTable As Dictionary(Of String, clsLabelNo),
                              computedpoints As List(Of sectionTYPEQZ),
                              calcs() As sectionTYPEQZ,
                              ByRef leftcounter As Integer,
                              ByRef rightcounter As Integer,
                              surfaceNo As Integer,
                              alignmentNo As Integer,
                              lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate

        Dim lastOffset As Double, lasthgt As Double
        lastoffsetAndLevel(calcs, leftcounter, rightcounter, side, lastOffset, lasthgt)
        Dim dbLabel As String = UCase(side & txtSCode)
        Dim cf As Double
        If iscut Then
            cf = 1
        Else
            cf = -1

        End If
        Select Case side
            Case "L"
                If leftcounter = 1 Then Return "END"
                leftcounter = leftcounter - 1
                calcs(leftcounter) = New sectionTYPEQZ
                sectCheck(130) = 1
                With calcs(leftcounter)
                    .offsetQZ = lastOffset - txtDWidth
                    .colour = _itemID
                    If useHt = 1 Then
                        .levelQZ = lasthgt + (txtDHeight * cf)
                    Else
                        .levelQZ = lasthgt + (txtDWidth * txtdCrossFall * 0.01 * cf)
                    End If
                End With
                addcode(labelsTable, dbLabel, calcs(leftcounter), chkDecBatPlotFlag)
            Case Else
                If rightcounter = UBound(calcs) Then Return "END"
                rightcounter = rightcounter + 1
                calcs(rightcounter) = New sectionTYPEQZ
                sectCheck(131) = 1
                With calcs(rightcounter)
                    .offsetQZ = lastOffset + txtDWidth
                    .colour = _itemID
                    If useHt = 1 Then
                        .levelQZ = lasthgt + (txtDHeight * cf)
                    Else
                        .levelQZ = lasthgt + (txtDWidth * txtdCrossFall * 0.01 * cf)
                    End If
                End With
                addcode(labelsTable, dbLabel, calcs(rightcounter), chkDecBatPlotFlag)

        End Select
        Return ""

    End Function

End Class
