''' <summary>
''' A named driveway made of an ordered list of profile rows; it writes itself as a Name line
''' followed by one Item line per row, and supports deleting or moving rows by index, returning
''' False for out-of-range indices.
''' </summary>
Public Class clsDriveWayProfile1
    Public roadProfiles As List(Of clsDrivewayProfile0)
    Public roadWayName As String
    Public Sub New()
        ' The constructor creates an empty list and name, so save works on a new object.
        roadProfiles = New List(Of clsDrivewayProfile0)
        roadWayName = ""
    End Sub
    Public Sub save(ByVal output As List(Of String))


        output.Add("<Name>" & roadWayName & "</Name>")

        For Each rp As clsDrivewayProfile0 In roadProfiles
            output.Add("<Item>" & rp.makeString & "</Item>")

        Next


    End Sub
    Public Function delete(ByVal rowNum As Integer) As Boolean

        If rowNum >= 0 And rowNum <= roadProfiles.Count - 1 Then
            roadProfiles.RemoveAt(rowNum)
            Return True
        Else
            Return False
        End If

    End Function

    Public Function moveUp(ByVal rownum As Integer) As Boolean

        Dim pos1 As Integer = rownum
        Dim pos2 As Integer = rownum - 1
        Return swap(pos1, pos2)
    End Function
    Public Function moveDown(ByVal rowNum As Integer) As Boolean
        Dim pos1 As Integer = rowNum
        Dim pos2 As Integer = rowNum + 1
        Return swap(pos1, pos2)
    End Function
    Private Function swap(ByVal pos1 As Integer, ByVal pos2 As Integer) As Boolean
        Dim tRecord As clsDrivewayProfile0

        ' Both positions must lie in 0..Count-1; moveDown on the last row asks for Count and
        ' fails.
        If pos1 < 0 Or pos1 > roadProfiles.Count - 1 Then Return False
        If pos2 < 0 Or pos2 > roadProfiles.Count - 1 Then Return False

        tRecord = roadProfiles(pos1)
        roadProfiles(pos1) = roadProfiles(pos2)
        roadProfiles(pos2) = tRecord

        Return True
    End Function
End Class
