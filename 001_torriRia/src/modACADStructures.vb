Imports System.Globalization
Imports torriRia.modStructFromRoads
''' <summary>
''' One alignment element (AlignmentPtTYP) as a "|"-separated line, its fields in declaration
''' order: the alignment's element records (3073) and the IP entries of its ELEMENTS in XML.
''' </summary>
Public Module modACADStructures

    ''' <summary>
    ''' The fields are listed in the same order as the indices breakGeomString reads, 0 to 37. A
    ''' field added or moved must be changed the same way in both.
    ''' </summary>
    Public Function makeGeomString(ByVal p As AlignmentPtTYP) As String
        Dim values As Object() = {p.sequenceCode, p.plotCode, p.Coding, p.CurveInSpiral, p.CurveOutSpiral, p.curveRadius,
            p.inTangentLengthSpiral, p.outTangentLengthSpiral, p.IpX, p.IpY, p.startChainage, p.startcurveChainage,
            p.StartOutSpiralChainage, p.EndChainage, p.CurveCentrex, p.CurveCentreY, p.InBearingToCentre, p.OutBearingToCentre,
            p.InBearing, p.OutBearing, p.IntersectAngle, p.MinorIntAngle, p.iHand, p.InTanX, p.InTanY, p.StartCveX, p.StartCveY,
            p.EndCveX, p.EndCveY, p.OutTanX, p.OutTanY, p.lowX, p.lowY, p.hiX, p.hiY, p.elementCounter, p.ipCounter, p.ipNUM}
        Dim texts As New List(Of String)
        For Each v As Object In values
            If TypeOf v Is Double Then
                ' Doubles use G17 with the invariant culture, so every digit survives and the
                ' decimal point is "." on any machine, a form Val reads back. Integers and strings
                ' go through CStr.
                texts.Add(CDbl(v).ToString("G17", CultureInfo.InvariantCulture))
            Else
                texts.Add(CStr(v))
            End If
        Next
        Return String.Join("|", texts)
    End Function

    ''' <summary>
    ''' Reads a line made by makeGeomString. Fields missing at the end keep the values p had.
    ''' </summary>
    Public Sub breakGeomString(ByVal data As String, ByRef p As AlignmentPtTYP)
        ' Each "|" starts a new field. A line with fewer than 38 fields leaves the later members
        ' of p as they were.
        Dim f() As String = Split(data, "|")
        Dim n As Integer = f.Length
        ' d and k return the parsed field when index i exists and the old value otherwise. k
        ' passes the text through Val and then CInt, so "2.6" gives 3.
        Dim d = Function(i As Integer, old As Double) If(i < n, Val(f(i)), old)
        Dim k = Function(i As Integer, old As Integer) If(i < n, CInt(Val(f(i))), old)
        ' The two string fields are copied as they stand, without Val.
        If n > 0 Then p.sequenceCode = f(0)
        If n > 1 Then p.plotCode = f(1)
        p.Coding = k(2, p.Coding)
        p.CurveInSpiral = d(3, p.CurveInSpiral) : p.CurveOutSpiral = d(4, p.CurveOutSpiral) : p.curveRadius = d(5, p.curveRadius)
        p.inTangentLengthSpiral = d(6, p.inTangentLengthSpiral) : p.outTangentLengthSpiral = d(7, p.outTangentLengthSpiral)
        p.IpX = d(8, p.IpX) : p.IpY = d(9, p.IpY)
        p.startChainage = d(10, p.startChainage) : p.startcurveChainage = d(11, p.startcurveChainage)
        p.StartOutSpiralChainage = d(12, p.StartOutSpiralChainage) : p.EndChainage = d(13, p.EndChainage)
        p.CurveCentrex = d(14, p.CurveCentrex) : p.CurveCentreY = d(15, p.CurveCentreY)
        p.InBearingToCentre = d(16, p.InBearingToCentre) : p.OutBearingToCentre = d(17, p.OutBearingToCentre)
        p.InBearing = d(18, p.InBearing) : p.OutBearing = d(19, p.OutBearing)
        p.IntersectAngle = d(20, p.IntersectAngle) : p.MinorIntAngle = d(21, p.MinorIntAngle)
        p.iHand = k(22, p.iHand)
        p.InTanX = d(23, p.InTanX) : p.InTanY = d(24, p.InTanY) : p.StartCveX = d(25, p.StartCveX) : p.StartCveY = d(26, p.StartCveY)
        p.EndCveX = d(27, p.EndCveX) : p.EndCveY = d(28, p.EndCveY) : p.OutTanX = d(29, p.OutTanX) : p.OutTanY = d(30, p.OutTanY)
        p.lowX = d(31, p.lowX) : p.lowY = d(32, p.lowY) : p.hiX = d(33, p.hiX) : p.hiY = d(34, p.hiY)
        ' A line of 36 fields (indices 0 to 35) sets elementCounter but keeps ipCounter and ipNUM
        ' from p.
        p.elementCounter = k(35, p.elementCounter) : p.ipCounter = k(36, p.ipCounter) : p.ipNUM = k(37, p.ipNUM)
    End Sub
End Module
