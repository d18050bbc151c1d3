''' <summary>
''' Holds one leg's width and slope records in distance order and returns values for any distance,
''' interpolating between neighbours. addRecord appends to a 1-based array. calculate expects the
''' records to be ascending and at least one to exist.
''' </summary>
Public Class clsOldSuperOneLeg
    Private Structure oldSuperTYPE
        Dim label As String
        Dim distance As Double
        Dim offset As Double
        Dim legNo As Integer
        Dim side As String
        Dim width As Double
        Dim slope As Double
    End Structure

    Dim data() As oldSuperTYPE
    Private Sub Class_Initialize()
        ReDim data(0)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize()
    End Sub
    Public Sub addRecord(ByRef label As String, ByRef distance As Double, ByRef offset As Double, ByRef legNo As Integer, ByRef side As String, ByRef tWidth As Double, ByRef slope As Double)
        Dim us As Integer = UBound(data) + 1
        ReDim Preserve data(us)
        With data(us)
            .label = label
            .distance = distance
            .offset = offset
            .legNo = legNo
            .side = side
            .width = tWidth
            .slope = slope
        End With
    End Sub

    Public Sub printData()
        Dim us As Integer

    End Sub
    ''' <summary>
    ''' legNo and side come from the first record. At or past the last distance, the last values are
    ''' returned. Otherwise the first pair bracketing the distance decides, with 0.001 slack on each
    ''' side; a pair with equal distances gives the first record's values. Below the first record
    ''' minus 0.001, width and slope come back as -1E+30. Example: records at 0 and 50 with distance
    ''' 20 interpolate both width and slope between them.
    ''' </summary>
    Public Sub calculate(ByRef distance As Double, ByRef legNo As Integer, ByRef side As String, ByRef width As Double, ByRef slope As Double)
        legNo = data(1).legNo
        side = data(1).side

        Dim us As Integer = UBound(data)
        If (distance >= data(us).distance) Then
            width = data(us).width
            slope = data(us).slope
            Exit Sub
        End If

        Dim a As Integer
        For a = 1 To us - 1
            If (distance >= data(a).distance - 0.001 And distance <= data(a + 1).distance + 0.001) Then
                If (data(a).distance = data(a + 1).distance) Then
                    width = data(a).width
                    slope = data(a).slope
                Else
                    Call myUtility.RoadPtsInterpolate(data(a).distance, data(a).width, data(a + 1).distance, data(a + 1).width, distance, width)
                    Call myUtility.RoadPtsInterpolate(data(a).distance, data(a).slope, data(a + 1).distance, data(a + 1).slope, distance, slope)
                End If
                Exit Sub
            End If
        Next a

        width = -1.0E+30 : slope = -1.0E+30
    End Sub
End Class
