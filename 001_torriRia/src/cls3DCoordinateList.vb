' Writes labelled runs of 3D points out as text: writeFltFile walks coordList and adds one line
' per point to the list the caller supplies. cls2DPointInList only holds a list of Teigha 2D
' points, empty when built.
Imports RoadsDrainsCommunicator

Public Class cls2DPointInList


    Public TwoDList As List(Of Teigha.Geometry.Point2d)

    Public Sub New()
        TwoDList = New List(Of Teigha.Geometry.Point2d)
    End Sub
End Class

Public Class cls3DCoordinateList
    Public coordList As List(Of cls3DCoordinateList0)

    Public Sub New()
        coordList = New List(Of cls3DCoordinateList0)
    End Sub
    Public Sub writeFltFile(ByVal output As List(Of String))
        ' output is a list of string
        Dim itFirst As Boolean
        Dim line1 As Text.StringBuilder
        For Each alist As cls3DCoordinateList0 In Me.coordList

            'generate the label
            itFirst = True
            For Each adata As clsXyzPoint In alist.coords
                ' The first point of each run starts with S and ends with the run label, while
                ' later points give just x y z, all separated by two spaces. For example, label A
                ' with points (1,2,3) and (4,5,6) gives "S1  2  3  A" then "4  5  6". A run with
                ' no points adds no lines.
                If itFirst = True Then
                    line1 = New Text.StringBuilder(40)
                    line1.Append("S")
                    line1.Append(adata.x.ToString)
                    line1.Append("  ")
                    line1.Append(adata.y.ToString)
                    line1.Append("  ")
                    line1.Append(adata.z.ToString)
                    line1.Append("  ")
                    line1.Append(alist.label)
                    itFirst = False
                Else
                    line1 = New Text.StringBuilder(40)
                    line1.Append(adata.x.ToString)
                    line1.Append("  ")
                    line1.Append(adata.y.ToString)
                    line1.Append("  ")
                    line1.Append(adata.z.ToString)
                End If
                output.Add(line1.ToString)
            Next

        Next

    End Sub

End Class
