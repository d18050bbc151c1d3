Imports RoadsDrainsCommunicator

''' <summary>
''' Turns one saved text line into the trimming command object it describes. The chosen class then
''' parses the line itself through breakString.
''' </summary>
Public Module modMMClassFactory
    ''' <summary>
    ''' mmClass is always assigned: it gets the matching object, or Nothing when no test matches or
    ''' when parsing throws.
    ''' </summary>
    Sub modelManClassFactory(tstr As String, ByRef mmClass As ITrimming)
        ' Only the first ten characters are tested for the short tags. Mid returns fewer
        ' characters when the line is shorter.
        Dim leadText As String = Mid(tstr, 1, 10)
        ' Anything thrown inside this block, whether from a breakString call or from reading ts,
        ' lands in the Catch below, so a bad line never escapes to the caller as an exception.
        Try
            ' The tag is exactly as long as leadText, so a match means the line starts with the
            ' tag, in any letter case.
            If InStr(leadText, "modelMan01", CompareMethod.Text) > 0 Then
                ' breakString runs before mmClass is assigned, so the caller never receives a
                ' half-parsed object: if parsing throws, the assignment is skipped and the Catch
                ' sets mmClass to Nothing.
                Dim clp As New clsModelManUseDefaultIncludes
                clp.breakString(tstr)
                mmClass = clp
                ' Each branch exits at once, so the first test that matches decides the class.
                Exit Sub
            ElseIf InStr(leadText, "modelManBM", CompareMethod.Text) > 0 Then
                ' Because a match here means leadText equals a ten-character tag, no two short
                ' tags can both match, and their order among themselves does not matter. For
                ' example, "MODELMAN05;abc" gives leadText "MODELMAN05", which matches only the
                ' modelMan05 test.
                Dim cBM As New clsModelManBuildModel
                cBM.breakString(tstr)
                mmClass = cBM
                Exit Sub
            ElseIf InStr(leadText, "modelMan02", CompareMethod.Text) > 0 Then
                Dim cls As New clsModelManAddString
                cls.breakString(tstr)
                mmClass = cls
                Exit Sub
            ElseIf InStr(leadText, "modelMan03", CompareMethod.Text) > 0 Then
                Dim clmm03 As New clsModelManAddVC
                clmm03.breakString(tstr)
                mmClass = clmm03
                Exit Sub
            ElseIf InStr(leadText, "modelMan04", CompareMethod.Text) > 0 Then
                Dim clmm04 As New clsModelManBreakline
                clmm04.breakString(tstr)
                mmClass = clmm04
                Exit Sub
            ElseIf InStr(leadText, "modelMan05", CompareMethod.Text) > 0 Then
                Dim clmm05 As New clsModelManExcludeRoad
                clmm05.breakString(tstr)
                mmClass = clmm05
                Exit Sub
            ElseIf InStr(leadText, "modelMan06", CompareMethod.Text) > 0 Then
                Dim clmm06 As New clsModelManExcludeString
                clmm06.breakString(tstr)
                mmClass = clmm06
                Exit Sub
            ElseIf InStr(leadText, "modelMan07", CompareMethod.Text) > 0 Then
                Dim clmm07 As New clsModelManExcludeStrings
                clmm07.breakString(tstr)
                mmClass = clmm07
                Exit Sub
            ElseIf InStr(leadText, "modelMan08", CompareMethod.Text) > 0 Then
                Dim clmm08 As New clsModelManIncludeModel
                clmm08.breakString(tstr)
                mmClass = clmm08
                Exit Sub
            ElseIf InStr(leadText, "modelMan09", CompareMethod.Text) > 0 Then
                Dim clmm09 As New clsModelManIncludeRoadSection
                clmm09.breakString(tstr)
                mmClass = clmm09
                Exit Sub
            ElseIf InStr(leadText, "modelMan10", CompareMethod.Text) > 0 Then
                ' A line with leading spaces, such as "  modelMan10", gives leadText "  modelMan",
                ' which fails every short tag and falls through to the whole-line tests below.
                Dim clmm10 As New clsModelManOneNewRoadSection
                clmm10.breakString(tstr)
                mmClass = clmm10
                Exit Sub
            ElseIf InStr(leadText, "modelMan11", CompareMethod.Text) > 0 Then
                Dim clmm11 As New clsModelManOneNewRoadSectionCollection
                clmm11.breakString(tstr)
                mmClass = clmm11
                Exit Sub
            ElseIf InStr(leadText, "modelMan14", CompareMethod.Text) > 0 Then
                Dim clmm14 As New clsModelManOneNewVC
                clmm14.breakString(tstr)
                mmClass = clmm14
                Exit Sub
            ElseIf InStr(leadText, "modelMan15", CompareMethod.Text) > 0 Then
                Dim clmm15 As New clsModelManOneNewVCCollection
                clmm15.breakString(tstr)
                mmClass = clmm15
                Exit Sub
            ElseIf InStr(leadText, "modelMan16", CompareMethod.Text) > 0 Then
                Dim clmm16 As New clsModelManSetStyle
                clmm16.breakString(tstr)
                mmClass = clmm16
                Exit Sub
            ElseIf InStr(tstr, ts(43).a, CompareMethod.Text) > 0 Then
                Dim clp As New clsModelManUseDefaultIncludes
                clp.breakString(tstr)
                mmClass = clp
                Exit Sub
            ElseIf InStr(tstr, ts(43).t, CompareMethod.Text) > 0 Then
                Dim clp As New clsModelManUseDefaultIncludes
                clp.breakString(tstr)
                mmClass = clp
                Exit Sub
            ElseIf InStr(tstr, ts(48).a, CompareMethod.Text) > 0 Then
                Dim cls As New clsModelManAddString
                cls.breakString(tstr)
                mmClass = cls
                Exit Sub
            ElseIf InStr(tstr, ts(48).t, CompareMethod.Text) > 0 Then
                Dim cls As New clsModelManAddString
                cls.breakString(tstr)
                mmClass = cls
                Exit Sub
            ElseIf InStr(tstr, ts(42).a, CompareMethod.Text) > 0 Then
                Dim clmm03 As New clsModelManAddVC
                clmm03.breakString(tstr)
                mmClass = clmm03
                Exit Sub
            ElseIf InStr(tstr, ts(42).t, CompareMethod.Text) > 0 Then
                Dim clmm03 As New clsModelManAddVC
                clmm03.breakString(tstr)
                mmClass = clmm03
                Exit Sub
            ElseIf InStr(tstr, ts(46).a, CompareMethod.Text) > 0 Then
                Dim clmm04 As New clsModelManBreakline
                clmm04.breakString(tstr)
                mmClass = clmm04
                Exit Sub
            ElseIf InStr(tstr, ts(46).t, CompareMethod.Text) > 0 Then
                Dim clmm04 As New clsModelManBreakline
                clmm04.breakString(tstr)
                mmClass = clmm04
                Exit Sub
            ElseIf InStr(tstr, ts(44).a, CompareMethod.Text) > 0 Then
                Dim clmm05 As New clsModelManExcludeRoad
                clmm05.breakString(tstr)
                mmClass = clmm05
                Exit Sub
            ElseIf InStr(tstr, ts(44).t, CompareMethod.Text) > 0 Then
                Dim clmm05 As New clsModelManExcludeRoad
                clmm05.breakString(tstr)
                mmClass = clmm05
                Exit Sub
            ElseIf InStr(tstr, ts(47).a, CompareMethod.Text) > 0 Then
                Dim clmm06 As New clsModelManExcludeString
                clmm06.breakString(tstr)
                mmClass = clmm06
                Exit Sub
            ElseIf InStr(tstr, ts(47).t, CompareMethod.Text) > 0 Then
                Dim clmm06 As New clsModelManExcludeString
                clmm06.breakString(tstr)
                mmClass = clmm06
                Exit Sub
            ElseIf InStr(tstr, "ModelManExcludeStrings", CompareMethod.Text) > 0 Then
                Dim clmm07 As New clsModelManExcludeStrings
                clmm07.breakString(tstr)
                mmClass = clmm07
                Exit Sub
            ElseIf InStr(tstr, ts(45).a, CompareMethod.Text) > 0 Then
                Dim clmm08 As New clsModelManIncludeModel
                clmm08.breakString(tstr)
                mmClass = clmm08
                Exit Sub
            ElseIf InStr(tstr, ts(45).t, CompareMethod.Text) > 0 Then
                Dim clmm08 As New clsModelManIncludeModel
                clmm08.breakString(tstr)
                mmClass = clmm08
                Exit Sub
            ElseIf InStr(tstr, ts(41).a, CompareMethod.Text) > 0 Then
                Dim clmm09 As New clsModelManIncludeRoadSection
                clmm09.breakString(tstr)
                mmClass = clmm09
                Exit Sub
            ElseIf InStr(tstr, ts(41).t, CompareMethod.Text) > 0 Then
                Dim clmm09 As New clsModelManIncludeRoadSection
                clmm09.breakString(tstr)
                mmClass = clmm09
                Exit Sub
            Else
                ' mmClass is cleared explicitly because it is ByRef. Otherwise any object the
                ' caller passed in would survive and look like a parse result.
                mmClass = Nothing
                Exit Sub
            End If
        Catch ex As Exception
            ' The exception is swallowed and not rethrown, so the caller sees Nothing both for a
            ' line that failed to parse and for one that was never recognised. Those two cases
            ' cannot be told apart from outside.
            mmClass = Nothing
        End Try
    End Sub
End Module
