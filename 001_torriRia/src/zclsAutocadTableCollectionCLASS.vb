' Keeps a text file registry of drawing tables placed in the active Bricscad document, each entry
' an iMakeBreak object stored under the key its makeKey builds. readFromDisk rebuilds the
' dictionary from pipe-separated lines, choosing the class by the first field. writeToDisk writes
' one makeARDString line per entry back to fileName. The delete methods remove the drawing entity
' through its stored handle, drop the entry and then rewrite the file. Under Option Compare Text,
' every = comparison of strings in this file ignores case, including Select Case;
' zclsDrawGraphEyeShot, apart from the registry, plots point data in an Eyeshot viewport.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports  System.IO
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Owns the in-memory table registry; readFromDisk and writeToDisk both read or write exactly the
''' path held in fileName.
''' </summary>
Public Class zclsAutocadTableCollectionCLASS
    ''' <summary>
    ''' Keys are the upper-cased makeKey strings, so a lookup through returnTableID must use the
    ''' same key layout.
    ''' </summary>
    Public tableIDs As Dictionary(Of String, iMakeBreak) = New Dictionary(Of String, iMakeBreak)
    Public fileName As String

    ''' <summary>
    ''' Returns True when a stored alignment table for the road has a sheet name starting with "A-".
    ''' Both tests ignore case. When nothing matches, the function ends without Return, so VB yields
    ''' the default False.
    ''' </summary>
    Public Function searchForAlignmentTable(ByVal roadname As String) As Boolean
        For Each tkeyvalue As KeyValuePair(Of String, TorriRia.iMakeBreak) In tableIDs
            If TypeOf tkeyvalue.Value Is clsAutoCADTableAlignmentTable Then
                Dim aTable As clsAutoCADTableAlignmentTable = tkeyvalue.Value
                If aTable.roadname.ToUpper = roadname.ToUpper() Then
                    If Mid(aTable.sheetName, 1, 2) = "A-" Then
                        Return True
                    End If
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Same scan over alignment table entries as searchForAlignmentTable, but it matches sheet
    ''' names that start with "C-", such as "C-02".
    ''' </summary>
    Public Function searchForCurveTable(ByVal roadname As String) As Boolean
        For Each tkeyvalue As KeyValuePair(Of String, TorriRia.iMakeBreak) In tableIDs
            If TypeOf tkeyvalue.Value Is clsAutoCADTableAlignmentTable Then
                Dim aTable As clsAutoCADTableAlignmentTable = tkeyvalue.Value
                If aTable.roadname.ToUpper = roadname.ToUpper() Then
                    If Mid(aTable.sheetName, 1, 2) = "C-" Then
                        Return True
                    End If
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Registers a table under its makeKey and replaces any entry already held under that key, so
    ''' the last table added for a key wins; the file is not rewritten here.
    ''' </summary>
    Public Sub addTable(ByRef tableID As iMakeBreak)
        Dim tkey As String
        tkey = tableID.makeKey
        If Not tableIDs.ContainsKey(tkey) Then
            tableIDs.Add(tkey, tableID)
        Else
            tableIDs.Remove(tkey)
            tableIDs.Add(tkey, tableID)
        End If
    End Sub
    ''' <summary>
    ''' Upper-cases the key to match the upper-cased keys makeKey produces; tableID receives the
    ''' entry or Nothing, and the Boolean says which.
    ''' </summary>
    Public Function returnTableID(ByRef tableID As iMakeBreak, ByVal key As String) As Boolean
        On Error Resume Next
        key = key.ToUpper
        If tableIDs.ContainsKey(key) Then
            tableID = tableIDs(key)
            Return True
        Else
            tableID = Nothing
            Return False
        End If
    End Function
    ''' <summary>
    ''' Overwrites fileName with one line per entry in dictionary enumeration order; an empty
    ''' registry writes an empty file.
    ''' </summary>
    Public Sub writeToDisk()
        Dim wstring As List(Of String) = New List(Of String)
        For Each keyValueObj As KeyValuePair(Of String, iMakeBreak) In tableIDs
            Dim tstr As String = keyValueObj.Value.makeARDString
            wstring.Add(tstr)
        Next
        File.WriteAllLines(fileName, wstring.ToArray)
    End Sub
    ''' <summary>
    ''' Deletes every colour table built for the given surface, compared without case. Matching keys
    ''' are collected first and removed after the loop because a Dictionary cannot be changed while
    ''' it is being enumerated.
    ''' </summary>
    Public Sub deleteSurfaceTables(ByVal surfaceName As String)
        Dim tableList As List(Of String) = New List(Of String)
        For Each keyvalue As KeyValuePair(Of String, TorriRia.iMakeBreak) In tableIDs
            If TypeOf keyvalue.Value Is clsAutoCADTableColours Then
                Dim tid As clsAutoCADTableColours = keyvalue.Value
                If tid.surfaceName.ToUpper = surfaceName.ToUpper Then
                    tableList.Add(keyvalue.Key)
                    ' The stored handle text is converted with Val and resolved in the active
                    ' document's database. Any failure here is swallowed, yet the entry is still
                    ' dropped from the registry below.
                    Try
                        Dim dummy As Handle
                        Dim objId As ObjectId
                        dummy = New Handle(Val(tid.ObjectHandle))
                        Dim acDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                        objId = acDoc.Database.GetObjectId(False, dummy, 0)
                        TorriRia.clsACW.deleteTable(objId)
                    Catch ex As Exception

                    End Try
                End If
            End If
        Next
        For Each item As String In tableList
            tableIDs.Remove(item)
        Next
        ' Persists the reduced registry so the file matches the drawing.
        writeToDisk()
    End Sub
    ''' <summary>
    ''' Replaces the registry with the file contents. The dictionary is reset before reading, so a
    ''' missing or unreadable file leaves it empty. Lines whose first field matches none of the five
    ''' prefixes are skipped.
    ''' </summary>
    Public Sub readFromDisk()
        Dim tempobject As clsStringIdentifier = New clsStringIdentifier
        Dim tstr As String
        Dim newTable As clsAutoCADTableColours
        Dim newSetout As clsAutoCADTableSetoutTable
        Dim atab As clsAutoCADTableAlignmentTable
        Dim txttab As zclsAutoCADTablesDrainReport
        Dim watertable As clsAutoCADTableWATERSUPPLY
        tableIDs = New Dictionary(Of String, iMakeBreak)
        Try
            ' Any exception, such as a duplicate key from Add or a short drain report line, jumps
            ' to the empty Catch and stops reading. Only the entries added before that line are
            ' kept.
            Dim tstrs() As String = File.ReadAllLines(fileName)
            For i = 0 To UBound(tstrs)
                Dim datastrings() As String = Split(tstrs(i), "|")
                ' Each case label must match, ignoring case, the ID text that the class's
                ' makeARDString writes first, e.g. "SurfaceColourTable-" with its trailing dash.
                Select Case datastrings(0)
                    Case "SurfaceColourTable-"
                        newTable = New clsAutoCADTableColours
                        newTable.breakString(tstrs(i))
                        tstr = newTable.makeKey
                        tableIDs.Add(tstr, newTable)
                    Case "SetOutTable"
                        newSetout = New clsAutoCADTableSetoutTable
                        newSetout.breakString(tstrs(i))
                        tstr = newSetout.makeKey
                        tableIDs.Add(tstr, newSetout)
                    Case "AlignmentTable"
                        atab = New clsAutoCADTableAlignmentTable
                        atab.breakString(tstrs(i))
                        tstr = atab.makeKey
                        tableIDs.Add(tstr, atab)
                    Case "NewDrTable"
                        txttab = New zclsAutoCADTablesDrainReport
                        txttab.breakString(tstrs(i))
                        tstr = txttab.makeKey
                        tableIDs.Add(tstr, txttab)
                    Case "WATERTABLE"
                        watertable = New clsAutoCADTableWATERSUPPLY
                        watertable.breakString(tstrs(i))
                        tstr = watertable.makeKey
                        tableIDs.Add(tstr, watertable)
                End Select
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Resets the used flag of every water table to "0". deleteWater later spares only tables whose
    ''' flag is "1", so any flag set after this call decides what survives.
    ''' </summary>
    Public Sub markOffWater()
        For Each tkeyvaluobObj As KeyValuePair(Of String, iMakeBreak) In tableIDs
            If TypeOf tkeyvaluobObj.Value Is clsAutoCADTableWATERSUPPLY Then
                Dim tableID As clsAutoCADTableWATERSUPPLY = tkeyvaluobObj.Value
                tableID.used = "0"
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes water tables whose GUID is in guidlist and whose trimmed used flag is not "1".
    ''' makeARDString does not write used and breakString does not read it, so after readFromDisk it
    ''' is Nothing. Trim turns that into an empty string, and such tables qualify for deletion.
    ''' </summary>
    Public Sub deleteWater(ByVal guidlist As List(Of String))
        Dim tableList As List(Of String) = New List(Of String)
        For Each tkeyvaluobObj As KeyValuePair(Of String, iMakeBreak) In tableIDs
            If TypeOf tkeyvaluobObj.Value Is clsAutoCADTableWATERSUPPLY Then
                Dim tableID As clsAutoCADTableWATERSUPPLY = tkeyvaluobObj.Value
                ' A GUID listed twice adds the same key twice; Remove on a key already gone simply
                ' returns False.
                For Each guid As String In guidlist
                    If tableID.GUID = guid Then
                        If Not Trim(tableID.used) = "1" Then
                            tableList.Add(tkeyvaluobObj.Key)
                            Try
                                Dim dummy As Handle
                                Dim objId As ObjectId
                                dummy = New Handle(Val(tableID.ObjectHandle))
                                Dim acDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                                objId = acDoc.Database.GetObjectId(False, dummy, 0)
                                TorriRia.clsACW.deleteTable(objId)
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                Next
            End If
        Next
        ' Removal waits until enumeration ends, as in deleteSurfaceTables, and then the file is
        ' rewritten.
        For Each item As String In tableList
            tableIDs.Remove(item)
        Next
        writeToDisk()
    End Sub
    ''' <summary>
    ''' Hides, rather than deletes, each set-out table on the given sheet; the entries stay in the
    ''' registry and the file is not rewritten.
    ''' </summary>
    Public Sub hideSetOutTable(ByVal setOutSheet As String)
        Dim tsetout As clsAutoCADTableSetoutTable
        For Each tkvalue As KeyValuePair(Of String, iMakeBreak) In tableIDs
            If TypeOf tkvalue.Value Is clsAutoCADTableSetoutTable Then
                tsetout = tkvalue.Value
                ' Under Option Compare Text this match ignores case.
                If tsetout.sheetName = setOutSheet Then
                    Try
                        Dim dummy As Handle
                        Dim objId As ObjectId
                        dummy = New Handle(Val(tsetout.ObjectHandle))
                        Dim acDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                        objId = acDoc.Database.GetObjectId(False, dummy, 0)
                        TorriRia.clsACW.setTableInvisible(objId)
                    Catch ex As Exception

                    End Try
                End If
            End If
        Next
    End Sub
