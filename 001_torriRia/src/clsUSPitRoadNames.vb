' Holds a fixed set of road-name entries for each pit number and turns them into pipe-separated
' records, tagged 2015 for the pit and 2016 for each road entry. clsUSPitRoadNames owns the list
' of clsUSPitRoadNames0 entries and sorts by pitNo through IComparable. Each entry writes and
' reads back only its name, levelsSet and initialised fields.
Option Compare Text

Public Class clsUSPitRoadNames
    Implements IComparable
    Public pitNo As Integer
    Public roads As List(Of clsUSPitRoadNames0)
    ''' <summary>
    ''' Target size of roads: the constructor creates this many entries and checkroadentries tops
    ''' the list up to it.
    ''' </summary>
    Private numentries As Integer = 6

    Public Sub New()
        roads = New List(Of clsUSPitRoadNames0)
        For zx = 1 To numentries
            Dim newone As New clsUSPitRoadNames0
            roads.Add(newone)
        Next
    End Sub

    ''' <summary>
    ''' Tops up to numentries, not to checkNum. With 4 roads and checkNum 5, 2 are added to make 6,
    ''' and a checkNum above 6 still ends at 6.
    ''' </summary>
    Public Sub checkroadentries(checkNum As Integer)
        If roads.Count >= checkNum Then Exit Sub
        For zx = 1 To numentries - roads.Count
            Dim newone As New clsUSPitRoadNames0
            roads.Add(newone)
        Next
    End Sub

    ''' <summary>
    ''' True once any entry has a name that is not blank after trimming.
    ''' </summary>
    Public Function roadsSet() As Boolean
        For Each runner As clsUSPitRoadNames0 In roads
            If Trim(runner.roadName) <> "" Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Writes the pit record as its own line, followed by one line per road entry.
    ''' </summary>
    Public Sub makestring(output As List(Of String))
        Dim record As New Text.StringBuilder
        record.Append(2015)
        record.Append("|")
        appendItem(record, pitNo)
        output.Add(record.ToString)

        For Each runner As clsUSPitRoadNames0 In roads
            output.Add(runner.makestring)
        Next

    End Sub
    ''' <summary>
    ''' Single-line form, with road names appended after pitNo in list order.
    ''' </summary>
    Public Function makestring() As String
        Dim record As New Text.StringBuilder
        record.Append(2015)
        record.Append("|")
        appendItem(record, pitNo)
        For Each runner As clsUSPitRoadNames0 In roads
            appendItem(record, runner.roadName)
        Next
        Return record.ToString
    End Function

    ''' <summary>
    ''' Field 0 is the 2015 tag. Only pitNo is read back, and roads keep whatever entries already
    ''' exist.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim datapoint As String() = Split(data, "|")
        pitNo = myUVal(datapoint(1))
    End Sub

    ''' <summary>
    ''' Orders by pitNo ascending. A Nothing argument counts as greater, so this instance sorts
    ''' before it.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim otherT As clsUSPitRoadNames = obj
        If Me.pitNo < otherT.pitNo Then
            Return -1
        End If
        If Me.pitNo = otherT.pitNo Then Return 0
        Return 1
    End Function

End Class


Public Class clsUSPitRoadNames0
    Public roadName As String
    Public chainage As Double
    Public offset As Double
    Public roadNum As Integer
    Public side As String
    Public unsignedOffset As Double
    Public roadCL As Double
    Public roadEB As Double
    Public roadINVT As Double
    Public levelsSet As roadpits

    Public initialised As Integer

    ''' <summary>
    ''' Field order here must match breakstring: tag, roadName, levelsSet, initialised. The other
    ''' fields are not saved.
    ''' </summary>
    Public Function makestring() As String
        Dim record As New Text.StringBuilder
        appendItem(record, fid)
        appendItem(record, roadName)
        appendItem(record, levelsSet)
        appendItem(record, initialised)
        Return record.ToString
    End Function
    Public Sub breakstring(data As String)
        Dim datapoint As String() = Split(data, "|")
        roadName = datapoint(1)
        ' Val returns 0 for non-numeric text, so a damaged field reads back as 0.
        levelsSet = Val(datapoint(2))
        initialised = Val(datapoint(3))
    End Sub

    Public Function fid() As Integer
        Return 2016
    End Function
End Class
