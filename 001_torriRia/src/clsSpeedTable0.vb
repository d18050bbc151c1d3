''' <summary>
''' Holds one block of the speed file: its maxSuper and speed header plus rows of USTableTYPE
''' entries, each with a radius and lengths. setMaxMin must run once the rows are loaded to fill
''' minRadius and maxRadius. lastEntryValues reads the radius and first length of the final row.
''' </summary>
Public Class clsSpeedTable0
    Implements IComparable

    Public maxSuper As Integer
    Public speed As Integer
    Public values As New List(Of USTableTYPE)
    Public minRadius As Integer
    Public maxRadius As Integer
    ''' <summary>
    ''' Orders by maxSuper, smallest first. Equal values return 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim otherThing As clsSpeedTable0 = CType(obj, clsSpeedTable0)
        If Me.maxSuper < otherThing.maxSuper Then
            Return -1
        ElseIf Me.maxSuper = otherThing.maxSuper Then
            Return 0
        Else
            Return 1
        End If
    End Function
    Public Sub setMaxMin()
        ' The starting values ensure any row replaces them; with no rows the range stays 9999999
        ' to 0.
        minRadius = 9999999
        maxRadius = 0
        For Each item In values
            minRadius = Math.Min(minRadius, item.radius)
            maxRadius = Math.Max(maxRadius, item.radius)
        Next

    End Sub

    Public Sub lastEntryValues(ByRef radius As Double, ByRef spiralLen As Double)

        Dim bidx As Integer
        bidx = values.Count - 1

        radius = values(bidx).radius
        spiralLen = values(bidx).lengths(0)

    End Sub
End Class