End Class
''' <summary>
''' Registry entry for a surface colour table. Its line is
''' "SurfaceColourTable-|handle|surface|type|", and the trailing pipe gives Split an extra empty
''' field that breakString ignores.
''' </summary>
Public Class clsAutoCADTableColours
    Implements IMakeBreak

    Private ID As String = "SurfaceColourTable-"
    Public handle As String
    Public surfaceName As String
    Public tableType As String
    Public Function makeARDString() As String Implements IMakeBreak.makeARDString
        Dim tstr As String
        tstr = ID & "|" & handle & "|"
        tstr = tstr & Trim(surfaceName) & "|" & Trim(tableType) & "|"
        Return tstr
    End Function

    ''' <summary>
    ''' Fields 1 to 3 are trimmed into handle, surfaceName and tableType. On Error Resume Next means
    ''' a short line leaves the missing fields unchanged instead of failing.
    ''' </summary>
    Public Sub breakString(tSTr As String) Implements IMakeBreak.breakString
        Dim datastrings() As String = Split(tSTr, "|")
        On Error Resume Next
        handle = Trim(datastrings(1))
        surfaceName = Trim(datastrings(2))
        tableType = Trim(datastrings(3))
    End Sub

    ''' <summary>
    ''' Example: surface "Existing" and type "Slope" give "SURFACECOLOURTABLE-EXISTING-SLOPE".
    ''' </summary>
    Public Function makeKey() As String Implements IMakeBreak.makeKey
        Return UCase(ID & surfaceName & "-" & tableType)
    End Function
    Public Property ObjectHandle As String Implements IMakeBreak.ObjectHandle
        Get
            Return handle
        End Get
        Set(value As String)
            handle = value
        End Set
    End Property
