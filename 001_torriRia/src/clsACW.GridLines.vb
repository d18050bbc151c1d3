' Builds the values at which grid lines are drawn between a start value and an end value, and
' sorts each value into a major list or a minor list using clsGridLType.setMajorMinor.
' createMajorMinorLists first applies the chosen rounding to each end. It then steps upward from
' the start in minor-interval increments, capped by maximumLines, and keeps only values inside the
' final range. ismajor is the tolerance test that decides whether an unrounded start already sits
' on the minor grid.
Imports System.Math
Imports devDept.Eyeshot.Entities
Imports Teigha.Geometry
Imports group3dsPres
Imports myXdataFilters
Imports RoadsDrainsCommunicator
Imports BricscadDb
Imports TDLMgd
Imports ardLandXMLAPI
Imports ardAssemblyOne
Imports ardSubDivision
Imports GrassedAreas
Imports TDCommunicator2D
Imports The_Section_Factory

Partial Public Class clsACW

    ''' <summary>
    ''' Both lists are replaced rather than appended to, so callers always get fresh lists even when
    ''' they pass in existing ones.
    ''' </summary>
    Public Shared Sub createMajorMinorLists(ByVal startvalue As Double, ByVal roundstart As majorminRounding, ByVal endvalue As Double, ByVal roundEnd As majorminRounding, ByVal minorValue As Double, ByVal majorValue As Double, _
                                            ByRef minorlist As List(Of clsGridLType), ByRef majorlist As List(Of clsGridLType), ByVal maximumLines As Integer)
        minorlist = New List(Of clsGridLType)
        majorlist = New List(Of clsGridLType)
        ' With both intervals below 0.0001 there is no step to walk, so only startvalue and
        ' endvalue are classified.
        If minorValue < 0.0001 And majorValue < 0.0001 Then
            Dim temp As clsGridLType
            temp = New clsGridLType
            temp.setMajorMinor(startvalue, majorValue, minorValue)
            If temp.gType = gridLines.major1 Then
                majorlist.Add(temp)
            Else
                minorlist.Add(temp)
            End If
            temp = New clsGridLType
            temp.setMajorMinor(endvalue, majorValue, minorValue)
            If temp.gType = gridLines.major1 Then
                majorlist.Add(temp)
            Else
                minorlist.Add(temp)
            End If
        Else
            Dim holdlist As List(Of Double)
            holdlist = New List(Of Double)
            ' holdlist collects candidates in insertion order: an unrounded start or end goes in
            ' first, then the stepped values. The range filter further down decides which of them
            ' survive.
            Select Case roundstart
                Case majorminRounding.norounding0
                    ' An unrounded start is added only when it is off the minor grid, because the
                    ' stepping loop already produces the grid values. Example: start 12.3 with
                    ' minor 0.5 gives 12.3/0.5 = 24.6, rounded to 25, which is 12.5; that is 0.2
                    ' away, so 12.3 is added.
                    If Not ismajor(startvalue, minorValue) Then holdlist.Add(startvalue)
                Case majorminRounding.roundtominor1
                    startvalue = roundDown(startvalue, minorValue)
                Case majorminRounding.roundtomajor2
                    startvalue = roundDown(startvalue, majorValue)
            End Select
            Select Case roundEnd
                Case majorminRounding.norounding0
                    ' Unlike the start, an unrounded end is added without any grid test.
                    holdlist.Add(endvalue)
                Case majorminRounding.roundtominor1
                    endvalue = roundUP(endvalue, minorValue)
                Case majorminRounding.roundtomajor2
                    endvalue = roundUP(endvalue, majorValue)
            End Select

            Dim currentlevel As Double
            ' Stepping begins from the start passed through roundDown with the minor interval, so
            ' the first steps may fall below startvalue; the range filter removes those.
            currentlevel = roundDown(startvalue, minorValue)
            Dim linecount As Integer = 0
            ' The 0.0001 tolerance keeps an end that lands on the grid despite floating-point
            ' drift from repeated additions. The count check lets at most maximumLines + 1 stepped
            ' values through.
            Do While currentlevel <= endvalue + 0.0001
                holdlist.Add(currentlevel)
                currentlevel = currentlevel + minorValue
                linecount = linecount + 1
                If linecount > maximumLines Then Exit Do
            Loop
            'now work out the major minor labels
            'now that we have this list we can loop through producing the correct format
            Dim temp As clsGridLType
            For Each d As Double In holdlist
                ' Only values within 0.0001 of the startvalue..endvalue range, as it stands after
                ' any rounding, are classified.
                If inBetweenWithTolerance(d, startvalue, endvalue, 0.0001) Then
                    temp = New clsGridLType
                    temp.setMajorMinor(d, majorValue, minorValue)
                    If temp.gType = gridLines.major1 Then
                        majorlist.Add(temp)
                    Else
                        minorlist.Add(temp)
                    End If
                End If
            Next
        End If

    End Sub
    Public Shared Function ismajor(ByVal value As Double, ByVal majorinterval As Double) As Boolean
        ' Rounds value/majorinterval to a whole number and compares the resulting multiple with
        ' value; a difference under 0.0001 counts as lying on the interval. createMajorMinorLists
        ' passes the minor interval here.
        Dim d As Double = Math.Round(value / majorinterval) * majorinterval
        If Math.Abs(d - value) < 0.0001 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Looks up text number under the "torriRia.clsacw" key, with deftext as the fallback.
    ''' </summary>
    Private Shared Function gettext(ByVal number As Integer, ByVal deftext As String) As String
        Dim kGT As clsTextGet = New clsTextGet("torriRia.clsacw")
        Return kGT.gettext(number, deftext)
    End Function
End Class
