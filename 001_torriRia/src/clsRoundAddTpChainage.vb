''' <summary>
''' Collects chainage values per upper-cased road name and reports each road's smallest and largest
''' value. addEntry must be called for a road before returnMaxMin can report it.
''' </summary>
Public Class clsRoundAddTpChainage
    Dim kerbs As Generic.Dictionary(Of String, Generic.List(Of Double))

    Public Sub New()
        kerbs = New Generic.Dictionary(Of String, Generic.List(Of Double))
    End Sub

    Public Sub addEntry(ByVal roadName As String, ByVal chainage As Double)
        roadName = UCase(roadName)
        Dim chList As Generic.List(Of Double)
        If kerbs.ContainsKey(roadName) = True Then
            chList = kerbs(roadName)
            chList.Add(chainage)
        Else
            chList = New Generic.List(Of Double)
            chList.Add(chainage)
            kerbs.Add(roadName, chList)
        End If
    End Sub

    Public Function returnMaxMin(ByVal roadName As String, ByRef minCh As Double, ByRef maxCh As Double) As Boolean
        roadName = UCase(roadName)
        If kerbs.ContainsKey(roadName) = True Then
            Dim chList As Generic.List(Of Double)
            chList = kerbs(roadName)
            ' The stored list is sorted in place, so it stays sorted for later calls. For example,
            ' 40, 10, 25 gives minCh 10 and maxCh 40.
            chList.Sort()
            minCh = chList.Item(0)
            maxCh = chList.Item(chList.Count - 1)
            Return True
        Else
            ' minCh and maxCh are left unchanged when the road has no entries.
            Return False
        End If
    End Function


End Class
