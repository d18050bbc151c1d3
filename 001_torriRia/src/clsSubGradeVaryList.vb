' Holds pipe-delimited subgrade variation rows and answers per-layer override queries, returning a
' caller's default whenever no row or field applies. readData fills varydata. returnChainageList
' gives a new list holding only the rows whose range covers a chainage. makecurrentlist on that
' list picks rows for one code pair and layer into currentList. Each getter reads only the first
' row of currentList. setDepth also uses computeChainage.
Option Compare Text
Public Class clsSubGradeVaryList
    Public varydata As New List(Of clsDATfrmLinearSubgradeVary)
    Public computeChainage As Double
    Public currentList As New List(Of clsDATfrmLinearSubgradeVary)
    Public originalData As modStructFromRoads.parallel_Road
    Function outsideExtension(defaultExt As Double) As Double
        ' An empty currentList, or a blank field in its first row, falls back to defaultExt. The
        ' same pattern repeats in the getters below.
        If currentList.Count = 0 Then GoTo xyz
        Dim v As String = Trim(currentList.Item(0).txtOutsideTopExtend.text)
        If v = "" Then GoTo xyz
        Return currentList.Item(0).txtOutsideTopExtend.Value
xyz:
        Return defaultExt
    End Function
    Function INsideExtension(defaultExt As Double) As Double
        If currentList.Count = 0 Then GoTo xyz
        Dim v As String = Trim(currentList.Item(0).txtInsideTopExtension.text)
        If v = "" Then GoTo xyz
        Return currentList.Item(0).txtInsideTopExtension.Value
xyz:
        Return defaultExt
    End Function
    Function extendSet(defaultext As Integer) As Integer
        If currentList.Count = 0 Then GoTo xyz
        Dim v As String = Trim(currentList.Item(0).cboExtend.text)
        If v = "" Then GoTo xyz
        ' A value of 9 counts as no override and returns defaultext, the same as a blank entry.
        If CDbl(v) = 9 Then GoTo xyz
        Return CInt(currentList.Item(0).cboExtend.Value)
xyz:
        Return defaultext
    End Function
    Function outsideSlope(defaultExt As Double) As Double
        If currentList.Count = 0 Then GoTo xyz
        Dim v As String = Trim(currentList.Item(0).txtOutsideSlope.text)
        If v = "" Then GoTo xyz
        Return currentList.Item(0).txtOutsideSlope.Value
xyz:
        Return defaultExt
    End Function
    Function INsideSlope(defaultExt As Double) As Double
        If currentList.Count = 0 Then GoTo xyz
        Dim v As String = Trim(currentList.Item(0).txtInsideSlope.text)
        If v = "" Then GoTo xyz
        Return currentList.Item(0).txtInsideSlope.Value
xyz:
        Return defaultExt
    End Function
    Function setDepth(defaultDepth As Double) As Double
        If currentList.Count = 0 Then GoTo xyz
        Dim v1 As String = Trim(currentList.Item(0).txtDepth1.text)
        Dim v2 As String = Trim(currentList.Item(0).txtDepth2.text)
        ' With both depths blank the default is used. With one depth blank, the other is returned
        ' unchanged for every chainage.
        If v1 = "" And v2 = "" Then GoTo xyz
        If v1 = "" Then GoTo onlyd2
        If v2 = "" Then GoTo onlyd1
        With currentList.Item(0)
            'interpolate both.
            Return myutilities.RoadPtsInterpolate(.txtStartChainage.Value, .txtDepth1.Value, .txtEndChainage.Value, .txtDepth2.Value, computeChainage)
        End With

onlyd2:
        Return currentList.Item(0).txtDepth2.Value
onlyd1:
        Return currentList.Item(0).txtDepth1.Value

xyz:
        Return defaultDepth
    End Function
    Sub makecurrentlist(code1 As String, code2 As String, layerNo As Integer)
        ' The list is rebuilt on every call, so rows from an earlier code pair or layer never
        ' remain.
        currentList.Clear()
        For Each dat In varydata
            If dat.txtLayerNo.text = layerNo Then
                ' Codes match in either order, and Option Compare Text makes the match
                ' case-insensitive. The GoTo stops a row whose two codes are equal from being
                ' added twice.
                If dat.txtCode1.text = code1 And dat.txtCode2.text = code2 Then currentList.Add(dat) : GoTo down1
                If dat.txtCode1.text = code2 And dat.txtCode2.text = code1 Then currentList.Add(dat) : GoTo down1
            End If
down1:
        Next
    End Sub
    Sub readData(data As String())
        ' Clears first, so each call replaces any earlier rows instead of appending to them.
        varydata.Clear()
        Dim greaterdat() As String
        Dim v As clsDATfrmLinearSubgradeVary
        For Each datline In data
            If Trim(datline) = "" Then GoTo down1
            ' The limit of 2 splits off only the record tag. Only lines tagged "100" are parsed in
            ' full by breakString.
            greaterdat = Split(datline, "|", 2)
            If greaterdat(0) <> "100" Then GoTo down1
            v = New clsDATfrmLinearSubgradeVary
            v.breakString(datline)
            If Trim(v.txtCode1.text) = "" Then GoTo down1
            If Trim(v.txtCode2.text) = "" Then GoTo down1
            Dim layerno As Integer = CInt(myUVal(v.txtLayerNo.text))
            ' Rows with either code blank, or with a layer outside 1 to 10, are dropped.
            If layerno < 1 Then GoTo down1
            If layerno > 10 Then GoTo down1
            varydata.Add(v)
down1:
        Next
    End Sub
    Function returnChainageList(chainage As Double) As clsSubGradeVaryList
        ' The new instance starts with computeChainage at zero and an empty currentList.
        returnChainageList = New clsSubGradeVaryList
        For Each slopeData In varydata
            ' Row ranges are matched with a tolerance of 0.001, so a chainage just past either end
            ' still selects the row.
            If inBetweenWithTolerance(chainage, slopeData.txtStartChainage.Value, slopeData.txtEndChainage.Value, 0.001) Then returnChainageList.varydata.Add(slopeData)
        Next

    End Function
End Class
