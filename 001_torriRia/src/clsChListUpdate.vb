''' <summary>
''' One row of the chainage list update form: a chainage list or alignment shown with the road,
''' whether it is ticked, and for a list the alignment it belongs to.
''' </summary>
Public Class clsChListUpdate
    Public displayName As String
    Public isChecked As Boolean
    Public isAlignment As Boolean
    Public displayedWithRoad As Boolean
    Public IDNumber As Integer
    Public matchingAlignmentID As Integer
End Class