End Class
''' <summary>
''' Registry entry for a set-out table, keyed by sheet and road; its line layout and parsing mirror
''' the colour table class.
''' </summary>
Public Class clsAutoCADTableSetoutTable
    Implements IMakeBreak

    Private ID As String = "SetOutTable"
    Public handle As String
    Public sheetName As String
    Public roadname As String
    Public Function makeARDString() As String Implements IMakeBreak.makeARDString
        Dim tstr As String
        tstr = ID & "|" & handle & "|"
        tstr = tstr & Trim(sheetName) & "|" & Trim(roadname) & "|"
        Return tstr
    End Function

    Public Sub breakString(tSTr As String) Implements IMakeBreak.breakString
        Dim datastrings() As String = Split(tSTr, "|")
        On Error Resume Next
        handle = Trim(datastrings(1))
        sheetName = Trim(datastrings(2))
        roadname = Trim(datastrings(3))
    End Sub

    ''' <summary>
    ''' Example: sheet "S1" and road "Main" give "SETOUTTABLES1-MAIN", with no separator between the
    ''' ID and the sheet.
    ''' </summary>
    Public Function makeKey() As String Implements IMakeBreak.makeKey
        Return UCase(ID & sheetName & "-" & roadname)
    End Function
    Public Property ObjectHandle As String Implements IMakeBreak.ObjectHandle
        Get
            Return handle
        End Get
        Set(value As String)
            handle = value
        End Set
    End Property
