' Holds a list of subgrade slope and depth rows, each for a chainage range and a pair of inside
' and outside codes, and moves them between subgrade data files, a text file of its own, a
' DataGridView and a lookup dictionary for one chainage. The constructor that takes subgrade files
' builds rows from SUBGR-1 lines. The constructor that takes a filename is paired with
' readFromDisk and writeToDisk, which load and save the list with the ignore setting as the first
' line. writeToFlex fills the grid and readFromFlex rebuilds subList from it. insertAt, delete,
' moveUp and moveDown change only subList, so the grid shows their effect after writeToFlex runs
' again. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports System.Windows.Forms

Public Class clsSubNetSlopeDepthTable1


    ''' <summary>
    ''' Grid column indexes shared by writeToFlex, readFromFlex and colourByMode. Cells are
    ''' addressed by position, so the grid's columns must be laid out in this order.
    ''' </summary>
    Dim cStart As Integer = 0
    Dim cEnd As Integer = 1
    Dim cInsideCode As Integer = 2
    Dim cOutsideCode As Integer = 3
    Dim cLayer As Integer = 4
    Dim cMethod1to7 As Integer = 5
    Dim cInsideMatch As Integer = 6
    Dim cThickAdjust As Integer = 7
    Dim cInsideThick1 As Integer = 8
    Dim cInsideThick2 As Integer = 9
    Dim cSlopeMode As Integer = 10
    Dim cSlope1 As Integer = 11
    Dim cSlope2 As Integer = 12
    Dim cOutThick1 As Integer = 13
    Dim cOutThick2 As Integer = 14
    Dim cLine As Integer = 15   ' used for debugging

    ''' <summary>
    ''' readFromDisk accepts only "Use Settings" or "Ignore Settings" and turns anything else into
    ''' "Use Settings". returnSettings adds nothing when this is "Ignore Settings".
    ''' </summary>
    Public ignoreSettings As String
    ''' <summary>
    ''' Rows in display and file order. readFromFlex and readFromDisk replace this list with a new
    ''' one rather than clearing it.
    ''' </summary>
    Public subList As New List(Of clsSubNetSlopeDepthTable0)

    Private fName As String

    ''' <summary>
    ''' Skips blank file names and files not found in the data folder. Each SUBGR-1 line becomes one
    ''' row, in file order and then line order.
    ''' </summary>
    Public Sub New(ByVal subGradeFileClassList As clsSubGradeFiles)
        'sets up clean list from subgrade details

        Dim inString() As String
        Dim lineStr As String
        Dim label0 As String
        Dim bob As clsSubgradeEntryLabels3
        Dim slopeDepth0 As clsSubNetSlopeDepthTable0

        For Each FileName As String In subGradeFileClassList.fileNameList

            If Trim(FileName) = "" Then GoTo nexti

            Dim fn As String = pbFixed(zdat.filePaths.datafolder) & FileName

            If Not PBFileExists(fn) Then GoTo nexti

            inString = IO.File.ReadAllLines(pbFixed(zdat.filePaths.datafolder) & FileName)

            'look for subgrade-1 entries
            For Each lineStr In inString
                ' Blank lines and lines starting with # are skipped.
                If Trim(lineStr) = "" Then GoTo nextLine
                If Mid(lineStr, 1, 1) = "#" Then GoTo nextLine

                ' The record label is the first eight characters, trimmed, so "SUBGR-1" must begin
                ' in column 1.
                label0 = Trim(Mid(lineStr, 1, 8))

                Select Case label0
                    Case "SUBGR-1"
                        bob = New clsSubgradeEntryLabels3
                        bob.breakString(lineStr)

                        slopeDepth0 = New clsSubNetSlopeDepthTable0
                        ' chainages
                        With bob
                            slopeDepth0.startCh = .startchainage
                            slopeDepth0.endCh = .endChainage
                            ' label 1 and 2
                            slopeDepth0.insideCode = .label1
                            slopeDepth0.outSideCOde = .label2
                            'layer to pick up from (actual and inside match)
                            slopeDepth0.layer = .layerNumber
                            ' The inside match layer starts equal to the layer. Both slopes take
                            ' the same value, so the slope is constant over the row's range.
                            slopeDepth0.insideMatchLayer = .layerNumber
                            'slope1
                            slopeDepth0.slope1 = .value
                            slopeDepth0.slope2 = .value
                            'method
                            slopeDepth0.calculateBy1To7 = "6 Layer Form Slope"
                            '    cSlopeMode
                            slopeDepth0.slopeModeIS = .setting

                            slopeDepth0.adjustThick = 0

                            subList.Add(slopeDepth0)
                        End With

                End Select

