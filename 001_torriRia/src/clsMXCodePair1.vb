' Keeps the chainage-ranged ARD-to-MX code pairs for one road, or one shared list when isGlobal is
' set, and moves them between a text file, a DataGridView and label lookups. The file's first line
' is the road name and every later line is one clsMXCodePair0. readfile or readfromflex replace
' listofitems, writetofile saves it to the path filename gives, and lookupitem maps a label at a
' chainage to its MX code.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms

Public Class clsMXCodePair1
    Inherits clsBaseLabelling(Of clsMXCodePair0)
    Public roadname As String
    Public isGlobal As Boolean

    Public Overrides Sub breakstring(data As String)
        Dim x() As String
        x = Split(data, "|")
        ' Only the first pipe field is used; it is the road name that filename builds the per-road
        ' path from.
        roadname = x(0)
    End Sub

    Public Overrides Sub writetofile()

        Dim litems As New List(Of String)
        litems.Add(makestring())
        For Each item As ILabelling In listofitems
            litems.Add(item.makeARDstring)
        Next
        File.WriteAllLines(filename, litems.ToArray)
    End Sub

    Public Overrides Sub readfile()

        ' The list is reset first, so when neither file exists it stays empty and lookupitem then
        ' returns every label unchanged.
        listofitems = New List(Of clsMXCodePair0)

        Dim f() As String
        Dim mainfile As String

        'MXLookup as of jan 2021 will go to common.
        mainfile = filename()
        ' The road's own file, or the shared one when isGlobal is set, is read first; only when it
        ' is missing does the shared mxlookup file in the common folder get used.
        If Not PBFileExists(mainfile) Then
            'so at first it will look in the dataFiles folder
            Dim mxlookupcommon As String
            'Now, look in common folder.
            mxlookupcommon = pbFixed(zdat.filePaths.commonFolder) & "mxlookup.mxlookup"
            If Not PBFileExists(mxlookupcommon) Then
                'No file having been created  in commons
                Exit Sub
            Else
                f = File.ReadAllLines(mxlookupcommon) 'Its there, we will go with it.
            End If
        Else
            f = File.ReadAllLines(filename) 'Found in datafiles - that is looked after first..
        End If

        If PBFileExists(mainfile) Then breakstring(f(0))

        For i As Integer = 1 To UBound(f)
            Dim item As New clsMXCodePair0
            item.breakstring(f(i))
            listofitems.Add(item)
        Next

    End Sub

    Public Overrides Function makestring() As String
        Return roadname
    End Function

    Public Overrides Sub readfromflex(flex As DataGridView)
        listofitems = New List(Of clsMXCodePair0)
        For i As Integer = 0 To flex.Rows.Count - 1
            ' Rows with a blank ARD code column are skipped, such as an empty trailing row.
            If Trim(CStr(flex.Rows(i).Cells(2).Value)) <> "" Then
                Dim item As New clsMXCodePair0
                item.startchainage = Val(flex.Rows(i).Cells(0).Value)
                item.endchainage = Val(flex.Rows(i).Cells(1).Value)
                item.ardCode = Trim(CStr(flex.Rows(i).Cells(2).Value))
                item.mxcode = Trim(CStr(flex.Rows(i).Cells(3).Value))
                listofitems.Add(item)
            End If
        Next
    End Sub

    Public Function lookupitem(chainage As Double, oldlabel As String) As String

        Dim oldstart, oldend As Double

        If listofitems.Count = 0 Then Return oldlabel
        Dim itemstartchainage, itemendchainage As Double

        oldstart = listofitems.Item(0).startchainage
        oldend = listofitems.Item(0).endchainage
        Dim ucaseLabel As String = UCase(oldlabel)
        For Each item In listofitems
            ' A pair with both chainages zero inherits the range of the last pair that had one, or
            ' the first pair's range if none has yet. E.g. pairs 100–200 A→X then 0–0 B→Y:
            ' chainage 150 with label b returns Y.
            If item.startchainage = 0 And item.endchainage = 0 Then
                itemstartchainage = oldstart
                itemendchainage = oldend
            Else
                itemstartchainage = item.startchainage
                itemendchainage = item.endchainage
                oldstart = item.startchainage
                oldend = item.endchainage
            End If
            ' The first pair whose range holds the chainage within 0.001 and whose ARD code
            ' matches the label ignoring case wins; with no match the label comes back as given.
            If inBetweenWithTolerance(chainage, itemstartchainage, itemendchainage, 0.001) Then
                If UCase(item.ardCode) = ucaseLabel Then
                    Return item.mxcode
                End If
            End If
        Next
        Return oldlabel

    End Function


    Public Overrides Function additem(plotstyle As clsPlotDrawAllItems, polyline As BricscadDb.AcadLWPolyline, roadname As String, point As Teigha.Geometry.Point3d) As Integer

    End Function

    Public Overrides Function directory() As String
        If isGlobal Then
            Return pbFixed(zdat.filePaths.commonFolder)
        Else
            Return pbFixed(zdat.filePaths.datafolder)
        End If

    End Function

    Public Overrides Function edit(plotstyle As clsPlotDrawAllItems, linenum As Integer, ByRef xnew As Double, ByRef ynew As Double) As Integer

    End Function

    Public Overrides Function filename() As String
        If isGlobal Then
            Return pbFixed(zdat.filePaths.commonFolder) & "mxlookup.MXLookup"
        Else
            Return pbFixed(zdat.filePaths.datafolder) & roadname & ".MXLookup"
        End If
    End Function

    Public Overrides Sub redrawData(resetflag As Boolean)

    End Sub

    Public Overrides Function returnExtents(lineNum As Integer, ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double) As Boolean

    End Function

    Public Overrides Function returnOriginalCoords(linenum As Integer, ByRef xold As Double, ByRef yold As Double) As Boolean

    End Function

    Public Overrides Sub updateOnePoint(xdataRandom As RoadsDrainsCommunicator.clsRandomMoveEntity)

    End Sub


End Class
