' Holds a batter decision table as two ordered lists of rows, one for cut and one for fill, and
' runs the right list at one side of a cross section. calculateBatter compares the design level at
' the current edge point with the existing surface to choose cut or fill. It also collects the
' label codes already used on that side, then hands the chosen list to computelevels.
' computelevels treats the rows as a small program: each row's result either advances, ends the
' run or names a label row to jump to. Jump targets come from label-to-index maps that are cached,
' and every editing or loading method clears the dictionaryOK flag so the maps are rebuilt. The
' other members edit the lists, show them in DataGridViews and save or load them as tagged text
' lines. Option Compare Text makes the plain string comparisons here (=, InStr, Select Case)
' case-insensitive, but it does not affect the Dictionary keys.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms

Public Class clsDecisionTable0
    Implements ICalculate
    ''' <summary>
    ''' Rows evaluated when the side is in cut; list order is execution order, so any change of
    ''' order shifts the jump targets held in cutGoTo.
    ''' </summary>
    Public cutTable As New List(Of IDecisionCalcs)
    ''' <summary>
    ''' Copies the first RDDefaults row of each table into the shared lookup. The row's entries 1 to
    ''' 5 go to slots 0 to 4, so surface(3) lands in surfaces(2). A table with no defaults row
    ''' leaves its lookup slots unchanged.
    ''' </summary>
    Sub assigndefaults()
        Dim df As clsDecTableDefaults
        For Each f As IDecisionCalcs In cutTable
            If f.FID = "RDDefaults" Then
                df = f
                For fi = 0 To 4
                    lookup.cutLookUp.surfaces(fi) = df.surface(fi + 1)
                    lookup.cutLookUp.profiles(fi) = df.profiles(fi + 1)
                    lookup.cutLookUp.alignments(fi) = df.align(fi + 1)
                Next
                ' Only the first defaults row in a table is used.
                Exit For
            End If
        Next
        For Each f As IDecisionCalcs In fillTable
            If f.FID = "RDDefaults" Then
                df = f
                For fi = 0 To 4
                    lookup.fillLookUp.surfaces(fi) = df.surface(fi + 1)
                    lookup.fillLookUp.profiles(fi) = df.profiles(fi + 1)
                    lookup.fillLookUp.alignments(fi) = df.align(fi + 1)
                Next
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns marker names in table order, or an empty list when the table has no RDMarker rows.
    ''' </summary>
    Function returnMarkerList(ByVal isCut As Boolean) As List(Of String)
        If isCut Then
            Return returnMarker(cutTable)
        Else
            Return returnMarker(fillTable)
        End If
    End Function
    ''' <summary>
    ''' Returns the label texts that computelevels can jump to, in table order.
    ''' </summary>
    Function returnGoToList(ByVal isCut As Boolean) As List(Of String)
        If isCut Then
            Return returnGoto(cutTable)
        Else
            Return returnGoto(fillTable)
        End If
    End Function
    Private Function returnGoto(ByVal table As List(Of IDecisionCalcs)) As List(Of String)
        Dim retlist As New List(Of String)
        Dim lbl As clsDecTableLabel
        For Each obj As IDecisionCalcs In table
            If obj.FID = "RDLabel" Then
                ' The implicit conversion expects every RDLabel row to be a clsDecTableLabel; any
                ' other object type would raise InvalidCastException here.
                lbl = obj
                retlist.Add(lbl.txtsLabel)
            End If
        Next
        Return retlist
    End Function
    Private Function returnMarker(ByVal table As List(Of IDecisionCalcs)) As List(Of String)
        Dim retlist As New List(Of String)
        Dim mrk As clsDecTablemarker
        For Each obj As IDecisionCalcs In table
            If obj.FID = "RDMarker" Then
                mrk = obj
                retlist.Add(mrk.txtsmarkername)
            End If
        Next
        Return retlist
    End Function
    ''' <summary>
    ''' Only the "1" setting checks the box and makes it visible; any other value unchecks it and
    ''' leaves its visibility as it was.
    ''' </summary>
    Sub writeToCheck(ByVal chkbox As CheckBox)
        If chkApplyAsCut = "1" Then
            chkbox.Checked = True
            chkbox.Visible = True
        Else
            chkbox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Rows evaluated when the side is in fill, in the same format and with the same jump rules as
    ''' cutTable.
    ''' </summary>
    Public fillTable As New List(Of IDecisionCalcs)
    ''' <summary>
    ''' "1" makes calculateBatter use the cut table whatever the surface comparison gives; it is
    ''' kept as text because it goes through save and read unchanged.
    ''' </summary>
    Public chkApplyAsCut As String
    ''' <summary>
    ''' Decides what happens when the design level matches the surface within 0.0001: "Exit" skips
    ''' the batter, "Fill" uses the fill table, and any other value uses the cut table.
    ''' </summary>
    Public cbozerodepthcutfilsetting As String = "Exit"
    ''' <summary>
    ''' Maps each label's trimmed, uppercased text to its row index in cutTable; fillGoTo does the
    ''' same for fillTable.
    ''' </summary>
    Private cutGoTo As Dictionary(Of String, Integer)
    Private fillGoTo As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Cache flag for the two jump maps. Adding, deleting, moving, swapping and reading rows reset
    ''' it so the next run rebuilds the maps.
    ''' </summary>
    Private dictionaryOK As Boolean = False
    Public tableName As String
    Sub New()

    End Sub
    ''' <summary>
    ''' Builds both maps only when the cache is stale. Two labels with the same text in one table
    ''' make Dictionary.Add throw; the flag then stays False, so the build is tried again on the
    ''' next call.
    ''' </summary>
    Sub makeGOTOdictionary()
        If dictionaryOK Then Exit Sub
        cutGoTo = New Dictionary(Of String, Integer)
        fillGoTo = New Dictionary(Of String, Integer)
        For i = 0 To cutTable.Count - 1
            If cutTable(i).FID = "RDLabel" Then
                Dim lb As clsDecTableLabel = cutTable(i)
                ' Keys are trimmed and uppercased because Dictionary lookups are ordinal and
                ' case-sensitive. computelevels normalises each row's result the same way before
                ' looking it up.
                cutGoTo.Add(Trim(UCase(lb.txtsLabel)), i)
            End If
        Next
        For i = 0 To fillTable.Count - 1
            If fillTable(i).FID = "RDLabel" Then
                Dim lb As clsDecTableLabel = fillTable(i)
                fillGoTo.Add(Trim(UCase(lb.txtsLabel)), i)
            End If
        Next
        dictionaryOK = True
    End Sub
    Sub clearGoToDictionary()
        dictionaryOK = False
    End Sub
    ''' <summary>
    ''' Runs one table row by row, starting at row 0. Each row's calculate receives the section, the
    ''' side, the label table, a list shared by all rows in this run, and the ByRef edge counters,
    ''' which rows may advance. The returned text decides which row runs next.
    ''' </summary>
    Sub computelevels(ByVal table As List(Of IDecisionCalcs), ByVal section As clsSection2, ByVal iscut As Boolean _
                      , ByVal side As String, ByVal calcs() As sectionTYPEQZ, ByRef leftcounter As Integer _
                      , ByRef rightcounter As Integer, ByVal surfaceno As Integer, ByVal alignmentno As Integer, ByVal labelsTable As Dictionary(Of String, clsLabelNo))


        Dim finished As Boolean = False
        Dim counter As Integer = 0
        Dim rowstr As String
        Dim labelDic As New List(Of sectionTYPEQZ)
        makeGOTOdictionary()
        Dim seenFirstMarker As Boolean = False
        Dim loopcounter As Integer = 0
        Dim goNum As Integer
        ' Guards against jump cycles. A 10-row table stops after 5000 steps, and the warning is
        ' shown only when lookup.mode is negative.
        Dim maxLoop As Integer = table.Count * 500
        ' An empty table returns here, after the jump maps are built but before insertedMarkers is
        ' reset.
        If table.Count = 0 Then Exit Sub
        lookup.insertedMarkers = New Dictionary(Of String, Integer)

        ' Rows receive the short side codes; any side value other than these two is passed on
        ' unchanged.
        Select Case side
            Case "LEFT"
                side = "L"
            Case "RIGHT"
                side = "R"
        End Select

        While Not finished
            loopcounter += 1
            ' Setting finished does not stop this pass of the loop, so the current row still runs
            ' once more before the loop ends.
            If loopcounter > maxLoop Then
                finished = True
                If lookup.mode < 0 Then
                    MsgBox("Warning. There may be a loop in the batter commands!", MsgBoxStyle.OkOnly, "Civil Site Design")
                End If
            End If
            If Not seenFirstMarker Then
                If table(counter).FID = "RDMarker" Then seenFirstMarker = True
            End If
            ' The result is trimmed and uppercased so it can be matched against the jump map keys.
            rowstr = Trim(UCase(table(counter).calculate(section, iscut, side, labelsTable, labelDic, calcs, leftcounter, rightcounter, surfaceno, alignmentno, lookup)))
            ' A blank result or "Next Line" moves to the next row (Option Compare Text lets the
            ' uppercased "NEXT LINE" match). Running past the last row ends the run.
            If Trim(rowstr) = "" Or Trim(rowstr) = "Next Line" Then
                counter += 1
                If counter > (table.Count - 1) Then finished = True
            ElseIf rowstr = "END" Or rowstr = "END Batter" Then
                finished = True
            Else
                ' Any other result is taken as a label name. If the label exists, the run jumps to
                ' that label row, which runs next; unknown text just advances. When the label is
                ' the row directly above, the jump is skipped. For example, row 4 returning the
                ' label at row 3 continues at row 5, so a row placed just after its own label does
                ' not restart there.
                If iscut Then
                    If cutGoTo.ContainsKey(rowstr) Then
                        goNum = cutGoTo(rowstr)
                        If goNum = counter - 1 Then
                            counter += 1
                        Else
                            counter = goNum
                        End If
                    Else
                        counter += 1
                    End If

                Else
                    If fillGoTo.ContainsKey(rowstr) Then
                        goNum = fillGoTo(rowstr)
                        If goNum = counter - 1 Then
                            counter += 1
                        Else
                            counter = goNum
                        End If
                    Else
                        counter += 1
                    End If
                End If
                ' A jump always lands on a valid index, so this check only ends runs that advanced
                ' past the last row.
                If counter > (table.Count - 1) Then finished = True
            End If
        End While
        If seenFirstMarker Then
        End If

    End Sub
    ''' <summary>
    ''' True when the chosen table holds at least one RDDefaults row.
    ''' </summary>
    Function aredefaultsCreated(ByVal isCut As Boolean) As Boolean
        If isCut Then
            Return checkForDef(cutTable)
        Else
            Return checkForDef(fillTable)
        End If
    End Function
    Private Function checkForDef(atable As List(Of IDecisionCalcs))
        For Each obj As IDecisionCalcs In atable
            If obj.FID = "RDDefaults" Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' position is the row the new item goes after. Any negative value, or the last row or beyond,
    ''' appends instead. With 4 rows, position 1 inserts at index 2, while position 3 or 7 appends
    ''' at index 4. The grid's current cell then moves to the new row, and errors from selecting it
    ''' are ignored.
    ''' </summary>
    Sub decisionTableAdd(ByVal newItem As IDecisionCalcs, ByVal iscut As Boolean, ByVal position As Integer, ByVal flexcut As DataGridView, ByVal flexfill As DataGridView)
        dictionaryOK = False

        If iscut Then
            If position < 0 Or position >= cutTable.Count - 1 Then
                cutTable.Add(newItem)
                If flexcut IsNot Nothing Then
                    addrowtoflexIfNeeded(cutTable.Count, flexcut)
                    Try
                        flexcut.CurrentCell = flexcut.Rows(cutTable.Count - 1).Cells(0)
                    Catch ex As Exception

                    End Try
                End If
            Else
                cutTable.Insert(position + 1, newItem)
                If flexcut IsNot Nothing Then
                    Try
                        flexcut.CurrentCell = flexcut.Rows(position + 1).Cells(0)
                    Catch ex As Exception

                    End Try
                End If
            End If
        Else
            If position < 0 Or position >= fillTable.Count - 1 Then
                fillTable.Add(newItem)
                If flexfill IsNot Nothing Then
                    Try
                        flexfill.CurrentCell = flexfill.Rows(fillTable.Count - 1).Cells(0)
                    Catch ex As Exception

                    End Try
                End If
            Else
                fillTable.Insert(position + 1, newItem)
                If flexfill IsNot Nothing Then
                    Try
                        flexfill.CurrentCell = flexfill.Rows(position + 1).Cells(0)
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' True when any row in the chosen table has this FID, compared without regard to case.
    ''' </summary>
    Function contains(ByVal oneFID As String, ByVal iscut As Boolean) As Boolean
        If iscut Then
            For Each fiter As IDecisionCalcs In cutTable
                If fiter.FID = oneFID Then Return True
            Next
            Return False
        Else
            For Each fiter As IDecisionCalcs In fillTable
                If fiter.FID = oneFID Then Return True
            Next
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the index of the first row with this itemID. 0 is also returned when no row matches,
    ''' which looks the same as a match at row 0.
    ''' </summary>
    Function findRowForID(ByVal id As Integer, ByVal iscut As Boolean) As Integer
        If iscut Then
            For i = 0 To cutTable.Count - 1
                If cutTable(i).itemID = id Then Return i
            Next
        Else
            For i = 0 To fillTable.Count - 1
                If fillTable(i).itemID = id Then Return i
            Next
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns False for an index outside the chosen table; otherwise it compares the row's FID
    ''' without regard to case.
    ''' </summary>
    Function matchFid(ByVal rowNum As Integer, ByVal passInFID As String, ByVal iscut As Boolean) As Boolean
        If iscut Then
            If Not checkRow(rowNum, iscut) Then
                Return False
            Else
                If passInFID = cutTable(rowNum).FID Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            If Not checkRow(rowNum, iscut) Then
                Return False
            Else
                If passInFID = fillTable(rowNum).FID Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Shared with every row during calculation: it receives the defaults, its insertedMarkers is
    ''' reset at each run, and its mode decides whether the loop warning appears.
    ''' </summary>
    Public lookup As New clsDecTableLookups1(1, True)

    ''' <summary>
    ''' True only for indices from 0 to Count - 1 of the chosen table.
    ''' </summary>
    Function checkRow(ByVal rownum As Integer, ByVal iscut As Boolean) As Boolean
        If rownum < 0 Then Return False
        If iscut Then
            If rownum > cutTable.Count - 1 Then
                Return False
            Else
                Return True
            End If
        Else
            If rownum > fillTable.Count - 1 Then
                Return False
            Else
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Writes each row's display text into column 0, one grid row per item. A grid row is added
    ''' whenever counter + 2 exceeds the row count, so n items leave at least n + 1 rows. For
    ''' example, writing item 2 into a 3-row grid adds a fourth row. A non-numeric indent gives 0
    ''' through Val.
    ''' </summary>
    Sub writetogrid(ByVal cutflex As DataGridView, ByVal fillflex As DataGridView, ByVal indentS As String)
        clearFlex(cutflex, False)
        Dim counter As Integer = 0
        Dim indent As Integer = Val(indentS)
        Dim rowstr As String
        For Each aCalc As IDecisionCalcs In cutTable
            If counter + 2 > cutflex.Rows.Count Then cutflex.Rows.Add()
            rowstr = aCalc.makeFormString(indent)
            cutflex.Rows(counter).Cells(0).Value = rowstr
            counter += 1
        Next
        clearFlex(fillflex, False)
        counter = 0
        For Each aCalc As IDecisionCalcs In fillTable
            If counter + 2 > fillflex.Rows.Count Then fillflex.Rows.Add()
            rowstr = aCalc.makeFormString(indent)
            fillflex.Rows(counter).Cells(0).Value = rowstr
            counter += 1
        Next
    End Sub
    ''' <summary>
    ''' Builds the lines with the overload below, then writes them to the file, replacing any
    ''' existing content.
    ''' </summary>
    Sub save(ByVal filename As String)
        Dim sout As New List(Of String)
        save(sout)
        System.IO.File.WriteAllLines(filename, sout.ToArray)
    End Sub
    ''' <summary>
    ''' Writes the layout that read expects: the &lt;Name&gt;, &lt;Check&gt; and &lt;ZERO&gt; lines,
    ''' then "&lt;Cut&gt;" followed by one makeString line per cut row, then "&lt;Fill&gt;" followed
    ''' by the fill rows.
    ''' </summary>
    Sub save(ByVal output As List(Of String))
        output.Add("<Name>" & tableName)
        output.Add("<Check>" & chkApplyAsCut)
        output.Add("<ZERO>" & cbozerodepthcutfilsetting)
        output.Add("<Cut>")
        For Each calc As IDecisionCalcs In cutTable
            output.Add(calc.makeString)
        Next
        output.Add("<Fill>")
        For Each calc As IDecisionCalcs In fillTable
            output.Add(calc.makeString)
        Next

    End Sub
    ''' <summary>
    ''' Returns False for an out-of-range index; the jump maps are marked stale even then.
    ''' </summary>
    Function delete(rowNum As Integer, ByVal iscut As Boolean) As Boolean
        dictionaryOK = False

        If iscut Then
            If rowNum >= 0 And rowNum <= cutTable.Count - 1 Then
                cutTable.RemoveAt(rowNum)
                Return True
            Else
                Return False
            End If
        Else
            If rowNum >= 0 And rowNum <= fillTable.Count - 1 Then
                fillTable.RemoveAt(rowNum)
                Return True
            Else
                Return False
            End If
        End If
    End Function
    Sub moverange(ByVal rownum As Integer, ByVal rowstomove As List(Of Integer), ByVal iscut As Boolean)
        dictionaryOK = False
        If iscut Then
            movecut(rownum, rowstomove, cutTable)
        Else
            movecut(rownum, rowstomove, fillTable)
        End If

    End Sub
    ''' <summary>
    ''' Moves the listed rows as one block, in their original order, to sit after row rownum. The
    ''' caller's index list is sorted and then reversed in place. A target at or past the last row
    ''' appends the block. Otherwise the anchor row is remembered as an object, the moved rows are
    ''' removed back to front so the lower indices stay valid, and the block is inserted after the
    ''' anchor's new position. For example, A B C D E with rows 3 and 4 moved after row 0 gives A D
    ''' E B C.
    ''' </summary>
    Sub movecut(ByVal rownum As Integer, ByVal rowstomove As List(Of Integer), ByVal aTable As List(Of IDecisionCalcs))
        Dim movingList As New List(Of IDecisionCalcs)
        If rowstomove.Count = 0 Then Exit Sub
        Dim goingToEnd As Boolean = False
        rowstomove.Sort()
        Dim movingItem As IDecisionCalcs = Nothing
        For Each aRow In rowstomove
            movingList.Add(aTable(aRow))
        Next
        If rownum >= aTable.Count - 1 Then
            goingToEnd = True
        Else
            ' An anchor that is itself moving is replaced by the nearest unmoved row above it.
            Do While rownum >= 0 AndAlso rowstomove.Contains(rownum)
                rownum -= 1
            Loop
            ' When no unmoved row remains above, movingItem stays Nothing, IndexOf returns -1 and
            ' the block is inserted at index 0.
            If rownum >= 0 Then movingItem = aTable(rownum)
        End If
        rowstomove.Reverse()
        For Each aRow In rowstomove
            Try
                aTable.RemoveAt(aRow)
            Catch ex As Exception

            End Try
        Next
        If goingToEnd Then
            aTable.AddRange(movingList)
        Else
            rownum = aTable.IndexOf(movingItem) + 1
            aTable.InsertRange(rownum, movingList)
        End If
    End Sub
    ''' <summary>
    ''' Swaps a row with the one above it; returns False for row 0 or any index outside the table.
    ''' </summary>
    Function moveUp(rownum As Integer, ByVal iscut As Boolean) As Boolean
        dictionaryOK = False
        Dim pos1 As Integer = rownum
        Dim pos2 As Integer = rownum - 1
        Return swap(pos1, pos2, iscut)
    End Function
    ''' <summary>
    ''' Swaps a row with the one below it; returns False for the last row or any index outside the
    ''' table.
    ''' </summary>
    Function moveDown(rowNum As Integer, ByVal iscut As Boolean) As Boolean
        dictionaryOK = False
        Dim pos1 As Integer = rowNum
        Dim pos2 As Integer = rowNum + 1
        Return swap(pos1, pos2, iscut)
    End Function
    ''' <summary>
    ''' Both indices must be within the table; otherwise nothing changes and False is returned.
    ''' </summary>
    Private Function swap(pos1 As Integer, pos2 As Integer, ByVal iscut As Boolean) As Boolean
        dictionaryOK = False
        If iscut Then
            If pos1 < 0 Or pos1 > cutTable.Count - 1 Then
                Return False
            ElseIf pos2 < 0 Or pos2 > cutTable.Count - 1 Then
                Return False
            Else
                Dim temp As IDecisionCalcs
                temp = cutTable(pos1)
                cutTable(pos1) = cutTable(pos2)
                cutTable(pos2) = temp
                Return True
            End If
        Else
            If pos1 < 0 Or pos1 > fillTable.Count - 1 Then
                Return False
            ElseIf pos2 < 0 Or pos2 > fillTable.Count - 1 Then
                Return False
            Else
                Dim temp As IDecisionCalcs
                temp = fillTable(pos1)
                fillTable(pos1) = fillTable(pos2)
                fillTable(pos2) = temp
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Appends the rows from a saved file to the existing tables without clearing them first.
    ''' Header tags are found anywhere in a line, regardless of case, and the tag text is removed.
    ''' "&lt;Cut&gt;" and "&lt;Fill&gt;" must be the whole line. iscut starts False, so rows that
    ''' come before any section line go to the fill table.
    ''' </summary>
    Sub read(ByVal readfilename As String)
        dictionaryOK = False
        Dim s() As String
        Dim astring() As String
        Dim parts As IDecisionCalcs

        Try
            s = System.IO.File.ReadAllLines(readfilename)
            Dim iscut As Boolean
            For Each sel In s
                If InStr(sel, "<Name>", CompareMethod.Text) > 0 Then
                    Dim res As String = Replace(sel, "<Name>", "", , , CompareMethod.Text)
                    tableName = res
                ElseIf InStr(sel, "<Check>", CompareMethod.Text) > 0 Then
                    Dim res As String = Replace(sel, "<Check>", "", , , CompareMethod.Text)
                    chkApplyAsCut = res
                ElseIf InStr(sel, "<ZERO>", CompareMethod.Text) > 0 Then
                    Dim res As String = Replace(sel, "<ZERO>", "", , , CompareMethod.Text)
                    cbozerodepthcutfilsetting = res
                ElseIf sel = "<Cut>" Then
                    iscut = True
                ElseIf sel = "<Fill>" Then
                    iscut = False
                Else
                    ' The text before the first "|" picks the row class. When the factory returns
                    ' Nothing the line is skipped; otherwise the row parses the whole line itself.
                    astring = Split(sel, "|")
                    parts = decisionTableClassFactory(astring(0))
                    If parts IsNot Nothing Then
                        parts.breakString(sel)
                        If iscut Then
                            cutTable.Add(parts)
                        Else
                            fillTable.Add(parts)
                        End If
                    Else

                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Chooses cut or fill from the point at the current edge counter of the given side, collects
    ''' the label codes already used on that side, then runs the chosen table. A negative tMode
    ''' forces the jump maps to be rebuilt first.
    ''' </summary>
    Sub calculateBatter(ByRef calcs() As sectionTYPEQZ, ByRef leftCounter As Integer, ByRef rightCounter As Integer _
            , ByRef side As String, ByRef nssect As clsSection1, ByRef surfaceNo As Integer _
            , ByRef alignmentNo As Integer, ByRef station As Double _
            , ByRef tMode As Integer, ByRef vcLevel As Double, ByVal xsectdata As clsSection2 _
            , Optional ByRef defaultLevel As Double = -1.0E+30) Implements ICalculate.calculateBatter

        If tMode < 0 Then
            clearGoToDictionary()
        End If
        Dim iscut As Boolean
        Dim dlevel As Integer
        Dim labelsTable As Dictionary(Of String, clsLabelNo)
        Dim dashpos As Integer
        Dim acounterS As String
        Dim acounter As Integer
        ' "L" or "LEFT", in any case, takes the left branch; every other side value is handled as
        ' the right side.
        Select Case side
            Case "L", "LEFT"
                Dim surflevel As Double
                xsectdata.existing.FindLevelOnSection(calcs(leftCounter).offsetQZ, surflevel, dlevel)
                If calcs(leftCounter).offsetQZ < -50 Then
                    Debug.Print("found")
                End If
                ' Levels within 0.0001 count as zero depth. With a surface at 10.0, a level of
                ' 10.00005 uses the zero-depth setting, 10.5 (above the surface) uses fill, and
                ' 9.5 uses cut.
                If Math.Abs(calcs(leftCounter).levelQZ - surflevel) < 0.0001 Then
                    Select Case cbozerodepthcutfilsetting
                        Case "Exit"
                            Exit Sub
                        Case "Fill"
                            iscut = False
                        Case Else
                            iscut = True
                    End Select
                ElseIf calcs(leftCounter).levelQZ - 0.0001 > surflevel Then
                    iscut = False
                Else
                    iscut = True
                End If
                labelsTable = New Dictionary(Of String, clsLabelNo)
                ' Scans the left-side entries from leftCounter up to index 199. A description such
                ' as "EDGE-5" splits at its last dash into code "EDGE" and counter 5, and the
                ' table keeps the highest counter seen for each code. "EDGE-2", "EDGE-5" and
                ' "EDGE" give EDGE with counter 5. A non-numeric suffix, as in "A-B", or an empty
                ' one, as in "EDGE-", keeps the whole text as the code.
                For i As Integer = leftCounter To 199
                    Dim alabel As New clsLabelNo
                    dashpos = InStrRev(calcs(i).desLabelQZ, "-")
                    'do we have a counter or code?
                    If dashpos > 0 Then
                        acounterS = Mid(calcs(i).desLabelQZ, dashpos + 1)
                        If IsNumeric(acounterS) Then
                            alabel.code = UCase(Mid(calcs(i).desLabelQZ, 1, dashpos - 1))
                            acounter = Val(acounterS)
                        Else
                            alabel.code = UCase(calcs(i).desLabelQZ)
                            acounter = 0
                        End If
                    Else
                        alabel.code = UCase(calcs(i).desLabelQZ)
                        acounter = 0
                    End If
                    If labelsTable.ContainsKey(alabel.code) Then
                        If acounter > 0 Then
                            alabel = labelsTable(alabel.code)
                            If acounter > alabel.counter Then
                                alabel.counter = acounter
                            End If
                        End If

                    Else
                        alabel.counter = acounter
                        labelsTable.Add(alabel.code, alabel)
                    End If
                Next
            Case Else
                ' The right branch repeats the left-side logic using rightCounter.
                If calcs(rightCounter).offsetQZ > 50 Then
                    Debug.Print("found")
                End If
                Dim surflevel As Double
                xsectdata.existing.FindLevelOnSection(calcs(rightCounter).offsetQZ, surflevel, dlevel)
                If Math.Abs(calcs(rightCounter).levelQZ - surflevel) < 0.0001 Then
                    Select Case cbozerodepthcutfilsetting
                        Case "Exit"
                            Exit Sub
                        Case "Fill"
                            iscut = False
                        Case Else
                            iscut = True
                    End Select
                ElseIf calcs(rightCounter).levelQZ - 0.0001 > surflevel Then
                    iscut = False
                Else
                    iscut = True
                End If
                labelsTable = New Dictionary(Of String, clsLabelNo)
                ' Right-side entries are scanned from index 201 up to rightCounter.
                For i As Integer = 201 To rightCounter
                    Dim alabel As New clsLabelNo
                    dashpos = InStrRev(calcs(i).desLabelQZ, "-")
                    'do we have a counter or code?
                    If dashpos > 0 Then
                        acounterS = Mid(calcs(i).desLabelQZ, dashpos + 1)
                        If IsNumeric(acounterS) Then
                            alabel.code = UCase(Mid(calcs(i).desLabelQZ, 1, dashpos - 1))
                            acounter = Val(acounterS)
                        Else
                            alabel.code = UCase(calcs(i).desLabelQZ)
                            acounter = 0
                        End If
                    Else
                        alabel.code = UCase(calcs(i).desLabelQZ)
                        acounter = 0
                    End If
                    If labelsTable.ContainsKey(alabel.code) Then
                        If acounter > 0 Then
                            alabel = labelsTable(alabel.code)
                            If acounter > alabel.counter Then
                                alabel.counter = acounter
                            End If
                        End If
                    Else
                        alabel.counter = acounter
                        labelsTable.Add(alabel.code, alabel)
                    End If
                Next
        End Select
        ' This override comes after the zero-depth check, so the "Exit" setting still skips the
        ' batter even when the table is forced to cut.
        If chkApplyAsCut = "1" Then
            iscut = True
        End If

        If iscut Then
            computelevels(cutTable, xsectdata, iscut, side, calcs, leftCounter, rightCounter, surfaceNo, alignmentNo, labelsTable)
        Else
            computelevels(fillTable, xsectdata, iscut, side, calcs, leftCounter, rightCounter, surfaceNo, alignmentNo, labelsTable)
        End If
    End Sub

    Sub calculateBatter(ByVal exist() As sectionTYPEQZ, ByVal design() As sectionTYPEQZ, ByVal leftPos As Integer, ByVal rightPos As Integer) Implements ICalculate.calculateBatter

    End Sub
End Class
