' Builds repeated cut or fill benches outward from the last computed point on one side of a
' cross-section, using a table of legs whose first entry is the face. makeString and breakString
' turn the settings and legs into a delimited string and back; the header and the leg list are
' separated by "\G#@". calculate first checks that the surface depth at the start lies within the
' start and end depths. It then builds each repetition leg by leg, runs face, bench-intercept and
' bench-depth checks that can trim, extend or abandon points, writes the kept points into calcs
' and returns the next GoTo target. Option Compare Text makes every option-name comparison here
' case-insensitive.
Option Compare Text

Imports System.Math
Imports System.Text
Imports torriRia.modStandardRoutines

Public Class clsDecTablebench
   Implements IDecisionCalcs

   Public _itemID As Integer                        'what follows is from original code - the preceding space is retained so I can easily find then in the source code then change them
   Public cboFaceGoTo As String
   Public cboFaceIntersectOptions As String
   Public cboBencDepthGoTo As String
   Public cboBenchEndDepthOptions As String
   Public txtDBenchEndDepth As Double
   Public cboFaceDepthGoTo As String
   Public cboFaceDepthOptions As String
   Public txtDFaceEndDepth As Double
   Public cboBenchIntersectGoTo As String
   Public cboBenchIntersectsOption As String
   Public cboSurface As String
   Public txtDStartDepth As Double
   Public txtDEndDepth As Double
   Public txtIRepeat As Integer
   Public txtscomment As String
   Public txtdBenchInterStrip As Double
   Public txtdBenchInterOffset As Double
   Public txtDFaceIntStrip As Double
   Public txtdFaceIntOffset As Double
   Public txtdBenchEndDepthOffset As Double
   Public txtdBenchDepthInterStrip As Double
   Public txtdBenchDepthInterOffset As Double
   Public txtdFaceDepthOffset As Double
   Public txtsFaceDepthInterStrip As String
   Public txtsFaceDepthInterOffset As String
   Public cboFinalGoTo As String
   Public txtDSurfaceOffset As Double                    'original code

   ''' <summary>
   ''' The legs in build order, outward from the start point; index 0 is the face, which gets the
   ''' cut or fill sign and the face checks.
   ''' </summary>
   Public tableList As List(Of clsBenchLegs)
   Public gridstring As String

   ''' <summary>
   ''' Reads the header fields by fixed position and rebuilds tableList from the legs part, so the
   ''' indices here must match the append order in makeString.
   ''' </summary>
   Public Sub breakString(param As String) Implements IDecisionCalcs.breakString

      Dim sa() As String

      ' st(0) holds the header fields and st(1), if present, holds the legs separated by "\#@".
      Dim st() As String = Split(param, "\G#@", -1, CompareMethod.Text)
      param = st(0)

      Dim words() As String = Split(param, "|", -1, CompareMethod.Text)
      ' Index 0 is skipped because makeString writes FID in that position.
      _itemID = Val(words(1))
      cboFaceGoTo = words(2)
      cboFaceIntersectOptions = words(3)
      cboBencDepthGoTo = words(4)
      cboBenchEndDepthOptions = words(5)
      txtDBenchEndDepth = Val(words(6))
      cboFaceDepthGoTo = words(7)
      cboFaceDepthOptions = words(8)
      txtDFaceEndDepth = Val(words(9))
      cboBenchIntersectGoTo = words(10)
      cboBenchIntersectsOption = words(11)
      cboSurface = words(12)
      txtDStartDepth = Val(words(13))
      txtDEndDepth = Val(words(14))
      txtIRepeat = Val(words(15))
      txtscomment = words(16)
      txtdBenchInterStrip = Val(words(17))
      txtdBenchInterOffset = Val(words(18))
      txtDFaceIntStrip = Val(words(19))
      txtdFaceIntOffset = Val(words(20))
      txtdBenchEndDepthOffset = Val(words(21))
      txtdBenchDepthInterStrip = Val(words(22))
      txtdBenchDepthInterOffset = Val(words(23))
      txtdFaceDepthOffset = Val(words(24))
      txtsFaceDepthInterStrip = words(25)
      txtsFaceDepthInterOffset = words(26)
      cboFinalGoTo = words(27)
      txtDSurfaceOffset = Val(words(28))            'original code

      ' Replaced before parsing, so an earlier call's legs are never kept.
      tableList = New List(Of clsBenchLegs)

      ' Any exception, such as a string with no "\G#@" part, is swallowed and leaves tableList
      ' empty.
      Try
         sa = Split(st(1), "\#@", -1, CompareMethod.Text)
         Dim lg As clsBenchLegs
         For Each ss As String In sa
            ' makegridstring ends every leg with "\#@", so the split gives a trailing blank entry,
            ' which is skipped here.
            If Trim(ss) <> "" Then
               lg = New clsBenchLegs
               lg.breakstring(ss)
               tableList.Add(lg)
            End If
         Next

      Catch ex As Exception
      End Try
   End Sub


   Public ReadOnly Property FID As String Implements IDecisionCalcs.FID
      Get
         Return "RDBench"
      End Get
   End Property

   Public Property itemID As Integer Implements IDecisionCalcs.itemID
      Get
         Return _itemID
      End Get
      Set(value As Integer)
         _itemID = value
      End Set
   End Property

   ''' <summary>
   ''' Two spaces per indent level, so an indent of 3 gives six spaces; zero or a negative indent
   ''' gives no prefix.
   ''' </summary>
   Public Function makeFormString(indent As Integer) As String Implements IDecisionCalcs.makeFormString
      Dim prefix As String = "", indentSize As Integer = 2
      If indent > 0 Then
         prefix = Space(indentSize * indent)
      End If

      Return prefix & "Bench  Surface " & cboSurface & "  Comment:- " & txtscomment

   End Function

   ''' <summary>
   ''' Writes FID and then every field in the order breakString reads them, followed by "\G#@" and
   ''' the leg strings.
   ''' </summary>
   Public Function makeString() As String Implements IDecisionCalcs.makeString
      Dim sb As New System.Text.StringBuilder

      appendItem(sb, FID)
      appendItem(sb, _itemID)
      appendItem(sb, cboFaceGoTo)
      appendItem(sb, cboFaceIntersectOptions)
      appendItem(sb, cboBencDepthGoTo)
      appendItem(sb, cboBenchEndDepthOptions)
      appendItem(sb, txtDBenchEndDepth)
      appendItem(sb, cboFaceDepthGoTo)
      appendItem(sb, cboFaceDepthOptions)
      appendItem(sb, txtDFaceEndDepth)
      appendItem(sb, cboBenchIntersectGoTo)
      appendItem(sb, cboBenchIntersectsOption)
      appendItem(sb, cboSurface)
      appendItem(sb, txtDStartDepth)
      appendItem(sb, txtDEndDepth)
      appendItem(sb, txtIRepeat)
      appendItem(sb, txtscomment)
      appendItem(sb, txtdBenchInterStrip)
      appendItem(sb, txtdBenchInterOffset)
      appendItem(sb, txtDFaceIntStrip)
      appendItem(sb, txtdFaceIntOffset)
      appendItem(sb, txtdBenchEndDepthOffset)
      appendItem(sb, txtdBenchDepthInterStrip)
      appendItem(sb, txtdBenchDepthInterOffset)
      appendItem(sb, txtdFaceDepthOffset)
      appendItem(sb, txtsFaceDepthInterStrip)
      appendItem(sb, txtsFaceDepthInterOffset)
      appendItem(sb, cboFinalGoTo)
      appendItem(sb, txtDSurfaceOffset)                    'original code

      Dim sg As String = sb.ToString & "\G#@"

      sg += makegridstring()

      Return sg
   End Function

   ''' <summary>
   ''' Handles both sides despite its name: d1 and c1 flip the direction of offsets for "L". Returns
   ''' "END" when calcs has no room on that side, "" when the start depth test fails, and otherwise
   ''' a GoTo target, which defaults to cboFinalGoTo.
   ''' </summary>
   Public Function rightCalculate(section As clsSection2, iscut As Boolean, side As String, labelsTable As Dictionary(Of String, clsLabelNo),
                                  computedpoints As List(Of sectionTYPEQZ), calcs() As sectionTYPEQZ,
                                  ByRef leftcounter As Integer, ByRef rightcounter As Integer, surfaceNo As Integer,
                                  alignmentNo As Integer, lookup As clsDecTableLookups1) As String

      Dim j As Integer

      Dim d2 As Double, d3 As Double, ccode As String
      Dim c1 As Integer = 1
      Dim bspacing As Double = 1000
      Dim du As Double, bu As Double, sLevel As Double
      Dim x0 As Double, y0 As Double, x1 As Double, y1 As Double
      Dim bOffset As Double, bLevel As Double

      Dim start_offset As Double, start_level As Double
      ' Gets the offset and level from which the first leg starts, using calcs, the counters and
      ' side.
      lastoffsetAndLevel(calcs, leftcounter, rightcounter, side, start_offset, start_level)

      Dim d1 As Double

      If side = "L" Then
         d1 = -1.0
         c1 = -1
         If leftcounter = 1 Then Return "END"
      Else
         d1 = 1.0
         c1 = 1
         If rightcounter = UBound(calcs) Then Return "END"
      End If

      Dim cs As sectionTYPEQZ

      Dim surface_section As clsSection1
      ' With a negative lookup mode, a named surface is only a level, so it is modelled as a flat
      ' two-point section from offset -1000 to 1000. Otherwise the named section is fetched, and
      ' the existing surface is used if the lookup fails.
      If lookup.mode < 0 Then
         If Trim(cboSurface) = "" Or cboSurface = "Default" Then
            surface_section = section.existing
         Else
            Dim dx, dy As Double
            lookup.returnSUrface(cboSurface, dx, dy, iscut)

            surface_section = New clsSection1
            cs = New sectionTYPEQZ()
            sectCheck(138) = 1
            cs.setOffsetAndLevel(-1000, dy)
            surface_section.addPoint(cs)                 'default is horizontal surface - 1000 to left and right with given level
            cs = New sectionTYPEQZ()
            sectCheck(139) = 1
            cs.setOffsetAndLevel(1000, dy)
            surface_section.addPoint(cs)

         End If

      Else
         If Trim(cboSurface) = "" Or cboSurface = "Default" Then
            surface_section = section.existing
         Else
            If lookup.returnSection(cboSurface, surface_section, iscut) = False Then
               surface_section = section.existing
            End If
         End If
      End If

      Dim alg As clsSection1 = surface_section          'not a good name but it allows the rest of the code to stay the same

      ' The surface is sampled txtDSurfaceOffset outward from the start, so a value of 2 on the
      ' left samples at start_offset - 2.
      Dim s1 As Double = start_offset + txtDSurfaceOffset * d1

      If alg.FindLevelOnSection(s1, bu, j) Then
         Dim c0 As Double = bu
         ' Depth is positive when the surface is on the cut or fill side of the start. For a cut
         ' with start level 100 and surface 104.5, du is 4.5, which passes a 0 to 10 range.
         If iscut Then
            du = c0 - start_level
         Else
            du = start_level - c0
         End If
         If inBetweenWithTolerance(du, txtDStartDepth, txtDEndDepth, 0.001) = False Then
            Return ""
         End If
      Else
         Return ""
      End If

      Dim bm As Double
      ' bm makes the face rise in cut and fall in fill. Only leg 0 uses it, and later legs take
      ' their sign from their own height or slope.
      If iscut Then bm = 1.0 Else bm = -1.0

      Dim repeater As Boolean = False
      Dim r1 As Integer
      ' A repeat count of 0 means keep repeating, up to 200 times, and it also switches on default
      ' intercept options below.
      If txtIRepeat = 0 Then
         r1 = 200
         repeater = True
      Else
         r1 = txtIRepeat
      End If

      Dim st As String = cboFinalGoTo
      Dim reflist As New List(Of clsBenchPoint1)
      Dim point1 As New clsBenchPoint1
      Dim bs As clsBenchSettings
      ' Each repetition starts a new point list in reflist. start_offset and start_level are not
      ' reset, so each repetition begins where the last leg of the previous one ended.
      For k As Integer = 1 To r1

         ' x0 and y0 keep the start of this repetition's face, for the face-extension options.
         x0 = start_offset
         y0 = start_level
         point1 = New clsBenchPoint1
         reflist.Add(point1)

         For n As Integer = 0 To tableList.Count - 1
            ' A leg's end is its width outward from the current point. Its rise is either the
            ' given height or width divided by slope. For example, width 2 and slope 0.5 give a
            ' rise of 4, and a slope under 0.00001 is treated as flat.
            bOffset = start_offset + tableList(n).width * d1
            Dim bf As Double
            If n = 0 Then
               bf = bm
            Else
               bf = 1.0
            End If
            If tableList(n).useHt = catpture.legHt Then
               bLevel = start_level + bf * tableList(n).height                   'this is ok for cut but probably needs checking for cut and fill
            ElseIf Abs(tableList(n).slope) > 0.00001 Then
               bLevel = start_level + bf * tableList(n).width / tableList(n).slope
            Else
               bLevel = start_level
            End If

            '******************************************
            Dim point As New clsBenchPoint0
            With point
               .offset = bOffset
               .level = bLevel
               .deslabel = tableList(n).code
               .plot = tableList(n).plotflag
            End With
            point1.pts.Add(point)

            '#####################################
            If n = 0 Then
               ' Face intercept test: if the face segment crosses the surface, the chosen option
               ' decides the result. Every matching option jumps to endO, skipping the remaining
               ' legs and repetitions.
               If Trim(cboFaceIntersectOptions) <> "" Or txtIRepeat = 0 Then

                  bs = New clsBenchSettings
                  With bs
                     .cboGoTo = cboFaceGoTo
                     .theOption = cboFaceIntersectOptions
                     .IntersectOffset = txtdFaceIntOffset
                     .IntersectStrip = txtDFaceIntStrip
                     ' With repeat 0 and no option chosen, the face is cut back to the surface.
                     If txtIRepeat = 0 And Trim(.theOption) = "" Then .theOption = "Accept Intercept"
                  End With
                  If alg.intersect(c1, start_offset, start_level, bOffset, bLevel, x1, y1, bs.IntersectOffset, bs.IntersectStrip) Then
                     Select Case bs.theOption
                        Case "Accept Face"
                           st = bs.cboGoTo
                           GoTo endO
                        Case "Accept Intercept"
                           With point
                              .offset = x1
                              .level = y1
                           End With
                           st = bs.cboGoTo
                           GoTo endO
                        Case "Abandon Face"
                           ' The face point is always the last entry at this stage, since it is
                           ' the first point of this repetition.
                           point1.pts.RemoveAt(point1.pts.Count - 1)            'so remove the last entry in pts, ie remove point
                           st = bs.cboGoTo
                           GoTo endO
                        ' Discards every repetition built so far, including earlier ones.
                        Case "Abandon All" : reflist = New List(Of clsBenchPoint1) : st = bs.cboGoTo : GoTo endO
                     End Select              'end of bs.theoption
                  End If
               End If
               '&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&

               If Trim(cboFaceDepthOptions) <> "" Then

                  bs = New clsBenchSettings
                  With bs
                     .cboGoTo = cboFaceDepthGoTo
                     .theOption = cboFaceDepthOptions
                     .IntersectOffset = Val(txtsFaceDepthInterOffset)
                     .IntersectStrip = Val(txtsFaceDepthInterStrip)
                     .depthTest = txtDFaceEndDepth
                     .depthOffset = txtdFaceDepthOffset
                  End With

                  If alg.FindLevelOnSection(bOffset + bs.depthOffset * d1, bu, j) Then
                     If iscut Then du = bu - bLevel Else du = bLevel - bu
                     Dim du1, du2 As Double
                     ' The test range runs between zero and depthTest in whichever direction
                     ' depthTest points. For example, -2 gives -2 to 0, and 3 gives 0 to 3.
                     If bs.depthTest < 0 Then du1 = bs.depthTest : du2 = 0 Else du1 = 0 : du2 = bs.depthTest
                     If inBetweenWithTolerance(du, du1, du2, 0.001) Then
                        Select Case bs.theOption
                           Case "Accept Face" : st = bs.cboGoTo : GoTo endO
                           Case "Abandon Face" : point1.pts.RemoveAt(point1.pts.Count - 1) : st = bs.cboGoTo : GoTo endO
                           Case "Abandon All" : reflist = New List(Of clsBenchPoint1) : st = bs.cboGoTo : GoTo endO
                           ' Extends the face line out to a distance of bspacing and looks for its
                           ' crossing with the surface. If none is found, no Case exits, so
                           ' building continues with the next leg.
                           Case "Intercept"
                              ' the following copied from 'surface depth decision table
                              d2 = bspacing
                              myUtility.RoadPtsInterpolate(start_offset, start_level, bOffset, bLevel, d2, d3) 'calculate point at d2 distance along a line specified by start_offset, start_level, and bOffset, bLevel
                              If alg.intersect(c1, start_offset, start_level, d2, d3, x1, y1, bs.IntersectOffset, bs.IntersectStrip) Then
                                 With point
                                    .offset = x1
                                    .level = y1
                                 End With
                                 st = bs.cboGoTo
                                 GoTo endO

                              End If
                        End Select
                     End If
                  End If
               End If

            End If '***********************************************

            ' The next leg starts from this leg's computed end, not from any intercept.
            start_offset = bOffset
            start_level = bLevel
         Next

         ' Skips the bench checks, which need at least one segment. The later code also reads
         ' pts(Count - 2).
         If point1.pts.Count < 2 Then GoTo end1               'not enough points to process - so continue loop

         '#####################################
         If Trim(cboBenchIntersectsOption) <> "" Or txtIRepeat = 0 And cboBenchIntersectsOption <> "Ignore Intercept" Then

            bs = New clsBenchSettings
            With bs
               .cboGoTo = cboBenchIntersectGoTo
               .theOption = cboBenchIntersectsOption
               .IntersectOffset = txtdBenchInterOffset
               .IntersectStrip = txtdBenchInterStrip
               If txtIRepeat = 0 And Trim(.theOption) = "" Then .theOption = "Stop at Bench Intercept"
            End With

            Dim flag As Boolean = False
            Dim iz As Integer
            ' Searches segments from the outermost inward and stops at the first one that crosses
            ' the surface, leaving iz on that segment's outer point.
            For iz = point1.pts.Count - 1 To 1 Step -1
               If alg.intersect(c1, point1.pts(iz).offset, point1.pts(iz).level, point1.pts(iz - 1).offset, point1.pts(iz - 1).level, x1, y1, bs.IntersectOffset, bs.IntersectStrip) Then
                  flag = True
                  Exit For
               End If
            Next

            If flag Then
               Select Case bs.theOption
                  Case "Accept Bench"
                     st = bs.cboGoTo
                     ' Exit For here leaves the repetition loop, since the segment loop has
                     ' already ended, so the points are kept and writing starts at endO.
                     Exit For

                  Case "Stop at Bench Intercept"       'user defined option
                     With point1.pts(iz)
                        .offset = x1
                        .level = y1
                     End With
                     ' Moves the outer point of the crossing segment onto the surface and drops
                     ' every point beyond it. With four points and a crossing on segment 2 to 1,
                     ' iz is 2 and one point is removed.
                     Dim di As Integer = point1.pts.Count - 1 - iz
                     If di > 0 Then
                        point1.pts.RemoveRange(iz + 1, di)
                     End If

                     st = bs.cboGoTo
                     Exit For
                  ' The face point is extended along the face line from x0,y0. If that line meets
                  ' the surface, only the face is kept, ending at the intercept; otherwise its
                  ' saved coordinates are put back and the Select ends without leaving the loop.
                  Case "Intercept Using Face"
                     'find intersection of face and first slope of bench and use that face intersection for bench

                     Dim facePt As clsBenchPoint0 = point1.pts(0)
                     With facePt
                        savexy(facePt, d2, d3)
                        myUtility.RoadPtsInterpolate(x0, y0, .offset, .level, bspacing, sLevel)
                        ' The interpolated offset is read back out of bspacing, so bspacing no
                        ' longer holds 1000 after this call.
                        .offset = bspacing
                        .level = sLevel

                        If alg.intersect(c1, x0, y0, .offset, .level, x1, y1, bs.IntersectOffset, bs.IntersectStrip) Then
                           point1.pts.Clear()
                           point1.pts.Add(facePt)
                           .offset = x1
                           .level = y1
                           st = bs.cboGoTo
                           Exit For
                        End If
                        restorexy(facePt, d2, d3)
                     End With

                  Case "Abandon"    'user defined option
                     point1.pts.Clear()
                     st = bs.cboGoTo
                     Exit For

                  Case "Abandon All"  'user defined option
                     reflist = New List(Of clsBenchPoint1)
                     st = bs.cboGoTo
                     Exit For
               End Select
            End If
         End If

         '#######################
         If Trim(cboBenchEndDepthOptions) <> "" Then

            bs = New clsBenchSettings
            With bs
               .cboGoTo = cboBencDepthGoTo
               .theOption = cboBenchEndDepthOptions
               .IntersectOffset = txtdBenchDepthInterOffset
               .IntersectStrip = txtdBenchDepthInterStrip
               .depthTest = txtDBenchEndDepth
               .depthOffset = txtdBenchEndDepthOffset
            End With

            If alg.FindLevelOnSection(bOffset + bs.depthOffset * d1, bu, j) Then
               If iscut Then du = bu - bLevel Else du = bLevel - bu
               Dim du1, du2 As Double
               If bs.depthTest < 0 Then du1 = bs.depthTest : du2 = 0 Else du1 = 0 : du2 = bs.depthTest
               If inBetweenWithTolerance(du, du1, du2, 0.001) Then
                  ' Selects on the field itself, which holds the same text as bs.theOption.
                  Select Case cboBenchEndDepthOptions
                     Case "Accept"
                        st = bs.cboGoTo
                        Exit For

                     ' Keeps only the face point of this repetition.
                     Case "Delete Bench and Keep Face"  'user defined option
                        Dim a = point1.pts(0)
                        point1.pts.Clear()
                        point1.pts.Add(a)
                        st = bs.cboGoTo
                        Exit For
                     Case "Delete Bench and Intercept Face"  'user defined option
                        Dim facePt As clsBenchPoint0 = point1.pts(0)
                        With facePt
                           savexy(facePt, d2, d3)
                           ' Reset because an earlier interpolation may have left an offset in
                           ' bspacing instead of the 1000 distance.
                           bspacing = 1000
                           myUtility.RoadPtsInterpolate(x0, y0, .offset, .level, bspacing, sLevel)
                           If alg.intersect(c1, x0, y0, bspacing, sLevel, x1, y1, bs.IntersectOffset, bs.IntersectStrip) Then
                              point1.pts.Clear()
                              point1.pts.Add(facePt)

                              .offset = x1
                              .level = y1

                              st = bs.cboGoTo
                              Exit For
                           End If
                           restorexy(facePt, d2, d3)
                        End With

                     ' Extends the last segment to bspacing from its inner point and moves the
                     ' outer point to the surface crossing, or restores it if none is found. Both
                     ' branches end the repetitions.
                     Case "Intercept Bench using Last Slope" 'for last point - search along last slope from point1.pts(point1.pts.Count -2) for length of slope
                        With point1.pts(point1.pts.Count - 1)
                           With point1.pts(point1.pts.Count - 2)
                              savexy(point1.pts(point1.pts.Count - 1), d2, d3)

                              myUtility.RoadPtsInterpolate(point1.pts(point1.pts.Count - 2).offset, point1.pts(point1.pts.Count - 2).level, point1.pts(point1.pts.Count - 1).offset, point1.pts(point1.pts.Count - 1).level, bspacing, sLevel)
                              point1.pts(point1.pts.Count - 1).offset = bspacing
                              point1.pts(point1.pts.Count - 1).level = sLevel
                              If alg.intersect(c1, point1.pts(point1.pts.Count - 2).offset, point1.pts(point1.pts.Count - 2).level,
                                               point1.pts(point1.pts.Count - 1).offset, point1.pts(point1.pts.Count - 1).level, x1, y1, bs.IntersectOffset, bs.IntersectStrip) Then
                                 point1.pts(point1.pts.Count - 1).offset = x1
                                 point1.pts(point1.pts.Count - 1).level = y1
                                 st = bs.cboGoTo
                                 Exit For
                              Else
                                 restorexy(point1.pts(point1.pts.Count - 1), d2, d3)
                                 st = bs.cboGoTo
                                 Exit For
                              End If

                           End With
                        End With
                     ' Empties only the newest repetition; the repetitions before it stay in
                     ' reflist.
                     Case "Abandon"    'user defined option
                        Dim point2 As New clsBenchPoint1
                        reflist(reflist.Count - 1) = point2
                        st = bs.cboGoTo
                        Exit For

                     Case "Abandon All"  'user defined option
                        reflist = New List(Of clsBenchPoint1)
                        st = bs.cboGoTo
                        Exit For

                  End Select
               End If
            End If
         End If


' When no check ends the loop, building continues with the next repetition until r1 is reached.
end1:
      Next

' Copies the kept points into calcs in order, repetition by repetition and leg by leg. Each point
' is labelled with the side letter plus the leg's code.
endO:
      Select Case side
         Case "L"
            For Each point1 In reflist
               For Each pt As clsBenchPoint0 In point1.pts
                  ' Left points fill downward from leftcounter - 1, and index 1 is the lowest
                  ' written. Exit Select leaves both loops once it is reached, dropping the
                  ' remaining points.
                  If leftcounter = 1 Then Exit Select
                  leftcounter -= 1
                  calcs(leftcounter) = New sectionTYPEQZ
                  sectCheck(140) = 1
                  With calcs(leftcounter)
                     .offsetQZ = pt.offset
                     .levelQZ = pt.level
                     .Plot = pt.plot
                     .colour = _itemID
                  End With
                  ccode = "L" & pt.deslabel
                  addcode(labelsTable, ccode, calcs(leftcounter))
               Next
            Next
         Case "R"
            For Each point1 In reflist
               For Each pt As clsBenchPoint0 In point1.pts
                  ' Right points fill upward, and writing stops once rightcounter reaches the last
                  ' index of calcs.
                  If rightcounter = UBound(calcs) Then Exit Select
                  rightcounter += 1
                  calcs(rightcounter) = New sectionTYPEQZ
                  sectCheck(141) = 1
                  With calcs(rightcounter)
                     .offsetQZ = pt.offset
                     .levelQZ = pt.level
                     .Plot = pt.plot
                     .colour = _itemID
                  End With
                  ccode = "R" & pt.deslabel
                  addcode(labelsTable, ccode, calcs(rightcounter))
               Next
            Next
      End Select

      Return st

   End Function

   ''' <summary>
   ''' Keeps a point's coordinates in the caller's variables, so a trial change can be undone with
   ''' restorexy when no intercept is found.
   ''' </summary>
   Private Sub savexy(pt As clsBenchPoint0, ByRef x As Double, ByRef y As Double)
      x = pt.offset : y = pt.level
   End Sub

   Private Sub restorexy(pt As clsBenchPoint0, x As Double, y As Double)
      pt.offset = x : pt.level = y
   End Sub

   ''' <summary>
   ''' Passes every argument straight to rightCalculate.
   ''' </summary>
   Public Function calculate(section As clsSection2, iscut As Boolean, side As String, labelsTable As Dictionary(Of String, clsLabelNo),
               computedpoints As List(Of sectionTYPEQZ), calcs() As sectionTYPEQZ, ByRef leftcounter As Integer, ByRef rightcounter As Integer,
               surfaceNo As Integer, alignmentNo As Integer, lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate

      Return rightCalculate(section, iscut, side, labelsTable, computedpoints, calcs, leftcounter, rightcounter, surfaceNo, alignmentNo, lookup)

   End Function

   ''' <summary>
   ''' Keeps tableList non-null so makegridstring works even before breakString has run.
   ''' </summary>
   Public Sub New()
      tableList = New List(Of clsBenchLegs)
   End Sub

   ''' <summary>
   ''' Each leg string is followed by "\#@", trailing separator included, which is the form
   ''' breakString expects.
   ''' </summary>
   Public Function makegridstring() As String
      Dim s As String = ""

      Dim st As String
      For Each p1 As clsBenchLegs In tableList
         st = p1.makeString()
         s += st & "\#@"
      Next
      Return s

   End Function

   ''' <summary>
   ''' One check's settings: the option name, the GoTo target to return, the intersect offset and
   ''' strip passed to intersect, and the depth range and sample offset.
   ''' </summary>
   Private Class clsBenchSettings
      Public theOption As String
      Public IntersectOffset As Double
      Public IntersectStrip As Double
      Public depthTest As Double
      Public cboGoTo As String
      Public depthOffset As Double
   End Class

   ''' <summary>
   ''' The points produced by one repetition, held in the order they are written to calcs.
   ''' </summary>
   Private Class clsBenchPoint1
      Public pts As New List(Of clsBenchPoint0)
   End Class

   ''' <summary>
   ''' One computed point, holding its position, the label code used for labelsTable and its plot
   ''' flag.
   ''' </summary>
   Private Class clsBenchPoint0
      Public offset As Double
      Public level As Double
      Public deslabel As String
      Public plot As String
      Public ismarker As Boolean
   End Class
End Class
