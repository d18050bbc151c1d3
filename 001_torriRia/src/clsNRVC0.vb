' Models one intersection point of a vertical road profile and its symmetric parabolic vertical
' curve, linked to its neighbours through previousIP and nextIP. The links must be set before
' computeABC runs, because the grades in and out come from the neighbouring IP levels and
' chainages. computeABC then fills the curve start and end points and the coefficients a, b and c.
' vcLevel uses these and the neighbours' curve ends to give a level on the curve or on either
' tangent, and makestring and breakstring turn the stored inputs into one text record and back.
Option Compare Text
Public Class clsNRVC0
    Public IPCh As New clsNRVCIP
    Public vclength As New clsDataStorage
    Public kval As New clsDataStorage
    Public rval As New clsDataStorage
    Public IPtype As newRoads
    Public startVC As New clsNRVCIP
    Public endVC As New clsNRVCIP
    Public sequenceNO As Integer
    Public protectedIP As newRoads
    Public IPNO As Integer
    Private a As Double
    Private b As Double
    Private c As Double
    Private _g1 As Double
    Private _g2 As Double
    Public previousIP As clsNRVC0
    Public nextIP As clsNRVC0
    ''' <summary>
    ''' At either end of the profile, or for a zero-length curve, a and b are zero and c is the IP
    ''' level, so the curve shrinks to the IP point. Otherwise b is the mean grade and a works out
    ''' to (g2 - g1) / (2L), so the slope is g1 at the start and g2 at the end. For example, with g1
    ''' = 0.02, g2 = -0.02, L = 100 and IP level 100: b = 0, a = -0.0002, the endVC level is 99 and
    ''' c = 99.5.
    ''' </summary>
    Public Sub computeABC()
        If previousIP Is Nothing Then
            _g1 = 0.0#
            IPCh.makeEqual(startVC)
            IPCh.makeEqual(endVC)
            If nextIP IsNot Nothing Then computeg2() Else _g2 = 0.0#
            a = 0.0#
            b = 0.0#
            c = IPCh.level
        ElseIf nextIP Is Nothing Then
            _g2 = 0.0#
            IPCh.makeEqual(startVC)
            IPCh.makeEqual(endVC)
            computeg1()
            a = 0.0#
            b = 0.0#
            c = IPCh.level
        Else
            computeg1()
            computeg2()
            ' A length under 0.0001 counts as no curve, so the grade changes sharply at the IP.
            If vclength.Value < 0.0001 Then
                a = 0.0#
                b = 0.0#
                c = IPCh.level
                IPCh.makeEqual(startVC)
                IPCh.makeEqual(endVC)
            Else
                Dim halfL = vclength.Value * 0.5
                startVC.chainage = IPCh.chainage - halfL
                endVC.chainage = IPCh.chainage + halfL
                b = (_g1 + _g2) / 2.0#
                a = (_g2 - b) / (2.0# * halfL)
                endVC.level = IPCh.level + _g2 * halfL
                c = endVC.level - a * halfL * halfL - b * halfL
                startVC.level = IPCh.level - halfL * _g1
            End If
        End If
    End Sub
    Public Sub computeg1()
        ' Grade is rise over run from the previous IP; equal chainages give an infinite or NaN
        ' grade.
        _g1 = (IPCh.level - previousIP.IPCh.level) / (IPCh.chainage - previousIP.IPCh.chainage)
    End Sub
    Public Sub computeg2()
        _g2 = (nextIP.IPCh.level - IPCh.level) / (nextIP.IPCh.chainage - IPCh.chainage)
    End Sub
    ''' <summary>
    ''' grade is written only on the curve, so on a tangent the caller's grade keeps its old value.
    ''' Tangent levels are extrapolated from the IP with g1 or g2, and dx is negative before the IP.
    ''' </summary>
    Public Function vcLevel(chainage As Double, ByRef level As Double, ByRef grade As Double) As Boolean
        If (chIsOnVC(chainage)) Then
            Dim dx As Double = chainage - IPCh.chainage
            level = a * dx * dx + b * dx + c
            grade = 2 * a * dx + b
            Return True
        End If
        If chIsOnApproachTangent(chainage) Then
            level = IPCh.level + (chainage - IPCh.chainage) * g1
            Return True
        End If
        If chainageIsOnDepartTangent(chainage) Then
            level = IPCh.level + (chainage - IPCh.chainage) * g2
            Return True
        End If
        Return False
    End Function
    Public Function chIsOnVC(chainage As Double) As Boolean
        If inBetweenWithTolerance(chainage, startVC.chainage, endVC.chainage, 0.0001) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function chIsOnApproachTangent(chainage As Double) As Boolean
        If previousIP Is Nothing Then Return False
        ' The approach tangent runs from the previous IP's curve end to this curve's start, so the
        ' previous IP's computeABC must already have run.
        If inBetweenWithTolerance(chainage, previousIP.endVC.chainage, startVC.chainage, 0.0001) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function chainageIsOnDepartTangent(chainage As Double) As Boolean
        If nextIP Is Nothing Then Return False
        If inBetweenWithTolerance(chainage, endVC.chainage, nextIP.startVC.chainage, 0.0001) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function makestring() As String
        Dim value As New Text.StringBuilder
        ' The leading 102 and the marker come before the eight values, which follow in the order
        ' breakstring reads them; G17 keeps each double round-trippable.
        value.Append(102)
        value.Append("/*\")
        appendItem(value, IPCh.chainage.ToString("G17"))
        appendItem(value, IPCh.level.ToString("G17"))
        appendItem(value, vclength.Value.ToString("G17"))
        appendItem(value, kval.Value.ToString("G17"))
        appendItem(value, rval.Value.ToString("G17"))
        appendItem(value, sequenceNO)
        appendItem(value, protectedIP)
        appendItem(value, IPtype)
        Return value.ToString
    End Function
    Public Sub breakstring(data As String)
        Dim d() As String
        ' Text up to the first marker is dropped. The rest is read by position, so at least eight
        ' fields are needed, and links and curve results need a fresh computeABC.
        If InStr(data, "/*\") > 0 Then
            d = Split(data, "/*\")
            data = d(1)
        End If
        d = Split(data, "|")
        IPCh.chainage = myUVal(d(0))
        IPCh.level = myUVal(d(1))
        vclength.Value = myUVal(d(2))
        kval.Value = myUVal(d(3))
        rval.Value = myUVal(d(4))
        sequenceNO = Val(d(5))
        protectedIP = Val(d(6))
        IPtype = Val(d(7))
    End Sub

    Public ReadOnly Property g1
        Get
            Return _g1
        End Get
    End Property
    Public ReadOnly Property g2
        Get
            Return _g2
        End Get
    End Property
End Class
