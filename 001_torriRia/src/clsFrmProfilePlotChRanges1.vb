' Keeps one road's list of chainage ranges, loads it in the constructor from a file in that road's
' folder, and writes it back when writetofile is called. The list can be shown in a DataGridView's
' first three columns and read back from them. Reading from the grid drops incomplete rows and
' sorts the rest by start chainage. matchToList snaps each range's start and end to the closest
' value in a given chainage list.
Option Compare Text

Public Class clsFrmProfilePlotChRanges1
    Public chranges As List(Of clsFrmProfilePlotChRanges0)
    Dim roadName As String

    Public Sub New(ByVal theRoad As String)

        roadName = theRoad
        chranges = New List(Of clsFrmProfilePlotChRanges0)
        readfromfile()
    End Sub

    ''' <summary>
    ''' Creates the roads folder and the road's subfolder on every call, so reading and writing
    ''' never hit a missing directory.
    ''' </summary>
    Public Function fileName() As String
        Dim st As String
        st = pbFixed(zdat.filePaths.Datafolder) & "roads\"
        My.Computer.FileSystem.CreateDirectory(st)
        st = st & roadName & "\"
        My.Computer.FileSystem.CreateDirectory(st)
        st = st & "ProfileChRanges" & ".RNG"
        Return st
    End Function

    Public Sub readfromfile()
        Dim chss As clsFrmProfilePlotChRanges0

        ' The list is replaced, so a second read does not append to the first.
        chranges = New List(Of clsFrmProfilePlotChRanges0)

        Dim s As String

        s = Me.fileName

        ' A missing file leaves the list empty.
        If PBFileExists(s) = False Then Exit Sub

        Dim strs() As String
        strs = IO.File.ReadAllLines(s)

        ' Every line in the file, including a blank one, adds an entry.
        For Each st2 In strs
            chss = New clsFrmProfilePlotChRanges0
            chss.breakstring(st2)
            chranges.Add(chss)
        Next

    End Sub

    Public Sub writetofile()
        Dim sb As New List(Of String)
        Dim chss As clsFrmProfilePlotChRanges0

        For Each chss In chranges
            sb.Add(chss.makestring)
        Next
        Dim s As String
        s = Me.fileName()

        ' WriteAllLines replaces any existing file, so deleted ranges disappear from disk.
        IO.File.WriteAllLines(s, sb.ToArray)

    End Sub

    Public Sub writetoFlex(ByVal flex As DataGridView)
        clearFlex(flex, False)
        ' n is the grid row index; it starts at -1 so the first range goes to row 0.
        Dim n = -1
        Dim s As String

        For Each chss In chranges
            n = n + 1
            addrowtoflexIfNeeded(n, flex)
            s = Trim(myUtility.fPbFormat(chss.startCh, 12, 3))
            flex.Rows(n).Cells(0).Value = s
            s = Trim(myUtility.fPbFormat(chss.endCh, 12, 3))
            flex.Rows(n).Cells(1).Value = s
            s = Trim(myUtility.fPbFormat(chss.datum, 12, 3))
            flex.Rows(n).Cells(2).Value = s
        Next

    End Sub

    Public Sub readfromFlex(ByVal flex As DataGridView)

        chranges = New List(Of clsFrmProfilePlotChRanges0)
        Dim chss As clsFrmProfilePlotChRanges0
        For n = 0 To flex.Rows.Count - 1
            ' A row is kept only when both the start and end cells have text; a blank datum is
            ' still accepted.
            If Trim(flex.Rows(n).Cells(0).Value) <> "" Then
                If Trim(flex.Rows(n).Cells(1).Value) <> "" Then
                    chss = New clsFrmProfilePlotChRanges0
                    chss.startCh = myUVal(flex.Rows(n).Cells(0).Value)
                    chss.endCh = myUVal(flex.Rows(n).Cells(1).Value)
                    chss.datum = myUVal(flex.Rows(n).Cells(2).Value)
                    chranges.Add(chss)
                End If
            End If
        Next
        ' Sort uses CompareTo, so ranges are ordered by start chainage; ranges with equal starts
        ' have no guaranteed order.
        chranges.Sort()

    End Sub

    ''' <summary>
    ''' Indexes outside the list are ignored.
    ''' </summary>
    Public Sub deleteRow(ByVal Irow As Integer)
        If Irow < 0 Then Exit Sub
        If Irow > chranges.Count - 1 Then Exit Sub

        chranges.RemoveAt(Irow)
    End Sub

    Public Sub matchToList(ByVal chlist As List(Of Double))
        For Each chrange In Me.chranges
            chrange.startCh = nearest(chrange.startCh, chlist)
            chrange.endCh = nearest(chrange.endCh, chlist)

        Next

    End Sub

    ''' <summary>
    ''' Linear scan for the closest value. Because the test is strictly less-than, a tie keeps the
    ''' earlier entry: 105 against {100, 110} returns 100. An empty list returns 0.
    ''' </summary>
    Public Function nearest(ByVal chainage As Double, ByVal chlist As List(Of Double)) As Double
        Dim minDiff As Double = 1.0E+30
        Dim bestVal As Double
        For Each chis As Double In chlist
            Dim diff As Double = Math.Abs(chainage - chis)
            If diff < minDiff Then
                minDiff = diff
                bestVal = chis
            End If
        Next

        Return bestVal
    End Function

End Class