End Class
''' <summary>
''' Registry entry for a water table. Its key combines GUID and sequence number, so entries sharing
''' a GUID stay distinct when their numbers differ.
''' </summary>
Public Class clsAutoCADTableWATERSUPPLY
    Implements IMakeBreak

    Private ID As String = "WATERTABLE"
    Public GUID As String
    Public handle As String
    Public titleused As String
    Public sequenceNo As Integer
    ''' <summary>
    ''' Held in memory only: it is neither written nor read back, and only markOffWater and
    ''' deleteWater use it.
    ''' </summary>
    Public used As String
    ''' <summary>
    ''' Fields go in the order ID, GUID, handle, titleused, sequenceNo, which is the order
    ''' breakString reads back at indexes 0 to 4.
    ''' </summary>
    Public Function makeARDString() As String Implements IMakeBreak.makeARDString
        Dim tr As System.Text.StringBuilder = New Text.StringBuilder
        appendItem(tr, ID)
        appendItem(tr, GUID)
        appendItem(tr, handle)
        appendItem(tr, titleused)
        appendItem(tr, sequenceNo)
        Return tr.ToString
    End Function

    ''' <summary>
    ''' Unlike the other classes, this one does not trim its fields.
    ''' </summary>
    Public Sub breakString(tSTr As String) Implements IMakeBreak.breakString
        Dim datastrings() As String = Split(tSTr, "|")
        On Error Resume Next
        GUID = datastrings(1)
        handle = datastrings(2)
        titleused = datastrings(3)
        ' Val reads the leading number, so non-numeric text gives 0 before the Integer assignment.
        sequenceNo = Val(datastrings(4))
    End Sub

    ''' <summary>
    ''' Example: GUID "abc" and sequence 3 give "WATERTABLE-ABC-3".
    ''' </summary>
    Public Function makeKey() As String Implements IMakeBreak.makeKey
        Return UCase(ID & "-" & GUID & "-" & sequenceNo.ToString)
    End Function
    Public Property ObjectHandle As String Implements IMakeBreak.ObjectHandle
        Get
            Return handle
        End Get
        Set(value As String)
            handle = value
        End Set
    End Property
