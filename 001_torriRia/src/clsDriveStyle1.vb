''' <summary>
''' A named drive style holding a match code and an ordered list of row records; it writes itself as
''' tagged lines and lets rows be deleted or moved one place by index, refusing any index outside
''' the list.
''' </summary>
Public Class clsDriveStyle1
    Public driveStyles As New List(Of clsDriveStyle0)
    Public driveStyleName As String = ""
    Public matchCode As String
    Public Sub save(ByVal output As List(Of String))

        ' Writes the name, then the match code, then one Item line per row in list order; the
        ' reader expects the name line first.
        output.Add("<Name>" & driveStyleName & "</Name>")
        output.Add("<MCode>" & matchCode & "</MCode>")
        For Each sgt1 In driveStyles
            output.Add("<Item>" & sgt1.makeString & "</Item>")
        Next
    End Sub
    Public Function delete(ByVal rowNum As Integer) As Boolean

        If rowNum >= 0 And rowNum <= driveStyles.Count - 1 Then
            driveStyles.RemoveAt(rowNum)
            Return True
        Else
            Return False
        End If

    End Function
    Public Function moveUp(ByVal rownum As Integer) As Boolean

        Dim pos1 As Integer = rownum
        ' Row 0 gives pos2 of -1, so swap returns False and nothing moves; moveDown on the last
        ' row fails the same way.
        Dim pos2 As Integer = rownum - 1
        Return swap(pos1, pos2)
    End Function
    Public Function moveDown(ByVal rowNum As Integer) As Boolean
        Dim pos1 As Integer = rowNum
        Dim pos2 As Integer = rowNum + 1
        Return swap(pos1, pos2)
    End Function
    Private Function swap(ByVal pos1 As Integer, ByVal pos2 As Integer) As Boolean
        Dim tRecord As clsDriveStyle0

        If pos1 < 0 Or pos1 > driveStyles.Count - 1 Then Return False
        If pos2 < 0 Or pos2 > driveStyles.Count - 1 Then Return False

        tRecord = driveStyles(pos1)
        driveStyles(pos1) = driveStyles(pos2)
        driveStyles(pos2) = tRecord

        Return True
    End Function
End Class
