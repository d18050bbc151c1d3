' Builds the stepped cross-section of a batter-and-bench slope from a start point. It then derives
' a test line parallel to one batter leg, set outward by the drain width. compute must run first:
' it fixes the side and cut/fill signs and keeps copies of the points that computeTestLine reads.
' Points start at index 1: the "*" start point, then alternating batter tops "L" and bench ends
' "B".
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class clsComplexBatDrains

    Public batterHeight As Double
    Public batterWidth As Double
    Public benchHeight As Double
    Public benchWidth As Double
    Private leftRightMult As Double
    Private cutFillMultiplier As Double
    Public drainWidth As Double
    Public extraOffset As Double
    ''' <summary>
    ''' True makes each step rise; False makes it fall.
    ''' </summary>
    Public inCut As Boolean
    Private calcOffsets() As Double
    Private calcLevels() As Double
    Private calcLabels() As String
    ''' <summary>
    ''' A negative startOffset builds leftward; zero or positive builds rightward. Example: legs 2,
    ''' start (5, 100), in cut, batter 1 wide by 4 high, bench 1 by 0.1. This gives (5,100)*,
    ''' (6,104)L, (7,104.1)B, (8,108.1)L, so 2*legs points are produced and legs must be at least 1.
    ''' </summary>
    Sub compute(ByRef startOffset As Double, ByRef startLevel As Double, ByRef legs As Integer,
                ByRef offsets() As Double, ByRef levels() As Double, ByRef labels() As String)
        Dim legCount As Integer
        If startOffset < 0 Then
            leftRightMult = -1
        Else
            leftRightMult = 1
        End If
        If inCut = True Then
            cutFillMultiplier = 1
        Else
            cutFillMultiplier = -1
        End If
        Dim maxPts As Integer = 2 * legs
        ReDim Preserve offsets(maxPts)
        ReDim Preserve levels(maxPts)
        ReDim labels(maxPts)
        legCount = 1
        offsets(1) = startOffset
        levels(1) = startLevel
        labels(1) = "*"
        legCount = legCount + 1
        offsets(2) = startOffset + leftRightMult * batterWidth
        levels(2) = startLevel + cutFillMultiplier * batterHeight
        labels(2) = "L"

        For n = 2 To legs
            legCount = legCount + 1
            offsets(legCount) = offsets(legCount - 1) + leftRightMult * benchWidth
            levels(legCount) = levels(legCount - 1) + cutFillMultiplier * benchHeight
            labels(legCount) = "B"
            legCount = legCount + 1
            offsets(legCount) = offsets(legCount - 1) + leftRightMult * batterWidth
            levels(legCount) = levels(legCount - 1) + cutFillMultiplier * batterHeight
            labels(legCount) = "L"
        Next
        calcOffsets = VB6.CopyArray(offsets)
        calcLevels = VB6.CopyArray(levels)
        calcLabels = VB6.CopyArray(labels)

    End Sub

    Private Sub Class_Initialize_Renamed()

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Sub computeTestLine(ByRef legNo As Integer, ByRef withExtension As Boolean, ByRef endExtension As Double,
                        ByRef startExtension As Double, ByRef testOffsets() As Double, ByRef testLevels() As Double)
        Dim us, uaa, uab As Double

        ReDim testOffsets(2)
        ReDim testLevels(2)
        Dim nextIndex As Integer
        Dim nextWidth As Double
        If withExtension = True Then
            nextWidth = drainWidth + extraOffset
        Else
            nextWidth = drainWidth
        End If
        ReDim testOffsets(2)
        ReDim testLevels(2)
        ' Leg k's batter runs from point 2k-1 to point 2k.
        nextIndex = legNo * 2 '&skip the becnh
        testLevels(1) = calcLevels(nextIndex - 1)
        testOffsets(2) = calcOffsets(nextIndex) + leftRightMult * nextWidth
        testLevels(2) = calcLevels(nextIndex)
        ' Point 1 sits back along the batter slope from point 2. In the compute example with legNo
        ' 1 and drainWidth 3, point 2 is (9, 104) and point 1 is at 9 + (100-104)*1/4 = 8, level
        ' 100. A zero batterHeight gives infinite or NaN offsets.
        testOffsets(1) = testOffsets(2) + cutFillMultiplier * leftRightMult * (testLevels(1) - testLevels(2)) * batterWidth / batterHeight
        '&extended
        If endExtension > 0 Then
            ' Slides point 2 further along the same slope; for example, 1 more moves (9, 104) to
            ' (9.25, 105).
            testLevels(2) = testLevels(2) + cutFillMultiplier * endExtension
            testOffsets(2) = testOffsets(2) + leftRightMult * endExtension * batterWidth / batterHeight
        End If
        ' Leg 1 never takes a start extension. For later legs, point 1 is recomputed from the
        ' already-extended point 2, so both ends stay on one line.
        If startExtension > 0 And legNo > 1 Then
            testLevels(1) = calcLevels(nextIndex - 1) - cutFillMultiplier * startExtension
            testOffsets(1) = testOffsets(2) + cutFillMultiplier * leftRightMult * (testLevels(1) - testLevels(2)) * batterWidth / batterHeight
        End If

    End Sub

End Class
