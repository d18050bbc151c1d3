' Reads per-side lists of unstable ground conditions for one alignment and builds the layer lines
' for a cross-section at a given chainage. readinthelist parses the alignment's file into left and
' right conditions and links each one to its template. computelinesforplotting picks the condition
' covering the chainage on each side and turns each template layer into a line from the centre
' line outwards. Cut conditions stack layers down from the low subgrade level, while others stack
' up from the stripped existing ground. clsUnstableLineVolumes holds each group's lines and passes
' their endpoints to a polygon in either direction.
Option Compare Text

Public Class clsUnstableRoads
    Public unstableRoadLeft As List(Of clsUnstableTempCond0)
    Public unstableRoadRight As List(Of clsUnstableTempCond0)
    Public allthetemplates As clsUnstableTempCond1
    Private alignmentname As String

    ''' <summary>
    ''' Reading starts at once, so a new instance already reflects the file for anAlignment.
    ''' </summary>
    Public Sub New(anAlignment As String)
        unstableRoadLeft = New List(Of clsUnstableTempCond0)
        unstableRoadRight = New List(Of clsUnstableTempCond0)
        alignmentname = anAlignment
        readinthelist()
    End Sub

    ''' <summary>
    ''' One file per alignment in the data folder, named from the alignment with the
    ''' UnstableListByManual extension.
    ''' </summary>
    Public Function filename() As String
        filename = zdat.filePaths.datafolder + alignmentname + ".UnstableListByManual"
    End Function

    Public Sub readinthelist()
        unstableRoadLeft = New List(Of clsUnstableTempCond0)
        unstableRoadRight = New List(Of clsUnstableTempCond0)
        ' With no file, both lists stay empty and allthetemplates is not rebuilt.
        ' computelinesforplotting then does nothing, because it only touches the templates when a
        ' list has entries.
        If PBFileExists(filename) = False Then Exit Sub
        Dim input As String() = IO.File.ReadAllLines(filename)
        Dim data As String
        ' mode starts at 0, so data lines before any tag go to the left list. After a closing tag
        ' mode is -1, and data lines are ignored until the next LEFT or RIGHT tag.
        Dim mode As Integer
        Dim modename As String
        For Each data In input
            ' Each line is uppercased and trimmed before testing and before parsing. Tags
            ' therefore match in any case, and breakRoadString receives uppercase text.
            modename = UCase(Trim(data))
            If modename = "" Then
                'do nothing
            ElseIf Mid(modename, 1, 1) = "#" Then
                'do nothing - a comment
            ElseIf Mid(modename, 1, 2) = "</" Then
                mode = -1
            ElseIf InStr(modename, "<LEFT>") > 0 Then
                mode = 0
            ElseIf InStr(modename, "<RIGHT>") > 0 Then
                mode = 1
            Else
                Select Case mode
                    Case 0
                        Dim tmp As New clsUnstableTempCond0
                        tmp.breakRoadString(modename)
                        unstableRoadLeft.Add(tmp)
                    Case 1
                        Dim tmp As New clsUnstableTempCond0
                        tmp.breakRoadString(modename)
                        unstableRoadRight.Add(tmp)
                End Select
            End If
        Next
        ' Templates are loaded only after both lists are complete, and each condition is then
        ' linked to its template through the stored template name.
        allthetemplates = New clsUnstableTempCond1
        For Each runner As clsUnstableTempCond0 In unstableRoadLeft
            runner.unstableTemplateCUT = allthetemplates.unstableTemplates.findTemplate(runner.unstableTemplateNameCUT)
        Next
        For Each runner As clsUnstableTempCond0 In unstableRoadRight
            runner.unstableTemplateCUT = allthetemplates.unstableTemplates.findTemplate(runner.unstableTemplateNameCUT)
        Next
    End Sub

    ''' <summary>
    ''' Returns the first left condition whose chainage range holds chainage within a 0.001
    ''' tolerance, so with overlapping ranges the one read earlier wins. Returns Nothing when none
    ''' matches.
    ''' </summary>
    Public Function findLeftcondition(chainage As Double) As clsUnstableTempCond0
        For Each runner As clsUnstableTempCond0 In unstableRoadLeft
            If inBetweenWithTolerance(chainage, runner.startChainage, runner.endChainage, 0.001) Then
                Return runner
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as findLeftcondition, over the right-hand list.
    ''' </summary>
    Public Function findRightcondition(chainage As Double) As clsUnstableTempCond0
        For Each runner As clsUnstableTempCond0 In unstableRoadRight
            If inBetweenWithTolerance(chainage, runner.startChainage, runner.endChainage, 0.001) Then
                Return runner
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns one clsUnstableLineVolumes per template layer on each side that has a condition at
    ''' this chainage. A fill side also gets a stripped-ground group when stripDepth exceeds 0.0001.
    ''' Left groups use side -1 and right groups side 1, and each layer line starts at offset 0.
    ''' </summary>
    Public Function computelinesforplotting(section As clsSection2, chainage As Double, lowsubgradeatCL As Double, stripDepth As Double) As List(Of clsUnstableLineVolumes)
        Dim usevirtualCL As Boolean = False
        computelinesforplotting = New List(Of clsUnstableLineVolumes)
        'at this point we do not know what the side is going to be
        'I am just going to generate a list of line segments and the material they are made of
        '
        ' left items first
        '
        If unstableRoadLeft.Count > 0 Then
            Dim lefttemplate As clsUnstableTempCond0 = findLeftcondition(chainage)
            If lefttemplate Is Nothing Then
                'carry on with the other side
            Else
                Dim ax As Double
                Dim ignore As Double
                ' ax starts as the leftmost design offset and is passed to findCODE with the cut
                ' or fill code, so it may end at that code's offset instead.
                ax = section.design.leftMostOffset()
                ' Any template name containing CUT is treated as cut; all others are treated as
                ' fill.
                If InStr(lefttemplate.unstableTemplateNameCUT, "CUT") > 0 Then
                    Dim lastelev As Double
                    'start at the top of the cut
                    lastelev = lowsubgradeatCL
                    section.design.findCODE("L" + allthetemplates.cutCode, ax, ignore)

                    For Each depth0 As clsUnstableTemplate0 In lefttemplate.unstableTemplateCUT.unstable
                        ' Cut layers stack downward: each depth is taken off before its line is
                        ' drawn, so the first line lies one depth below lowsubgradeatCL.
                        lastelev -= depth0.depth
                        ' slope is a percentage added with distance from the centre line. For
                        ' example, lastelev 99.5, ax -20 and slope 4 give 99.5 + 20 * 4 / 100 =
                        ' 100.3 at the outer end.
                        Dim nexel As Double = lastelev + Math.Abs(ax) * depth0.slope / 100.0
                        Dim thisLine As New clsAutocadLine(0, lastelev, ax, nexel)
                        Dim thisUnstableLine As New clsUnstableLineVolumes
                        thisUnstableLine.isCut = True
                        thisUnstableLine.material = depth0.material
                        thisUnstableLine.side = -1
                        thisUnstableLine.linelist.Add(thisLine)
                        computelinesforplotting.Add(thisUnstableLine)
                    Next
                Else
                    Dim lastelev As Double
                    'i find the CL existing level
                    lastelev = section.existingLevelAtCL - stripDepth
                    'start at the top of the cut
                    Dim usetheinterim As Boolean
                    ' With a fill code, lines end at that code's offset. Without one,
                    ' usetheinterim makes each line end where it meets the design surface.
                    If allthetemplates.fillCode <> "" Then
                        section.design.findCODE("L" + allthetemplates.fillCode, ax, ignore)
                        usetheinterim = False
                    Else
                        usetheinterim = True
                    End If

                    For Each depth0 As clsUnstableTemplate0 In lefttemplate.unstableTemplateCUT.unstable
                        ' Fill layers stack upward from the stripped existing level at the centre
                        ' line, with each line drawn at the top of its layer.
                        lastelev += depth0.depth
                        If usetheinterim Then
                            Dim nexel As Double = lastelev + Math.Abs(-100) * depth0.slope / 100.0
                            Dim virtualbankSl As Double
                            Dim virtualbankroof As Double
                            If section.design.intersect(0, lastelev, -100, nexel, virtualbankSl, virtualbankroof) Then
                                Dim thisLine As New clsAutocadLine(0, lastelev, virtualbankSl, virtualbankroof)
                                Dim thisUnstableLine As New clsUnstableLineVolumes
                                thisUnstableLine.isCut = False
                                thisUnstableLine.material = depth0.material
                                thisUnstableLine.side = -1
                                thisUnstableLine.linelist.Add(thisLine)
                                computelinesforplotting.Add(thisUnstableLine)
                            Else
                                'this does not really work - not a firm slope
                                nexel = lastelev + Math.Abs(ax) * depth0.slope / 100.0
                                ' Without a crossing, the line ends at ax, the same end the
                                ' fill-code branch uses.
                                Dim thisLine As New clsAutocadLine(0, lastelev, ax, nexel)
                                Dim thisUnstableLine As New clsUnstableLineVolumes
                                thisUnstableLine.isCut = False
                                thisUnstableLine.material = depth0.material
                                thisUnstableLine.side = -1
                                thisUnstableLine.linelist.Add(thisLine)
                                computelinesforplotting.Add(thisUnstableLine)
                            End If
                        Else
                            Dim nexel = lastelev + Math.Abs(ax) * depth0.slope / 100.0
                            Dim thisLine As New clsAutocadLine(0, lastelev, ax, nexel)
                            Dim thisUnstableLine As New clsUnstableLineVolumes
                            thisUnstableLine.isCut = False
                            thisUnstableLine.material = depth0.material
                            thisUnstableLine.side = -1
                            thisUnstableLine.linelist.Add(thisLine)
                            computelinesforplotting.Add(thisUnstableLine)
                        End If


                    Next


                    ' The strip group is built only for fill conditions, and only when the strip
                    ' depth is above 0.0001.
                    If stripDepth > 0.0001 Then
                        Dim lefmost As Double
                        If usetheinterim Then
                            ' The copied ground spans the same width as the layer lines: the whole
                            ' design to the left when no fill code is set, otherwise out to the
                            ' fill code's offset.
                            lefmost = section.design.leftMostOffset()
                        Else
                            lefmost = ax
                        End If
                        Dim ypoints() As sectionTYPEQZ
                        Dim numb As Integer
                        ' ypoints and numb receive the existing ground between lefmost and the
                        ' centre line. The loop below treats entries 1 to numb as the points and
                        ' joins each one to the next.
                        section.existing.CopySectionTwo(ypoints, numb, lefmost, 0, True)

                        Dim thisUnstableLine As New clsUnstableLineVolumes

                        thisUnstableLine.isCut = False
                        thisUnstableLine.material = "?EXIST?"
                        thisUnstableLine.side = -1
                        ' Inserted at the front so the stripped surface comes before the layer
                        ' lines. On the right, the same insert also puts it ahead of every left
                        ' group.
                        computelinesforplotting.Insert(0, thisUnstableLine)
                        For zx = 1 To numb - 1
                            'need to shift down
                            Dim thisLine1 As New clsAutocadLine(ypoints(zx).offsetQZ, ypoints(zx).levelQZ - stripDepth, ypoints(zx + 1).offsetQZ, ypoints(zx + 1).levelQZ - stripDepth)
                            ' Both ends of each existing-ground segment drop by the same
                            ' stripDepth, so the surface keeps its shape.
                            thisUnstableLine.linelist.Add(thisLine1)
                        Next
                    End If

                End If
            End If
        End If

        '
        ' right hand side items 
        '
        If unstableRoadRight.Count > 0 Then
            ' The right side mirrors the left, using the R prefix on codes, the rightmost design
            ' offset, a trial line toward +100 and side 1.
            Dim righttemplate As clsUnstableTempCond0 = findRightcondition(chainage)
            If righttemplate Is Nothing Then
                'carry on with the other side
            Else
                Dim bx As Double
                Dim ignore As Double
                bx = section.design.rightMostOffset()
                If InStr(righttemplate.unstableTemplateNameCUT, "CUT") > 0 Then
                    Dim lastelev As Double
                    lastelev = lowsubgradeatCL
                    section.design.findCODE("R" + allthetemplates.cutCode, bx, ignore)
                    For Each depth0 As clsUnstableTemplate0 In righttemplate.unstableTemplateCUT.unstable
                        lastelev -= depth0.depth
                        Dim nexel As Double = lastelev + Math.Abs(bx) * depth0.slope / 100.0
                        Dim thisLine As New clsAutocadLine(0, lastelev, bx, nexel)
                        Dim thisUnstableLine As New clsUnstableLineVolumes
                        thisUnstableLine.isCut = True
                        thisUnstableLine.material = depth0.material
                        thisUnstableLine.side = 1
                        thisUnstableLine.linelist.Add(thisLine)
                        computelinesforplotting.Add(thisUnstableLine)
                    Next
                Else
                    Dim lastelev As Double
                    'i find the CL existing level
                    lastelev = section.existingLevelAtCL - stripDepth
                    'start at the top of the cut
                    Dim usetheinterim As Boolean
                    If allthetemplates.fillCode <> "" Then
                        section.design.findCODE("R" + allthetemplates.fillCode, bx, ignore)
                        usetheinterim = False
                    Else
                        usetheinterim = True
                    End If

                    For Each depth0 As clsUnstableTemplate0 In righttemplate.unstableTemplateCUT.unstable
                        lastelev += depth0.depth
                        If usetheinterim Then
                            ' The trial line ends 100 units to the right, at lastelev plus slope.
                            Dim nexel As Double = lastelev + Math.Abs(100) * depth0.slope / 100.0
                            Dim virtualbankSl As Double
                            Dim virtualbankroof As Double
                            If section.design.intersect(0, lastelev, 100, nexel, virtualbankSl, virtualbankroof) Then
                                Dim thisLine As New clsAutocadLine(0, lastelev, virtualbankSl, virtualbankroof)
                                Dim thisUnstableLine As New clsUnstableLineVolumes
                                thisUnstableLine.isCut = False
                                thisUnstableLine.material = depth0.material
                                thisUnstableLine.side = 1
                                thisUnstableLine.linelist.Add(thisLine)
                                computelinesforplotting.Add(thisUnstableLine)
                            Else
                                'this does not really work - not a firm slope
                                nexel = lastelev + Math.Abs(bx) * depth0.slope / 100.0
                                Dim thisLine As New clsAutocadLine(0, lastelev, bx, nexel)
                                Dim thisUnstableLine As New clsUnstableLineVolumes
                                thisUnstableLine.isCut = False
                                thisUnstableLine.material = depth0.material
                                thisUnstableLine.side = 1
                                thisUnstableLine.linelist.Add(thisLine)
                                computelinesforplotting.Add(thisUnstableLine)
                            End If
                        Else
                            Dim nexel = lastelev + Math.Abs(bx) * depth0.slope / 100.0
                            Dim thisLine As New clsAutocadLine(0, lastelev, bx, nexel)
                            Dim thisUnstableLine As New clsUnstableLineVolumes
                            thisUnstableLine.isCut = False
                            thisUnstableLine.material = depth0.material
                            thisUnstableLine.side = 1
                            thisUnstableLine.linelist.Add(thisLine)
                            computelinesforplotting.Add(thisUnstableLine)
                        End If
                    Next

                    ' Copies the existing ground from the centre line out to rightmost, on the
                    ' same width rule as the left side.
                    If stripDepth > 0.0001 Then
                        Dim rightmost As Double
                        If usetheinterim Then
                            rightmost = section.design.rightMostOffset()
                        Else
                            rightmost = bx
                        End If
                        Dim ypoints() As sectionTYPEQZ
                        Dim numb As Integer
                        section.existing.CopySectionTwo(ypoints, numb, 0, rightmost, True)

                        Dim thisUnstableLine As New clsUnstableLineVolumes

                        thisUnstableLine.isCut = False
                        thisUnstableLine.material = "?EXIST?"
                        thisUnstableLine.side = 1
                        computelinesforplotting.Insert(0, thisUnstableLine)
                        For zx = 1 To numb - 1
                            'need to shift down
                            Dim thisLine1 As New clsAutocadLine(ypoints(zx).offsetQZ, ypoints(zx).levelQZ - stripDepth, ypoints(zx + 1).offsetQZ, ypoints(zx + 1).levelQZ - stripDepth)
                            thisUnstableLine.linelist.Add(thisLine1)
                        Next

                    End If
                End If
            End If
        End If
    End Function

