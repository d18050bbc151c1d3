' Small holder classes for alignment and roadway data. myAlignment passes its own alignment number
' and another alignment's number to myalign.getSHift. MyRoadwayLink and MyRoadwayPoint each keep a
' growable array of code labels that starts at index 1.
Option Compare Text

Public Class myAlignment
    Public alignmentName As String
    Public alignmentNumber As Integer


    Public Sub myDistanceToAlignment(ByRef station As Double, _
                                                        ByRef shiftedAlignment As myAlignment, _
                                                        ByRef offset As Double, _
                                                        ByRef Targetstation As Double)
    ' Any error in the call is ignored, which leaves the ByRef outputs as they were.
    On Error Resume Next
        myalign.getSHift(alignmentNumber, shiftedAlignment.alignmentNumber, station, Targetstation, offset, 1)
    End Sub

End Class

Public Class MyRoadwayLink
    Public p1 As MyRoadwayPoint, p2 As MyRoadwayPoint
    Private labels() As String
    Private numLabels As Integer

    Public Sub RoadwaycodesAdd(ByRef label As String)
        If Trim(label) = "" Then Exit Sub
        numLabels = numLabels + 1
        ' Slot 0 is never used. When the array is full it grows to bound numLabels + 2: from
        ' bounds 0 to 2, the third label makes them 0 to 5.
        If numLabels > UBound(labels) Then ReDim Preserve labels(numLabels + 2)
        labels(numLabels) = label
    End Sub

    Private Sub Class_Initialize_Renamed()
        ReDim labels(2)
        numLabels = 0
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Walks every slot up to the array bound, not just the filled ones, so unused slots add blank
    ''' entries; each entry is followed by two spaces.
    ''' </summary>
    Public Function listCodes() As String
        Dim ptr As Integer, str As String = ""
        For ptr = 1 To UBound(labels)
            str = str & labels(ptr) & "  "
        Next
        listCodes = str
    End Function

    Public Function hasCode(ByRef matchCode As String) As Boolean
        Dim oldReturn As Boolean = False
        Dim ptr As Integer
        For ptr = 1 To UBound(labels)
            ' Option Compare Text already makes this comparison case-insensitive, so the UCase
            ' does not change the result.
            If UCase(labels(ptr)) = matchCode Then
                oldReturn = True
                Exit For
            End If
        Next
        hasCode = oldReturn
    End Function

End Class

Public Class MyRoadwayPoint
    Public station As Double
    Public offset As Double
    Public elevation As Double
    Private labels() As String
    Private numLabels As Integer
    Public Sub RoadwaycodesAdd(ByRef label As String)
        If Trim(label) = "" Then Exit Sub
        numLabels = numLabels + 1
        If numLabels > UBound(labels) Then ReDim Preserve labels(numLabels + 2)
        labels(numLabels) = label
    End Sub

    Private Sub Class_Initialize_Renamed()
        ' Starts with bounds 0 to 3, so the fourth label grows the array to bound 6.
        ReDim labels(3)
        numLabels = 0
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Unlike MyRoadwayLink.listCodes, stops at numLabels and puts one space after each label.
    ''' </summary>
    Public Function listCodes() As String
        Dim ptr As Integer, str As String = ""
        For ptr = 1 To numLabels
            str = str & labels(ptr) & " "
        Next
        listCodes = str
    End Function

    Public Function firstCode() As String
        If numLabels >= 1 Then firstCode = labels(1) Else firstCode = ""
    End Function
End Class
