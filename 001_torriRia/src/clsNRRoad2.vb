' Holds all designed roads keyed by GUID, and loads and saves the list of them along with each
' road's own file. readALLRoads rebuilds the dictionary from Roadlist.txt and each road file.
' startCreate then runs each road's section, vertical-curve and design steps in the order they
' depend on. draw3d renders every road and refreshes the viewport once. A road marking itself
' modified sets this container's flag, which update turns into one updateDrawing event.
Option Compare Text
Imports torriRia.modPublics
Imports torriRia.modStandardRoutines

Public Class clsNRRoad2
    Public roads As New Dictionary(Of String, clsNRRoad)
    Event updateDrawing()
    Dim isModified As Boolean

    ''' <summary>
    ''' Raises updateDrawing at most once per batch of changes and clears the flag, so repeated
    ''' calls without new changes do nothing.
    ''' </summary>
    Public Sub update()
        If isModified Then
            RaiseEvent updateDrawing()
            isModified = False
        End If
    End Sub

    Public Property modified() As Boolean
        Get
            Return isModified
        End Get
        Set(ByVal value As Boolean)
            isModified = value

        End Set
    End Property

    ''' <summary>
    ''' Comparisons are trimmed and case-insensitive. When several roads share an alignment,
    ''' whichever the dictionary yields first is returned, and Nothing when none matches.
    ''' </summary>
    Public Function findroadbyAlignment(alignname As String) As clsNRRoad
        alignname = Trim(UCase(alignname))
        For Each item As KeyValuePair(Of String, clsNRRoad) In roads
            If Trim(UCase(item.Value.alignmentname)) = alignname Then
                Return item.Value
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Order matters: sections must exist before the initial vertical curve reads their locations,
    ''' and the curve must exist before computeRoad asks it for levels.
    ''' </summary>
    Public Sub startCreate()


        For Each item As KeyValuePair(Of String, clsNRRoad) In roads
            item.Value.computeChainAndExistSections()
            item.Value.checkInitialVC()
            item.Value.computeRoad()
        Next
    End Sub
    Public Sub draw3d(ByVal vp As devDept.Eyeshot.SingleViewportLayout, ByVal roadviewerGUID As String)

        For Each item As KeyValuePair(Of String, clsNRRoad) In roads

            item.Value.draw3d(vp, roadviewerGUID)
        Next
        vp.Entities.Regen()
        vp.Invalidate()

    End Sub
    ''' <summary>
    ''' Returns the first road with a matching name, or Nothing; findroadnamelist returns every
    ''' match.
    ''' </summary>
    Public Function findroadbyname(name As String) As clsNRRoad
        name = Trim(UCase(name))
        For Each item As KeyValuePair(Of String, clsNRRoad) In roads
            If Trim(UCase(item.Value.name)) = name Then
                Return item.Value
            End If
        Next
        Return Nothing
    End Function
    Public Function findroadnamelist(name As String) As List(Of clsNRRoad)
        name = Trim(UCase(name))
        Dim newlist As New List(Of clsNRRoad)
        For Each item As KeyValuePair(Of String, clsNRRoad) In roads
            If Trim(UCase(item.Value.name)) = name Then
                newlist.Add(item.Value)
            End If
        Next

        Return newlist
    End Function
    Public Function findroadbyGUID(GUID As String) As clsNRRoad
        GUID = Trim(UCase(GUID))
        For Each item As KeyValuePair(Of String, clsNRRoad) In roads
            If Trim(UCase(item.Value.GUID)) = GUID Then
                Return item.Value
            End If
        Next
        Return Nothing
    End Function
    Public Function namelist() As List(Of String)
        Dim newlist As New List(Of String)
        Dim item As KeyValuePair(Of String, clsNRRoad)

        For Each item In roads
            newlist.Add(item.Value.name)
        Next
        Return newlist
    End Function
    Public Sub New()

    End Sub
    Public Function count() As Integer
        Return roads.Count
    End Function

    ''' <summary>
    ''' Each line of the list is expected as name|GUID. A line without "|" fails on items(1), and a
    ''' repeated GUID makes Dictionary.Add throw.
    ''' </summary>
    Public Sub readALLRoads()
        Dim line() As String
        Dim road As clsNRRoad
        Dim c As String
        roads.Clear()
        Dim file2 As String = Me.roadListName

        If Not PBFileExists(file2) Then Exit Sub
        line = System.IO.File.ReadAllLines(Me.roadListName)
        roads.Clear()
        Dim items() As String
        For Each c In line
            items = Split(c, "|")
            road = New clsNRRoad
            road.name = items(0)
            road.GUID = items(1)
            file2 = road.roadFileName

            ' Roads whose file is missing are silently dropped. The dictionary key is the GUID
            ' from the list, fixed before read can replace the road's GUID with the one stored in
            ' its file.
            If PBFileExists(file2) Then
                roads.Add(road.GUID, road)
                road.read("")

                ' Set after read so that modified on this road can reach the container.
                road.parentCOntainer = Me

            End If
        Next c
    End Sub
    Public Sub writeALLRoads()
        Dim road As KeyValuePair(Of String, clsNRRoad)
        For Each road In roads
            road.Value.save("")
        Next
    End Sub
    Public Sub writeRoadList()
        Dim lines As New List(Of String)
        For Each road As KeyValuePair(Of String, clsNRRoad) In roads
            lines.Add(road.Value.name & "|" & road.Value.GUID)
        Next
        System.IO.File.WriteAllLines(roadListName, lines.ToArray)
    End Sub

    Public Function roadListName() As String
        Dim basename As String
        basename = pbFixed(zdat.filePaths.newRoadsfolder)
        basename += "Roadlist.txt"
        Return basename

    End Function

    ''' <summary>
    ''' Throws if a road with the same GUID is already present. The list file is rewritten
    ''' immediately, but the road's own file is not saved here.
    ''' </summary>
    Public Sub addRoad(ByVal newroad As clsNRRoad)
        Me.roads.Add(newroad.GUID, newroad)
        Me.writeRoadList()
    End Sub
End Class