End Class
''' <summary>
''' Registry entry for an alignment table. searchForAlignmentTable and searchForCurveTable find it
''' by its sheet name prefix and road name.
''' </summary>
Public Class clsAutoCADTableAlignmentTable
    Implements IMakeBreak

    Private ID As String = "AlignmentTable"
    Public handle As String
    Public sheetName As String
    Public roadname As String
    Public Function makeARDString() As String Implements IMakeBreak.makeARDString
        Dim tstr As String
        tstr = ID & "|" & handle & "|"
        tstr = tstr & Trim(sheetName) & "|" & Trim(roadname) & "|"
        Return tstr
    End Function

    Public Sub breakString(tSTr As String) Implements IMakeBreak.breakString
        Dim datastrings() As String = Split(tSTr, "|")
        On Error Resume Next
        handle = Trim(datastrings(1))
        sheetName = Trim(datastrings(2))
        roadname = Trim(datastrings(3))
    End Sub

    ''' <summary>
    ''' Same layout as the set-out key with the "AlignmentTable" ID in front, e.g.
    ''' "ALIGNMENTTABLEA-01-MAIN".
    ''' </summary>
    Public Function makeKey() As String Implements IMakeBreak.makeKey
        Return UCase(ID & sheetName & "-" & roadname)
    End Function
    Public Property ObjectHandle As String Implements IMakeBreak.ObjectHandle
        Get
            Return handle
        End Get
        Set(value As String)
            handle = value
        End Set
    End Property
End Class
''' <summary>
''' Registry entry for a drain report table, written as "NewDrTable|handle|return
''' period|network|report name" without a trailing pipe.
''' </summary>
Public Class zclsAutoCADTablesDrainReport
    Implements IMakeBreak

    Public Handle As String
    Public returnPeriod As String
    Public networkID As String
    Public reportName As String
    ''' <summary>
    ''' Has no error trap, so a line with fewer than five fields throws out of breakString, and in
    ''' readFromDisk that ends the read.
    ''' </summary>
    Public Sub breakString(ByVal tstr As String) Implements iMakeBreak.breakString
        Dim datastrings() As String = Split(tstr, "|")
        Handle = Trim(datastrings(1))
        returnPeriod = Trim(datastrings(2))
        networkID = Trim(datastrings(3))
        reportName = Trim(datastrings(4))
    End Sub

    Public Function makeARDString() As String Implements iMakeBreak.makeARDString
        Dim tstr As String
        tstr = "NewDrTable" & "|" & Handle & "|" + Trim(returnPeriod) + "|" + Trim(networkID) + "|" + Trim(reportName)
        Return tstr
    End Function

    ''' <summary>
    ''' The key leaves out the handle and the "NewDrTable" ID; e.g. period "10", network "N1" and
    ''' report "Pipes" give "10|N1|PIPES".
    ''' </summary>
    Public Function makeKey() As String Implements iMakeBreak.makeKey
        Dim tstr As String
        tstr = UCase(Trim(returnPeriod) + "|" + Trim(networkID) + "|" + Trim(reportName))
        Return tstr
    End Function

    Public Sub New()
    End Sub
    Public Property ObjectHandle As String Implements iMakeBreak.ObjectHandle
        Get
            Return Handle
        End Get
        Set(value As String)
            Handle = value
        End Set
    End Property
End Class

