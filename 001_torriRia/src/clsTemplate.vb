' Holds a cross-section template as two ordered lists of legs, one per side, where each leg has a
' width plus either a slope or a vertical rise, and turns them into section points for one
' chainage. Templates are loaded from saved text rows, from library arrays or from another
' template, and each loader keeps a snapshot so restoreOriginalData can undo later edits. Insert,
' delete, vary, merge and trim calls change the legs at once. Change, interpolation,
' conditional-delete and keep-slope records are only stored, and take effect inside
' computeSection, which walks each side outward from the centre point and inserts interpolated
' points last. Option Compare Text makes the = and Select Case string tests in this class
' case-insensitive.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports torriRia.modStructures
Imports torriRia.modPublics
Imports torriRia.modStandardRoutines
Imports torriRia.modEnums
''' <summary>
''' Every leg array and record array keeps slot 0 as an unused placeholder and stores real entries
''' from index 1, so loops run from 1 to UBound. The change lists are the exception: they are
''' zero-based List objects.
''' </summary>
Public Class clsTemplate
    ''' <summary>
    ''' Pending point insertions. passInInterpolations appends them and only the end of
    ''' computeSection uses them; the side comes from the first letter of each record's label.
    ''' </summary>
    Private interpolations() As InterpolationTYPE
    ''' <summary>
    ''' beforeAfter chooses which side of the labelled point the new point goes, OffsetMethod
    ''' chooses whether offset or AlignmentOffset gives its offset, and NewLabel names the inserted
    ''' point.
    ''' </summary>
    Private Structure InterpolationTYPE
        Dim beforeAfter As String
        Dim label As String
        Dim NewLabel As String
        Dim OffsetMethod As String
        Dim offset As Double
        Dim AlignmentOffset As Double
    End Structure
    Public name As String
    ''' <summary>
    ''' Label of the centre point in computeSection. The default C.L. gets string number 1 and any
    ''' other label is looked up in templateIDS; passinAuto replaces it and deleteAfter will not
    ''' delete after it.
    ''' </summary>
    Public centreLabel As String

    ''' <summary>
    ''' Offset of the centre point. computeSection starts both sides from it, and offsetOfLabel and
    ''' findPreviousOffset add leg widths to it.
    ''' </summary>
    Public startOffset As Double
    Public dataentryclass As clsConditionalTemplate0
    Public testCodeSide As String
    Public testCode As String
    ''' <summary>
    ''' Change records for each side, appended by the passInChanges overloads only when the label
    ''' exists on that side. findChange reads them newest first, so for any label only the latest
    ''' entry is applied.
    ''' </summary>
    Private leftchanges As List(Of clschangesTYPE)
    Private rightChanges As List(Of clschangesTYPE)
    ''' <summary>
    ''' Conditional-delete rules, stored from index 1. findCondition matches them by TriggerLabel
    ''' each time a leg is computed.
    ''' </summary>
    Private conditional() As clsVariationsConditionalDelete
    ''' <summary>
    ''' Keep-slope rules added by passInKeepSlope. Neither resetChanges, clearData nor
    ''' restoreOriginalData empties this list, so the rules survive reloads.
    ''' </summary>
    Private keepslope As List(Of clsVar057LIB)
    ''' <summary>
    ''' Left legs ordered outward from the centre: entry 1 starts at the centre point and each later
    ''' entry starts where the previous one ends. A slope below -1.0E+29 marks a leg that uses
    ''' vertical instead, and a vertical below -1.0E+29 marks one that uses slope.
    ''' </summary>
    Private left_legs() As TemplateTypePoint
    Private right_legs() As TemplateTypePoint
    ''' <summary>
    ''' Text rows as loaded by passInData, from index 1. writeDataToDisk saves these rows rather
    ''' than the current legs, and toString_Renamed builds rows only when none are held.
    ''' </summary>
    Private origData() As String
    ''' <summary>
    ''' Snapshot of the legs taken by the loaders. restoreOriginalData uses it to discard edits made
    ''' by the insert, delete, vary, merge and trim calls.
    ''' </summary>
    Private oldLeft() As TemplateTypePoint
    Private oldRight() As TemplateTypePoint


    ' routines to construct tempate
    Private Sub Class_Initialize_Renamed()
        ' Each array starts with only slot 0, so loops over legs, interpolations and conditions do
        ' nothing until data is loaded.
        ReDim left_legs(0)
        ReDim right_legs(0)
        ReDim oldLeft(0)
        ReDim oldRight(0)
        ReDim origData(0)
        ReDim interpolations(0)
        ReDim conditional(0)
        keepslope = New List(Of clsVar057LIB)
        centreLabel = "C.L."
        ' resetChanges must run here because it is the call that first creates the change lists
        ' used by findChange and passInChanges.
        resetChanges()
    End Sub

    Public Sub New()
        MyBase.New()
        ' Runs the set-up so the arrays and lists exist before any other call; the many UBound
        ' calls in this class would raise on an unset array.
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Entries are appended to mylog.LOGGING in leg order, left side then right, each as its
    ''' returnString; slot 0 is skipped.
    ''' </summary>
    Public Sub addToLog()
        'Diagnostic routine - adds template to the log file.
        'Stores the template in standard format in chainage order.
        mylog.LOGGING.Add("  left")
        For s = 1 To UBound(left_legs)
            mylog.LOGGING.Add(left_legs(s).returnString)
        Next
        mylog.LOGGING.Add("  Right")
        For s = 1 To UBound(right_legs)
            mylog.LOGGING.Add(right_legs(s).returnString)
        Next
    End Sub
    ''' <summary>
    ''' Copies both library arrays into the legs and snapshots them. The array argument still refers
    ''' to the caller's array, so filling a missing labelID (0) also writes into the caller's array;
    ''' IDs already set are kept.
    ''' </summary>
    Public Sub passInDataFromTemplateLibrary(ByVal left() As TemplateTypePoint, ByVal right() As TemplateTypePoint)
        ReDim left_legs(UBound(left))
        ReDim right_legs(UBound(right))
        For q = 1 To UBound(left)
            If left(q).labelID = 0 Then left(q).labelID = zdat.templateIDS.IDNumber(left(q).label)
            left_legs(q) = left(q)
        Next
        For q = 1 To UBound(right)
            If right(q).labelID = 0 Then right(q).labelID = zdat.templateIDS.IDNumber(right(q).label)
            right_legs(q) = right(q)
        Next

        ' The snapshot is taken after the IDs are filled, so restoreOriginalData brings back legs
        ' that already have their IDs.
        oldLeft = CopyArray(left_legs)
        oldRight = CopyArray(right_legs)
    End Sub
    ''' <summary>
    ''' Loads a library array as the right side. Any label beginning with L is renamed to begin with
    ''' R and its labelID is always looked up again, so a left-side library template can be used on
    ''' the right. Only the right legs and their snapshot change.
    ''' </summary>
    Public Sub passInDataFromTemplateLibraryRight(ByVal right() As TemplateTypePoint)
        ReDim right_legs(UBound(right))
        For q = 1 To UBound(right)
            right_legs(q) = right(q)
            If Mid(right_legs(q).label, 1, 1) = "L" Then
                Mid(right_legs(q).label, 1, 1) = "R"
            End If
            right_legs(q).labelID = zdat.templateIDS.IDNumber(right_legs(q).label)
        Next
        oldRight = CopyArray(right_legs)
    End Sub

    ''' <summary>
    ''' Left-side loader: labels are kept as given and only missing IDs (0) are looked up.
    ''' </summary>
    Public Sub passInDataFromTemplateLibraryLeft(ByVal left() As TemplateTypePoint)
        ReDim left_legs(UBound(left))
        For q = 1 To UBound(left)
            If left(q).labelID = 0 Then left(q).labelID = zdat.templateIDS.IDNumber(left(q).label)
            left_legs(q) = left(q)
        Next
        oldLeft = CopyArray(left_legs)
    End Sub

    ''' <summary>
    ''' Empties the legs, snapshots, interpolations, conditions and change lists. name, origData and
    ''' keepslope are not touched, so toString_Renamed still returns rows loaded earlier.
    ''' </summary>
    Public Sub clearData()
        ReDim left_legs(0)
        ReDim right_legs(0)
        ReDim oldLeft(0)
        ReDim oldRight(0)
        ReDim interpolations(0)
        ReDim conditional(0)
        resetChanges()
    End Sub
    ''' <summary>
    ''' Each row after slot 0 is split on commas into at least six fields: a side selector, width,
    ''' slope, vertical, plot flag and label. Rows whose first field is below 100 become left legs
    ''' and the rest become right legs, each side in row order. Any change, interpolation and
    ''' condition records are discarded first.
    ''' </summary>
    Public Sub passInData(ByRef tName As String, ByRef sData() As String)
        ' passes in the template as an array of strings from a saved file.
        ' each string contains the template name followed by the template data.
        name = tName
        resetChanges()
        ' The rows are stored as given, so a later writeDataToDisk reproduces the text that was
        ' read rather than a reformatted template.
        origData = CopyArray(sData)
        Dim sLeft, sRight As Integer
        Dim i As Integer
        Dim temp() As String
        sLeft = 0
        sRight = 0

        ' Both sides are first sized to hold every row, then cut back to the counts found once the
        ' loop ends.
        ReDim left_legs(UBound(sData))
        ReDim right_legs(UBound(sData))
        For i = 1 To UBound(sData)
            temp = Split(sData(i), ",")

            ' A first field of 1 sends the row to the left side and 150 sends it to the right;
            ' CDbl raises if the field is not numeric.
            If CDbl(temp(0)) < 100 Then
                sLeft += 1
                With left_legs(sLeft)
                    .width = myUtility.getChainage(temp(1))
                    .slope = myUtility.getChainage(temp(2))
                    .vertical = myUtility.getChainage(temp(3))
                    ' When neither slope nor vertical has a real value (both below -1.0E+29),
                    ' vertical becomes 0. computeSection then treats the leg as vertical mode with
                    ' no rise: the offset moves by the width and the level stays the same.
                    If .slope < -1.0E+29 And .vertical < -1.0E+29 Then .vertical = 0
                    .flag = UCase(temp(4))
                    .label = UCase(temp(5))
                    ' Labels are upper-cased before the ID lookup, so IDs are always looked up on
                    ' the upper-case form.
                    .labelID = zdat.templateIDS.IDNumber(.label)
                End With
            Else
                sRight += 1
                With right_legs(sRight)
                    .width = myUtility.getChainage(temp(1))
                    .slope = myUtility.getChainage(temp(2))
                    .vertical = myUtility.getChainage(temp(3))
                    If .slope < -1.0E+29 And .vertical < -1.0E+29 Then .vertical = 0
                    .flag = UCase(temp(4))
                    .label = UCase(temp(5))
                    .labelID = zdat.templateIDS.IDNumber(.label)
                End With
            End If

        Next
        ' ReDim Preserve drops the unused tail. A side with no rows ends with only slot 0, and
        ' UBound is 0.
        ReDim Preserve left_legs(sLeft)
        ReDim Preserve right_legs(sRight)
        oldLeft = CopyArray(left_legs)
        oldRight = CopyArray(right_legs)
    End Sub
    ''' <summary>
    ''' Writes the name, the row count and then each stored row, which is the layout
    ''' readDataFromDisk reads back. Only origData is written, so edits made to the legs after
    ''' loading are not saved.
    ''' </summary>
    Public Sub writeDataToDisk(ByRef fnum As List(Of String))
        ' write out the class key contents to a file in a standard class sequentila format.
        printLine1(fnum, name)
        printLine1(fnum, UBound(origData))              ' line 1
        For counter As Integer = 1 To UBound(origData)
            printLine1(fnum, origData(counter))
        Next
        ' finished.
    End Sub
    ''' <summary>
    ''' Reads a name line, a count line parsed with Val, and then that many rows, and rebuilds the
    ''' legs through passInData. Val gives 0 for a non-numeric count, which results in a template
    ''' with no legs.
    ''' </summary>
    Public Sub readDataFromDisk(ByRef fnum As clsMyFileRead)
        Dim numLines, q As Integer
        Dim num, label As String
        label = fnum.lineInput
        num = fnum.lineInput      ' read number of lines 
        numLines = Val(num)
        ReDim origData(numLines)
        For q = 1 To numLines
            origData(q) = fnum.lineInput
        Next
        passInData(label, origData)
    End Sub
    ''' <summary>
    ''' Returns the legs to the snapshot taken by the last loader and drops all change,
    ''' interpolation and condition records; keepslope rules stay.
    ''' </summary>
    Public Sub restoreOriginalData()
        left_legs = CopyArray(oldLeft)
        right_legs = CopyArray(oldRight)
        resetChanges()
        ReDim interpolations(0)
        ReDim conditional(0)
    End Sub

    ' routines to output the template.
    Public Sub toString_Renamed(ByRef tName As String, ByRef data() As String)
        Dim r As Integer
        ' returns the template name and template array expressed as strings.
        tName = name

        ' Rows are generated only when none were loaded. After passInData, the loaded text is
        ' returned unchanged even if the legs were edited since. Generated rows hold a heading for
        ' each side and then width, slope and label for each leg; slope is written even for
        ' vertical-mode legs.
        If UBound(origData) = 0 Then
            ' One heading per side plus one row per leg. For example, 3 left and 2 right legs give
            ' indices 1 to 7: a heading at 1, left rows at 2 to 4, a heading at 5 and right rows
            ' at 6 and 7.
            ReDim origData(UBound(left_legs) + UBound(right_legs) + 1 + 1)
            r = 1
            origData(r) = "Left Hand Side,,,,,,"
            For s = 1 To UBound(left_legs)
                r = r + 1
                With left_legs(s)
                    origData(r) = myUtility.fPbFormat(.width, 10, 3) + "," + myUtility.fPbFormat(.slope, 10, 3) + "  ," + .label
                End With
            Next
            r = r + 1
            origData(r) = "Right Hand Side,,,,,,"
            For s = 1 To UBound(right_legs)
                r = r + 1
                With right_legs(s)
                    origData(r) = myUtility.fPbFormat(.width, 10, 3) + "," + myUtility.fPbFormat(.slope, 10, 3) + "  ," + .label
                End With
            Next
        End If

        data = CopyArray(origData)
    End Sub
    ''' <summary>
    ''' Takes the other template's rows into this template's origData and parses them with
    ''' passInData. The other template's change records, conditions and snapshots are not carried
    ''' over.
    ''' </summary>
    Public Sub copyData(ByRef Origtemplate As clsTemplate)
        ' passes a template thjrpigh tostring and rebuilds it.
        Dim tName As String
        Origtemplate.toString_Renamed(tName, origData)
        passInData(tName, origData)
    End Sub

    ''' <summary>
    ''' Fills calcs with the section points for one chainage: the centre at the incoming leftPoint,
    ''' left points at lower indices and right points at higher ones. leftPoint and rightPoint end
    ''' on the outermost points, and calcs is written in place, since an array passed ByVal still
    ''' refers to the caller's array. The right loop starts from calcs(rightPoint), so it starts at
    ''' the centre only when both indices come in equal. Each leg is built, then adjusted by its
    ''' newest change record, conditional deletes and keep-slope rules.
    ''' </summary>
    Public Sub computeSection(ByRef startOffsetDum As Double, ByRef startLevel As Double, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByVal calcs() As sectionTYPEQZ, ByRef alignmentNum As Integer, ByRef roadSurfaceNum As Integer, ByRef chainage As Double, ByRef alignmentName As String)
        Dim i As Integer
        Dim currentOffset, currentLevel, slope As Double
        Dim labelListLeft(), labelListRight() As Integer
        Dim level, offset, E, N, bearing, z, secLevel As Double
        Dim surfacenumber As Integer
        Dim stemp As String
        ' stores the start offset and level in the array
        calcs(leftPoint) = Nothing
        sectCheck(176) = 1

        ' The centre point takes the class field startOffset and the caller's startLevel.
        calcs(leftPoint).offsetQZ = startOffset
        calcs(leftPoint).levelQZ = startLevel
        calcs(leftPoint).Plot = "Y"
        calcs(leftPoint).desLabelQZ = centreLabel
        If centreLabel = "C.L." Then
            calcs(leftPoint).stringNumQZ = 1
        Else
            calcs(leftPoint).stringNumQZ = zdat.templateIDS.IDNumber(centreLabel)
        End If
        '  routine to compute left hand side
        For i = 1 To UBound(left_legs)
            ' save the last point values in current offset and current values
            currentOffset = calcs(leftPoint).offsetQZ          ' Current Offset set to previous complete point values.
            currentLevel = calcs(leftPoint).levelQZ

            ' Each leg starts from the point just finished, which is read before leftPoint moves.
            ' A change applied to the previous leg therefore carries into this one.
            leftPoint = leftPoint - 1                          ' next point
            calcs(leftPoint) = Nothing
            sectCheck(177) = 1

            With left_legs(i)
                ' Left legs subtract their width, so left offsets decrease outward. Example from a
                ' centre at offset 0 and level 10: width 3.5 with slope -2.5 gives offset -3.5 and
                ' level 10 + 3.5 * -2.5 / 100 = 9.9125. In vertical mode, width 0.5 with vertical
                ' -0.15 gives offset -0.5 and level 9.85.
                If .slope < -1.0E+29 Then                ' vertical set - no need to check for zero slope.
                    calcs(leftPoint).offsetQZ = currentOffset - .width    ' set new point values for the next template point
                    calcs(leftPoint).levelQZ = currentLevel + .vertical
                Else
                    calcs(leftPoint).offsetQZ = currentOffset - .width
                    calcs(leftPoint).levelQZ = currentLevel + (.width * .slope / 100)
                End If
                calcs(leftPoint).desLabelQZ = .label
                calcs(leftPoint).Plot = .flag
                calcs(leftPoint).stringNumQZ = .labelID
            End With
#Region " check if any changes recorded for left change array. - apply changes."
            Dim j As Integer
            ' Only the newest change for this label is used, because findChange searches from the
            ' end. A later CLASS record, added by the IDataStore overload of passInChanges,
            ' therefore hides an earlier change for the same label.
            j = findChange(left_legs(i).label, leftchanges)
            If j >= 0 Then                          ' change recorded in a add change command
                If leftchanges(j).profileORWiden <> "" Then
                    ' NOTE if the profile command is used - the program automatically
                    ' adds a commmand in the add change command for the class.
                    ' when a profile command is read in the main program, it goes through
                    ' the routine passInChanges. This routine passes the relevent changes
                    ' command to the template. When the template is computed the code below
                    ' checks for changes. The changes command has the profile command  code, and
                    ' has the CLASS command for the class.
                    ' profile change or widen change

                    Select Case leftchanges(j).profileORWiden

                        ' CLASS records make no change to the point in this loop.
                        Case "CLASS"
                        Case "ALIGNMENT SLOPE AND OFFSET"
                            ' change slope

                            Select Case leftchanges(j).changeType
                                ' Each case samples the surface slope between two offsets. With a
                                ' change width of -6, this case samples at -6 and -5.99, which is
                                ' one hundredth nearer the centre line.
                                Case "At End of Section"
                                    Dim tempOffset As Double
                                    tempOffset = leftchanges(j).width + 0.01
                                    slope = getSlope(leftchanges(j).surfaceName, alignmentNum, chainage, leftchanges(j).width, tempOffset)
                                Case "At Start of Section"
                                    Dim tempoffset As Double
                                    ' Samples from the leg's start to a point 0.01 nearer the
                                    ' centre.
                                    tempoffset = currentOffset + 0.01
                                    slope = getSlope(leftchanges(j).surfaceName, alignmentNum, chainage, currentOffset, tempoffset)
                                ' Samples between the change width and the leg's start.
                                Case "Between Section Start/End"
                                    slope = getSlope(leftchanges(j).surfaceName, alignmentNum, chainage, leftchanges(j).width, currentOffset)
                                ' Samples between the change width and offset 0.
                                Case "Between CL and Section End"
                                    slope = getSlope(leftchanges(j).surfaceName, alignmentNum, chainage, leftchanges(j).width, 0)
                                ' Example: change width -6 and a leg start of -3.5 give halfoffset
                                ' -4.75, which is sampled against -4.74.
                                Case "Midway Between Section Start/End"
                                    Dim halfoffset As Double
                                    halfoffset = (leftchanges(j).width + currentOffset) / 2
                                    slope = getSlope(leftchanges(j).surfaceName, alignmentNum, chainage, halfoffset, halfoffset + 0.01)

                            End Select
                            ' getSlope returns -1.0E+30 when a location or height cannot be found,
                            ' and then the template point is left as it is. Otherwise the point
                            ' moves to the change width and its level changes by slope times the
                            ' horizontal distance. From -3.5 at level 9.9 to -6 with slope -0.02,
                            ' the level becomes 9.9 - 0.05 = 9.85.
                            If slope > -1.0E+29 Then
                                calcs(leftPoint).offsetQZ = leftchanges(j).width
                                calcs(leftPoint).levelQZ = currentLevel + (slope * Math.Abs(leftchanges(j).width - currentOffset))
                            End If
                        ' Widen changes accept only an offset further out than the leg's start,
                        ' which on the left means smaller. Otherwise an error is logged and the
                        ' point keeps its template position.
                        Case "WIDEN"
                            Select Case leftchanges(j).changeType
                                ' The level at the new offset comes from RoadPtsInterpolate on the
                                ' line through the leg's start and its computed end, so the leg
                                ' keeps its grade while it lengthens.
                                Case ts(125).U, UCase(ts(125).t), "Keep Slope (Change Level)"
                                    ' need to compute the level.
                                    If leftchanges(j).width < currentOffset Then
                                        myUtility.RoadPtsInterpolate(currentOffset, currentLevel, calcs(leftPoint).offsetQZ, calcs(leftPoint).levelQZ, leftchanges(j).width, level)        ' INTERPOLATE TO GET LEVEL
                                        calcs(leftPoint).levelQZ = level
                                        calcs(leftPoint).offsetQZ = leftchanges(j).width
                                    Else
                                        stemp = "  Align Offset " + Trim(myUtility.fPbFormat(leftchanges(j).width, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + leftchanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))

                                    End If
                                ' Only the offset moves. The level stays at the template value, so
                                ' the leg's grade changes to meet it.
                                Case ts(126).U, UCase(ts(126).t), "Keep Level (Change Slope)"                                    ' this level stays the same.
                                    If leftchanges(j).width < currentOffset Then
                                        calcs(leftPoint).offsetQZ = leftchanges(j).width
                                    Else
                                        stemp = "  Align Offset " + Trim(myUtility.fPbFormat(leftchanges(j).width, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + leftchanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))

                                    End If

                            End Select
                        ' Profile records carry an absolute offset in width and an absolute level
                        ' in level. The ts(127) case leaves the point as computed.
                        Case "PROFILE", "INSERTSURFACE"
                            Select Case leftchanges(j).changeType

                                Case ts(127).U, UCase(ts(127).t)      ' subtract width assume OK here.
                                    ' nothing required here both levels and offsets altered in main.
                                Case ts(125).U, UCase(ts(125).t)      ' set new Left Hand  w level(s).
                                    If leftchanges(j).width < currentOffset Then
                                        calcs(leftPoint).offsetQZ = leftchanges(j).width
                                        calcs(leftPoint).levelQZ = leftchanges(j).level

                                    Else
                                        stemp = "  Profile Offset " + Trim(myUtility.fPbFormat(leftchanges(j).width, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + leftchanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))

                                    End If
                                    ' This line is outside the If, so the record's level is
                                    ' applied even when its offset was rejected and logged above.
                                    calcs(leftPoint).levelQZ = leftchanges(j).level
                                Case ts(129).U, UCase(ts(129).t)     ' Extend with end slope and width. - assume slope has been checked - just move out
                                    If leftchanges(j).width < currentOffset Then
                                        calcs(leftPoint).offsetQZ = leftchanges(j).width
                                    Else
                                        stemp = "  Profile Offset " + Trim(myUtility.fPbFormat(leftchanges(j).width, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + leftchanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))

                                    End If
                                Case ts(130).U, UCase(ts(130).t)        ' add a PROFILE
                                    Dim leftoff As Double
                                    ' Levels are passed as the x values and offsets as the y
                                    ' values, so RoadPtsInterpolate is asked for the offset at
                                    ' which the leg's line reaches the profile level. The point
                                    ' moves only if that offset lies further out than the leg's
                                    ' start.
                                    myUtility.RoadPtsInterpolate(currentLevel, currentOffset, calcs(leftPoint).levelQZ, calcs(leftPoint).offsetQZ, leftchanges(j).level, leftoff)
                                    If leftoff < currentOffset Then     ' CLASS gives width of the proposed
                                        calcs(leftPoint).levelQZ = leftchanges(j).level
                                        calcs(leftPoint).offsetQZ = leftoff
                                    Else
                                        stemp = "  Profile Offset " + Trim(myUtility.fPbFormat(leftoff, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + leftchanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + "  Left Alignment offset too small for PROFILE at " + Trim(myUtility.fPbFormat(chainage, 10, 3)))
                                    End If
                                    'do the change then exit to do next changes.
                                Case ts(131).U, UCase(ts(131).t)     ' set level only do this here may be stopped after
                                    calcs(leftPoint).levelQZ = leftchanges(j).level
                            End Select
                        Case "SURFACE"
                            Select Case leftchanges(j).changeType
                                ' The level follows a cross-fall in percent from the leg's start:
                                ' width -6 from -3.5 at level 9.9 with endXFALL -2 gives 9.9 + 2.5
                                ' * -2 / 100 = 9.85. Continue For then skips the
                                ' conditional-delete and keep-slope checks for this leg.
                                Case "WARPSURFACE"
                                    'need to compute from you know the offset :-(
                                    calcs(leftPoint).offsetQZ = leftchanges(j).width
                                    calcs(leftPoint).levelQZ = currentLevel + (System.Math.Abs(calcs(leftPoint).offsetQZ - currentOffset)) * leftchanges(j).endXFALL / 100#
                                    Continue For        ' and get out of the change routine

                                Case "LABEL"
                                    ' LABEL keeps the computed offset and only takes the level
                                    ' from the surface.
                                    offset = calcs(leftPoint).offsetQZ
                                Case "ALIGNMENT"
                                    ' The surface point may not lie inside the leg's start. An
                                    ' offset nearer the centre is pulled back to 0.001 beyond the
                                    ' start, so -3.0 against a start of -3.5 becomes -3.501.
                                    offset = leftchanges(j).width
                                    ' now this loop must stop at the CL - offset
                                    If offset > currentOffset Then
                                        offset = currentOffset - 0.001
                                    End If
                            End Select
                            'Compute easting northing offsets.
                            myalign.pointLocation(alignmentNum, chainage, offset, E, N, bearing)
                            surfacenumber = zdat.mysurface.findSurface(leftchanges(j).surfaceName)   ' get the surface number
                            On Error Resume Next
                            ' The record's level is added to the surface height as a vertical
                            ' shift. A -1.0E+30 no-height result stays below -1.0E+29 after any
                            ' normal shift, so the check below still rejects it.
                            z = zdat.mysurface.getHeight(surfacenumber, E, N) + leftchanges(j).level
                            ' secLevel keeps the level from before the surface is applied, so the
                            ' inner points can be moved by the same amount.
                            secLevel = calcs(leftPoint).levelQZ
                            ' On Error Resume Next lets a failed surface lookup reach this check
                            ' instead of stopping the section; the error is then reported and
                            ' cleared.
                            If Err.Number = 0 Then
                                If z > -1.0E+29 Then
                                    calcs(leftPoint).levelQZ = z
                                    calcs(leftPoint).offsetQZ = offset
                                    If Trim(leftchanges(j).optionalInsideCode) <> "" Then
                                        ' Example: the point was at 10.0 and the surface gives
                                        ' 9.4, so 0.6 is subtracted from each point inward, up to
                                        ' the one labelled optionalInsideCode.
                                        adjustInsideLeft(leftPoint, calcs, leftchanges(j).optionalInsideCode, secLevel - z)
                                    End If
                                End If
                            Else
                                zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + "  Unable to compute left elevation SURFACE at " + Trim(myUtility.fPbFormat(chainage, 10, 3)))
                            End If
                            Err.Clear()     ' remove any harmless error
                            On Error GoTo 0

                    End Select

                End If
            End If

#End Region
            ' Conditions are checked after this leg's changes, so they test the adjusted level. A
            ' delete can move leftPoint inward, and the next leg then starts from the new
            ' outermost point.
            If findCondition(left_legs(i).label, labelListLeft) = True Then         ' returns a list of the conditions.
                checkConditionsLEFT(labelListLeft, calcs, leftPoint, rightPoint, alignmentNum, roadSurfaceNum, chainage)
            End If
            ' Keep-slope rules run last for the leg and only act when the new point's label
            ' matches a rule's inside code.
            If keepslope.Count > 0 Then
                keepSlopeL(leftPoint, calcs)
            End If

        Next
        '  routine to compute right hand side 
        For i = 1 To UBound(right_legs)
            ' Mirrors the left loop: offsets increase outward, points go to higher indices and
            ' every outward comparison is reversed, so a change offset must be greater than
            ' currentOffset.
            currentOffset = calcs(rightPoint).offsetQZ          ' Current Offset set to previous complete point values.
            currentLevel = calcs(rightPoint).levelQZ
            rightPoint = rightPoint + 1                          ' next point
            calcs(rightPoint) = Nothing
            sectCheck(178) = 1

            With right_legs(i)
                If .slope < -1.0E+29 Then                ' vertical set - no need to check for zero slope.
                    calcs(rightPoint).offsetQZ = currentOffset + .width    ' set new point values for the next template point
                    calcs(rightPoint).levelQZ = currentLevel + .vertical
                Else
                    calcs(rightPoint).offsetQZ = currentOffset + .width
                    calcs(rightPoint).levelQZ = currentLevel + (.width * .slope / 100)
                End If

                calcs(rightPoint).desLabelQZ = .label
                calcs(rightPoint).Plot = .flag
                calcs(rightPoint).stringNumQZ = .labelID
            End With
#Region " check if any changes recorded for right change array. - apply changes."
            Dim j As Integer
            j = findChange(right_legs(i).label, rightChanges)
            If j >= 0 Then                          ' change recorded in a add change command
                If rightChanges(j).profileORWiden <> "" Then    ' widen or profile applied extra command
                    Select Case rightChanges(j).profileORWiden

                        Case "CLASS"
                        Case "ALIGNMENT SLOPE AND OFFSET"
                            ' change slope
                            Select Case rightChanges(j).changeType
                                Case "At End of Section"
                                    Dim tempOffset As Double
                                    ' On the right, the second sample is 0.01 nearer the centre by
                                    ' subtraction, so width 6 samples at 6 and 5.99.
                                    tempOffset = rightChanges(j).width - 0.01
                                    slope = getSlope(rightChanges(j).surfaceName, alignmentNum, chainage, rightChanges(j).width, tempOffset)
                                Case "At Start of Section"
                                    Dim tempoffset As Double
                                    tempoffset = currentOffset - 0.01
                                    slope = getSlope(rightChanges(j).surfaceName, alignmentNum, chainage, currentOffset, tempoffset)
                                Case "Between Section Start/End"
                                    slope = getSlope(rightChanges(j).surfaceName, alignmentNum, chainage, rightChanges(j).width, currentOffset)
                                Case "Between CL and Section End"
                                    slope = getSlope(rightChanges(j).surfaceName, alignmentNum, chainage, rightChanges(j).width, 0)
                                Case "Midway Between Section Start/End"
                                    Dim halfoffset As Double
                                    halfoffset = (rightChanges(j).width + currentOffset) / 2
                                    slope = getSlope(rightChanges(j).surfaceName, alignmentNum, chainage, halfoffset, halfoffset - 0.01)
                            End Select
                            If slope > -1.0E+29 Then
                                calcs(rightPoint).offsetQZ = rightChanges(j).width
                                calcs(rightPoint).levelQZ = currentLevel + (slope * Math.Abs(rightChanges(j).width - currentOffset))
                            End If
                        Case "WIDEN"
                            Select Case rightChanges(j).changeType
                                Case ts(125).U, UCase(ts(125).t), "Keep Slope (Change Level)"
                                    ' need to compute the level.
                                    If rightChanges(j).width > currentOffset Then
                                        myUtility.RoadPtsInterpolate(currentOffset, currentLevel, calcs(rightPoint).offsetQZ, calcs(rightPoint).levelQZ, rightChanges(j).width, level)          ' interpolate for the level
                                        calcs(rightPoint).levelQZ = level
                                        calcs(rightPoint).offsetQZ = rightChanges(j).width

                                    Else
                                        stemp = "  Align Offset " + Trim(myUtility.fPbFormat(rightChanges(j).width, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + rightChanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))

                                    End If
                                Case ts(126).U, UCase(ts(126).t), "Keep Level (Change Slope)"
                                    If rightChanges(j).width > currentOffset Then
                                        calcs(rightPoint).offsetQZ = rightChanges(j).width
                                    Else
                                        stemp = "  Align Offset " + Trim(myUtility.fPbFormat(rightChanges(j).width, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + rightChanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))

                                    End If
                            End Select
                        Case "PROFILE", "INSERTSURFACE"
                            Select Case rightChanges(j).changeType
                                Case ts(127).U, UCase(ts(127).t)      ' OFFSETS AND LEVELS all done in main.

                                Case ts(125).U, UCase(ts(125).t)      ' set new Right Hand  w level(s).
                                    If rightChanges(j).width > currentOffset Then
                                        calcs(rightPoint).offsetQZ = rightChanges(j).width
                                        calcs(rightPoint).levelQZ = rightChanges(j).level

                                    Else
                                        stemp = "  Profile Offset " + Trim(myUtility.fPbFormat(rightChanges(j).width, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + rightChanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))

                                    End If
                                    calcs(rightPoint).levelQZ = rightChanges(j).level
                                Case ts(129).U, UCase(ts(129).t)       ' Extend with end slope and width. assumes slope computed in main - just move Outwards
                                    If rightChanges(j).width > currentOffset Then
                                        calcs(rightPoint).offsetQZ = rightChanges(j).width
                                    Else
                                        stemp = "  Profile Offset " + Trim(myUtility.fPbFormat(rightChanges(j).width, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + rightChanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))
                                    End If
                                Case ts(130).U, UCase(ts(130).t)          ' add a profile
                                    Dim rightOffset As Double
                                    myUtility.RoadPtsInterpolate(currentLevel, currentOffset, calcs(rightPoint).levelQZ, calcs(rightPoint).offsetQZ, rightChanges(j).level, rightOffset)
                                    If rightOffset > currentOffset Then     ' CLASS gives width of the proposed
                                        calcs(rightPoint).levelQZ = rightChanges(j).level
                                        calcs(rightPoint).offsetQZ = rightOffset
                                    Else
                                        stemp = "  Profile Offset " + Trim(myUtility.fPbFormat(rightOffset, 10, 3)) + " Last Offset " + Trim(myUtility.fPbFormat(currentOffset, 10, 3)) + " " + rightChanges(j).label + " at "
                                        zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + stemp + Trim(myUtility.fPbFormat(chainage, 10, 3)))

                                    End If
                                    'do the change then exit to do next changes.
                                Case ts(131).U, UCase(ts(131).t)         ' set level only.
                                    calcs(rightPoint).levelQZ = rightChanges(j).level
                            End Select
                        Case "SURFACE"
                            Select Case rightChanges(j).changeType
                                Case "WARPSURFACE"
                                    'need to compute from you know the offset :-(
                                    calcs(rightPoint).offsetQZ = rightChanges(j).width
                                    calcs(rightPoint).levelQZ = currentLevel + (System.Math.Abs(calcs(rightPoint).offsetQZ - currentOffset)) * rightChanges(j).endXFALL / 100#
                                    Continue For        ' exit and get the next point.
                                Case "LABEL"
                                    offset = calcs(rightPoint).offsetQZ
                                Case "ALIGNMENT"
                                    ' Mirrors the left clamp: an offset inside the leg's start,
                                    ' such as 3.0 against 3.5, becomes 3.501.
                                    offset = rightChanges(j).width
                                    ' and stop at the CL - offset
                                    If offset < currentOffset Then
                                        offset = currentOffset + 0.001
                                    End If
                            End Select
                            myalign.pointLocation(alignmentNum, chainage, offset, E, N, bearing)
                            surfacenumber = zdat.mysurface.findSurface(rightChanges(j).surfaceName)   ' get the surface number
                            On Error Resume Next
                            z = zdat.mysurface.getHeight(surfacenumber, E, N) + rightChanges(j).level
                            secLevel = calcs(rightPoint).levelQZ
                            If Err.Number = 0 Then
                                If z > -1.0E+29 Then
                                    calcs(rightPoint).levelQZ = z
                                    calcs(rightPoint).offsetQZ = offset
                                    If Trim(rightChanges(j).optionalInsideCode) <> "" Then
                                        adjustInsideRight(rightPoint, calcs, rightChanges(j).optionalInsideCode, secLevel - z)
                                    End If
                                End If
                            Else
                                zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.alignmentVarError, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + "  Unable to compute right elevation SURFACE at " + Trim(myUtility.fPbFormat(chainage, 10, 3)))
                            End If
                            Err.Clear()     ' remove any harmless error
                            On Error GoTo 0

                    End Select

                End If
            End If
#End Region
            If findCondition(right_legs(i).label, labelListRight) Then
                checkConditionsRIGHT(labelListRight, calcs, leftPoint, rightPoint, alignmentNum, roadSurfaceNum, chainage)
            End If
            If keepslope.Count > 0 Then
                keepslopeR(rightPoint, calcs)

            End If

        Next

        ' Interpolated points are inserted only after both sides are complete. Insertion shifts
        ' calcs entries and moves leftPoint and rightPoint, and it works on the final, adjusted
        ' offsets and levels.
        ApplyLeftInterpolations(leftPoint, calcs, alignmentName, chainage)
        ApplyRightInterpolations(rightPoint, calcs, alignmentName, chainage)
    End Sub
    ''' <summary>
    ''' Takes the first rule whose inside code equals the label at counter. The slope between the
    ''' points labelled cbo057Code1 and cbo057Code2, searched from counter up to index 200, plus
    ''' slopeChange, is re-applied from the next inner point out to this one. With no Code2 point,
    ''' the point just outside Code1 is used; the rule is dropped if that point lies beyond counter
    ''' or if Code1 is absent.
    ''' </summary>
    Public Sub keepSlopeL(ByVal counter As Integer, ByVal calcs() As sectionTYPEQZ)
        Dim startPoint, endPoint As Integer
        Dim endSlope, vertofset As Double
        For Each item As clsVar057LIB In keepslope
            If item.cbo057AdjustCodeInside = calcs(counter).desLabelQZ Then
                startPoint = findLabelLEFT(item.cbo057Code1, counter, 200, calcs)
                endPoint = findLabelLEFT(item.cbo057Code2, counter, 200, calcs)
                If startPoint = 0 Then Return
                If endPoint = 0 Then
                    endPoint = startPoint - 1
                    If endPoint < counter Then Return
                End If
                ' The slope is negated here but not in keepslopeR; left offsets decrease outward.
                endSlope = -myUtility.calcSlope(calcs(startPoint).offsetQZ, calcs(startPoint).levelQZ, calcs(endPoint).offsetQZ, calcs(endPoint).levelQZ) + item.slopeChange

                If item.alignOffset < calcs(counter + 1).offsetQZ Then calcs(counter).offsetQZ = item.alignOffset

                ' Example: inner point at -3.5 and level 9.9, this point at -6 and endSlope -0.02
                ' give 9.9 + 2.5 * -0.02 = 9.85. The offset moves to alignOffset only when that
                ' lies further out than the inner point.
                vertofset = Math.Abs(calcs(counter + 1).offsetQZ - calcs(counter).offsetQZ) * endSlope
                calcs(counter).levelQZ = calcs(counter + 1).levelQZ + vertofset
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' Right-side twin of keepSlopeL. Labels are searched from counter down to index 200, the
    ''' fallback end point is the one just inside Code1, and the offset moves to alignOffset only if
    ''' that lies further out than the inner point.
    ''' </summary>
    Public Sub keepslopeR(ByVal counter As Integer, ByVal calcs() As sectionTYPEQZ)
        Dim startPoint, endPoint As Integer
        Dim endSlope, vertofset As Double
        For Each item As clsVar057LIB In keepslope
            If item.cbo057AdjustCodeInside = calcs(counter).desLabelQZ Then
                startPoint = findLabelRIGHT(item.cbo057Code1, 200, counter, calcs)
                endPoint = findLabelRIGHT(item.cbo057Code2, 200, counter, calcs)
                If startPoint = 0 Then Return
                If endPoint = 0 Then
                    endPoint = startPoint + 1
                    If endPoint > counter Then Return
                End If
                endSlope = myUtility.calcSlope(calcs(startPoint).offsetQZ, calcs(startPoint).levelQZ, calcs(endPoint).offsetQZ, calcs(endPoint).levelQZ) + item.slopeChange
                If item.alignOffset > calcs(counter - 1).offsetQZ Then calcs(counter).offsetQZ = item.alignOffset
                vertofset = Math.Abs(calcs(counter - 1).offsetQZ - calcs(counter).offsetQZ) * endSlope
                calcs(counter).levelQZ = calcs(counter - 1).levelQZ + vertofset
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Subtracts leveladjustment from each point from just inside leftPoint up to and including the
    ''' first point labelled code, searching no further than index 199. If no such point is found
    ''' nothing moves, and the point at leftPoint itself is never changed here.
    ''' </summary>
    Public Sub adjustInsideLeft(ByVal leftPoint As Integer, ByVal calcs() As sectionTYPEQZ, ByVal code As String, ByVal leveladjustment As Double)
        Dim endPoint As Integer
        endPoint = -1
        For q = leftPoint + 1 To 199
            If calcs(q).desLabelQZ = code Then
                endPoint = q
                Exit For
            End If
        Next
        If endPoint > 0 Then
            For q = leftPoint + 1 To endPoint
                calcs(q).levelQZ -= leveladjustment
            Next
        End If
    End Sub
    ''' <summary>
    ''' Right-side twin, searching downward from just inside rightPoint to index 201.
    ''' </summary>
    Public Sub adjustInsideRight(ByVal rightPoint As Integer, ByVal calcs() As sectionTYPEQZ, ByVal code As String, ByVal leveladjustment As Double)
        Dim endPoint As Integer
        endPoint = -1
        For q = rightPoint - 1 To 201 Step -1
            If calcs(q).desLabelQZ = code Then
                endPoint = q
                Exit For
            End If
        Next
        If endPoint > 0 Then
            For q = rightPoint - 1 To endPoint Step -1
                calcs(q).levelQZ -= leveladjustment
            Next
        End If
    End Sub

    '  insert / delete / vary.
    Public Function returnTemplateSize() As Integer
        ' Total number of legs on both sides. Under On Error Resume Next, a failing UBound leaves
        ' the result at 0.
        On Error Resume Next
        returnTemplateSize = UBound(left_legs) + UBound(right_legs)
    End Function
    ''' <summary>
    ''' Passes side L or R on to insertTemplateFinal; any other side does nothing. The leg array
    ''' goes ByRef, so the ReDim inside replaces the field's array, while the count passed is only a
    ''' copy of UBound.
    ''' </summary>
    Public Sub insertTemplate(ByRef side As String, ByRef beforeFlag As String, ByRef oldlabel As String, ByRef NewLabel As String, ByRef nWIdth As Double, ByRef nSlope As Double, ByRef slopeFlag As String, ByRef plotflag As String)
        ' Routine to insert a template. 
        ' the routine puts a new leg in before or after the old label.

        ' structure of old template

        ' old template  old label  - 1     oldlabel      +1 
        ' x       y      y           y           y        y 
        '                       a          B        c
        ' insert oldlabel AFTER plus label new label c 
        Select Case side
            Case "L"
                insertTemplateFinal(left_legs, UBound(left_legs), beforeFlag, oldlabel, NewLabel, nWIdth, nSlope, slopeFlag, plotflag)
            Case "R"
                insertTemplateFinal(right_legs, UBound(right_legs), beforeFlag, oldlabel, NewLabel, nWIdth, nSlope, slopeFlag, plotflag)
        End Select

    End Sub

    Private Sub insertTemplateFinal(ByRef template() As TemplateTypePoint, ByRef count As Integer, ByRef beforeFlag As String, ByRef oldlabel As String, ByRef NewLabel As String, ByRef nWIdth As Double, ByRef nSlope As Double, ByRef slopeFlag As String, ByRef plotflag As String)
        Dim j As Integer
        Dim foundPos As Integer
        ' A side that already holds 50 legs takes no more inserts through this routine.
        If count = 50 Then
            If zdat.watchActive Then
                printLine1(zdat.fNumWatchRoad, "Exit because more than 50 legs")
            End If
            Exit Sub
        End If

        If zdat.watchActive Then
            printLine1(zdat.fNumWatchRoad, "Routine insertTemplateFinal")
            printLine1(zdat.fNumWatchRoad, "BeforeFlag  " + beforeFlag)
            printLine1(zdat.fNumWatchRoad, "Old Label   " + oldlabel)
            printLine1(zdat.fNumWatchRoad, "New Label   " + NewLabel)
            printLine1(zdat.fNumWatchRoad, "Plot flag   " + plotflag)
            printLine1(zdat.fNumWatchRoad, "Slope Flag  " + slopeFlag)
            printLine1(zdat.fNumWatchRoad, "Width       " + myUtility.fPbFormat(nWIdth, 10, 3))
            printLine1(zdat.fNumWatchRoad, "Slope/Ht    " + myUtility.fPbFormat(nSlope, 10, 4))
            printLine1(zdat.fNumWatchRoad, " ")
        End If

        ' A blank beforeFlag, or one matching ts(124).U, appends the new leg at the outer end. Any
        ' other value puts it in place of oldlabel's leg and pushes that leg and all outer legs
        ' out one position. Neither path shortens another leg, so each point beyond the new leg
        ' moves out by its width.
        If Trim(beforeFlag) = "" Or Trim(UCase(beforeFlag)) = ts(124).U Then
            'insert at end of  template  BEFORE 
            count = count + 1
            ReDim Preserve template(count)
            template(count).width = nWIdth
            ' Widths smaller than 0.001 in size, small negatives included, are raised to 0.001 so
            ' no leg has zero width.
            If Math.Abs(template(count).width) < 0.001 Then template(count).width = 0.001
            template(count).label = NewLabel
            template(count).labelID = zdat.templateIDS.IDNumber(template(count).label)
            template(count).flag = Mid(plotflag, 1, 1)
            ' Only the first letter of slopeFlag is compared with the first letter of ts(132).U. A
            ' match stores nSlope as a slope and anything else stores it as a vertical rise; the
            ' field not used gets the -1.0E+30 marker.
            If Mid(slopeFlag, 1, 1) = Mid(ts(132).U, 1, 1) Then
                template(count).slope = nSlope
                template(count).vertical = -1.0E+30
            Else
                template(count).slope = -1.0E+30
                template(count).vertical = nSlope
            End If
        Else
            foundPos = 0
            For j = 1 To count
                If Trim(UCase(template(j).label)) = Trim(UCase(oldlabel)) Then
                    foundPos = j
                    Exit For
                End If
            Next
            ' An unknown oldlabel leaves the template unchanged.
            If foundPos = 0 Then Exit Sub
            count = count + 1
            ReDim Preserve template(count)
            For j = count To foundPos + 1 Step -1
                template(j) = template(j - 1)
            Next
            template(foundPos).width = nWIdth
            If Math.Abs(template(foundPos).width) < 0.001 Then template(foundPos).width = 0.001
            template(foundPos).label = NewLabel
            template(foundPos).labelID = zdat.templateIDS.IDNumber(template(foundPos).label)
            template(foundPos).flag = Mid(plotflag, 1, 1)

            If Mid(slopeFlag, 1, 1) = Mid(ts(132).U, 1, 1) Then
                template(foundPos).slope = nSlope
                template(foundPos).vertical = -1.0E+30
            Else
                template(foundPos).slope = -1.0E+30
                template(foundPos).vertical = nSlope
            End If
        End If

    End Sub
    ''' <summary>
    ''' Removes each leg outward of labelToFind on the chosen side and keeps that leg itself. Asking
    ''' for the centre label, or naming a side that starts with neither L nor R, does nothing.
    ''' </summary>
    Public Sub deleteAfter(ByRef side As String, ByRef labelToFind As String)
        Dim count As Integer
        Select Case Mid(side, 1, 1)
            Case "L"
                If UCase(labelToFind) = centreLabel Then
                    count = 0
                    Exit Sub
                Else
                    count = UBound(left_legs)
                    deleteAfterFinal(left_legs, count, labelToFind)
                End If
            Case "R"
                If UCase(labelToFind) = centreLabel Then
                    count = 0
                    Exit Sub
                Else
                    count = UBound(right_legs)
                    deleteAfterFinal(right_legs, count, labelToFind)
                End If

        End Select
    End Sub

    Private Sub deleteAfterFinal(ByRef template() As TemplateTypePoint, ByRef count As Integer, ByRef labelToFind As String)
        Dim p As Integer
        Dim foundPos As Integer
        Dim q As Integer
        foundPos = 0
        For q = 1 To count
            If Trim(UCase(template(q).label)) = Trim(UCase(labelToFind)) Then
                foundPos = q
                Exit For
            End If
        Next
        If foundPos = 0 Then Exit Sub

        ' Example: legs 1 to 5 with the label at 3 leave legs 1 to 3.
        ReDim Preserve template(foundPos)
        count = foundPos
    End Sub

    ''' <summary>
    ''' Dispatches on the first letter: L searches the left legs and anything else searches the
    ''' right legs.
    ''' </summary>
    Public Function offsetOfLabel(ByVal label As String, ByRef totalOffset As Double, ByRef slope As Double) As Boolean
        offsetOfLabel = False
        If Mid(label, 1, 1) = "L" Then
            offsetOfLabel = offsetOfLeftLabel(label, totalOffset, slope)
        Else
            offsetOfLabel = offsetOfRightLabel(label, totalOffset, slope)
        End If
    End Function
    ''' <summary>
    ''' Adds widths from startOffset up to and including the labelled leg, which gives the distance
    ''' to the leg's outer end. The slope is returned even when it holds the vertical-mode marker.
    ''' Example: startOffset 0 and widths 3.5 and 0.5 give 4.0 for the second leg. When the label is
    ''' absent it returns False and leaves the outputs alone.
    ''' </summary>
    Private Function offsetOfLeftLabel(ByVal label As String, ByRef offset As Double, ByRef slope As Double) As Boolean

        Dim accumlator As Double
        accumlator = startOffset
        For q = 1 To UBound(left_legs)
            accumlator = accumlator + left_legs(q).width
            If left_legs(q).label = label Then
                offset = accumlator
                slope = left_legs(q).slope
                Return True
            End If
        Next
        Return False
    End Function
    Private Function offsetOfRightLabel(ByVal label As String, ByRef offset As Double, ByRef slope As Double) As Boolean

        Dim accumlator As Double
        accumlator = startOffset
        For q = 1 To UBound(right_legs)
            accumlator = accumlator + right_legs(q).width
            If right_legs(q).label = label Then
                offset = accumlator
                slope = right_legs(q).slope
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns the label of the leg just inside the given one, on the side named by its first
    ''' letter. The first leg, an absent label, or a label starting with neither L nor R gives
    ''' False.
    ''' </summary>
    Public Function findPreviousLabel(ByVal label As String, ByRef beforeLabel As String) As Boolean
        ' routine to find a new point which comes before a label
        Select Case Mid(label, 1, 1)
            Case "L"
                For q = 1 To UBound(left_legs)
                    If left_legs(q).label = label Then
                        If q > 1 Then
                            beforeLabel = left_legs(q - 1).label
                            Return True
                        End If
                        Return False
                    End If
                Next
                Return False
            Case "R"
                For w = 1 To UBound(right_legs)
                    If right_legs(w).label = label Then
                        If w > 1 Then
                            beforeLabel = right_legs(w - 1).label
                            Return True
                        End If
                        Return False
                    End If
                Next
                Return False

        End Select
        Return False
    End Function


    ''' <summary>
    ''' Passes side L or R on to insertBeforeFinal with a copy of the leg count; insertAfter does
    ''' the same for insertAfterFinal.
    ''' </summary>
    Public Sub insertBefore(ByRef side As String, ByRef labelToFind As String, ByRef labelToAdd As String, ByRef width As Double, ByRef slope As Double)
        Dim count As Integer
        Select Case Mid(side, 1, 1)
            Case "L"
                ' must add point with specified width and slope at position
                ' specified
                count = UBound(left_legs)
                insertBeforeFinal(left_legs, count, labelToFind, labelToAdd, width, slope)
            Case "R"
                count = UBound(right_legs)
                insertBeforeFinal(right_legs, count, labelToFind, labelToAdd, width, slope)

        End Select
    End Sub

    Public Sub insertAfter(ByRef side As String, ByRef labelToFind As String, ByRef labelToAdd As String, ByRef width As Double, ByRef slope As Double)
        Dim count As Integer
        Select Case Mid(side, 1, 1)
            Case "L"
                ' must add point with specified width and slope at position
                ' specified
                count = UBound(left_legs)
                insertAfterFinal(left_legs, count, labelToFind, labelToAdd, width, slope)
            Case "R"
                count = UBound(right_legs)
                insertAfterFinal(right_legs, count, labelToFind, labelToAdd, width, slope)
        End Select
    End Sub
    ''' <summary>
    ''' Inserts a new plotted, slope-mode leg just outward of labelToFind, or as the first leg when
    ''' labelToFind is C.L. Legs beyond it move out one position and keep their widths, so each of
    ''' them shifts outward by the new width. A side with 50 or more legs, or an unknown label, is
    ''' left unchanged.
    ''' </summary>
    Private Sub insertAfterFinal(ByRef template() As TemplateTypePoint, ByRef count As Integer, ByRef labelToFind As String, ByRef labelToAdd As String, ByRef width As Double, ByRef slope As Double)
        Dim foundPos As Integer
        Dim q As Integer

        If count >= 50 Then Exit Sub        ' maximum number of points.
        If labelToFind = "C.L." Then
            foundPos = 1
        Else
            foundPos = 0
            For q = 1 To count
                If Trim(UCase(template(q).label)) = Trim(UCase(labelToFind)) Then       ' end label is LBAT or RBAT
                    foundPos = q + 1
                    Exit For
                End If
            Next
            If foundPos = 0 Then Exit Sub
        End If
        count = count + 1
        ReDim Preserve template(count)
        For q = count To foundPos + 1 Step -1
            template(q) = template(q - 1)
        Next
        template(foundPos).width = width
        If Math.Abs(template(foundPos).width) < 0.001 Then template(foundPos).width = 0.001
        template(foundPos).label = labelToAdd
        template(foundPos).labelID = zdat.templateIDS.IDNumber(template(foundPos).label)
        template(foundPos).flag = "Y"
        template(foundPos).slope = slope
        template(foundPos).vertical = -1.0E+30
    End Sub
    ''' <summary>
    ''' Splits the labelled leg: the new leg takes the inner part of its width and the old leg keeps
    ''' the rest, so points beyond do not move. Example: a 4.0 leg split with width 1.5 becomes a
    ''' 1.5 new leg followed by a 2.5 old leg; a requested width of 5 is cut to 3.99, leaving 0.01.
    ''' The limit here is 75 legs, and C.L. or an unknown label does nothing.
    ''' </summary>
    Private Sub insertBeforeFinal(ByRef template() As TemplateTypePoint, ByRef count As Integer, ByRef labelToFind As String, ByRef labelToAdd As String, ByRef width As Double, ByRef slope As Double)
        Dim foundPos As Integer
        Dim q As Integer
        If count >= 75 Then Exit Sub
        If labelToFind = "C.L." Then Exit Sub
        foundPos = 0
        For q = 1 To count
            If Trim(UCase(template(q).label)) = Trim(UCase(labelToFind)) Then
                foundPos = q
                Exit For
            End If
        Next

        If foundPos = 0 Then Exit Sub
        count = count + 1
        ReDim Preserve template(count)
        'amend the old one
        If width > template(foundPos).width Then      ' WIDTH MUST BE LESS THAN LAST ONE.
            width = template(foundPos).width - 0.01
        End If
        ' The old leg is shortened before the shift, so the shift carries the shortened leg to
        ' foundPos + 1.
        template(foundPos).width = template(foundPos).width - width
        For q = count To foundPos + 1 Step -1
            template(q) = template(q - 1)
        Next
        template(foundPos).width = width
        If Math.Abs(template(foundPos).width) < 0.001 Then template(foundPos).width = 0.001
        template(foundPos).label = labelToAdd
        template(foundPos).labelID = zdat.templateIDS.IDNumber(template(foundPos).label)
        template(foundPos).flag = "Y"
        template(foundPos).slope = slope
        template(foundPos).vertical = -1.0E+30
    End Sub

    ''' <summary>
    ''' Removes the first leg whose label matches on side L or R. Widths are relative, so all points
    ''' beyond it move in by the removed width.
    ''' </summary>
    Public Sub deleteTemplate(ByRef side As String, ByRef label As String)
        Dim legCount, counter As Integer
        Select Case UCase(side)
            Case "L"
                legCount = UBound(left_legs)
                For counter = 1 To legCount
                    If UCase(left_legs(counter).label) = UCase(label) Then
                        deleteSection(left_legs, counter)
                        Exit Sub
                    End If
                Next
            Case "R"
                legCount = UBound(right_legs)
                For counter = 1 To legCount
                    If UCase(right_legs(counter).label) = UCase(label) Then
                        deleteSection(right_legs, counter)
                        Exit For
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Shifts later entries down one place over the removed one and shrinks the array; position 0
    ''' is ignored. Example: removing 2 of 4 copies 3 to 2 and 4 to 3, then keeps 1 to 3.
    ''' </summary>
    Private Sub deleteSection(ByRef template() As TemplateTypePoint, ByRef position As Integer)
        If position = 0 Then Exit Sub
        Dim count As Integer
        Dim westinghouse As Integer
        count = UBound(template)
        For westinghouse = position To count - 1
            template(westinghouse) = template(westinghouse + 1)
        Next
        count = count - 1
        ReDim Preserve template(count)

    End Sub
    ''' <summary>
    ''' Passes side L or R on to varyTemplateFinal with a copy of the leg count.
    ''' </summary>
    Public Sub varyTemplate(ByRef side As String, ByRef label As String, ByRef wFlag As String, ByRef width As Double, ByRef sFlag As String, ByRef slope As Double)
        'NOTE slope may be less than -1.0E+29 indicating vertical. 
        ' if sFlag = "Add" then the   vertical number will still be correct  the maths comes out OK.
        Select Case side
            Case "L"
                varyTemplateFinal(left_legs, UBound(left_legs), label, wFlag, width, sFlag, slope)
            Case "R"
                varyTemplateFinal(right_legs, UBound(right_legs), label, wFlag, width, sFlag, slope)
        End Select

    End Sub
    Private Sub varyTemplateFinal(ByRef template() As TemplateTypePoint, ByRef count As Integer, ByRef label As String, ByRef wFlag As String, ByRef width As Double, ByRef sFlag As String, ByRef slope As Double)
        Dim q As Integer

        If zdat.watchActive Then
            printLine1(zdat.fNumWatchRoad, "Vary Template")
            printLine1(zdat.fNumWatchRoad, "Label        " + label)
            printLine1(zdat.fNumWatchRoad, "Width Flag   " + wFlag)
            printLine1(zdat.fNumWatchRoad, "Width        " + myUtility.fPbFormat(width, 10, 3))
            printLine1(zdat.fNumWatchRoad, "Slope Flag   " + sFlag)
            printLine1(zdat.fNumWatchRoad, "Slope        " + myUtility.fPbFormat(slope, 10, 3))
            printLine1(zdat.fNumWatchRoad, " ")
        End If

        ' Only the first leg whose label matches is changed. A width flag whose first letter
        ' matches ts(115).U adds to the current width and anything else replaces it, so 3.5 with
        ' 0.5 added becomes 4.0; results under 0.001 are raised to 0.001.
        For q = 1 To count
            With template(q)
                If .label = label Then
                    If wFlag = Mid(ts(115).U, 1, 1) Then  '"A"
                        .width = .width + width
                    Else
                        .width = width
                    End If
                    If .width < 0.001 Then .width = 0.001
                    ' A vertical-mode leg has its vertical changed and a slope-mode leg has its
                    ' slope changed, using the same add-or-replace rule on sFlag; the leg's mode
                    ' never changes here.
                    If .vertical > -1.0E+29 Then                  ' vertical template value.
                        If sFlag = Mid(ts(115).U, 1, 1) Then   '"A" 
                            .vertical = .vertical + slope
                        Else
                            .vertical = slope
                        End If
                    Else
                        If sFlag = Mid(ts(115).U, 1, 1) Then   'A"
                            .slope = .slope + slope
                        Else
                            .slope = slope
                        End If
                    End If
                    Exit For
                End If
            End With
        Next
    End Sub

    ' reset subroutines
    Public Sub resetChanges()
        ' routine to set the changes array to empty.
        leftchanges = New List(Of clschangesTYPE)
        rightChanges = New List(Of clschangesTYPE)
        ReDim interpolations(0)
        ReDim conditional(0)
    End Sub
    ''' <summary>
    ''' Adds a rule for keepSlopeL and keepslopeR; this class never removes rules.
    ''' </summary>
    Public Sub passInKeepSlope(ByVal theclass As clsVar057LIB)
        keepslope.Add(theclass)
    End Sub
    ''' <summary>
    ''' Records a CLASS change carrying dataClass for the leg with this label. Side R selects the
    ''' right legs and any other value selects the left.
    ''' </summary>
    Public Sub passInChanges(ByVal side As String, ByVal label As String, ByVal dataClass As IDataStore)
        ' resets the card array.
        Select Case side
            Case "R"
                passInChangesFinal(label, right_legs, rightChanges, dataClass)
            Case Else
                passInChangesFinal(label, left_legs, leftchanges, dataClass)
        End Select
    End Sub
    ''' <summary>
    ''' Adds at most one record, and only when the label exists on that side; an unknown label
    ''' records nothing. changes is a List passed ByVal, which is still the field's own list, so Add
    ''' updates it.
    ''' </summary>
    Private Sub passInChangesFinal(ByRef label As String, ByRef template() As TemplateTypePoint, ByVal changes As List(Of clschangesTYPE), ByVal dataclass As IDataStore)
        Dim found, counter, a As Integer
        Dim temp As clschangesTYPE
        found = UBound(template)
        For counter = 1 To found
            With template(counter)
                If .label = label Then
                    a += 1
                    temp = New clschangesTYPE

                    temp.label = label
                    temp.changeClass = dataclass
                    temp.profileORWiden = "CLASS"

                    changes.Add(temp)
                    Exit For
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Records a full change for a label on side LEFT or RIGHT. Any other side value, or a label
    ''' not present on that side, records nothing.
    ''' </summary>
    Public Sub passInChanges(ByRef side As String, ByRef label As String, ByRef width As Double, ByRef level As Double, ByRef profileWiden As String, ByRef changeType As String, ByRef surfaceName As String, ByRef surface2 As String, ByRef chain1 As Double, ByRef chain2 As Double, ByRef endXFALL As Double, ByVal profileRoadNumber As Integer, ByVal profileChainage As Double, ByVal optionalInsideCode As String)
        ' resets the card array.
        Select Case side
            Case "LEFT"
                passInChangesFinal(label, width, level, changeType, profileWiden, left_legs, surfaceName, leftchanges, surface2, chain1, chain2, endXFALL, profileRoadNumber, profileChainage, optionalInsideCode)
            Case "RIGHT"
                passInChangesFinal(label, width, level, changeType, profileWiden, right_legs, surfaceName, rightChanges, surface2, chain1, chain2, endXFALL, profileRoadNumber, profileChainage, optionalInsideCode)
        End Select
    End Sub
    ''' <summary>
    ''' Refreshes the level of each PROFILE record tied to another road (profileRoadNumber above 0)
    ''' from roadBridge at its profileChainage. Returns True if any level moved; otherwise it
    ''' returns the function's default False.
    ''' </summary>
    Public Function isOtherProfileUpdated() As Boolean
        Dim newheight As Double
        For q = 0 To leftchanges.Count - 1
            If leftchanges(q).profileORWiden = "PROFILE" And leftchanges(q).profileRoadNumber > 0 Then
                ' is profile whose level may need updated
                newheight = roadBridge.returnRoadVCLevel(leftchanges(q).profileRoadNumber, leftchanges(q).profileChainage)
                ' Differences up to 0.001 leave the record unchanged and do not count as an
                ' update.
                If Math.Abs(newheight - leftchanges(q).level) > 0.001 Then
                    leftchanges(q).level = newheight
                    isOtherProfileUpdated = True
                End If
            End If
        Next
        For q = 0 To rightChanges.Count - 1
            If rightChanges(q).profileORWiden = "PROFILE" And rightChanges(q).profileRoadNumber > 0 Then
                newheight = roadBridge.returnRoadVCLevel(rightChanges(q).profileRoadNumber, rightChanges(q).profileChainage)
                If Math.Abs(newheight - rightChanges(q).level) > 0.001 Then
                    rightChanges(q).level = newheight
                    isOtherProfileUpdated = True
                End If
            End If
        Next
    End Function

    Private Sub passInChangesFinal(ByRef label As String, ByRef width As Double, ByRef level As Double, ByRef changeType As String, ByRef profileWiden As String, ByRef template() As TemplateTypePoint, ByRef surfaceName As String, ByRef changes As List(Of clschangesTYPE), ByRef surface2 As String, ByRef chain1 As Double, ByRef chain2 As Double, ByRef endXFALL As Double, ByVal profileRoadNumber As Integer, ByVal profileChainage As Double, ByVal optionalInsideCode As String)
        Dim found, counter, LACASr As Integer
        Dim temp As clschangesTYPE
        found = UBound(template)
        For counter = 1 To found
            With template(counter)
                If .label = label Then
                    LACASr = LACASr + 1
                    temp = New clschangesTYPE

                    temp.changeType = changeType
                    temp.level = level
                    temp.width = width
                    temp.profileORWiden = profileWiden
                    temp.label = label
                    temp.surfaceName = surfaceName
                    temp.surface2 = surface2
                    temp.chain1 = chain1
                    temp.chain2 = chain2
                    temp.endXFALL = endXFALL
                    temp.profileRoadNumber = profileRoadNumber
                    temp.profileChainage = profileChainage
                    temp.optionalInsideCode = optionalInsideCode
                    temp.changeClass = Nothing

                    changes.Add(temp)
                    Exit For
                End If
            End With
        Next

    End Sub
    ''' <summary>
    ''' Searches from the newest record back, skipping Nothing entries, and returns the index of the
    ''' latest record for label, or -1 when there is none.
    ''' </summary>
    Friend Function findChange(ByRef label As String, ByRef changes As List(Of clschangesTYPE)) As Integer
        Dim counter As Integer
        If changes.Count = 0 Then
            Return -1
        End If
        For counter = changes.Count - 1 To 0 Step -1
            If changes(counter) IsNot Nothing Then
                If changes(counter).label = label Then
                    Return counter
                End If
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Takes the arrays themselves rather than copies, so this template and the caller share them;
    ''' snapshots are still made. origData is emptied so toString_Renamed will generate rows, name
    ''' becomes AUTO and the centre point takes matchInLabel.
    ''' </summary>
    Public Sub passinAuto(ByRef tempLeft() As TemplateTypePoint, ByRef tempright() As TemplateTypePoint, ByRef matchInLabel As String)
        ' used by auto template to pass in the template - used for marking out cl.
        left_legs = tempLeft
        right_legs = tempright
        oldLeft = CopyArray(left_legs)
        oldRight = CopyArray(right_legs)
        ReDim origData(0)
        name = "AUTO"
        centreLabel = matchInLabel
        If zdat.watchActive Then
            printLine1(zdat.fNumWatchRoad, "PassInAuto - auto template created")
            printLine1(zdat.fNumWatchRoad, "Left")
            For q = 1 To UBound(left_legs)
                With left_legs(q)
                    If .vertical > -1.0E+29 Then
                        printLine1(zdat.fNumWatchRoad, myUtility.fPbFormat(.width, 10, 3) + "H" + myUtility.fPbFormat(.vertical, 10, 3) + " " + .label + " " + .flag)
                    Else
                        printLine1(zdat.fNumWatchRoad, myUtility.fPbFormat(.width, 10, 3) + "S" + myUtility.fPbFormat(.slope, 10, 3) + " " + .label + " " + .flag)
                    End If
                End With
            Next
            printLine1(zdat.fNumWatchRoad, "Right")
            For s = 1 To UBound(right_legs)
                With right_legs(s)
                    If .vertical > -1.0E+29 Then
                        printLine1(zdat.fNumWatchRoad, myUtility.fPbFormat(.width, 10, 3) + "H" + myUtility.fPbFormat(.vertical, 10, 3) + " " + .label + " " + .flag)
                    Else
                        printLine1(zdat.fNumWatchRoad, myUtility.fPbFormat(.width, 10, 3) + "S" + myUtility.fPbFormat(.slope, 10, 3) + " " + .label + " " + .flag)
                    End If
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends one record; nothing is checked until ApplyLeftInterpolations or
    ''' ApplyRightInterpolations runs.
    ''' </summary>
    Public Sub passInInterpolations(ByRef beforeAfter As String, ByRef label As String, ByRef NewLabel As String, ByRef OffsetMethod As String, ByRef offset As Double, ByRef AlignmentOffset As Double)
        Dim currentsize As Integer
        ' The new record goes at UBound + 1, so the first record lands at index 1.
        currentsize = UBound(interpolations) + 1
        ReDim Preserve interpolations(currentsize)
        With interpolations(currentsize)
            .beforeAfter = beforeAfter
            .label = label
            .NewLabel = NewLabel
            .OffsetMethod = OffsetMethod
            .offset = offset
            .AlignmentOffset = AlignmentOffset
        End With
    End Sub
    ''' <summary>
    ''' Each left record finds its labelled point between leftPoint and the first right-side label,
    ''' then adds one point on the inner or outer side of it, between that point and its neighbour.
    ''' Records whose label does not start with L, or is not in the section, are skipped.
    ''' </summary>
    Private Sub ApplyLeftInterpolations(ByRef leftPoint As Integer, ByVal calcs() As sectionTYPEQZ, ByRef alignmentName As String, ByRef chainage As Double)
        ' nb have to very careful not to create backward slopes
        Dim counter, cPos As Integer
        Dim newOffset, newlevel As Double
        Dim errMess As String
        For counter = 1 To UBound(interpolations)

            With interpolations(counter)
                If UCase(Mid(.label, 1, 1)) = "L" Then
                    cPos = findLeftLabel(leftPoint, .label, calcs)

                    If cPos > 0 Then
                        Select Case .beforeAfter
                            ' The new point must lie strictly between the labelled point and the
                            ' next inner point. For ts(142) it is the labelled offset plus the
                            ' distance: -6 with 1.0 gives -5.0, which is valid only if the inner
                            ' point lies beyond -5.0. ts(143) always gives a negative offset.
                            Case ts(123).U, UCase(ts(123).t)
                                Select Case .OffsetMethod
                                    Case ts(143).U, UCase(ts(143).t)
                                        newOffset = -System.Math.Abs(.offset)
                                    Case ts(144).U, UCase(ts(144).t)
                                        newOffset = .AlignmentOffset
                                    Case ts(142).U, UCase(ts(142).t)
                                        newOffset = (calcs(cPos).offsetQZ + System.Math.Abs(.offset))
                                End Select

                                ' An offset out of range is reported and not clamped.
                                If newOffset <= calcs(cPos).offsetQZ Or newOffset >= calcs(cPos + 1).offsetQZ Then
                                    errMess = "Left Offset " + Trim(myUtility.fPbFormat(newOffset, 10, 3)) + " Out of range " + myUtility.fPbFormat(calcs(cPos).offsetQZ, 10, 3) + myUtility.fPbFormat(calcs(cPos + 1).offsetQZ, 10, 3)
                                    zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.other, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + errMess + Trim(myUtility.fPbFormat(chainage, 10, 3)))
                                Else
                                    myUtility.RoadPtsInterpolate(calcs(cPos).offsetQZ, calcs(cPos).levelQZ, calcs(cPos + 1).offsetQZ, calcs(cPos + 1).levelQZ, newOffset, newlevel)
                                    ' insertPushDOwn moves the labelled point and everything
                                    ' outward of it one index lower, and places the new point at
                                    ' cPos, just inside the labelled point.
                                    insertPushDOwn(leftPoint, cPos, newOffset, newlevel, .NewLabel, calcs(cPos).Plot, calcs)
                                End If
                            ' The new point must lie outward of the labelled one (more negative)
                            ' and, unless the labelled point is outermost, inward of the next
                            ' outer point; otherwise the record is skipped without a report. It is
                            ' inserted at cPos - 1, between the two.
                            Case ts(141).U, UCase(ts(141).t)
                                Select Case .OffsetMethod
                                    Case ts(143).U, UCase(ts(143).t)
                                        newOffset = .offset
                                    Case ts(144).U, UCase(ts(144).t)
                                        newOffset = .AlignmentOffset
                                    Case ts(142).U, UCase(ts(142).t)
                                        newOffset = (calcs(cPos).offsetQZ - System.Math.Abs(.offset))
                                End Select
                                If newOffset >= calcs(cPos).offsetQZ Then
                                    Continue For            ' cannot insert before because offset is a minus for left side.   
                                End If
                                If cPos > leftPoint Then
                                    If newOffset <= calcs(cPos - 1).offsetQZ Then Continue For
                                End If
                                myUtility.RoadPtsInterpolate(calcs(cPos).offsetQZ, calcs(cPos).levelQZ, calcs(cPos - 1).offsetQZ, calcs(cPos - 1).levelQZ, newOffset, newlevel)
                                insertPushDOwn(leftPoint, cPos - 1, newOffset, newlevel, .NewLabel, calcs(cPos).Plot, calcs)
                        End Select
                    End If
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Right-side twin: the labelled point is searched downward from rightPoint to the first left
    ''' label, inner points sit at lower indices, and insertPushUP opens a gap by moving points to
    ''' higher indices.
    ''' </summary>
    Private Sub ApplyRightInterpolations(ByRef rightPoint As Integer, ByVal calcs() As sectionTYPEQZ, ByRef alignmentName As String, ByRef chainage As Double)
        Dim counter, cPos As Integer
        Dim newoffset, level As Double
        Dim errMess As String

        For counter = 1 To UBound(interpolations)

            With interpolations(counter)
                If UCase(Mid(.label, 1, 1)) = "R" Then
                    cPos = findRightLabel(rightPoint, .label, calcs)
                    If cPos > 0 Then
                        Select Case .beforeAfter
                            Case ts(123).U, UCase(ts(123).a)
                                Select Case .OffsetMethod
                                    Case ts(143).U, UCase(ts(143).t)
                                        newoffset = .offset
                                    Case ts(144).U, UCase(ts(144).t)
                                        newoffset = .AlignmentOffset
                                    Case ts(142).U, UCase(ts(142).t)
                                        newoffset = (calcs(cPos).offsetQZ - System.Math.Abs(.offset))
                                End Select
                                ' Example: a labelled point at 6.0, an inner point at 3.5, method
                                ' ts(142) and distance 1.0 give 5.0, which lies between them. It
                                ' is inserted at cPos and pushes the labelled point to cPos + 1.
                                If newoffset >= calcs(cPos).offsetQZ Or newoffset <= calcs(cPos - 1).offsetQZ Then
                                    errMess = "Right Offset " + Trim(myUtility.fPbFormat(newoffset, 10, 3)) + " Out of range " + myUtility.fPbFormat(calcs(cPos).offsetQZ, 10, 3) + myUtility.fPbFormat(calcs(cPos - 1).offsetQZ, 10, 3)
                                    zdat.errorReport.addError(myalign.guidstuffCH(alignmentName, GUIDSTuff.output), chainage, errorReportingENUM.other, myalign.guidstuffCH(alignmentName, GUIDSTuff.output) + errMess + Trim(myUtility.fPbFormat(chainage, 10, 3)))
                                Else
                                    myUtility.RoadPtsInterpolate(calcs(cPos).offsetQZ, calcs(cPos).levelQZ, calcs(cPos - 1).offsetQZ, calcs(cPos - 1).levelQZ, newoffset, level)
                                    insertPushUP(rightPoint, cPos, newoffset, level, .NewLabel, calcs(cPos).Plot, calcs)
                                End If
                            Case ts(141).U, UCase(ts(141).a)       ' "INSERT AFTER"
                                Select Case .OffsetMethod
                                    Case ts(143).U, UCase(ts(143).t)
                                        newoffset = .offset
                                    Case ts(144).U, UCase(ts(144).t)
                                        newoffset = .AlignmentOffset
                                    Case ts(142).U, UCase(ts(142).t)
                                        newoffset = (calcs(cPos).offsetQZ + System.Math.Abs(.offset))
                                End Select
                                If newoffset <= calcs(cPos).offsetQZ Then
                                    Continue For
                                End If
                                If cPos < rightPoint Then
                                    If newoffset >= calcs(cPos + 1).offsetQZ Then Continue For
                                End If

                                myUtility.RoadPtsInterpolate(calcs(cPos).offsetQZ, calcs(cPos).levelQZ, calcs(cPos + 1).offsetQZ, calcs(cPos + 1).levelQZ, newoffset, level)
                                insertPushUP(rightPoint, cPos + 1, newoffset, level, .NewLabel, calcs(cPos).Plot, calcs)
                        End Select
                    End If
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Scans from leftPoint upward and returns the first index whose label matches, or 0 if a label
    ''' starting with R comes first. The default centre label C.L. is passed over because it starts
    ''' with C.
    ''' </summary>
    Private Function findLeftLabel(ByRef leftPoint As Integer, ByRef label As String, ByVal calcs() As sectionTYPEQZ) As Integer
        Dim counter As Integer
        findLeftLabel = 0
        For counter = leftPoint To UBound(calcs)
            If UCase(label) = UCase(calcs(counter).desLabelQZ) Then
                Return counter
            End If
            'instead for C.l.
            If UCase(Mid(calcs(counter).desLabelQZ, 1, 1)) = "R" Then
                Exit Function       ' right hand side found
            End If
        Next
    End Function
    ''' <summary>
    ''' Same search over a plain label array.
    ''' </summary>
    Private Function findLeftLabel(ByRef leftPoint As Integer, ByRef label As String, ByRef labels() As String) As Integer
        Dim counter As Integer
        findLeftLabel = 0
        For counter = leftPoint To UBound(labels)
            If UCase(label) = UCase(labels(counter)) Then
                Return counter
            End If
            'instead for C.l.
            If UCase(Mid(labels(counter), 1, 1)) = "R" Then
                Exit Function       ' right hand side found
            End If
        Next
    End Function
    ''' <summary>
    ''' Scans downward from rightPoint and returns 0 at the first label starting with L.
    ''' </summary>
    Private Function findRightLabel(ByRef rightPoint As Integer, ByRef label As String, ByVal calcs() As sectionTYPEQZ) As Integer
        Dim counter As Integer
        findRightLabel = 0
        For counter = rightPoint To 1 Step -1
            If UCase(label) = UCase(calcs(counter).desLabelQZ) Then
                Return counter
            End If
            'instead for C.l.
            If UCase(Mid(calcs(counter).desLabelQZ, 1, 1)) = "L" Then
                Exit Function       ' left hand side found
            End If
        Next
    End Function
    Private Function findRightLabel(ByRef rightPoint As Integer, ByRef label As String, ByRef labels() As String) As Integer
        Dim counter As Integer
        findRightLabel = 0
        For counter = rightPoint To 1 Step -1
            If UCase(label) = UCase(labels(counter)) Then
                Return counter
            End If
            'instead for C.l.
            If UCase(Mid(labels(counter), 1, 1)) = "L" Then
                Exit Function       ' left hand side found
            End If
        Next
    End Function

    ''' <summary>
    ''' Moves the entries from leftPoint to insertPosition one index lower, working upward, which is
    ''' safe because each target is below its source. It then writes the new plotted point at
    ''' insertPosition with its ID and decrements leftPoint. Only offset, label, level, plot flag
    ''' and string number are moved, so the slot below leftPoint is cleared first to keep other
    ''' fields from carrying over.
    ''' </summary>
    Public Sub insertPushDOwn(ByRef leftPoint As Integer, ByRef insertPosition As Integer, ByRef newOffset As Double, ByRef newLevel As Double, ByRef NewLabel As String, ByRef newfLAG As String, ByVal calcs() As sectionTYPEQZ)
        Dim x As Integer
        calcs(leftPoint - 1) = Nothing
        sectCheck(179) = 1
        For x = leftPoint To insertPosition         ' position of the new point. 
            calcs(x - 1).offsetQZ = calcs(x).offsetQZ
            calcs(x - 1).desLabelQZ = calcs(x).desLabelQZ
            calcs(x - 1).levelQZ = calcs(x).levelQZ
            calcs(x - 1).Plot = calcs(x).Plot
            calcs(x - 1).stringNumQZ = calcs(x).stringNumQZ
        Next
        calcs(insertPosition).offsetQZ = newOffset
        calcs(insertPosition).levelQZ = newLevel
        calcs(insertPosition).Plot = "Y"
        calcs(insertPosition).desLabelQZ = NewLabel
        calcs(insertPosition).stringNumQZ = zdat.templateIDS.IDNumber(NewLabel)

        leftPoint = leftPoint - 1
    End Sub
    ''' <summary>
    ''' Mirror of insertPushDOwn. Entries from insertPosition to rightPoint move one index higher,
    ''' copied from the top down so none is overwritten before it is read, and rightPoint is
    ''' incremented.
    ''' </summary>
    Public Sub insertPushUP(ByRef rightPoint As Integer, ByRef insertPosition As Integer, ByRef newOffset As Double, ByRef newLevel As Double, ByRef NewLabel As String, ByRef newfLAG As String, ByVal calcs() As sectionTYPEQZ)
        Dim x As Integer
        calcs(rightPoint + 1) = Nothing
        sectCheck(180) = 1
        For x = rightPoint To insertPosition Step -1
            calcs(x + 1).offsetQZ = calcs(x).offsetQZ
            calcs(x + 1).desLabelQZ = calcs(x).desLabelQZ
            calcs(x + 1).levelQZ = calcs(x).levelQZ
            calcs(x + 1).Plot = calcs(x).Plot
            calcs(x + 1).stringNumQZ = calcs(x).stringNumQZ
        Next
        calcs(insertPosition).offsetQZ = newOffset
        calcs(insertPosition).levelQZ = newLevel
        calcs(insertPosition).Plot = "Y"
        calcs(insertPosition).desLabelQZ = NewLabel
        calcs(insertPosition).stringNumQZ = zdat.templateIDS.IDNumber(NewLabel)

        rightPoint = rightPoint + 1
    End Sub
    ''' <summary>
    ''' Blends this template toward prevTemp at chainage currentChain. For each leg whose label
    ''' prevTemp also has on that side, width, slope and vertical are interpolated between
    ''' prevTemp's value at prevChn and this template's value at currentEnd. Slope and vertical
    ''' blend only when both templates hold real values. On a straight-line blend, width 3.0 at 100
    ''' and 4.0 at 200 gives 3.5 at 150. The legs change in place, and restoreOriginalData undoes
    ''' this.
    ''' </summary>
    Public Sub mergeTemplate(ByRef prevTemp As clsTemplate, ByRef prevChn As Double, ByRef currentChain As Double, ByRef currentEnd As Double)
        Dim counter As Integer
        Dim tempoff, Temslope, TemVert As Double
        Dim newoffset, newslope, newvert As Double

        For counter = 1 To UBound(left_legs)
            If prevTemp.findLabel(left_legs(counter).label, "L", tempoff, Temslope, TemVert) Then
                myUtility.RoadPtsInterpolate(prevChn, tempoff, currentEnd, left_legs(counter).width, currentChain, newoffset)
                left_legs(counter).width = newoffset
                If Temslope > -1.0E+29 And left_legs(counter).slope > -1.0E+29 Then
                    myUtility.RoadPtsInterpolate(prevChn, Temslope, currentEnd, left_legs(counter).slope, currentChain, newslope)
                    left_legs(counter).slope = newslope
                End If
                If TemVert > -1.0E+29 And left_legs(counter).vertical > -1.0E+29 Then
                    myUtility.RoadPtsInterpolate(prevChn, TemVert, currentEnd, left_legs(counter).vertical, currentChain, newvert)
                    left_legs(counter).vertical = newvert
                End If
            End If
        Next
        For counter = 1 To UBound(right_legs)
            If prevTemp.findLabel(right_legs(counter).label, "R", tempoff, Temslope, TemVert) Then
                myUtility.RoadPtsInterpolate(prevChn, tempoff, currentEnd, right_legs(counter).width, currentChain, newoffset)
                right_legs(counter).width = newoffset
                If Temslope > -1.0E+29 And right_legs(counter).slope > -1.0E+29 Then
                    myUtility.RoadPtsInterpolate(prevChn, Temslope, currentEnd, right_legs(counter).slope, currentChain, newslope)
                    right_legs(counter).slope = newslope
                End If
                If TemVert > -1.0E+29 And right_legs(counter).vertical > -1.0E+29 Then
                    myUtility.RoadPtsInterpolate(prevChn, TemVert, currentEnd, right_legs(counter).vertical, currentChain, newvert)
                    right_legs(counter).vertical = newvert
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns startOffset plus the widths of all legs inside the labelled one, which is where that
    ''' leg begins; it returns startOffset for the first leg or an empty side. Example: widths 3.5,
    ''' 0.5 and 2.0 with the third label give startOffset + 4.0. A label that is not found, or that
    ''' starts with neither L nor R, returns the Double default 0.
    ''' </summary>
    Public Function findPreviousOffset(ByVal label As String) As Double
        Dim q As Integer
        Dim accumlator As Double
        Select Case Mid(label, 1, 1).ToUpper
            Case "L"
                'being a left hand one.
                accumlator = startOffset
                If UBound(left_legs) = 0 Then           ' only one point - the label at the CL.
                    Return accumlator
                End If
                If left_legs(1).label = label Then      ' has to be the first on the left
                    Return accumlator
                End If
                For q = 1 To UBound(left_legs) - 1
                    accumlator = accumlator + left_legs(q).width
                    If UCase(label) = left_legs(q + 1).label Then
                        'found[click here] the  and the last distance between alignment and last point 
                        'inserted with parameters of new width slope and vertical values.
                        Return accumlator
                    End If
                Next
                'if we get to here program error - cannot find label. 

            Case "R"
                accumlator = startOffset
                If UBound(right_legs) = 0 Then
                    Return accumlator
                End If
                If right_legs(1).label = label Then
                    Return accumlator
                End If
                For q = 1 To UBound(right_legs) - 1
                    accumlator = accumlator + right_legs(q).width
                    If UCase(label) = right_legs(q + 1).label Then
                        'found[click here] the  and the last distance between alignment and last point 
                        'inserted with parameters of new width slope and vertical values.
                        Return accumlator
                    End If
                Next
                'if we get here we have a program error - class cannot find label
        End Select
    End Function
    ' This routine reports out the the width slope vertical changes at a label.
    Public Function findLabel(ByRef label As String, ByRef side As String, ByRef width As Double, ByRef slope As Double, ByRef height As Double) As Boolean
        ' Returns the width, slope and vertical of the first leg on side L or R whose label
        ' matches the upper-cased label. Otherwise the outputs are untouched and the default False
        ' is returned. mergeTemplate uses this to read another template's legs.
        Select Case side
            Case "L"
                For i = 1 To UBound(left_legs)          ' for each leg
                    If UCase(label) = left_legs(i).label Then
                        width = left_legs(i).width
                        slope = left_legs(i).slope
                        height = left_legs(i).vertical
                        Return True
                    End If
                Next
            Case "R"
                For i = 1 To UBound(right_legs)            ' for each leg
                    If UCase(label) = right_legs(i).label Then
                        width = right_legs(i).width
                        slope = right_legs(i).slope
                        height = right_legs(i).vertical
                        Return True
                    End If
                Next
        End Select
    End Function
    ' conditional delete methods
    Public Sub passInConditional(ByRef conditions As clsVariationsConditionalDelete)
        ' Appends a condition at the next index; findCondition refers to conditions by these
        ' indices.
        Dim found As Integer
        found = UBound(conditional) + 1
        ReDim Preserve conditional(found)
        conditional(found) = conditions             ' passes in the conditional
    End Sub

    Private Function findCondition(ByRef label As String, ByRef conditionList() As Integer) As Boolean
        ' finds  a condition containing the label and returns number of conditions found.
        Dim count, foundCount As Integer
        ' The caller's list is replaced on every call, so it holds only the matches for this leg.
        ReDim conditionList(0)      ' empty array
        foundCount = 0
        For count = 1 To UBound(conditional)
            If UCase(label) = UCase(conditional(count).TriggerLabel) Then
                foundCount = foundCount + 1
                ReDim Preserve conditionList(foundCount)
                conditionList(foundCount) = count
            End If
        Next
        If foundCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' For each matching condition, the ground height under the point labelled Label1 is read from
    ''' the surface, and checkLevel compares it with the design level. Under the default single
    ''' logic, a true test deletes the points from deleteFrom to deleteTo. ts(236) also tests Label2
    ''' and deletes when both tests hold; ts(237) deletes when either holds. A location or height
    ''' failure skips only that condition.
    ''' </summary>
    Public Sub checkConditionsLEFT(ByRef conditionNumber() As Integer, ByVal calcs() As sectionTYPEQZ, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef alignment As Integer, ByRef surface As Integer, ByRef chainage As Double)
        'pass in an array of labels which match. Dscriminators need to be checked
        'to determine which to use. the double and triple value labels. 
        Dim counter As Integer
        Dim condition As clsVariationsConditionalDelete
        Dim cond1, cond2 As Boolean
        Dim leftPos As Integer
        For counter = 1 To UBound(conditionNumber)

            condition = conditional(conditionNumber(counter))
            leftPos = findLabelLEFT(condition.Label1, leftPoint, rightPoint, calcs)             ' does the label exist
            If leftPos = 0 Then Continue For
            Dim E, N, crap, z As Double
            On Error Resume Next
            myalign.pointLocation(alignment, chainage, calcs(leftPos).offsetQZ, E, N, crap)
            If Err.Number <> 0 Then             ' cannot compute N and E 
                Err.Clear()
            Else
                On Error Resume Next
                z = zdat.mysurface.getHeight(surface, E, N)
                If Err.Number <> 0 Then         ' cannot get heights
                    Err.Clear()
                Else
                    On Error GoTo 0
                    cond1 = checkLevel(calcs(leftPos).levelQZ, z, condition.testValue1, condition.testCondition1)
                    ' A blank logic is treated as ts(145), the single-label test, and is written
                    ' back to the condition.
                    If Trim(condition.logic) = "" Then condition.logic = ts(145).U

                    Select Case UCase(condition.logic)
                        Case ts(145).U, UCase(ts(145).t)
                            If cond1 = True Then
                                deletePointsLEFT(calcs, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                                ' Continue For stops the second Select from running. When cond1 is
                                ' false nothing in it matches, and the condition ends with no
                                ' delete.
                                Continue For
                            End If
                        Case ts(236).U, ts(237).U, UCase(ts(236).t), UCase(ts(237).t)
                            leftPos = findLabelLEFT(condition.Label2, leftPoint, rightPoint, calcs)             ' does the label exist
                            If leftPos = 0 Then Continue For
                            On Error Resume Next
                            myalign.pointLocation(alignment, chainage, calcs(leftPos).offsetQZ, E, N, crap)
                            If Err.Number <> 0 Then
                                Err.Clear()
                                Continue For
                            End If
                            On Error Resume Next
                            z = zdat.mysurface.getHeight(surface, E, N)
                            If Err.Number <> 0 Then         ' cannot get heights
                                Err.Clear()
                                Continue For
                            End If
                            cond2 = checkLevel(calcs(leftPos).levelQZ, z, condition.testValue2, condition.testCondition2)
                    End Select
                    Select Case UCase(condition.logic)
                        Case ts(236).U, UCase(ts(236).t)
                            If cond1 = True And cond2 = True Then
                                deletePointsLEFT(calcs, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                            End If
                        Case ts(237).U, UCase(ts(237).t)
                            If cond1 = True Or cond2 = True Then
                                deletePointsLEFT(calcs, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                            End If
                    End Select
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same rules as the calcs overload, but over parallel offsets, levels, labels and flags arrays
    ''' that must share indices; deletions use the matching deletePointsLEFT overload.
    ''' </summary>
    Public Sub checkConditionsLEFT(ByRef conditionNumber() As Integer, ByRef offsets() As Double, ByRef levels() As Double, ByRef labels() As String, ByRef flags() As String, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef alignment As Integer, ByRef surface As Integer, ByRef chainage As Double)
        'pass in an array of labels which match. Dscriminators need to be checked
        'to determine which to use. the double and triple value labels. 
        Dim counter As Integer
        Dim condition As clsVariationsConditionalDelete
        Dim cond1, cond2 As Boolean
        Dim leftPos As Integer
        For counter = 1 To UBound(conditionNumber)

            condition = conditional(conditionNumber(counter))
            leftPos = findLabelLEFT(condition.Label1, leftPoint, rightPoint, labels)            ' does the label exist
            If leftPos = 0 Then Continue For
            Dim E, N, crap, z As Double
            On Error Resume Next
            myalign.pointLocation(alignment, chainage, offsets(leftPos), E, N, crap)
            If Err.Number <> 0 Then             ' cannot compute N and E 
                Err.Clear()
            Else
                On Error Resume Next
                z = zdat.mysurface.getHeight(surface, E, N)
                If Err.Number <> 0 Then         ' cannot get heights
                    Err.Clear()
                Else
                    On Error GoTo 0
                    cond1 = checkLevel(levels(leftPos), z, condition.testValue1, condition.testCondition1)
                    If Trim(condition.logic) = "" Then condition.logic = ts(145).U
                    Select Case UCase(condition.logic)
                        Case ts(145).U, UCase(ts(145).t)
                            If cond1 = True Then
                                deletePointsLEFT(levels, offsets, labels, flags, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)       ' only one label
                                Continue For
                            End If
                        Case ts(236).U, ts(237).U, UCase(ts(236).t), UCase(ts(237).t)
                            leftPos = findLabelLEFT(condition.Label2, leftPoint, rightPoint, labels)            ' does the label exist
                            If leftPos = 0 Then Continue For
                            On Error Resume Next
                            myalign.pointLocation(alignment, chainage, offsets(leftPos), E, N, crap)
                            If Err.Number <> 0 Then
                                Err.Clear()
                                Continue For
                            End If
                            On Error Resume Next
                            z = zdat.mysurface.getHeight(surface, E, N)
                            If Err.Number <> 0 Then         ' cannot get heights
                                Err.Clear()
                                Continue For
                            End If
                            cond2 = checkLevel(levels(leftPos), z, condition.testValue2, condition.testCondition2)
                    End Select
                    Select Case UCase(condition.logic)
                        Case ts(236).U, UCase(ts(236).t)
                            If cond1 = True And cond2 = True Then
                                deletePointsLEFT(levels, offsets, labels, flags, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                            End If
                        Case ts(237).U, UCase(ts(237).t)
                            If cond1 = True Or cond2 = True Then
                                deletePointsLEFT(levels, offsets, labels, flags, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                            End If
                    End Select
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes the points between the two labels inclusive, taking the labels in either order. If
    ''' the range starts at leftPoint, the outer points are simply dropped by moving leftPoint in.
    ''' Otherwise the points outside the range move inward by its length and leftPoint follows.
    ''' Example: leftPoint 195 and deleting 197 to 198 moves 196 to 198 and 195 to 197, then
    ''' leftPoint becomes 197.
    ''' </summary>
    Private Sub deletePointsLEFT(ByVal calcs() As sectionTYPEQZ, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef POINT1 As String, ByRef POINT2 As String)
        Dim startPoint, endPoint, i As Integer
        Dim newpos, oldPos As Integer

        startPoint = findLabelLEFT(POINT1, leftPoint, rightPoint, calcs)
        If startPoint = 0 Then Exit Sub
        endPoint = findLabelLEFT(POINT2, leftPoint, rightPoint, calcs)
        If endPoint = 0 Then Exit Sub
        If endPoint < startPoint Then myUtility.Swap(startPoint, endPoint)
        Dim noToDelete As Integer
        noToDelete = endPoint - startPoint + 1
        If startPoint = leftPoint Then
            ' first point is deleted just move the left point up
            leftPoint = endPoint + 1
        Else
            Dim newindex(UBound(calcs)) As Integer
            ' newindex gives each outer point its target slot. The copy loop below runs from the
            ' innermost point outward, so each source is read before its slot can be overwritten.
            For i = leftPoint To startPoint - 1
                ' all changes are done relative to the left point position
                newindex(i) = i + noToDelete
            Next
            ' these points will do the change
            For i = startPoint - 1 To leftPoint Step -1
                ' i is point not moving  oldPos is the point moving
                oldPos = i
                newpos = newindex(i)
                calcs(newpos) = calcs(oldPos)
            Next
            leftPoint = leftPoint + noToDelete

        End If

    End Sub
    ''' <summary>
    ''' Parallel-array twin of the calcs version; all four arrays are moved together.
    ''' </summary>
    Private Sub deletePointsLEFT(ByRef levels() As Double, ByRef offsets() As Double, ByRef labels() As String, ByRef flags() As String, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef POINT1 As String, ByRef POINT2 As String)
        Dim startPoint, endPoint, i As Integer
        Dim newpos, oldPos As Integer

        startPoint = findLabelLEFT(POINT1, leftPoint, rightPoint, labels)
        If startPoint = 0 Then Exit Sub
        endPoint = findLabelLEFT(POINT2, leftPoint, rightPoint, labels)
        If endPoint = 0 Then Exit Sub
        If endPoint < startPoint Then myUtility.Swap(startPoint, endPoint)
        Dim noToDelete As Integer
        noToDelete = endPoint - startPoint + 1

        If startPoint = leftPoint Then
            ' first point is deleted just move the left point up
            leftPoint = endPoint + 1
        Else
            Dim newindex(UBound(levels)) As Integer
            For i = leftPoint To startPoint - 1
                ' all changes are done relative to the left point position
                newindex(i) = i + noToDelete
            Next
            ' these points will do the change
            For i = startPoint - 1 To leftPoint Step -1
                ' i is point not moving  oldPos is the point moving
                oldPos = i
                newpos = newindex(i)
                levels(newpos) = levels(oldPos)
                offsets(newpos) = offsets(oldPos)
                flags(newpos) = flags(oldPos)
                labels(newpos) = labels(oldPos)
            Next
            leftPoint = leftPoint + noToDelete

        End If

    End Sub
    ''' <summary>
    ''' Right-side deletion over parallel arrays. A range ending at rightPoint just pulls rightPoint
    ''' in to the point before the range. Otherwise the points beyond the range move down by its
    ''' length, copied in increasing order, which is safe because each moves to a lower index.
    ''' </summary>
    Private Sub deletePointsRIGHT(ByRef levels() As Double, ByRef offsets() As Double, ByRef labels() As String, ByRef flags() As String, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef POINT1 As String, ByRef POINT2 As String)
        Dim startPoint, endPoint, i As Integer
        Dim newpos, oldPos As Integer

        startPoint = findLabelRIGHT(POINT1, leftPoint, rightPoint, labels)
        If startPoint = 0 Then Exit Sub
        endPoint = findLabelRIGHT(POINT2, leftPoint, rightPoint, labels)
        If endPoint = 0 Then Exit Sub
        If endPoint < startPoint Then myUtility.Swap(startPoint, endPoint)

        Dim noToDelete As Integer
        noToDelete = endPoint - startPoint + 1
        If endPoint = rightPoint Then
            ' first point is deleted just move the left point up
            rightPoint = startPoint - 1
        Else
            Dim newindex(UBound(levels)) As Integer
            For i = endPoint + 1 To rightPoint          ' all changes are done relative to the left point position
                newindex(i) = i - noToDelete
            Next
            ' these points will do the change
            For i = endPoint + 1 To rightPoint
                oldPos = i
                newpos = newindex(i)
                levels(newpos) = levels(oldPos)
                offsets(newpos) = offsets(oldPos)
                flags(newpos) = flags(oldPos)
                labels(newpos) = labels(oldPos)
            Next
            rightPoint = rightPoint - noToDelete

        End If

    End Sub
    ''' <summary>
    ''' Same rules for calcs, with POINT2 of RBAT taking rightPoint directly. Example: rightPoint
    ''' 206 and deleting 203 to 204 moves 205 to 203 and 206 to 204, then rightPoint becomes 204.
    ''' </summary>
    Private Sub deletePointsRIGHT(ByVal calcs() As sectionTYPEQZ, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef POINT1 As String, ByRef POINT2 As String)
        Dim startPoint, EndPoint, i As Integer
        Dim newpos, oldPos As Integer

        startPoint = findLabelRIGHT(POINT1, leftPoint, rightPoint, calcs)
        If startPoint = 0 Then Exit Sub
        If POINT2 = "RBAT" Then
            EndPoint = rightPoint
        Else
            EndPoint = findLabelRIGHT(POINT2, leftPoint, rightPoint, calcs)
        End If
        If EndPoint = 0 Then Exit Sub
        If EndPoint < startPoint Then myUtility.Swap(startPoint, EndPoint)

        Dim noToDelete As Integer
        noToDelete = EndPoint - startPoint + 1
        If EndPoint = rightPoint Then
            ' last point is left side don't need to move points.
            rightPoint = startPoint - 1
        Else
            Dim newindex(UBound(calcs)) As Integer
            For i = EndPoint + 1 To rightPoint          ' all changes are done relative to the left point position
                newindex(i) = i - noToDelete
            Next
            ' these points will do the change
            For i = EndPoint + 1 To rightPoint          ' all changes are done relative to the left point position
                oldPos = i
                newpos = newindex(i)
                calcs(newpos) = calcs(oldPos)
            Next
            rightPoint = rightPoint - noToDelete

        End If

    End Sub

    ''' <summary>
    ''' Compares design minus existing. ts(146) and ts(147) apply only when the design is at or
    ''' below the ground and test whether the depth is above or below checkValue; ts(128) and
    ''' ts(135) apply only at or above ground and test the height the same way. ts(92) is always
    ''' true and any other condition is false. Example: design 9.0 on ground 10.0 gives -1.0, so
    ''' ts(146) with 0.5 is true and ts(147) is false.
    ''' </summary>
    Private Function checkLevel(ByRef designLevel As Double, ByRef existing As Double, ByRef checkValue As Double, ByRef condition As String) As Boolean
        Dim difference As Double
        difference = designLevel - existing
        checkLevel = False
        Select Case UCase(condition)
            Case ts(146).U, UCase(ts(146).t)
                If difference > 0 Then
                    Exit Function
                End If
                If System.Math.Abs(difference) > checkValue Then
                    checkLevel = True
                    Exit Function
                End If
            Case ts(147).U, UCase(ts(147).t)
                If difference > 0 Then
                    Exit Function
                End If
                If System.Math.Abs(difference) < checkValue Then
                    checkLevel = True
                    Exit Function
                End If
            Case ts(128).U, UCase(ts(128).t)
                If (difference) < 0 Then       ' condition to remove point not satisfied.
                    Exit Function
                End If
                If (difference) > checkValue Then
                    checkLevel = True
                    Exit Function
                End If
            Case ts(135).U, UCase(ts(135).t)
                If (difference) < 0 Then       ' condition to remove point not satisfied.
                    Exit Function
                End If
                If (difference) < checkValue Then
                    checkLevel = True
                    Exit Function
                End If
            Case ts(92).U, UCase(ts(92).t)
                checkLevel = True
                Exit Function
        End Select
    End Function
    ''' <summary>
    ''' LBAT returns leftPoint, the outermost left point. Otherwise the scan runs from leftPoint to
    ''' rightPoint, so the outermost match wins, and 0 means none. label is ByRef and is
    ''' upper-cased, so the caller's string changes too.
    ''' </summary>
    Private Function findLabelLEFT(ByRef label As String, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByVal calcs() As sectionTYPEQZ) As Integer
        Dim counter As Integer
        label = UCase(label)
        If label = "LBAT" Then
            Return leftPoint
        End If
        For counter = leftPoint To rightPoint
            If UCase(calcs(counter).desLabelQZ) = label Then
                Return counter
            End If
        Next
        Return 0

    End Function
    Private Function findLabelLEFT(ByRef label As String, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef labels() As String) As Integer
        Dim counter As Integer
        label = UCase(label)
        If label = "LBAT" Then
            Return leftPoint
        End If
        For counter = leftPoint To rightPoint
            If UCase(labels(counter)) = label Then
                Return counter
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' RBAT returns rightPoint. Otherwise the scan runs down from rightPoint to leftPoint, so the
    ''' outermost right match wins; label is upper-cased for the caller as well.
    ''' </summary>
    Private Function findLabelRIGHT(ByRef label As String, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef labels() As String) As Integer
        Dim counter As Integer
        label = UCase(label)
        If label = "RBAT" Then
            Return rightPoint
        End If
        For counter = rightPoint To leftPoint Step -1
            If UCase(labels(counter)) = label Then
                Return counter
            End If
        Next
        Return 0
    End Function
    Private Function findLabelRIGHT(ByRef label As String, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByVal calcs() As sectionTYPEQZ) As Integer
        Dim counter As Integer
        label = UCase(label)
        If label = "RBAT" Then
            Return rightPoint
        End If
        For counter = rightPoint To leftPoint Step -1
            If UCase(calcs(counter).desLabelQZ) = label Then
                Return counter
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Right-side twin of checkConditionsLEFT. Here a blank logic is matched directly by the first
    ''' Case instead of being written back.
    ''' </summary>
    Public Sub checkConditionsRIGHT(ByRef conditionNumber() As Integer, ByVal calcs() As sectionTYPEQZ, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef alignment As Integer, ByRef surface As Integer, ByRef chainage As Double)
        'pass in an array of labels which match. Dscriminators need to be checked
        'to determine which to use. the double and triple value labels. 
        Dim counter As Integer
        Dim condition As clsVariationsConditionalDelete
        Dim cond1, cond2 As Boolean
        Dim rightPos As Integer
        For counter = 1 To UBound(conditionNumber)
            condition = conditional(conditionNumber(counter))
            rightPos = findLabelRIGHT(condition.Label1, leftPoint, rightPoint, calcs)             ' does the label exist
            If rightPos = 0 Then Continue For
            Dim E, N, crap, z As Double
            On Error Resume Next
            myalign.pointLocation(alignment, chainage, calcs(rightPos).offsetQZ, E, N, crap)
            If Err.Number <> 0 Then             ' cannot compute N and E 
                Err.Clear()
            Else
                On Error Resume Next
                z = zdat.mysurface.getHeight(surface, E, N)
                If Err.Number <> 0 Then         ' cannot get heights
                    Err.Clear()
                Else
                    On Error GoTo 0
                    cond1 = checkLevel(calcs(rightPos).levelQZ, z, condition.testValue1, condition.testCondition1)
                    Select Case UCase(condition.logic)
                        Case ts(145).U, "", UCase(ts(145).t)
                            If cond1 = True Then
                                deletePointsRIGHT(calcs, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                                Continue For   ' only one label
                            End If
                        Case ts(236).U, ts(237).U, UCase(ts(236).t), UCase(ts(237).t)
                            rightPos = findLabelRIGHT(condition.Label2, leftPoint, rightPoint, calcs)             ' does the label exist
                            If rightPos = 0 Then Continue For
                            On Error Resume Next
                            myalign.pointLocation(alignment, chainage, calcs(rightPos).offsetQZ, E, N, crap)
                            If Err.Number <> 0 Then
                                Err.Clear()
                                Continue For
                            End If
                            On Error Resume Next
                            z = zdat.mysurface.getHeight(surface, E, N)
                            If Err.Number <> 0 Then         ' cannot get heights
                                Err.Clear()
                                Continue For
                            End If
                            cond2 = checkLevel(calcs(rightPos).levelQZ, z, condition.testValue2, condition.testCondition2)
                    End Select
                    Select Case UCase(condition.logic)
                        Case ts(236).U, UCase(ts(236).t)
                            If cond1 = True And cond2 = True Then
                                deletePointsRIGHT(calcs, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                            End If
                        Case ts(237).U, UCase(ts(237).t)
                            If cond1 = True Or cond2 = True Then
                                deletePointsRIGHT(calcs, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                            End If
                    End Select
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Parallel-array twin of the calcs version above.
    ''' </summary>
    Public Sub checkConditionsRIGHT(ByRef conditionNumber() As Integer, ByRef offsets() As Double, ByRef levels() As Double, ByRef labels() As String, ByRef flags() As String, ByRef leftPoint As Integer, ByRef rightPoint As Integer, ByRef alignment As Integer, ByRef surface As Integer, ByRef chainage As Double)
        'pass in an array of labels which match. Dscriminators need to be checked
        'to determine which to use. the double and triple value labels. 
        Dim counter As Integer
        Dim condition As clsVariationsConditionalDelete
        Dim cond1, cond2 As Boolean
        Dim rightPos As Integer
        For counter = 1 To UBound(conditionNumber)
            condition = conditional(conditionNumber(counter))
            rightPos = findLabelRIGHT(condition.Label1, leftPoint, rightPoint, labels)             ' does the label exist
            If rightPos = 0 Then Continue For
            Dim E, N, crap, z As Double
            On Error Resume Next
            myalign.pointLocation(alignment, chainage, offsets(rightPos), E, N, crap)
            If Err.Number <> 0 Then             ' cannot compute N and E 
                Err.Clear()
            Else
                On Error Resume Next
                z = zdat.mysurface.getHeight(surface, E, N)
                If Err.Number <> 0 Then         ' cannot get heights
                    Err.Clear()
                Else
                    On Error GoTo 0
                    cond1 = checkLevel(levels(rightPos), z, condition.testValue1, condition.testCondition1)
                    Select Case UCase(condition.logic)
                        Case ts(145).U, "", UCase(ts(145).t)
                            If cond1 = True Then
                                deletePointsRIGHT(levels, offsets, labels, flags, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                                Continue For   ' only one label
                            End If
                        Case ts(236).U, ts(237).U, UCase(ts(236).t), UCase(ts(237).t)
                            rightPos = findLabelRIGHT(condition.Label2, leftPoint, rightPoint, labels)             ' does the label exist
                            If rightPos = 0 Then Continue For
                            On Error Resume Next
                            myalign.pointLocation(alignment, chainage, offsets(rightPos), E, N, crap)
                            If Err.Number <> 0 Then
                                Err.Clear()
                                Continue For
                            End If
                            On Error Resume Next
                            z = zdat.mysurface.getHeight(surface, E, N)
                            If Err.Number <> 0 Then         ' cannot get heights
                                Err.Clear()
                                Continue For
                            End If
                            cond2 = checkLevel(levels(rightPos), z, condition.testValue2, condition.testCondition2)
                    End Select
                    Select Case UCase(condition.logic)
                        Case ts(236).U, UCase(ts(236).t)
                            If cond1 = True And cond2 = True Then
                                deletePointsRIGHT(levels, offsets, labels, flags, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                            End If
                        Case ts(237).U, UCase(ts(237).t)
                            If cond1 = True Or cond2 = True Then
                                deletePointsRIGHT(levels, offsets, labels, flags, leftPoint, rightPoint, condition.deleteFrom, condition.deleteTo)
                            End If
                    End Select
                End If
            End If
        Next
    End Sub

    ' voids
    Public Sub OldSuperApplyLeft(ByRef legNo As Integer, ByRef width As Double, ByRef slope As Double)
        ' Sets the width and slope of leg legNo and switches it to slope mode by marking vertical
        ' as unset; a legNo out of range changes nothing.
        If legNo >= 1 And legNo <= UBound(left_legs) Then
            left_legs(legNo).width = width
            left_legs(legNo).slope = slope
            left_legs(legNo).vertical = -1.0E+30
        End If
    End Sub
    Public Sub OldSuperApplyRight(ByRef legNo As Integer, ByRef width As Double, ByRef slope As Double)
        If legNo >= 1 And legNo <= UBound(right_legs) Then
            right_legs(legNo).width = width
            right_legs(legNo).slope = slope
            right_legs(legNo).vertical = -1.0E+30
        End If
    End Sub
    ''' <summary>
    ''' Returns the ground slope between two offsets on the named surface at this chainage. It
    ''' returns -1.0E+30 when a location, the surface or a height cannot be found, and a surface
    ''' index of 0 counts as not found. When offset1 is negative, as on the left side, the sign
    ''' given by myUtility.calcSlope is flipped.
    ''' </summary>
    Private Function getSlope(ByRef surfaceName As String, ByRef alignmentNum As Integer, ByRef chainage As Double, ByRef offset1 As Double, ByRef offset2 As Double) As Double
        getSlope = -1.0E+30
        On Error Resume Next
        Dim easting, northing, Npos, Epos As Double
        Dim result, z2, z1 As Double
        Dim offsetOffset As Double
        myalign.pointLocation(alignmentNum, chainage, offset1, easting, northing, offsetOffset)
        If Err.Number <> 0 Then Exit Function
        myalign.pointLocation(alignmentNum, chainage, offset2, Epos, Npos, offsetOffset)
        If Err.Number <> 0 Then Exit Function
        Dim surfaceIndex As Integer
        surfaceIndex = zdat.mysurface.findSurface(surfaceName)
        If surfaceIndex = 0 Then
            Exit Function       ' surface not found
        End If
        z1 = zdat.mysurface.getHeight(surfaceIndex, easting, northing)
        If Err.Number <> 0 Then
            Exit Function
        End If
        z2 = zdat.mysurface.getHeight(surfaceIndex, Epos, Npos)
        If Err.Number <> 0 Then
            Exit Function
        End If
        If offset1 < 0 Then
            result = -myUtility.calcSlope(offset1, z1, offset2, z2)
        Else
            result = myUtility.calcSlope(offset1, z1, offset2, z2)
        End If
        getSlope = result
    End Function
    ' void function to return values
    Public Function leftCount() As Integer
        ' Number of legs, not counting slot 0.
        leftCount = UBound(left_legs)
    End Function
    Public Function rightCount() As Integer
        rightCount = UBound(right_legs)
    End Function
    ''' <summary>
    ''' Hands out the CopyArray result for the chosen side; any other sItems value leaves legArray
    ''' alone.
    ''' </summary>
    Public Sub returnLegs(ByVal side As sItems, ByRef legArray() As TemplateTypePoint)
        Select Case side
            Case sItems.Left
                legArray = CopyArray(left_legs)
            Case sItems.Right
                legArray = CopyArray(right_legs)
        End Select
    End Sub
    ''' <summary>
    ''' Replaces a side's legs without updating the snapshot, so restoreOriginalData returns to the
    ''' legs from before this call.
    ''' </summary>
    Public Sub passInLegs(ByVal side As sItems, ByRef legArray() As TemplateTypePoint)
        Select Case side
            Case sItems.Left
                left_legs = CopyArray(legArray)
            Case sItems.Right
                right_legs = CopyArray(legArray)
        End Select
    End Sub
    ''' <summary>
    ''' Forces the first letter of every label on one side; labelID is not looked up again, unlike
    ''' in passInDataFromTemplateLibraryRight.
    ''' </summary>
    Public Sub setCodeSide(ByVal side As sItems)
        Select Case side
            Case sItems.Left
                For p = 1 To UBound(left_legs)
                    Mid(left_legs(p).label, 1, 1) = "L"
                Next
            Case sItems.Right
                For p = 1 To UBound(right_legs)
                    Mid(right_legs(p).label, 1, 1) = "R"
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Gives another template this template's left legs through passinLeftBin, which stores a
    ''' CopyArray result. Name, changes, conditions and snapshots are not passed.
    ''' </summary>
    Public Sub cloneLeft(ByVal newTemplate As clsTemplate)
        newTemplate.passinLeftBin(left_legs)
    End Sub
    Public Sub cloneright(ByVal newTemplate As clsTemplate)
        newTemplate.passinRightBin(right_legs)
    End Sub
    ''' <summary>
    ''' Passes both sides' legs only; the receiver's snapshot, change records and other fields stay
    ''' as they were.
    ''' </summary>
    Public Sub deepClone(ByVal newTemplate As clsTemplate)
        newTemplate.passinLeftBin(left_legs)
        newTemplate.passinRightBin(right_legs)
    End Sub
    Public Sub passinLeftBin(ByVal legs() As TemplateTypePoint)
        left_legs = CopyArray(legs)
    End Sub
    Public Sub passinRightBin(ByVal legs() As TemplateTypePoint)
        right_legs = CopyArray(legs)
    End Sub
    ''' <summary>
    ''' Keeps the legs up to and including the first one labelled leftcode and drops the rest
    ''' outward; an unknown code changes nothing. Unlike deleteAfter, there is no centre-label
    ''' check.
    ''' </summary>
    Public Sub trimleft(ByVal leftcode As String)
        Dim i As Integer
        i = 0
        For q = 1 To UBound(left_legs)
            If UCase(left_legs(q).label) = UCase(leftcode) Then
                i = q
                Exit For
            End If
        Next
        If i > 0 Then
            ReDim Preserve left_legs(i)
        End If
    End Sub
    ''' <summary>
    ''' Right-side twin of trimleft.
    ''' </summary>
    Public Sub trimright(ByVal rightcode As String)
        Dim i As Integer
        i = 0
        For q = 1 To UBound(right_legs)
            If UCase(right_legs(q).label) = UCase(rightcode) Then
                i = q
                Exit For
            End If
        Next
        If i > 0 Then
            ReDim Preserve right_legs(i)
        End If
    End Sub
End Class
