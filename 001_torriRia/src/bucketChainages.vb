''' <summary>
''' A chainage list of a road kept in the drawing's bucket data (type "0001_CHAINAGE_LIST"), keyed
''' by type, road and list name, with the points it holds for profile plotting.
''' </summary>
Public Class bucketChainages
    Implements IBucket
    Public bucketType As String
    Public roadName As String
    Public chainageListName As String
    Public points As New List(Of clsProfilePlotChainagePointData)

    Public Sub New(ByVal type As String, ByVal road As String, ByVal listName As String)
        bucketType = type
        roadName = road
        chainageListName = listName
    End Sub

    ''' <summary>Type, road and list joined by "_", trimmed and upper case.</summary>
    Public Function key() As String
        Return Trim(UCase(bucketType)) & "_" & Trim(UCase(roadName)) & "_" & Trim(UCase(chainageListName))
    End Function

    Public Function returnKey() As String
        Return key()
    End Function

    Public Sub BucketRoutine() Implements IBucket.BucketRoutine
    End Sub

    ''' <summary>The points from ch1 to ch2 inclusive (either order), in chainage order.</summary>
    Public Function returnChainageListBetween(ByVal ch1 As Double, ByVal ch2 As Double) As List(Of clsProfilePlotChainagePointData)
        Dim lo As Double = Math.Min(ch1, ch2), hi As Double = Math.Max(ch1, ch2)
        returnChainageListBetween = points.FindAll(Function(p) p.chainage >= lo AndAlso p.chainage <= hi)
        returnChainageListBetween.Sort(Function(a, b) a.chainage.CompareTo(b.chainage))
    End Function
End Class

''' <summary>
''' A chainage to label on a profile: typeList holds its kinds separated by "|", vcOrHorizontal is
''' 0 for neither, else the vertical or horizontal geometry point it is.
''' </summary>
Public Class clsProfilePlotChainagePointData
    Public chainage As Double
    Public typeList As String = ""
    Public vcOrHorizontal As Integer
End Class