End Class

''' <summary>
''' One material band on one side: side is -1 for left or 1 for right, and linelist holds its
''' segments. area and volumes are not filled here.
''' </summary>
Public Class clsUnstableLineVolumes
    Public side As Integer
    Public material As String
    Public area As Double
    Public volumes As Double
    Public isCut As Boolean
    Public linelist As List(Of clsAutocadLine)

    Public Sub New()
        linelist = New List(Of clsAutocadLine)
    End Sub

    ''' <summary>
    ''' Starts from 0, so the result is never negative; lines lying wholly left of the centre line
    ''' give 0.
    ''' </summary>
    Function rightoffset() As Double

        rightoffset = 0
        For Each runner As clsAutocadLine In linelist
            rightoffset = Math.Max(rightoffset, runner.x1)
            rightoffset = Math.Max(rightoffset, runner.x2)
        Next
    End Function

    ''' <summary>
    ''' Starts from 0, so the result is never positive; lines at offsets 5 to 12 give 0.
    ''' </summary>
    Function leftoffset() As Double
        leftoffset = 0
        For Each runner As clsAutocadLine In linelist
            leftoffset = Math.Min(leftoffset, runner.x1)
            leftoffset = Math.Min(leftoffset, runner.x2)
        Next
    End Function

    ''' <summary>
    ''' Both ends of every line become points, so a shared end appears twice. List.Sort then orders
    ''' the points by clsMerge0's own comparison.
    ''' </summary>
    Function returnLtoR() As List(Of clsMerge0)
        Dim apoint As clsMerge0
        returnLtoR = New List(Of clsMerge0)
        For Each runner As clsAutocadLine In linelist
            apoint = New clsMerge0
            apoint.offset = runner.x1
            apoint.level = runner.y1
            returnLtoR.Add(apoint)
            apoint = New clsMerge0
            apoint.offset = runner.x2
            apoint.level = runner.y2
            returnLtoR.Add(apoint)
        Next
        returnLtoR.Sort()
    End Function

    ''' <summary>
    ''' Same points as returnLtoR, in reverse order.
    ''' </summary>
    Function returnRtoL() As List(Of clsMerge0)
        returnRtoL = returnLtoR()
        returnRtoL.Reverse()
    End Function

    ''' <summary>
    ''' Adds the points to apoly in returnLtoR order; addtopolyRL adds them in the reverse order.
    ''' </summary>
    Public Sub addtopolyLR(apoly As clsPoly)
        Dim theseVertices = returnLtoR()
        For Each runner As clsMerge0 In theseVertices
            apoly.AddPointsUnstable(runner.offset, runner.level)
        Next
    End Sub

    Public Sub addtopolyRL(apoly As clsPoly)
        Dim theseVertices = returnRtoL()
        For Each runner As clsMerge0 In theseVertices
            apoly.AddPointsUnstable(runner.offset, runner.level)
        Next
    End Sub


End Class
