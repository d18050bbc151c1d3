' Holds one EPANET node's junction type, tank dimensions, demand, head and patterns, along with
' its computed head and pressure. It converts these to and from a single string. makestring writes
' a "<EPANET>" item followed by fourteen fields through appendItem. breakString splits on "|" and
' reads indexes 1 to 14 in that same order, so the two methods must change together.
Option Explicit On
Imports System.Text
Public Class clsWaterNetworkepaNetNode
    ' general node attributes
    Public demand As Double
    Public jType As epaNetJunctionType

    ' tank specific attributes
    Public txtdTankBottom As Double
    Public txtdTankInitial As Double
    Public txtdTankMinimum As Double
    Public txtdTankMaximum As Double
    Public txtdTankDiameter As Double
    Public txtsVolumeCurve As String
    'For node using the  constant attributes as defined in EPANET
    Public txtdhead As Double
    'pattern for node dynamic head
    Public txtsHeadPattern As String
    Public analysed As String

    ' calculated Values
    Public computedHead As Double
    Public computedPressure As Double

    Public pattern As String
    ' pattern is the computed DWF using the optional pattern instead of constant DWF

    Public Sub New()

    End Sub
    Public Function makestring() As String
        Dim rv As New StringBuilder
        Dim i As Integer
        appendItem(rv, "<EPANET>")


        ' The enum is written as its integer value, and breakString restores it with Val.
        i = jType
        appendItem(rv, CStr(i))

        ' "G17" keeps enough digits for each double to read back unchanged.
        appendItem(rv, txtdTankBottom.ToString("G17"))
        appendItem(rv, txtdTankInitial.ToString("G17"))
        appendItem(rv, txtdTankMinimum.ToString("G17"))
        appendItem(rv, txtdTankMaximum.ToString("G17"))
        appendItem(rv, txtdTankDiameter.ToString("G17"))
        appendItem(rv, txtsVolumeCurve)
        appendItem(rv, demand.ToString("G17"))
        appendItem(rv, txtdhead.ToString("G17"))

        appendItem(rv, txtsHeadPattern)
        appendItem(rv, analysed)

        appendItem(rv, computedHead.ToString("G17"))
        appendItem(rv, computedPressure.ToString("G17"))
        appendItem(rv, pattern)

        Return rv.ToString


    End Function


    Public Sub breakString(data As String)
        Dim strs() As String
        strs = Split(data, "|", -1, CompareMethod.Text)

        ' With Resume Next, a string with fewer fields leaves the missing fields at their previous
        ' values instead of raising an error.
        On Error Resume Next
        ' general node attributes
        jType = Val(strs(1))
        txtdTankBottom = myUVal(strs(2))
        txtdTankInitial = myUVal(strs(3))
        txtdTankMinimum = myUVal(strs(4))
        txtdTankMaximum = myUVal(strs(5))
        txtdTankDiameter = myUVal(strs(6))
        txtsVolumeCurve = strs(7)
        demand = myUVal(strs(8))
        txtdhead = myUVal(strs(9))

        txtsHeadPattern = strs(10)
        analysed = strs(11)

        computedHead = myUVal(strs(12))
        computedPressure = myUVal(strs(13))
        pattern = strs(14)

    End Sub

End Class