nextLine:
            Next


nexti:
        Next

    End Sub


    Public Sub New(ByVal filename As String)
        fName = filename
        ignoreSettings = "Use Settings" ' assume
    End Sub

    ''' <summary>
    ''' Clears the grid, then writes one row per subList entry, with numbers formatted to three
    ''' decimals. Consecutive rows with the same start and end (within 0.001) and the same codes
    ''' share a band colour, which alternates between LightGreen and AliceBlue. colourByMode then
    ''' greys the cells that the row's method leaves unused.
    ''' </summary>
    Public Sub writeToFlex(ByVal flex As DataGridView, ByVal ignoreCombo As ComboBox)
        Dim rno As Integer = 0
        Dim tFormat As String = "######0.000"

        Dim col1 As Drawing.Color = Drawing.Color.AliceBlue
        Dim col2 As Drawing.Color = Drawing.Color.LightGreen
        Dim col3 As Drawing.Color = Drawing.Color.Yellow

        ' Sentinels far below any chainage, so the first row never counts as the same as a
        ' previous one.
        Dim lastStart As Double = -1.0E+30
        Dim lastEnd As Double = -1.0E+30
        Dim lastInside As String
        Dim lastOutsiDe As String

        Dim same As Boolean
        Dim ncol As Boolean = True
        Dim adr As DataGridViewRow
        Dim chead As DataGridViewCell
        Dim hcount As Integer = 0
        Dim counter As Integer = 0

        clearFlex(flex, False)
        ignoreCombo.Text = ignoreSettings

        For Each asdp As clsSubNetSlopeDepthTable0 In subList


            counter = counter + 1
            With asdp
                ' Adds a row whenever fewer than rno+2 exist, so at least one row stays below the
                ' one being written. For example, writing rno 1 with 2 rows gives 3 > 2 and adds a
                ' third.
                If rno + 2 > flex.Rows.Count Then flex.Rows.Add()
                adr = flex.Rows(rno)

                With adr
                    .Cells(cStart).Value = Format(asdp.startCh, tFormat)
                    .Cells(cEnd).Value = Format(asdp.endCh, tFormat)
                    .Cells(cInsideCode).Value = asdp.insideCode
                    .Cells(cOutsideCode).Value = asdp.outSideCOde

                    .Cells(cLayer).Value = asdp.layer
                    .Cells(cMethod1to7).Value = asdp.calculateBy1To7
                    .Cells(cInsideMatch).Value = asdp.insideMatchLayer


                    .Cells(cThickAdjust).Value = Format(asdp.adjustThick, tFormat)

                    .Cells(cInsideThick1).Value = Format(asdp.insideThick1, tFormat)
                    .Cells(cInsideThick2).Value = Format(asdp.insideThick2, tFormat)

                    .Cells(cSlopeMode).Value = asdp.slopeModeIS

                    .Cells(cSlope1).Value = Format(asdp.slope1, tFormat)
                    .Cells(cSlope2).Value = Format(asdp.slope2, tFormat)
                    .Cells(cOutThick1).Value = Format(asdp.outsideThickness1, tFormat)
                    .Cells(cOutThick2).Value = Format(asdp.outsideThickness2, tFormat)
                    ' Running 1-based row number, written for display only; readFromFlex never
                    ' reads it back.
                    .Cells(cLine).Value = Format(counter, "#####")

                End With

                ' A row joins the previous row's band only when both chainages are within 0.001
                ' and both codes match.
                same = False
                If Math.Abs(asdp.startCh - lastStart) < 0.001 Then
                    If Math.Abs(asdp.endCh - lastEnd) < 0.001 Then
                        If asdp.insideCode = lastInside Then
                            If asdp.outSideCOde = lastOutsiDe Then
                                same = True
                            End If
                        End If
                    End If
                End If

                lastStart = asdp.startCh
                lastEnd = asdp.endCh
                lastInside = asdp.insideCode
                lastOutsiDe = asdp.outSideCOde

                ' ncol starts True and flips at the first row, so the first group is LightGreen
                ' and the next is AliceBlue. For example, a group of 2 rows followed by 1 new row
                ' gives green, green, blue.
                If same Then
                Else
                    ncol = Not ncol
                End If

                hcount = 0
                ' hcount tracks the column index. The band colour is set before colourByMode, so
                ' the grey overrides it.
                For Each chead In adr.Cells
                    If ncol Then
                        chead.Style.BackColor = col1
                    Else
                        chead.Style.BackColor = col2
                    End If

                    colourByMode(hcount, chead, asdp.calculateBy1To7)
                    hcount = hcount + 1
                Next
                rno = rno + 1
            End With

        Next

    End Sub

    ''' <summary>
    ''' Greys the cells of columns that the method leaves unused, judged by the first character of
    ''' calc. An empty method is treated as "1", and any character other than "1" to "7" keeps the
    ''' band colour. Start, end, both codes, layer and method are never greyed, and the inside match
    ''' and line columns are greyed for all seven methods. For example, method "3" leaves the inside
    ''' thicknesses, slope mode and slopes ungreyed.
    ''' </summary>
    Public Sub colourByMode(ByVal counter As Integer, ByVal cell As DataGridViewCell, ByVal calc As String)
        ' 1 to 7
        calc = Mid(calc, 1, 1)
        Dim lightGray As Drawing.Color = Drawing.Color.LightGray

        Select Case calc

            Case "1", ""
                Select Case counter
                    Case cInsideMatch, cThickAdjust, cInsideThick1, cInsideThick2, cSlopeMode, cSlope1, cSlope2, cOutThick1, cOutThick2, cLine
                        cell.Style.BackColor = lightGray
                End Select

            Case "2"
                Select Case counter
                    Case cInsideMatch, cThickAdjust, cSlopeMode, cSlope1, cSlope2, cOutThick1, cOutThick2, cLine
                        cell.Style.BackColor = lightGray
                End Select

            Case "3"
                Select Case counter
                    Case cInsideMatch, cThickAdjust, cOutThick1, cOutThick2, cLine
                        cell.Style.BackColor = lightGray
                End Select


            Case "4"
                Select Case counter
                    Case cInsideMatch, cThickAdjust, cSlopeMode, cSlope1, cSlope2, cLine
                        cell.Style.BackColor = lightGray
                End Select
            Case "5"
                Select Case counter
                    Case cInsideMatch, cInsideThick1, cInsideThick2, cSlopeMode, cSlope1, cSlope2, cOutThick1, cOutThick2, cLine
                        cell.Style.BackColor = lightGray
                End Select

            Case "6"
                Select Case counter
                    Case cInsideMatch, cInsideThick1, cInsideThick2, cOutThick1, cOutThick2, cLine
                        cell.Style.BackColor = lightGray
                End Select
            Case "7"
                Select Case counter
                    Case cInsideMatch, cInsideThick1, cInsideThick2, cSlopeMode, cSlope1, cSlope2, cLine
                        cell.Style.BackColor = lightGray
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds subList from the grid and skips rows whose first cell is blank. Only the first
    ''' validation error is kept; it carries the 1-based grid row number, with blank rows counted.
    ''' Rows with errors are still added, so subList is replaced even when False is returned and the
    ''' message box is shown.
    ''' </summary>
    Public Function readFromFlex(ByVal flex As DataGridView, ByVal ignoreCOmbo As ComboBox) As Boolean
        Dim asdp As clsSubNetSlopeDepthTable0
        ignoreSettings = ignoreCOmbo.Text
        subList = New List(Of clsSubNetSlopeDepthTable0)
        Dim count As Integer = 0
        Dim error1 As String = ""
        For Each adr As DataGridViewRow In flex.Rows()

            count = count + 1


            ' Trim turns a Nothing cell value into "", so empty new-entry rows are skipped.
            If Trim(adr.Cells(0).Value) = "" Then GoTo nextLine

            asdp = New clsSubNetSlopeDepthTable0

            ' Val reads a leading number and gives 0 for text that does not start with one. For
            ' example, "12.5m" becomes 12.5.
            asdp.startCh = Val(adr.Cells(cStart).Value)
            asdp.endCh = Val(adr.Cells(cEnd).Value)
            ' Only a start greater than the end is an error; equal chainages are accepted.
            If asdp.startCh > asdp.endCh Then
                If error1 = "" Then error1 = "Error. Start Chainage after End chainage " & count.ToString
            End If

            asdp.insideCode = adr.Cells(cInsideCode).Value
            asdp.outSideCOde = adr.Cells(cOutsideCode).Value

            asdp.layer = adr.Cells(cLayer).Value
            If Trim(asdp.layer) = "" Then
                If error1 = "" Then error1 = "Error. No layer set at Line " & count.ToString
            End If

            asdp.calculateBy1To7 = adr.Cells(cMethod1to7).Value

            asdp.insideMatchLayer = adr.Cells(cInsideMatch).Value
            ' Methods 5, 6 and 7 require an inside match layer; other methods may leave it blank.
            Select Case Mid(asdp.calculateBy1To7, 1, 1)
                Case "5", "6", "7"
                    If Trim(asdp.insideMatchLayer) = "" Then
                        If error1 = "" Then error1 = "Error. No Inside Depth Match Layer set at Line " & count.ToString
                    End If
            End Select

            asdp.adjustThick = Val(adr.Cells(cThickAdjust).Value)

            asdp.insideThick1 = Val(adr.Cells(cInsideThick1).Value)
            ' A blank second value copies the first, giving a constant value over the range. For
            ' example, 2 with a blank second entry stores 2 and 2. The slope and outside thickness
            ' pairs below follow the same rule.
            If Trim(adr.Cells(cInsideThick2).Value) = "" Then
                asdp.insideThick2 = asdp.insideThick1
            Else
                asdp.insideThick2 = Val(adr.Cells(cInsideThick2).Value)
            End If

            asdp.slopeModeIS = adr.Cells(cSlopeMode).Value

            asdp.slope1 = Val(adr.Cells(cSlope1).Value)
            If Trim(adr.Cells(cSlope2).Value) = "" Then
                asdp.slope2 = asdp.slope1
            Else
                asdp.slope2 = Val(adr.Cells(cSlope2).Value)
            End If

            asdp.outsideThickness1 = Val(adr.Cells(cOutThick1).Value)
            If Trim(adr.Cells(cOutThick2).Value) = "" Then
                asdp.outsideThickness2 = asdp.outsideThickness1
            Else
                asdp.outsideThickness2 = Val(adr.Cells(cOutThick2).Value)
            End If

            subList.Add(asdp)

nextLine:
        Next

        If error1 = "" Then
            Return True
        Else
            MsgBox(error1, MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

    End Function


    ''' <summary>
    ''' The first line is the ignore setting. Each later line goes to breakString, the reader for
    ''' the makeString text that writeToDisk writes. A missing file leaves subList empty and
    ''' ignoreSettings unchanged.
    ''' </summary>
    Public Sub readFromDisk()

        Dim inString() As String
        Dim asdp As clsSubNetSlopeDepthTable0
        Dim lineNo As Integer = 0
        subList = New List(Of clsSubNetSlopeDepthTable0)


        If Not PBFileExists(fName) Then Exit Sub

        inString = IO.File.ReadAllLines(fName)

        For Each lineStr As String In inString
            If lineNo = 0 Then
                ignoreSettings = lineStr
                ' Under Option Compare Text, "use settings" typed in any case is kept as written.
                If ignoreSettings <> "Use Settings" And ignoreSettings <> "Ignore Settings" Then ignoreSettings = "Use Settings"
            Else
                asdp = New clsSubNetSlopeDepthTable0
                asdp.breakString(lineStr)

                subList.Add(asdp)
            End If
            lineNo = lineNo + 1
        Next


    End Sub

    ''' <summary>
    ''' Writes the layout that readFromDisk expects: the ignore setting, then one makeString line
    ''' per row in list order, replacing the contents of fName.
    ''' </summary>
    Public Sub writeToDisk()
        Dim outstr As New List(Of String)
        outstr.Add(ignoreSettings)

        For Each asdp As clsSubNetSlopeDepthTable0 In subList
            outstr.Add(asdp.makeString)
        Next

        IO.File.WriteAllLines(fName, outstr.ToArray)
    End Sub


    ''' <summary>
    ''' For each row whose range contains chainage within 0.001, builds a point row at that
    ''' chainage. Its inside thickness, slope and outside thickness come from
    ''' myUtility.RoadPtsInterpolate, using the row's start and end values. The point row is stored
    ''' in the dictionary entry for its code pair, at the index given by its layer number. A later
    ''' matching row with the same codes and layer overwrites an earlier one.
    ''' </summary>
    Public Sub returnSettings(ByVal chainage As Double, ByVal list As Dictionary(Of String, clsSubNetDepthTable00))
        Dim asdp As clsSubNetSlopeDepthTable0
        Dim pp As String
        Dim blob As clsSubNetDepthTable00
        Dim layerNo As Integer

        If ignoreSettings = "Ignore Settings" Then Exit Sub

        For Each foo As clsSubNetSlopeDepthTable0 In Me.subList
            With foo

                If inBetweenWithTolerance(chainage, foo.startCh, foo.endCh, 0.001) Then

                    asdp = New clsSubNetSlopeDepthTable0
                    asdp.startCh = chainage
                    asdp.insideCode = foo.insideCode
                    asdp.outSideCOde = foo.outSideCOde

                    asdp.calculateBy1To7 = foo.calculateBy1To7

                    asdp.layer = foo.layer

                    asdp.insideMatchLayer = foo.insideMatchLayer

                    asdp.slopeModeIS = foo.slopeModeIS


                    asdp.layer = foo.layer
                    asdp.insideMatchLayer = foo.insideMatchLayer
                    asdp.adjustThick = foo.adjustThick

                    myUtility.RoadPtsInterpolate(foo.startCh, foo.insideThick1, foo.endCh, foo.insideThick2, chainage, asdp.insideThick1)
                    myUtility.RoadPtsInterpolate(foo.startCh, foo.slope1, foo.endCh, foo.slope2, chainage, asdp.slope1)
                    ' The interpolated slope is divided by 100, so 2.5 becomes 0.025. The second
                    ' values are not set on the point row.
                    asdp.slope1 = asdp.slope1 / 100

                    myUtility.RoadPtsInterpolate(foo.startCh, foo.outsideThickness1, foo.endCh, foo.outsideThickness2, chainage, asdp.outsideThickness1)

                    ' The key joins both codes with a pipe. For example, inside "A" and outside
                    ' "B" give "A|B".
                    pp = asdp.insideCode & "|" & asdp.outSideCOde

                    If list.ContainsKey(pp) Then
                        blob = list.Item(pp)
                        ' Val turns the layer text into an index; "3" gives 3 and blank text gives
                        ' 0.
                        layerNo = Val(asdp.layer)
                        blob.list(layerNo) = asdp
                    Else
                        blob = New clsSubNetDepthTable00
                        blob.label1 = asdp.insideCode
                        blob.label2 = asdp.outSideCOde

                        layerNo = Val(asdp.layer)
                        blob.list(layerNo) = asdp

                        list.Add(pp, blob)
                    End If

                End If

            End With

        Next

    End Sub

    ''' <summary>
    ''' Inserts a row directly below rownum that copies only the chainages, codes, method and slope
    ''' mode. An out-of-range rownum does nothing. For example, on a 3-row list, insertAt(2) appends
    ''' at index 3.
    ''' </summary>
    Public Sub insertAt(ByVal rownum As Integer)
        If rownum < 0 Or rownum > subList.Count - 1 Then Exit Sub
        Dim tem1 As clsSubNetSlopeDepthTable0
        With Me.subList.Item(rownum)
            tem1 = New clsSubNetSlopeDepthTable0

            tem1.startCh = .startCh
            tem1.endCh = .endCh
            tem1.insideCode = .insideCode
            tem1.outSideCOde = .outSideCOde
            tem1.calculateBy1To7 = .calculateBy1To7
            tem1.slopeModeIS = .slopeModeIS


            Me.subList.Insert(rownum + 1, tem1)
        End With


    End Sub

    ''' <summary>
    ''' Returns False and leaves the list unchanged when rowNum is outside 0 to Count-1.
    ''' </summary>
    Public Function delete(ByVal rowNum As Integer) As Boolean
        If rowNum < 0 Or rowNum > subList.Count - 1 Then Return False
        subList.RemoveAt(rowNum)
        Return True
    End Function


    ''' <summary>
    ''' moveUp(0) returns False because index -1 fails the range check in swap. moveDown on the last
    ''' row fails the same way.
    ''' </summary>
    Public Function moveUp(ByVal rownum As Integer) As Boolean
        Dim a As Integer = rownum
        Dim b As Integer = rownum - 1
        Return swap(a, b)
    End Function

    Public Function moveDown(ByVal rowNum As Integer) As Boolean
        Dim a As Integer = rowNum
        Dim b As Integer = rowNum + 1
        Return swap(a, b)
    End Function

    ''' <summary>
    ''' Both positions must lie within 0 to Count-1; otherwise nothing moves and False is returned.
    ''' </summary>
    Private Function swap(ByVal pos1 As Integer, ByVal pos2 As Integer) As Boolean
        If pos1 < 0 Or pos1 > subList.Count - 1 Then Return False
        If pos2 < 0 Or pos2 > subList.Count - 1 Then Return False

        Dim temp As clsSubNetSlopeDepthTable0 = subList.Item(pos1)
        subList.Item(pos1) = subList.Item(pos2)
        subList.Item(pos2) = temp
        Return True
    End Function


End Class
