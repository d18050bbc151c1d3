' Generic base for a persisted list of label items of type T, where each item parses and prints
' its own line and fills a grid row. The file has a header line, written by makestring and read by
' breakstring, followed by one line per item handled by T.breakstring. Derived classes supply the
' file name, drawing, editing and extent logic through the abstract members. Items are found and
' removed by their entNumber rather than by list position.
Option Compare Text
Imports devDept.Eyeshot.Entities
Imports System.Drawing
Imports Teigha.Geometry
Imports BricscadDb
Imports RoadsDrainsCommunicator
Imports TDCommunicator2D
Imports ardAssemblyOne
Imports TDLMgd
Imports CodeSoftware.DataGridViewEnhanced
Imports Object_Editor_Templating
Imports myXdataFilters
Public MustInherit Class clsBaseLabelling(Of T As {Class, ILabelling, New})
    'one list of drawing data storage classes
    Public listofitems As List(Of T)
    Public lastCounter As Integer
    Public listNumber As Integer
    Public description As String
    Public plotstyle As String
    Public scaling As clsLabelsCanoScale
    Public MustOverride Sub redrawData(ByVal resetflag As Boolean)
    Public MustOverride Sub writetofile()
    Public MustOverride Function additem(ByVal plotstyle As clsPlotDrawAllItems, ByVal polyline As AcadLWPolyline, ByVal roadname As String, ByVal point As Point3d) As Integer
    Public MustOverride Function filename() As String
    Public MustOverride Function directory() As String
    Public MustOverride Sub updateOnePoint(ByVal xdataRandom As clsRandomMoveEntity)
    Public MustOverride Function returnOriginalCoords(ByVal linenum As Integer, ByRef xold As Double, ByRef yold As Double) As Boolean
    Public MustOverride Function edit(ByVal plotstyle As clsPlotDrawAllItems, ByVal linenum As Integer, ByRef xnew As Double, ByRef ynew As Double) As Integer
    Public MustOverride Function returnExtents(ByVal lineNum As Integer, ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double) As Boolean
    Public Overridable Sub readfromflex(ByVal flex As DataGridView)

    End Sub
    Public Sub writetoflex(ByVal flex As DataGridView)
        Dim linecount As Integer
        clearFlex(flex, False)
        ' linecount starts at -1 so that the first item goes to row 0, with one row per item in
        ' list order.
        linecount = -1
        For Each item As ILabelling In listofitems
            linecount = linecount + 1
            addrowtoflexIfNeeded(linecount, flex)
            item.writetoflex(flex, linecount)
        Next
    End Sub
    Public Sub New()
        listofitems = New List(Of T)
        lastCounter = 0
        scaling = New clsLabelsCanoScale

    End Sub
    ''' <summary>
    ''' Reloading always starts from an empty list and a zero counter, so a missing file leaves the
    ''' object empty.
    ''' </summary>
    Public Overridable Sub readfile()
        listofitems = New List(Of T)
        lastCounter = 0
        Dim fname As String
        Dim filecontents() As String
        fname = filename()
        If PBFileExists(fname) = False Then Exit Sub

        ' The first line of the file is the header; every later line becomes one new T.
        filecontents = System.IO.File.ReadAllLines(filename)
        breakstring(filecontents(0))
        For count As Integer = 1 To filecontents.Length - 1
            Dim newitem As T

            newitem = New T
            newitem.breakstring(filecontents(count))
            listofitems.Add(newitem)

        Next

    End Sub
    ''' <summary>
    ''' Example: lastCounter 5, listNumber 2, description Levels and plotstyle Std give
    ''' 5|2|Levels|Std| with a trailing separator, which breakstring ignores.
    ''' </summary>
    Public Overridable Function makestring() As String
        Dim outstring As System.Text.StringBuilder
        outstring = New System.Text.StringBuilder
        outstring.Append(lastCounter)
        outstring.Append("|")
        outstring.Append(listNumber)
        outstring.Append("|")
        outstring.Append(description)
        outstring.Append("|")
        outstring.Append(plotstyle)
        outstring.Append("|")
        Return outstring.ToString
    End Function
    Public Overridable Sub breakstring(ByVal data As String)
        Dim splitstring() As String
        Dim listdata() As String

        ' Only the text before the first \G#@ marker is read as the header, so an overriding
        ' format can place more data after it.
        splitstring = Split(data, "\G#@")

        ' A header with fewer than four fields throws inside the Try and the error is swallowed.
        ' Fields parsed before the missing one keep their new values, and the rest keep their old
        ' ones.
        Try
            listdata = Split(splitstring(0), "|")
            lastCounter = Val(listdata(0))
            listNumber = Val(listdata(1))
            description = Trim(listdata(2))
            plotstyle = Trim(listdata(3))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only the first item with a matching entNumber is removed. When none matches, itemtodelete
    ''' stays Nothing and the list normally stays unchanged.
    ''' </summary>
    Public Sub deleteEntry(ByVal itemNo As Integer)
        Dim itemtodelete As T
        itemtodelete = Nothing
        For Each item As T In listofitems
            If item.entNumber = itemNo Then
                itemtodelete = item
                Exit For
            End If
        Next
        listofitems.Remove(itemtodelete)

    End Sub
    ''' <summary>
    ''' Returns the first item with this entNumber, or Nothing when none matches, so callers must
    ''' check for Nothing.
    ''' </summary>
    Public Function returnEntry(ByVal itemNo As Integer) As T
        For Each item As T In listofitems
            If item.entNumber = itemNo Then
                Return item
            End If
        Next
        Return Nothing
    End Function
End Class
