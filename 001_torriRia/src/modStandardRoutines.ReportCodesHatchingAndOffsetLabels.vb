' Holds helpers for daylight and complex batter settings, cross-section lookup, number formatting,
' hatching and profile labels. Paired converters translate between stored codes such as "0" and
' "1" and the text shown for daylight options, and the print routines write setting descriptions
' as report lines into a List(Of String) through printLine1. fFindLevelOnRoad and findCODE read
' 1-based sectionTYPEQZ arrays by offset or by label, while SortDouble, tagSwapDouble and the
' searchOffset overloads sort and search arrays and lists. readTextBoxDouble and myformat share
' the -1.0E+30 no-data value, so a blank box reads as that value and formats back to an empty
' string. addHatchPaper builds associative hatches, and plotandcrank draws offset labels along a
' profile band and hands each group to a cranking collector. Option Compare Text makes the string
' Select Case and = comparisons in this file case-insensitive, so the UCase calls do not change
' which branch is taken.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports RoadsDrainsCommunicator.clsAutocadEntityReturn
Imports BricscadDb
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

Partial Public Module modStandardRoutines
    ''' <summary>
    ''' Turns a stored Yes/No code into display text: "0" gives "Yes", "1" gives "No", and any other
    ''' input, including an empty string, falls back to "Yes". ReplaceWithNumberYesNo is the reverse
    ''' mapping, so "Yes" and "No" round-trip to the same codes.
    ''' </summary>
    Public Function dayLightTextForNumYesNo(ByRef aVar As String) As String
        Select Case Trim(UCase(aVar))
            Case "0"
                dayLightTextForNumYesNo = "Yes"
            Case "1"
                dayLightTextForNumYesNo = "No"
            Case Else
                dayLightTextForNumYesNo = "Yes"
        End Select
    End Function
    ''' <summary>
    ''' "1" is Circular and "2" Parabolic, while "0" and every unrecognised code return ts(85).t.
    ''' ReplaceWithNumberRoundType maps ts(85).U back to "0", so those values round-trip.
    ''' </summary>
    Public Function dayLightTextForNumRoundType(ByRef aVar As String) As String
        Select Case Trim(UCase(aVar))
            Case "0"
                dayLightTextForNumRoundType = ts(85).t
            Case "1"
                dayLightTextForNumRoundType = "Circular"
            Case "2"
                dayLightTextForNumRoundType = "Parabolic"
            Case Else
                dayLightTextForNumRoundType = ts(85).t
        End Select
    End Function
    ''' <summary>
    ''' "0" and any unknown code read as Length and "1" as Radius; ReplaceWithNumberRadiusOrLength
    ''' is the reverse.
    ''' </summary>
    Public Function dayLightTextForNumRadiusOrLength(ByRef aVar As String) As String
        Select Case Trim(UCase(aVar))
            Case "0"
                dayLightTextForNumRadiusOrLength = "Length"
            Case "1"
                dayLightTextForNumRadiusOrLength = "Radius"
            Case Else
                dayLightTextForNumRadiusOrLength = "Length"
        End Select
    End Function
    ''' <summary>
    ''' Codes 0 to 3 map to All links, Daylight Links, Fill Links Only and ts(85).t; anything else
    ''' also returns ts(85).t. Because the reverse function turns that text into "3", an unknown
    ''' code such as "7" reads back as "3", not "7".
    ''' </summary>
    Public Function dayLightTextForNumLinkSelection(ByRef aVar As String) As String
        Select Case UCase(Trim(aVar))
            Case "0"
                dayLightTextForNumLinkSelection = "All links"
            Case "1"
                dayLightTextForNumLinkSelection = "Daylight Links"
            Case "2"
                dayLightTextForNumLinkSelection = "Fill Links Only"
            Case "3"
                dayLightTextForNumLinkSelection = ts(85).t
            Case Else
                dayLightTextForNumLinkSelection = ts(85).t
        End Select
    End Function
    ''' <summary>
    ''' Reverse of dayLightTextForNumYesNo; text is matched after trimming, and unknown text such as
    ''' "Maybe" is stored as "0", the Yes code.
    ''' </summary>
    Public Function ReplaceWithNumberYesNo(ByRef aVar As String) As String
        Select Case Trim(UCase(aVar))
            Case "YES"
                ReplaceWithNumberYesNo = "0"
            Case "NO"
                ReplaceWithNumberYesNo = "1"
            Case Else
                ReplaceWithNumberYesNo = "0"
        End Select
    End Function
    ''' <summary>
    ''' Reverse of dayLightTextForNumRoundType; unknown text is stored as "0", the same code as the
    ''' ts(85).U entry.
    ''' </summary>
    Public Function ReplaceWithNumberRoundType(ByRef aVar As String) As String
        Select Case Trim(UCase(aVar))
            Case ts(85).U
                ReplaceWithNumberRoundType = "0"
            Case "CIRCULAR"
                ReplaceWithNumberRoundType = "1"
            Case "PARABOLIC"
                ReplaceWithNumberRoundType = "2"
            Case Else
                ReplaceWithNumberRoundType = "0"
        End Select
    End Function
    ''' <summary>
    ''' Reverse of dayLightTextForNumRadiusOrLength; unknown text is stored as "0", which reads back
    ''' as Length.
    ''' </summary>
    Public Function ReplaceWithNumberRadiusOrLength(ByRef aVar As String) As String
        Select Case Trim(UCase(aVar))
            Case "LENGTH"
                ReplaceWithNumberRadiusOrLength = "0"
            Case "RADIUS"
                ReplaceWithNumberRadiusOrLength = "1"
            Case Else
                ReplaceWithNumberRadiusOrLength = "0"
        End Select
    End Function
    ''' <summary>
    ''' The text must match a display string exactly apart from case and outer spaces; anything else
    ''' is stored as "0", which reads back as All links.
    ''' </summary>
    Public Function ReplaceWithNumberLinkSelection(ByRef aVar As String) As String
        Select Case UCase(Trim(aVar))
            Case "ALL LINKS"
                ReplaceWithNumberLinkSelection = "0"
            Case "DAYLIGHT LINKS"
                ReplaceWithNumberLinkSelection = "1"
            Case "FILL LINKS ONLY"
                ReplaceWithNumberLinkSelection = "2"
            Case ts(85).U
                ReplaceWithNumberLinkSelection = "3"
            Case Else
                ReplaceWithNumberLinkSelection = "0"
        End Select
    End Function
    ''' <summary>
    ''' Writes one report line naming which two of width, height and slope the complex batter uses;
    ''' the text comes from gettext with the given number and English fallback, and an unlisted enum
    ''' value writes nothing.
    ''' </summary>
    Public Sub printComplexBatWHSEnum(ByRef number As ComplexBatWHSEnum, ByRef fnum As List(Of String))
        Select Case number
            Case ComplexBatWHSEnum.WidthHeight
                Dim st As String = gettext(7955, "Use Width & Height")
                printLine1(fnum, st)
            Case ComplexBatWHSEnum.HeightSlope
                Dim st As String = gettext(7956, "Use Height & Slope")
                printLine1(fnum, st)
            Case ComplexBatWHSEnum.WidthSlope
                Dim st As String = gettext(7957, "Use Width & Slope")
                printLine1(fnum, st)
        End Select
    End Sub
    ''' <summary>
    ''' Same pattern for the continue option: one line for each listed value, nothing otherwise.
    ''' </summary>
    Public Sub printComplexBatContinueEnum(ByRef number As ComplexBatContinueEnum, ByRef fnum As List(Of String))
        Select Case number
            Case ComplexBatContinueEnum.startOver
                Dim st As String = gettext(7958, "Continue Option Start Over")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.NextSection
                Dim st As String = gettext(7959, "Continue Option Next Section")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.nextCheck
                Dim st As String = gettext(7960, "Continue Option Next Check")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.gotoLabel
                Dim st As String = gettext(7961, "Continue Option Goto Label")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.RecheckCutFill
                printLine1(fnum, "Continue Option Recheck Cut/Fill")
            Case ComplexBatContinueEnum.endThisBatter
                Dim st As String = gettext(7962, "Continue Option End Batter")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.errorinlabel
                Dim st As String = gettext(7963, "Continue Option Error in Label")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.tooManyBatters
                Dim st As String = gettext(7964, "Continue Option Too mnay batters")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.designOutsideExisting
                Dim st As String = gettext(7965, "Continue Option Design Outside Existing")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.gotoAgain
                Dim st As String = gettext(7966, "Continue Option Goto again")
                printLine1(fnum, st)
            Case ComplexBatContinueEnum.gotoNextLine
                Dim st As String = gettext(7967, "Continue Option Next Line")
                printLine1(fnum, st)
        End Select
    End Sub
    ''' <summary>
    ''' Looks up the level at offset on a cross-section whose points sit in indices 1 to UBound,
    ''' with offsets ascending; index 0 is never read. level is left unchanged when the result is
    ''' False. offsetHere receives the index of the matched point or, for an interpolated offset,
    ''' the end of the interval nearer zero offset when both ends lie on the same side of zero.
    ''' </summary>
    Public Function fFindLevelOnRoad(ByRef sections() As sectionTYPEQZ, ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean
        'find level on road for a given offset
        Dim p As Integer
        Dim p2 As Integer
        Dim k As Integer
        'get number of points
        p = UBound(sections)
        'initialise
        fFindLevelOnRoad = False
        ' Zeroed first so that every False return leaves offsetHere at 0.
        offsetHere = 0
        'check number of points
        p2 = p
        ' An array holding only index 0 has no points, so the lookup fails.
        If p2 = 0 Then
            Exit Function
        End If
        'check top RH point
        If offset + 0.0001 < sections(1).offsetQZ Then
            Exit Function
        End If
        If offset - 0.0001 > sections(p2).offsetQZ Then
            Exit Function
        End If
        'go down table to find interpolation interval
        For k = 1 To p2 - 1
            ' A point within 0.0001 of the offset is used directly, so there is no interpolation
            ' at a vertex.
            If System.Math.Abs(offset - sections(k).offsetQZ) < 0.0001 Then
                'HERE WE HAVE ONE OF THE POINTS
                level = sections(k).levelQZ
                fFindLevelOnRoad = True
                offsetHere = k
                Exit Function
            End If
            ' The strict tests leave offsets equal to a vertex to the match above on this or the
            ' next pass. Example: offsets -5, 0, 5 with levels 10, 11, 12 and offset 2.5 give k =
            ' 2, a level interpolated between 11 and 12 by RoadPtsInterpolate, and offsetHere = 2;
            ' offset -2.5 gives k = 1 and offsetHere = 2, the zero point in both cases.
            If (sections(k).offsetQZ < offset And sections(k + 1).offsetQZ > offset) Then
                'HERE WE HAVE FOUND THE INTERPOLATION INTERVAL
                myUtility.RoadPtsInterpolate(sections(k).offsetQZ, sections(k).levelQZ, sections(k + 1).offsetQZ, sections(k + 1).levelQZ, offset, level)
                fFindLevelOnRoad = True
                If offset > 0 Then
                    'go to the right of this point
                    offsetHere = k
                Else
                    'go to the left of this point
                    offsetHere = k + 1
                End If
                Exit Function
            End If
        Next k
        'check bottom LH point
        If System.Math.Abs(offset - sections(p2).offsetQZ) < 0.0001 Then
            level = sections(p2).levelQZ
            fFindLevelOnRoad = True
            offsetHere = p2
        Else
            'ERROR - even bottom point not matched
        End If
    End Function
    ''' <summary>
    ''' Scans xsect from index 1, skipping index 0, and stops at the first point whose desLabelQZ
    ''' equals code regardless of case, so with duplicate labels the leftmost wins. On a miss,
    ''' offset, level and position keep whatever the caller passed in.
    ''' </summary>
    Public Function findCODE(ByVal code As String, ByVal xsect() As sectionTYPEQZ, ByRef position As Integer, ByRef offset As Double, ByRef level As Double) As Boolean
        'routine to put the offset and level of the next point with the word code in
        'the label of the current section points, back in offset, level
        'and return TRUE of FALSE depending on whether the code was found or not
        Dim p As Integer
        Dim k As Integer
        Dim l$
        l$ = UCase(code)
        p = UBound(xsect)
        For k = 1 To p
            If l$ = UCase(xsect(k).desLabelQZ) Then
                offset = xsect(k).offsetQZ
                level = xsect(k).levelQZ
                findCODE = True
                position = k
                Exit Function
            End If
        Next k
        findCODE = False
    End Function
    ''' <summary>
    ''' Sorts SortArray(minRow..MaxRow) ascending in place. The gap s starts at half the range and
    ''' halves each round, and passes swap elements s apart when they are out of order. Example: 5,
    ''' 3, 1, 4, 2 in 1..5 becomes 1, 3, 2, 4, 5 with gap 2, then 1, 2, 3, 4, 5 with gap 1.
    ''' </summary>
    Public Sub SortDouble(ByRef SortArray() As Double, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
        'modified to take in a start index version called minRow
        '***Revision Thursday, August 01, 2002 3:29:53 PM***
        '*************************************************
        ' Program Shell Sort by Distance algorithm.
        ' Param, SortArray : pass array for be sort
        ' Param, MaxRow : max row for SortArray
        '*************************************************
        Dim i As Integer
        Dim TmpVar As Double
        Dim j As Integer
        Dim s As Integer

        s = (MaxRow - minRow + 1) \ 2
        ' Integer halving brings s from 1 to 0, which ends the sort after the gap-1 round.
        While s > 0
            Dim limit As Integer = MaxRow - s
            ' j records the index of the last swap in a pass, so the next pass scans only up to j
            ' - s. A pass with no swap leaves j at 0 and ends the work for this gap.
            Do
                j = 0
                For i = minRow To limit
                    If SortArray(i) > SortArray(i + s) Then
                        TmpVar = SortArray(i)
                        SortArray(i) = SortArray(i + s)
                        SortArray(i + s) = TmpVar
                        j = i
                    End If
                Next i
                limit = j - s
            Loop Until j = 0
            s = s \ 2
        End While
    End Sub
    ''' <summary>
    ''' Writes tempStr only when fnum exists and printFlag is True; noCR selects print1 instead of
    ''' printLine1.
    ''' </summary>
    Public Sub pF(ByRef fnum As List(Of String), ByRef printFlag As Boolean, ByRef tempStr As String, Optional ByRef noCR As Boolean = False)
        If fnum Is Nothing Then Exit Sub
        If printFlag = False Then Exit Sub
        If noCR Then
            print1(fnum, tempStr$)
        Else
            printLine1(fnum, tempStr$)
        End If
    End Sub
    ''' <summary>
    ''' Position j of the result takes values(tagArray(j).tag). Filling starts at 1, so position 0
    ''' and any position beyond UBound(tagArray) end as 0. Example: tags 3, 1, 2 on values (x, 10,
    ''' 20, 30) give (0, 30, 10, 20). Every tag must be a valid index of values, and
    ''' UBound(tagArray) must not exceed UBound(values).
    ''' </summary>
    Public Sub tagSwapDouble(ByRef tagArray() As modStructFromRoads.tagSORTDoubleType, ByRef values() As Double)
        'this sub will resort a double using the tag array
        'created at the sorting routine qsort5
        Dim j As Integer
        Dim tempa(UBound(values)) As Double
        For j = 1 To UBound(tagArray)
            tempa(j) = values(tagArray(j).tag)
        Next
        ' Reading from values while writing into tempa keeps the source order intact during the
        ' loop; values is then replaced as a whole.
        values = VB6.CopyArray(tempa)
    End Sub
    ''' <summary>
    ''' Zero prints No and any other number prints Yes. This is the opposite of the daylight Yes/No
    ''' string code, where "0" means Yes.
    ''' </summary>
    Public Sub printYesNo(ByRef num As Integer, ByRef fnum As List(Of String))
        If num = 0 Then
            printLine1(fnum, "No")
        Else
            printLine1(fnum, "Yes")
        End If
    End Sub
    ''' <summary>
    ''' One report line for each listed bench-end option, taken through gettext; any other value
    ''' writes nothing.
    ''' </summary>
    Public Sub printComplexBatBenchENDEnum(ByRef num As ComplexBatBenchENDEnum, ByRef fnum As List(Of String))
        Select Case num
            Case ComplexBatBenchENDEnum.stopAtSurface
                Dim st As String = gettext(7968, "Bench End Check Stop at surface")
                printLine1(fnum, st)
            Case ComplexBatBenchENDEnum.continueToSurface
                Dim st As String = gettext(7969, "Bench End Check Continue to surface")
                printLine1(fnum, st)
            Case ComplexBatBenchENDEnum.ignoreIntercept
                Dim st As String = gettext(7970, "Bench End Check  Ignore Intercept")
                printLine1(fnum, st)
        End Select
    End Sub
    ''' <summary>
    ''' Blank or all-space text returns -1.0E+30, the no-data value that myformat turns back into an
    ''' empty string. Val reads only the leading number, so "12.5m" gives 12.5 and "abc" gives 0,
    ''' not the no-data value.
    ''' </summary>
    Public Function readTextBoxDouble(ByVal data As String) As Double
        If Trim(data) = "" Then
            'not set in box so return the default data
            readTextBoxDouble = -1.0E+30
        Else
            'return the number
            Try
                readTextBoxDouble = Val(data)
            Catch ex As Exception
                'set val to be same as nodata - in fact it should fail but try this instead
                readTextBoxDouble = -1.0E+30
            End Try
        End If
    End Function
    ''' <summary>
    ''' Formats with at most three decimals and no trailing zeros, so 1.23456 becomes "1.235" and 3
    ''' becomes "3". Any value below -10,000,000, such as the -1.0E+30 no-data value, gives an empty
    ''' string.
    ''' </summary>
    Public Function myformat(ByVal val As Double, Optional ByVal formatStr As String = "#####0.###") As String
        If val < -10000000.0 Then
            myformat = ""
        Else
            Return Trim(Format(val, formatStr))
        End If
    End Function
    ''' <summary>
    ''' Integer overload with no decimals; values below -1,000,000 give an empty string.
    ''' </summary>
    Public Function myformat(ByVal val As Integer, Optional ByVal formatStr As String = "#####0") As String
        If val < -1000000 Then
            myformat = ""
        Else
            Return Trim(Format(val, formatStr))
        End If
    End Function
    ''' <summary>
    ''' Hatches the area bounded by myPoly in paper space and tags both the polyline and the new
    ''' hatch with the "_A_A" application and the "XHCH" string. The hatch is built under a document
    ''' lock in one transaction, and the Finally block calls resetIgnoreSetting on the
    ''' clsIgnoreObjectModify instance even when hatching throws.
    ''' </summary>
    Public Sub addHatchPaper(ByVal patternName As String, ByVal hScale As Double, ByVal layerName As String, ByVal myPoly As AcadLWPolyline)
        Dim editor As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor 'get the editor object for current drawing
        Dim db As Teigha.DatabaseServices.Database = editor.Document.Database 'get database object for current drawing
        'Write xdata to polyline for low volume check
        Const hatchName As String = "_A_A"
        Const xdataString As String = "XHCH"
        Dim myiatcode(1) As Short
        Dim myivalue(1) As Object
        ' Group code 1001 holds the registered application name and 1000 a string, the usual xdata
        ' layout; the same pair is written on the hatch further down.
        myiatcode(0) = 1001
        myivalue(0) = hatchName
        myiatcode(1) = 1000
        myivalue(1) = xdataString
        'Write xdata
        myPoly.SetXData(myiatcode, myivalue)
        'Clear flags
        Dim objModifyFlags As New clsIgnoreObjectModify
        Try
        Using myDocumentLock As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument 'lock the document for current drawing
            Using myt As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction() 'start a transaction for current drawing
                'Add the hatch
                Dim block As Teigha.DatabaseServices.BlockTable
                Dim blkRec As Teigha.DatabaseServices.BlockTableRecord
                block = myt.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForWrite)
                ' PaperSpace names the block of the current paper-space layout, so the hatch goes
                ' there rather than to model space.
                blkRec = myt.GetObject(block(Teigha.DatabaseServices.BlockTableRecord.PaperSpace), Teigha.DatabaseServices.OpenMode.ForWrite, False)
                'Get the polyline for boundary
                Dim polyID As New Teigha.DatabaseServices.ObjectId(myPoly.ObjectID)
                ' Create a hatch object and assign it a pattern
                Dim idc As New Teigha.DatabaseServices.ObjectIdCollection
                ' The boundary collection holds only the polyline's id, so the hatch gets exactly
                ' one loop.
                idc.Add(polyID)
                Dim hatch As Teigha.DatabaseServices.Hatch = New Teigha.DatabaseServices.Hatch
                hatch.SetDatabaseDefaults()
                Dim v As Teigha.Geometry.Vector3d = New Teigha.Geometry.Vector3d(0, 0, 1)
                hatch.HatchObjectType = HatchObjectType.HatchObject
                hatch.Normal = v
                hatch.Elevation = 0
                Try
                    ' The scale is set before SetHatchPattern, which uses it when it loads the
                    ' pattern; if the hatch rejects the scale, the default stays.
                    hatch.PatternScale = hScale
                Catch ex As Exception
                End Try
                hatch.SetHatchPattern(Teigha.DatabaseServices.HatchPatternType.PreDefined, patternName)
                ' The hatch is added to the block and to the transaction before Associative and
                ' AppendLoop, because an associative loop needs a hatch that is already in the
                ' database.
                blkRec.AppendEntity(hatch)
                myt.AddNewlyCreatedDBObject(hatch, True)
                ' Establish the hatch's associativity
                ' Add the boundaries
                ' nb. In this simple example, there is only one loop
                ' in the hatch. We can therefore add the one and only
                ' loop with "IsDerived" as False.
                hatch.Associative = True
                hatch.AppendLoop(HatchLoopTypes.Default, idc)
                'Write application data for hatch creation
                hatch.XData = New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(1001, hatchName), New Teigha.DatabaseServices.TypedValue(1000, xdataString))
                ' Evaluate the hatch
                Try
                    hatch.PatternAngle = 0
                Catch ex As Exception
                End Try
                hatch.Layer = layerName
                ' EvaluateHatch computes the fill from the boundary after pattern, angle and layer
                ' are set. Commit keeps the result; leaving the Using block without it discards
                ' the hatch.
                hatch.EvaluateHatch(True)
                myt.Commit()
            End Using
        End Using
        Finally
        objModifyFlags.resetIgnoreSetting()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same hatch as the polyline overload, but in the block of the layout named
    ''' layoutname, with the boundary given as an ObjectId; only the hatch receives xdata.
    ''' layoutname must name an existing layout, because myBlkRec is assigned only inside the
    ''' Contains check.
    ''' </summary>
    Public Sub addHatchPaper(ByVal patternName As String, ByVal hScale As Double, ByVal layerName As String, ByVal myPoly As ObjectId, ByVal layoutname As String)
        Dim editor As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor 'get the editor object for current drawing
        Dim db As Teigha.DatabaseServices.Database = editor.Document.Database 'get database object for current drawing
        'clear flags
        Dim objModifyFlags As New clsIgnoreObjectModify
        'Add the hatch
        Dim myBlkRec As Teigha.DatabaseServices.BlockTableRecord
        Dim block As Teigha.DatabaseServices.BlockTable
        Using myDocumentLock As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument 'lock the document for current drawing
            Using myt As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                block = myt.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForWrite)
                ' Layouts are found by name in the layout dictionary, and each Layout gives the id
                ' of its own block table record.
                Dim MyLayoutDictionary As DBDictionary = TryCast(myt.GetObject(db.LayoutDictionaryId, OpenMode.ForRead), DBDictionary)
                If MyLayoutDictionary.Contains(layoutname) Then
                    Dim mypaperid As ObjectId = MyLayoutDictionary.GetAt(layoutname)
                    Dim mylayout As Layout = TryCast(myt.GetObject(mypaperid, OpenMode.ForRead), Layout)
                    myBlkRec = TryCast(myt.GetObject(mylayout.BlockTableRecordId, OpenMode.ForWrite), BlockTableRecord)
                End If
                'Get the polyline for boundary
                Dim polyID As ObjectId = myPoly
                ' Create a hatch object and assign it a pattern
                Dim idc As New Teigha.DatabaseServices.ObjectIdCollection
                idc.Add(polyID)
                Dim hatch As New Teigha.DatabaseServices.Hatch()
                hatch.SetDatabaseDefaults()
                Dim v As New Teigha.Geometry.Vector3d(0, 0, 1)
                hatch.HatchObjectType = HatchObjectType.HatchObject
                hatch.Normal = v
                hatch.Elevation = 0
                Try
                    hatch.PatternScale = hScale
                Catch ex As Exception
                End Try
                hatch.SetHatchPattern(Teigha.DatabaseServices.HatchPatternType.PreDefined, patternName)
                myBlkRec.AppendEntity(hatch)
                myt.AddNewlyCreatedDBObject(hatch, True)
                '' Establish the hatch's associativity
                '' Add the boundaries
                '' nb. In this simple example, there is only one loop
                '' in the hatch. We can therefore add the one and only
                '' loop with "IsDerived" as False.
                hatch.Associative = True
                hatch.AppendLoop(HatchLoopTypes.[Default], idc)
                'Write application data for hatch creation
                hatch.XData = New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(1001, "_A_A"), New Teigha.DatabaseServices.TypedValue(1000, "XHCH"))
                '' Evaluate the hatch
                Try
                    hatch.PatternAngle = 0
                Catch ex As Exception
                End Try
                hatch.Layer = layerName
                hatch.EvaluateHatch(True)
                myt.Commit()
            End Using
        End Using
        objModifyFlags.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Draws labels for each offset in plotOffsetList that lies within the section's drawing range.
    ''' For each one, the chosen style is cleared, loaded with that offset's settings and plotted on
    ''' the band's bottom line. The entities collect in newLabels, go to the cranking collector of
    ''' group groupname, and are then added to labelsplotting. labelsplotting is ByRef, so a Nothing
    ''' list is replaced and the new list reaches the caller.
    ''' </summary>
    Public Sub plotandcrank(ByVal groupname As String, ByVal topLineY As Double, ByVal bottomlineY As Double, ByRef labelsplotting As List(Of clsMyObjectCollection), ByVal basicSetting As clsfrmProfBasics, ByVal globalSettingsSection As clsXsectGlobals1, ByVal localSettingsSection As clsXsectLocal2, ByVal txtIdrawingID As Integer, ByVal labelscache As clsAutocadEntities, ByVal leftTextStyle As clsPlotDrawAllItems, ByVal lineOnlyStyle As clsPlotDrawAllItems, ByVal textstyle As clsPlotDrawAllItems, ByVal crankdist As Double, ByVal crankOptions As String, ByVal plotOffsetList As List(Of clsfrmprofilePlotChainagePosition), ByVal profilechainageOffset As Double)
        'called from frmprofile - removed the profile itself from the routine to speed up
        If leftTextStyle Is Nothing Then Exit Sub
        If lineOnlyStyle Is Nothing Then Exit Sub
        If textstyle Is Nothing Then Exit Sub
        Dim single_line As Boolean = True
        ' One settings object, holding the band's top, bottom and middle and the inverse section
        ' scales, is shared by every plot call below.
        Dim plotsettings As New RoadsDrainsCommunicator.clsPlotSettings99
        plotsettings.ignoreDelete = True
        plotsettings.layoutXScale = 1 / globalSettingsSection.scalex  ' for Autocad Blocks only not used after 30/10/2011 as we write to modelspace
        plotsettings.layoutYScale = 1 / globalSettingsSection.scaley
        plotsettings.layoutBandBottom = bottomlineY
        plotsettings.layoutBandTop = topLineY
        plotsettings.layoutBandMid = (bottomlineY + topLineY) / 2
        'Basic info for all labels
        Dim myKey As New clsPlotLayers21ItemKey
        ' One key serves all labels; only its offset changes in the loop, so each label's handle
        ' text differs by chainage.
        myKey.chainage = localSettingsSection.chainage
        myKey.entityHandle = "C"
        myKey.rowID = txtIdrawingID
        myKey.roadPlotID = localSettingsSection.roadPlotID
        Dim itemHandleText As String
        Dim symbolInsertX As Double
        Dim symbolInsertY As Double
        If labelsplotting Is Nothing Then
            labelsplotting = New List(Of clsMyObjectCollection)
        Else
            'ok there is something to add to
        End If
        Dim newLabels As List(Of clsMyObjectCollection) = New List(Of clsMyObjectCollection)
        Dim objID As Integer = txtIdrawingID
        ' The group is looked up once, and every cranking call below goes to it, so it must exist
        ' whenever crankOptions is Default, MoveText or InBand.
        Dim mygroup As clsOffsetGroup = localSettingsSection.plotOffsetsSearchSortedDict(groupname, 1)

        symbolInsertY = bottomlineY
        For Each foundOffset As clsfrmprofilePlotChainagePosition In plotOffsetList ' for each offset c
            ' Offsets outside xleftDrawText to xrightDrawText, widened by 0.001, are skipped and
            ' produce no labels.
            If inBetweenWithTolerance(foundOffset.actualChainage, localSettingsSection.xleftDrawText.world, localSettingsSection.xrightDrawText.world, 0.001) Then

                'this is the offset that is within the xarea
                symbolInsertX = plotmm(foundOffset.actualChainage, 0, profilechainageOffset, globalSettingsSection.scalex)
                myKey.offset = foundOffset.actualChainage
                itemHandleText = myKey.makestring
                ' A fresh list for each offset keeps each cranking group limited to that offset's
                ' entities.
                newLabels = New List(Of clsMyObjectCollection)
                '***************************************************************************
                If foundOffset.plotmode = whatToPlot.plotNothing Then
                    '***************************************************************************
                    'nothing to plot
                    '***************************************************************************
                ElseIf foundOffset.plotmode = whatToPlot.plotlineonly Then
                    '***************************************************************************
                    'MODE 0 - normal vertical line only
                    '***************************************************************************
                    lineOnlyStyle.clearData()
                    lineOnlyStyle.plot("LR-XB", newLabels, False, objID, symbolInsertX, symbolInsertY, single_line, 0, itemHandleText, 1, -1, Nothing, labelscache, False, plotsettings, Nothing)
                    '***************************************************************************
                ElseIf foundOffset.plotmode = whatToPlot.plotlinetextFirst Then
                    '***************************************************************************
                    'MODE 1 = using the first label style
                    '***************************************************************************
                    leftTextStyle.clearData()
                    ' Settings with dType "S" are loaded as strings and those with "D" as numbers
                    ' parsed with Val; any other type is skipped. The same rule applies in modes 2
                    ' and 3.
                    For Each item As clsTextAndSet In foundOffset.toplot
                        Select Case item.dType
                            Case "S"
                                leftTextStyle.addToPlotVarString(item.settingName, item.text)
                            Case "D"
                                leftTextStyle.addToPlotVarDouble(item.settingName, Val(item.text))
                        End Select
                    Next
                    leftTextStyle.plot("LR-XB", newLabels, False, objID, symbolInsertX, symbolInsertY, single_line, 0, itemHandleText, 1, -1, Nothing, labelscache, False, plotsettings, Nothing)
                    '***************************************************************************
                ElseIf foundOffset.plotmode = whatToPlot.plotlinetextnormal Then
                    '***************************************************************************
                    'MODE 2 - normal vertical line and text
                    '***************************************************************************
                    textstyle.clearData()
                    For Each item As clsTextAndSet In foundOffset.toplot
                        Select Case item.dType
                            Case "S"
                                textstyle.addToPlotVarString(item.settingName, item.text)
                            Case "D"
                                textstyle.addToPlotVarDouble(item.settingName, Val(item.text))
                        End Select
                    Next
                    textstyle.plot("LR-XB", newLabels, False, objID, symbolInsertX, symbolInsertY, single_line, 0, itemHandleText, 1, -1, Nothing, labelscache, False, plotsettings, Nothing)
                    '***************************************************************************
                ElseIf foundOffset.plotmode = whatToPlot.plotusingspecifiedlabelstyle Then 'Modes 3 = use the style passed in
                    '***************************************************************************
                    'MODE 3 = find the right style and use it
                    '***************************************************************************
                    If foundOffset.labelsStyleToUse Is Nothing Then
                        'use default line at the mo
                    Else
                        ' When no style is attached, mode 3 plots nothing and newLabels stays
                        ' empty, though it still goes to the cranking step.
                        foundOffset.labelsStyleToUse.clearData()
                        For Each item As clsTextAndSet In foundOffset.toplot
                            Select Case item.dType
                                Case "S"
                                    foundOffset.labelsStyleToUse.addToPlotVarString(item.settingName, item.text)
                                Case "D"
                                    foundOffset.labelsStyleToUse.addToPlotVarDouble(item.settingName, Val(item.text))
                            End Select
                        Next
                        foundOffset.labelsStyleToUse.plot("LR-XB", newLabels, False, objID, symbolInsertX, symbolInsertY, single_line, 0, itemHandleText, 1, -1, Nothing, labelscache, False, plotsettings, Nothing)
                    End If
                End If
                ' The last argument to addPlotGroup selects the crank handling. Default sends 1
                ' when crankdist exceeds 0.001 and 0 otherwise, MoveText sends -1 and InBand sends
                ' 1. None and any unlisted option skip cranking.
                Select Case crankOptions
                    Case "None"
                        ' do nothing
                    Case "Default"
                        If crankdist > 0.001 Then
                            mygroup.cranking.addPlotGroup(symbolInsertX, newLabels, True, 1)
                        Else
                            mygroup.cranking.addPlotGroup(symbolInsertX, newLabels, True, 0)
                        End If
                    Case "MoveText"
                        mygroup.cranking.addPlotGroup(symbolInsertX, newLabels, True, -1)
                    Case "InBand"
                        mygroup.cranking.addPlotGroup(symbolInsertX, newLabels, True, 1)
                End Select
                ' Every in-range offset's labels are added here, whatever the crank option.
                labelsplotting.AddRange(newLabels)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Linear search from index 0 that returns the first point whose offset is within 0.001 of the
    ''' given one, or -1; with duplicate offsets the earliest wins.
    ''' </summary>
    Public Function searchOffset(ByVal offset As Double, ByVal layerdata As clsSectionWidth) As Integer
        ' returns the position in the tagged array for the given offset
        ' -1 if not found
        Dim n As Integer
        For n = 0 To layerdata.taggedpts.Count - 1
            If System.Math.Abs(layerdata.taggedpts(n).offset - offset) < 0.001 Then
                searchOffset = n
                Exit Function
            End If
        Next
        searchOffset = -1
    End Function
    ''' <summary>
    ''' Same search over the list's actualChainage values, using the 0.001 tolerance that
    ''' plotandcrank applies to its range check.
    ''' </summary>
    Public Function searchOffset(ByVal Offset As Double, ByVal alist As List(Of clsfrmprofilePlotChainagePosition)) As Integer
        ' returns the position in the tagged array for the given offset
        ' -1 if not found
        Dim n As Integer
        For n = 0 To alist.Count - 1
            If System.Math.Abs(alist(n).actualChainage - Offset) < 0.001 Then
                searchOffset = n
                Exit Function
            End If
        Next
        searchOffset = -1
    End Function
End Module
