' Describes a multi-leg drain applied over a chainage range on one or both road sides, and extends
' cross-section point arrays outward with its legs. findDrain reports whether the drain covers a
' chainage and side and hands back drainData; the addDrainLeft and addDrainRight overloads then
' build the legs from the current outermost point and add them only if a checked leg lies deep
' enough below the existing surface. One pair fills sectionTYPEQZ records tested against a
' clsSection1, the other fills parallel arrays tested through fFindLevelOnRoad.
Option Compare Text
Imports TD_Mgd.TerrainEntities


Public Class clsMultiLegDrainCalc

    ''' <summary>
    ''' -1.0E+30 marks an end chainage that has not been set.
    ''' </summary>
    Public txtD053EndChainage As Double = -1.0E+30
    Public txtD053StartChainage As Double
    Public chk053End As String
    Public chk053Start As String
    Public cbo053Side As modEnums.sItems
    Public drainGridData As String
    Private testEndChainage As Double
    Public drainData As clsMultiDrainGrid
    Private hasData As Boolean
    Private _editNumber As Integer

    Public Sub New()
        setTestEnd()
        txtD053StartChainage = -1.0E+30
        chk053End = "0"
        chk053Start = "0"
        cbo053Side = modEnums.sItems.Both
        drainGridData = ""
    End Sub

    ''' <summary>
    ''' Any end at or below -1.0E+29 counts as unset and becomes 1.0E+30, so the range runs to the
    ''' end of the road; findDrain reruns this so a later change to the end chainage takes effect.
    ''' </summary>
    Private Sub setTestEnd()
        If txtD053EndChainage > -1.0E+29 Then
            testEndChainage = txtD053EndChainage
        Else
            testEndChainage = 1.0E+30
        End If
    End Sub

    Public Function findDrain(chainage As Double, side As modEnums.sItems, ByRef multiDrain As clsMultiDrainGrid) As Boolean
        Dim returnVal As Boolean = False
        setTestEnd()
        ' Both accepts any requested side; otherwise the side must match exactly.
        If cbo053Side = modEnums.sItems.Both Then
        ElseIf cbo053Side <> side Then
            Return returnVal
        End If
        With Me
            ' The start defaults to -1.0E+30, so an unset start covers every chainage up to the
            ' end.
            If inBetweenWithTolerance(chainage, .txtD053StartChainage, testEndChainage, 0.001) Then
                multiDrain = drainData
                returnVal = True
            End If

        End With

        Return returnVal

    End Function
    Public Sub addDrainLeft(exist As clsSection1, ByRef leftCounter As Integer, calcs() As sectionTYPEQZ)
        ' Index 0 holds the current outermost left point and legs fill indices 1 to UBound,
        ' matching drainGrid, whose entry 0 is not read.
        Dim offsets(UBound(drainData.drainGrid)) As Double
        Dim levels(UBound(drainData.drainGrid)) As Double
        offsets(0) = calcs(leftCounter).offsetQZ
        levels(0) = calcs(leftCounter).levelQZ
        Dim test As Boolean = False
        Dim tLevel As Double
        Dim tOffset As Integer


        ' Each leg drops by its depth and moves left by its width: from offset -5 level 10, legs
        ' of width 1 depth 0.5 then width 2 depth 0.3 give -6/9.5 and -8/9.2.
        For i As Integer = 1 To UBound(drainData.drainGrid)
            levels(i) = levels(i - 1) - drainData.drainGrid(i).depth
            offsets(i) = offsets(i - 1) - drainData.drainGrid(i).width
            If test = False Then
                ' Only legs with check = 1 are tested; the drain is kept once any of them is more
                ' than minDepth below the existing level at its offset, and left out if none
                ' passes or none can be found on the section.
                If drainData.drainGrid(i).check = 1 Then
                    If exist.FindLevelOnSection(offsets(i), tLevel, tOffset) Then
                        If tLevel - levels(i) > drainData.drainGrid(i).minDepth Then test = True
                    End If
                End If
            End If
        Next
        If test = False Then Exit Sub


        ' Legs are written below leftCounter, so the caller must leave free slots there;
        ' leftCounter ends on the outermost new point.
        For i As Integer = 1 To UBound(offsets)
            leftCounter -= 1
            calcs(leftCounter) = Nothing
            sectCheck(156) = 1
            calcs(leftCounter).offsetQZ = offsets(i)
            calcs(leftCounter).levelQZ = levels(i)
            ' A plot value of 1 becomes Y; anything else becomes N.
            If drainData.drainGrid(i).plot = "1" Then
                calcs(leftCounter).Plot = "Y"
            Else
                calcs(leftCounter).Plot = "N"
            End If
            ' Side prefix plus leg label is also the key that gives the template string number.
            calcs(leftCounter).desLabelQZ = "L" & Trim(drainData.drainGrid(i).Label)

            calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)

        Next

    End Sub
    Public Sub addDrainRight(exist As clsSection1, ByRef rightCounter As Integer, calcs() As sectionTYPEQZ)
        Dim offsets(UBound(drainData.drainGrid)) As Double
        Dim levels(UBound(drainData.drainGrid)) As Double
        offsets(0) = calcs(rightCounter).offsetQZ
        levels(0) = calcs(rightCounter).levelQZ
        Dim test As Boolean = False
        Dim tLevel As Double
        Dim tOffset As Integer
        For i As Integer = 1 To UBound(drainData.drainGrid)
            levels(i) = levels(i - 1) - drainData.drainGrid(i).depth
            ' Mirror of the left case: offsets grow to the right.
            offsets(i) = offsets(i - 1) + drainData.drainGrid(i).width
            If test = False Then
                If drainData.drainGrid(i).check = 1 Then
                    If exist.FindLevelOnSection(offsets(i), tLevel, tOffset) Then
                        If tLevel - levels(i) > drainData.drainGrid(i).minDepth Then test = True
                    End If
                End If
            End If
        Next

        If test = False Then Exit Sub
        ' Legs are written above rightCounter, which ends on the outermost new point.
        For i As Integer = 1 To UBound(offsets)
            rightCounter += 1
            calcs(rightCounter) = Nothing
            sectCheck(157) = 1
            calcs(rightCounter).offsetQZ = offsets(i)
            calcs(rightCounter).levelQZ = levels(i)
            If drainData.drainGrid(i).plot = "1" Then
                calcs(rightCounter).Plot = "Y"
            Else
                calcs(rightCounter).Plot = "N"
            End If
            calcs(rightCounter).desLabelQZ = "R" & Trim(drainData.drainGrid(i).Label)
            calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
        Next
    End Sub

    ''' <summary>
    ''' Same leg build and depth test as the section overload, but on parallel arrays checked
    ''' against exist(); flags take the grid's plot value as it stands.
    ''' </summary>
    Public Sub addDrainLeft(exist() As sectionTYPEQZ, ByRef leftCounter As Integer, offsets() As Double, levels() As Double, flags() As String, labels() As String)
        Dim tempoffsets(UBound(drainData.drainGrid)) As Double
        Dim templevels(UBound(drainData.drainGrid)) As Double


        tempoffsets(0) = offsets(leftCounter)
        templevels(0) = levels(leftCounter)
        Dim test As Boolean = False
        Dim tLevel As Double
        Dim tOffset As Integer


        For i As Integer = 1 To UBound(drainData.drainGrid)
            templevels(i) = templevels(i - 1) - drainData.drainGrid(i).depth
            tempoffsets(i) = tempoffsets(i - 1) - drainData.drainGrid(i).width
            If test = False Then
                If drainData.drainGrid(i).check = 1 Then
                    If fFindLevelOnRoad(exist, tempoffsets(i), tLevel, tOffset) Then
                        If tLevel - templevels(i) > drainData.drainGrid(i).minDepth Then test = True
                    End If
                End If
            End If
        Next
        If test = False Then Exit Sub


        For i As Integer = 1 To UBound(tempoffsets)
            leftCounter -= 1
            offsets(leftCounter) = tempoffsets(i)
            levels(leftCounter) = templevels(i)
            flags(leftCounter) = drainData.drainGrid(i).plot

            labels(leftCounter) = "L" & Trim(drainData.drainGrid(i).Label)

        Next

    End Sub
    ''' <summary>
    ''' sections is read from index 1 upward with offsets taken as ascending; a one-element array
    ''' returns False.
    ''' </summary>
    Private Function fFindLevelOnRoad(ByRef sections() As sectionTYPEQZ, ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean

        Dim returnVal As Boolean = False
        offsetHere = 0
        Dim n As Integer = UBound(sections)
        Dim i As Integer = n
        If i = 0 Then Return returnVal
        ' Offsets more than 0.0001 beyond the first or last point lie off the section.
        If offset + 0.0001 < sections(1).offsetQZ Then Return returnVal
        If offset - 0.0001 > sections(i).offsetQZ Then Return returnVal
        For j As Integer = 1 To i - 1

            ' A near-exact hit returns that point's level and index; an offset strictly between
            ' two neighbours is interpolated and offsetHere stays 0.
            If Math.Abs(offset - sections(j).offsetQZ) < 0.0001 Then
                level = sections(j).levelQZ
                returnVal = True
                offsetHere = j
                Return returnVal
            End If
            If sections(j).offsetQZ < offset And sections(j + 1).offsetQZ > offset Then
                myUtility.RoadPtsInterpolate(sections(j).offsetQZ, sections(j).levelQZ, sections(j + 1).offsetQZ, sections(j + 1).levelQZ, offset, level)
                returnVal = True
                Return returnVal
            End If
        Next
        ' The loop stops before the last point, so a hit on it is caught here.
        If Math.Abs(offset - sections(i).offsetQZ) < 0.0001 Then
            level = sections(i).levelQZ
            returnVal = True
            offsetHere = i
        End If

        Return returnVal

    End Function

    Public Sub addDrainRight(exist() As sectionTYPEQZ, ByRef rightCounter As Integer, offsets() As Double, levels() As Double, flags() As String, labels() As String)
        Dim tempOffsets(UBound(drainData.drainGrid)) As Double
        Dim templevels(UBound(drainData.drainGrid)) As Double

        tempOffsets(0) = offsets(rightCounter)
        templevels(0) = levels(rightCounter)
        Dim test As Boolean = False
        Dim tLevel As Double
        Dim tOffset As Integer
        For i As Integer = 1 To UBound(drainData.drainGrid)
            templevels(i) = templevels(i - 1) - drainData.drainGrid(i).depth
            ' Legs move right by width and go above rightCounter, which needs room in all four
            ' arrays.
            tempOffsets(i) = tempOffsets(i - 1) + drainData.drainGrid(i).width
            If test = False Then
                If drainData.drainGrid(i).check = 1 Then
                    If fFindLevelOnRoad(exist, tempOffsets(i), tLevel, tOffset) Then
                        If tLevel - templevels(i) > drainData.drainGrid(i).minDepth Then test = True
                    End If
                End If
            End If
        Next

        If test = False Then Exit Sub
        For i As Integer = 1 To UBound(tempOffsets)
            rightCounter += 1
            offsets(rightCounter) = tempOffsets(i)
            levels(rightCounter) = templevels(i)
            flags(rightCounter) = drainData.drainGrid(i).plot
            labels(rightCounter) = "R" & Trim(drainData.drainGrid(i).Label)
        Next
    End Sub

End Class
