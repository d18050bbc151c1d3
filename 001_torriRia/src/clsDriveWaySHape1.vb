''' <summary>
''' A named driveway shape made of an ordered list of shape rows, saved as a Name line plus one Item
''' line per row, with index-checked delete and one-step move operations that return False when an
''' index falls outside the list.
''' </summary>
Public Class clsDriveWaySHape1
    Public driveVary As New List(Of clsDrivewayShape0)
    Public drivewayName As String = ""
    Public Sub save(ByVal output As List(Of String))


        output.Add("<Name>" & drivewayName & "</Name>")

        For Each rp As clsDrivewayShape0 In driveVary
            output.Add("<Item>" & rp.makeString & "</Item>")
        Next

    End Sub
    Public Function delete(ByVal rowNum As Integer) As Boolean

        ' Valid rows are 0 through Count-1, so an empty list rejects every index.
        If rowNum >= 0 And rowNum <= driveVary.Count - 1 Then
            driveVary.RemoveAt(rowNum)
            Return True
        Else
            Return False
        End If

    End Function
    Public Function moveUp(ByVal rownum As Integer) As Boolean

        Dim pos1 As Integer = rownum
        ' Moving row 0 up asks swap for -1, so it returns False.
        Dim pos2 As Integer = rownum - 1
        Return swap(pos1, pos2)
    End Function
    Public Function moveDown(ByVal rowNum As Integer) As Boolean
        Dim pos1 As Integer = rowNum
        Dim pos2 As Integer = rowNum + 1
        Return swap(pos1, pos2)
    End Function
    Private Function swap(ByVal pos1 As Integer, ByVal pos2 As Integer) As Boolean
        Dim tRecord As clsDrivewayShape0

        If pos1 < 0 Or pos1 > driveVary.Count - 1 Then Return False
        If pos2 < 0 Or pos2 > driveVary.Count - 1 Then Return False

        tRecord = driveVary(pos1)
        driveVary(pos1) = driveVary(pos2)
        driveVary(pos2) = tRecord

        Return True
    End Function
End Class