''' <summary>
''' Draws a 2D line or bar graph of MyPoint data in an Eyeshot viewport and maps screen points back
''' to data values. drawGraph must run before convertCoords, since it stores the viewport and the y
''' scale that both use.
''' </summary>
Public Class zclsDrawGraphEyeShot
    Private p1 As devDept.Geometry.Point3D = New devDept.Geometry.Point3D(0, 1, 0)
    Private p2 As devDept.Geometry.Point3D = New devDept.Geometry.Point3D(0, 0, 0)
    Private p3 As devDept.Geometry.Point3D = New devDept.Geometry.Point3D(1, 0, 0)
    ''' <summary>
    ''' Plane through the origin with x along (1,0,0) and y along (0,1,0); text and screen picks are
    ''' placed on it.
    ''' </summary>
    Private verticalPlane As devDept.Geometry.Plane = New devDept.Geometry.Plane(p2, p3, p1)
    Public xAxisLabel As String
    Public yAxiSLabel As String
    Private eyeWrap As devDept.Eyeshot.ViewportLayout

    Private xMin As Double
    Private ymin As Double
    Private xmax As Double
    Private ymax As Double
    Private yScale As Double


    ''' <summary>
    ''' Clears the viewport and redraws the axes, data, labels and maximum values. The data array is
    ''' read from index 1, so element 0 serves only as the left edge of the first bar in period
    ''' plots.
    ''' </summary>
    Public Sub drawGraph(ByVal eyeshot As devDept.Eyeshot.ViewportLayout, ByVal data() As modStructFromRoads.MyPoint, ByVal useMin As Boolean, ByVal spMinx As Double, ByVal spMinY As Double, ByVal periodPlot As Boolean)
        findMaxMin(data)
        ' With useMin the origin moves to the given values, while xmax and ymax still come from
        ' the data.
        If useMin Then
            xMin = spMinx
            ymin = spMinY
        End If
        Dim xscale As Double
        Dim ypos As Double
        Dim xpos As Double
        Dim xlen As Double
        Dim ylen As Double
        xlen = xmax - xMin
        ylen = ymax - ymin
        ' A zero or negative span is replaced by 100 so the scale below never divides by zero.
        If ylen <= 0 Then ylen = 100
        If xlen <= 0 Then xlen = 100
        ' Stretches y so the data fills the viewport's aspect ratio. For a 400 by 800 viewport, an
        ' x span of 100 and a y span of 20, yScale = 0.5 * 5 = 2.5. That turns the y span into 50
        ' units, half the x span.
        yScale = eyeshot.Height / eyeshot.Width * (xlen / ylen)
        eyeWrap = eyeshot
        eyeWrap.Entities.Clear()
        setUp()
        ' draw axes
        ypos = xmax + (xmax - xMin) * 0.1
        ' The x axis runs from xMin to 10% past xmax.
        drawLine(xMin, ymin, ypos, ymin, Color.White)
        '  draw arrrow
        ypos = ymin - (ymax - ymin) * 0.1
        drawLine(xMin, ypos, xMin + xlen * 0.1, ypos, Color.Black)
        ypos = ymax + (ymax - ymin) * 0.1
        drawLine(xMin, ymin, xMin, ypos, Color.White)
        ' draw arrrow
        xpos = xMin - (xmax - xMin) * 0.1
        drawLine(xpos, ymin, xpos, ymin + ylen * 0.1, Color.Black)
        ' draw values
        If periodPlot Then
            ' Each bar runs from the previous point's x to this point's x at this point's y, drawn
            ' as two uprights and a top. Its base sits at y = 0, which scaleY places relative to
            ' ymin.
            For i = 1 To UBound(data)
                xpos = data(i - 1).x
                drawLine(xpos, 0, xpos, data(i).y, Color.Yellow)
                drawLine(xpos, data(i).y, data(i).x, data(i).y, Color.Yellow)
                drawLine(data(i).x, 0, data(i).x, data(i).y, Color.Yellow)
            Next
        Else
            ' Joins consecutive points from index 1 to the last.
            For i = 1 To UBound(data) - 1
                drawLine(data(i).x, data(i).y, data(i + 1).x, data(i + 1).y, Color.Yellow)
            Next
        End If

        ' write in labels
        Dim alignment As Integer
        Dim size As Double
        Dim alpha As Double
        alignment = eyeWrap.Width
        ' Text height follows the x span per viewport pixel: a span of 100 across 700 pixels gives
        ' 35 * 100 / 700 = 5 units.
        size = 35 * (xmax - xMin) / alignment

        alpha = devDept.Geometry.Utility.DegToRad(90)
        ' The offset is divided by yScale because drawText applies scaleY, so the label lands size
        ' * 0.2 units below the axis.
        drawText(xAxisLabel, xMin + (xmax - xMin) / 2, ymin - size * 0.2 / yScale, size, 0, CType(10, devDept.Eyeshot.Entities.textAlignment), Color.Cyan)
        drawText(yAxiSLabel, xMin - size * 0.4, ymin + (ymax - ymin) / 2, size, alpha, CType(4, devDept.Eyeshot.Entities.textAlignment), Color.Cyan)

        ' add values

        Dim tstr As String
        ' Formats to one decimal place, e.g. 123.46 becomes "123.5"; the value labels use 60% of
        ' the axis label size.
        tstr = Format(xmax, "####.0")
        size = size * 0.6
        drawText(tstr, xmax, ymin - size * 0.2 / yScale, size, 0, CType(10, devDept.Eyeshot.Entities.textAlignment), Color.Green)
        tstr = Format(ymax, "####.0")

        drawText(tstr, xMin - size * 0.4, ymax, size, alpha, CType(4, devDept.Eyeshot.Entities.textAlignment), Color.Green)
        eyeWrap.Update()
        eyeWrap.Invalidate()
        eyeWrap.ZoomFit()
    End Sub

    ''' <summary>
    ''' Scans from index 1, leaving element 0 out of the ranges; an array with fewer than two
    ''' elements makes data(1) fail.
    ''' </summary>
    Private Sub findMaxMin(ByVal data() As modStructFromRoads.MyPoint)
        xMin = data(1).x
        xmax = data(1).x
        ymin = data(1).y
        ymax = data(1).y
        For i = 1 To UBound(data)
            xMin = Math.Min(xMin, data(i).x)
            ymin = Math.Min(ymin, data(i).y)
            xmax = Math.Max(xmax, data(i).x)
            ymax = Math.Max(ymax, data(i).y)
        Next
    End Sub

    ''' <summary>
    ''' Only y is scaled; x stays in data units.
    ''' </summary>
    Private Sub drawLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal colour As Color)
        Dim tline As devDept.Eyeshot.Entities.Line = New devDept.Eyeshot.Entities.Line(x1, scaleY(y1), x2, scaleY(y2))
        eyeWrap.Entities.Add(tline, 0, colour)
    End Sub


    Private Sub setUp()
        eyeWrap.ActionMode = devDept.Eyeshot.actionType.None
        eyeWrap.Rotate.Enabled = False
        eyeWrap.CoordinateSystemIcon.Visible = False
        eyeWrap.Grid.Visible = False
        eyeWrap.OriginSymbol.Visible = False
        eyeWrap.WaitCursorMode = CType(0, devDept.Eyeshot.waitCursorType)
        eyeWrap.SetView(CType(4, devDept.Eyeshot.viewType))
    End Sub
    ''' <summary>
    ''' Creates the text on the vertical plane at the scaled y. When rotation is non-zero it is
    ''' turned about the z axis around its insertion point, as for the 90 degree y axis label.
    ''' </summary>
    Private Sub drawText(ByVal tSTr As String, ByVal x As Double, ByVal y As Double, ByVal height As Double, ByVal rotation As Double, ByVal alignment As devDept.Eyeshot.Entities.textAlignment, ByVal tcolor As Color)
        Dim insertPoint As devDept.Geometry.Point3D = New devDept.Geometry.Point3D(x, scaleY(y), 0)
        Dim textLabel As devDept.Eyeshot.Entities.Text = New devDept.Eyeshot.Entities.Text(verticalPlane, insertPoint, tSTr, height, alignment)

        textLabel.ColorMethod = CType(0, devDept.Eyeshot.Entities.colorMethodType)
        textLabel.Color = tcolor
        If Not rotation = 0 Then
            textLabel.Rotate(rotation, devDept.Geometry.Vector3D.AxisZ, insertPoint)
        End If
        eyeWrap.Entities.Add(textLabel, 0)
    End Sub
    ''' <summary>
    ''' Shifts so that ymin maps to 0, then applies the aspect stretch.
    ''' </summary>
    Private Function scaleY(ByVal yVal As Double) As Double
        Return (yVal - ymin) * yScale
    End Function
    ''' <summary>
    ''' Inverse of scaleY: the screen point is projected onto the plane and its y is undone as y /
    ''' yScale + ymin, e.g. 50 / 2.5 + 0 = 20 with the figures above.
    ''' </summary>
    Public Sub convertCoords(ByVal x As Integer, ByVal y As Integer, ByRef xVal As Double, ByRef Yval As Double)
        Dim tpoint As System.Drawing.Point = New Point(x, y)
        Dim p3d As devDept.Geometry.Point3D
        eyeWrap.ScreenToWorld(tpoint, verticalPlane, p3d)
        xVal = p3d.X
        Yval = p3d.Y / yScale + ymin
    End Sub

End Class
