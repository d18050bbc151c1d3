''' <summary>
''' Holds one named group of string-keyed chainage positions, kept in key order, with its own
''' cranking settings, which the constructor sets to defaults.
''' </summary>
Public Class clsOffsetGroup
    Public offsetGroup As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
    Public groupName As String
    Public cranking As clsGeneralCranky5

    Public Sub New()
        offsetGroup = New SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        cranking = New clsGeneralCranky5
        cranking.TwoClusterStrategy = 1
        cranking.clearance = 1.0
    End Sub
End Class
