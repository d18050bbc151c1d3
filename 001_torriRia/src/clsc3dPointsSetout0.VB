Option Compare Text

Public Class clsc3dPointsSetout0

    Public roadName As String
    Public order As String
    Public startNo As String
    Public fileGroup As String
    Public chkOn As String = "1"
    Public Function makeString() As String
        Dim cc$ = roadName & "|" & order & "|" & startNo & "|" & fileGroup & "|" & chkOn & "|"
        Return cc
    End Function

    Public Sub breakString(data As String)
        Dim w() As String = Split(data, "|")
        roadName = Trim(w(0))
        order = Trim(w(1))
        startNo = Trim(w(2))
        fileGroup = Trim(w(3))
        chkOn = Trim(w(4))
    End Sub
    Public roadType As String '$ not saved
End Class
Public Class clsc3dPointsSetout0Settings

    Public anything As String = "PlaceHolder"
    Public optRoadSelect As Integer
    Public optDirection As Integer
    Public startNum As String
    Public cboDecimals As String
    Public codes As New List(Of String)

    Public Function makeString() As String


        Dim cc$ = anything & "|" & optRoadSelect.ToString & "|" & optDirection.ToString & "|" & startNum & "|" & cboDecimals
        cc$ = cc$ & "\G#@"
        For Each cd In codes
            cc$ = cc$ & cd & "|"

        Next
        cc$ = cc$ & "\G#@"

        Return cc$

    End Function

    Public Sub breakString(data As String)
        Dim w() As String = Split(data, "\G#@")
        Dim block() As String = Split(w(0), "|")
        Dim block2() As String
        anything = block(0)
        optRoadSelect = Val(block(1))
        optDirection = Val(block(2))
        startNum = Trim(block(3))
        cboDecimals = Trim(block(4))

        block2 = Split(w(1), "|")
        codes = New List(Of String)
        For Each b In block2
            If Trim(b) <> "" Then codes.Add(b)
        Next
    End Sub

End Class
