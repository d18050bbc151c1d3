Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Text
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Public Class clsPlotDrawTextItem1
    Implements IPlotItems

    Public chkPlanReadable As String ' 1 page 2 - future, etc
    Public cboANgle As String ' Horizontal Angle for Text Block
    Public cboTextLayer As String ' What layer are we going to put the data on..
    Public cboTextStyle As String ' Style name used in CADD FROM item CBO
    Public cboVertical As String ' Alignment for the text broken into x and y
    Public cboHorizontal As String '    these are retained in the strick, but not used
    Public txtDHeight As Double ' Height of text 
    Public txtDYposition As Double  ' Height Offset
    Public txtDXPosition As Double '  Horizontal Offset
    Public txtSDDescription As String ' Long description of text Block Long (40)
    Public chkApplyBorder As String ' Flag to draw Border around text
    Public cboBorderLayer As String ' What layer do we draw it on
    Public txtdborderoffset As Double ' How many units seperate the text to the border
    Public chkIncludeInBorder As String ' Include this text in the BorderBlock (in development)
    Public chkinsertMarker As String ' Mark as start of new Item Set (for insert combo)
    Private _ID As Integer ' to hold unique ID for MATCHING->combo
    Public chkDrawLeader As String
    Public cboLeaderLayer As String
    Public cboStartArrow As String
    Public cboEndArrow As String
    Public txtDMinLeaderDistance As Double

    '**m - min len for leader line - (outside min, we draw line and 45dg landing
    Public txtdleaderlandinglength As Double

    Public chkCannotMove As String
    Public chkUseSymbolAngle As String
    Public cboLineAlignment As String
    Public chkAnchor As String
    Public chkMultiLine As String
    Public cboLayoutYControl As String
    Public cboLinePosition As String
    Public chkAutoY As String
    Public chkIgnoreBlanks As String

    Private totalExt As clsMaxMinXY ' *m:\reference\thisUtility\minMax\clsMaxMinXY.cls
    Private localext As clsMaxMinXY ' *m:\reference\thisUtility\minMax\clsMaxMinXY.cls


    Private edited As clsPlotItemEdited
    ''' <summary>
    ''' Defined in Creator to store the item in datastream
    ''' </summary>
    ''' <remarks></remarks>
    Private _objectSequence As String

    Public plotVar As Dictionary(Of String, textDataToDraw)

    Public extras As List(Of String) ' *bc:rdPipeUtils\extras_preDev\clsItemsExtras.cls
    Public lineItems As List(Of clsPlotTextItem0)

    Public textEdit As List(Of clsLabelTextEdit)

    ' NOTE: NEW MULTILINE STUFF
    Public overrideText As String ' set during sClight - dont rely on after
    ' if a child item - then this is the parent
    Public multiLineParent As clsPlotDrawTextItem1 '
    Public isMultiLine As Boolean '
    Public multiLineChildren As List(Of clsPlotDrawTextItem1) ' do this only on the first entry - the parent and all others are children in running order
    Public isFirstMultiline As Boolean ' Does the class relate to multiline
    Public fudgedLine As clsPlotDrawLines4
    Public fudgedPoly As clsAutocadPolyLine
    Public autoText As clsAutoText ' stops the multiline appear mucked with by the auto adjusts..
    Public FUDGEtxtDYposition As Double
    Public FUDGEtxtDXPosition As Double

    Public fudgeMultiLineNumber As Integer ' multiline number
    Public aboveNumber As Integer ' multiline number for above section of multiline
    Public belowNumber As Integer ' multiline number for below section of multiline
    Public fudgeTotalOfMultiLines As Integer ' count of total mulilinetext no in fudge
    Public multiBorderList As List(Of clsAutocadPolyLine)

    Public labelData As clsDictionaryDraw

    Public plottedX As Double ' used in labelling
    Public plottedY As Double ' used in labelling
    Public plottEdAngle As Double ' used in labelling - tidy up x,y,angle variables

    Public plotYadjustment As Double ' used to store the adjustment we make for Autoy
    ''' <summary>
    ''' This saves the current offsets into the FUDGE fields and zeroes them;
    ''' REstoreOriginalXYFUdgedLine puts them back. A second call before restoring overwrites the
    ''' saved values with zeros.
    ''' </summary>
    Public Sub storeOriginalXYFUdgedLine()

        ' REFERENCE CLASS
        ' *x:\updatesetup\projectswb\adsmasterpacks\adsmaster2\plotobjects\clsPlotDrawTextItem1.cls
        ' *x:\updatesetup\projectswb\adsmasterpacks\masterads\radsecond\plotobjects\clsPlotDrawTextItem1.cls
        ' finally!!! store the first location - re-use the second here

        FUDGEtxtDYposition = txtDYposition
        FUDGEtxtDXPosition = txtDXPosition

        txtDYposition = 0
        txtDXPosition = 0


    End Sub
    Public Sub REstoreOriginalXYFUdgedLine()
        txtDYposition = FUDGEtxtDYposition
        txtDXPosition = FUDGEtxtDXPosition
    End Sub
    ''' <summary>
    ''' Builds a two-point helper line from the parent's offsets. It is run only when
    ''' multiLineParent is set.
    ''' </summary>
    Public Sub createFudgedLine()
        fudgedLine = New clsPlotDrawLines4
        Dim t As clsPlotTextLine0
        '**m-move position to near zero. p1=zero, then 1 unit along the x/y
        ' if it is 0,0 then use the angle..
        If Math.Abs(multiLineParent.txtDXPosition) < 0.0001 And Math.Abs(multiLineParent.txtDYposition) < 0.0001 Then
            t = New clsPlotTextLine0
            Dim taa As Double = myUval(multiLineParent.cboANgle)
            taa = 1.570796326794895 - fDegToRadians(taa)
            taa += 1.570796326794895
            t = New clsPlotTextLine0
            Dim ta As Double
            Dim tb As Double
            myUtility.sPBBandD(0, 0, taa, 1, tb, ta)
            t.x1 = tb
            t.y1 = ta
            fudgedLine.lineItems.Add(t)
            t = New clsPlotTextLine0
            t.x1 = 0
            t.y1 = 0
            fudgedLine.lineItems.Add(t)
        Else
            t = New clsPlotTextLine0
            t.x1 = 0
            t.y1 = 0
            fudgedLine.lineItems.Add(t)
            t = New clsPlotTextLine0
            t.x1 = multiLineParent.txtDXPosition
            t.y1 = multiLineParent.txtDYposition
            fudgedLine.lineItems.Add(t)
        End If
    End Sub

    ''' <summary>
    ''' Copies the parent's settings into this multiline part. Only the first part keeps the
    ''' parent's offsets; the others get 0,0.
    ''' </summary>
    Public Sub copyParent(ByVal isFirst As Boolean)
        isMultiLine = True
        With multiLineParent
            chkPlanReadable = .chkPlanReadable
            cboANgle = .cboANgle
            cboTextLayer = .cboTextLayer
            cboTextStyle = .cboTextStyle
            cboVertical = .cboVertical
            cboHorizontal = .cboHorizontal
            txtDHeight = .txtDHeight
            If isFirst Then
                txtDYposition = .txtDYposition
                txtDXPosition = .txtDXPosition
            Else
                txtDXPosition = 0
                txtDYposition = 0
            End If
            txtSDDescription = .txtSDDescription
            chkApplyBorder = .chkApplyBorder
            cboBorderLayer = .cboBorderLayer
            txtdborderoffset = .txtdborderoffset
            chkIncludeInBorder = .chkIncludeInBorder
            chkinsertMarker = .chkinsertMarker
            chkDrawLeader = .chkDrawLeader
            cboLeaderLayer = .cboLeaderLayer
            cboStartArrow = .cboStartArrow
            cboEndArrow = .cboEndArrow
            txtDMinLeaderDistance = .txtDMinLeaderDistance
            txtdleaderlandinglength = .txtdleaderlandinglength
            chkCannotMove = .chkCannotMove
            chkUseSymbolAngle = .chkUseSymbolAngle
            cboLineAlignment = .cboLineAlignment
            'copy the above below from parent to child for display purposes
            If isFirst Then
                ' With isFirst True this reads lineItems(0), so the list must hold at least one
                ' item before the call.
                Dim aboveBelow As Integer = Val(lineItems(0).aboveBelow)
            End If
            ' The alignment comes from the part's own first line item and overrides the parent's
            ' value copied above. A value of 1 gives "Above2", 2 gives "Below3", and any other
            ' value keeps the parent's.
            If lineItems.Count >= 1 Then
                Dim aboveBelow As Integer = Val(lineItems(0).aboveBelow)
                If aboveBelow = 1 Then
                    cboLineAlignment = "Above2"
                ElseIf aboveBelow = 2 Then
                    cboLineAlignment = "Below3"
                Else
                End If
            End If
            chkAnchor = .chkAnchor
            chkMultiLine = .chkMultiLine
            cboLayoutYControl = .cboLayoutYControl
            ' Always "LastStart6", which draw maps to ano 999 and bno 2.
            cboLinePosition = "LastStart6"
            chkAutoY = .chkAutoY
            chkIgnoreBlanks = .chkIgnoreBlanks
        End With
    End Sub
    ''' <summary>
    ''' Only rows that start a new line get a fresh lineID from the shared counter.
    ''' </summary>
    Public Sub reNumber()
        Dim r As clsPlotTextItem0
        For Each r In lineItems
            If r.chkNewLine = "1" Then
                r.lineID = zdat.editItemCounter.itemCounter
            End If
        Next
    End Sub
    ''' <summary>
    ''' An index out of range is ignored.
    ''' </summary>
    Public Sub deleteEntry(ByVal rownum As Integer)
        Try
            lineItems.RemoveAt(rownum)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The name match is case-insensitive under Option Compare Text.
    ''' </summary>
    Public Function isslope() As Boolean
        Dim r As clsPlotTextItem0
        For Each r In lineItems
            If r.itemName = "plsSlope%-8" Or r.itemName = "plsSlope1in-9" Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub moveUp(ByVal rowNum As Integer)
        If rowNum = 0 Then Exit Sub
        If rowNum > lineItems.Count - 1 Then Exit Sub
        Call swapRow(rowNum, rowNum - 1)
    End Sub

    Public Sub moveDown(ByVal rowNum As Integer)
        If rowNum >= (lineItems.Count - 1) Then Exit Sub
        Call swapRow(rowNum, rowNum + 1)
    End Sub
    Private Sub swapRow(ByVal pos1 As Integer, ByVal pos2 As Integer)


        ' Negative rows are rejected here, so moveDown(-1) and moveUp with a negative row do
        ' nothing.
        If pos1 < 0 Or pos2 < 0 Then Exit Sub
        Dim rowA As clsPlotTextItem0
        ' We use the same method as labels - very confusing as we deal with parent children
        ' probably should tidy up - might be an idea to convert all quantites to parent -- children and
        ' store all data per children
        ' Then we could treat as indiv items...

        rowA = lineItems(pos1)
        lineItems(pos1) = lineItems(pos2)
        lineItems(pos2) = rowA
    End Sub

    Public Sub addEdit(ByVal editDetails As clsPlotItemEdited) Implements IPlotItems.addEdit
        edited = editDetails

    End Sub
    ''' <summary>
    ''' Only "1" counts as locked; any other value, including Nothing, reads as False. The setter
    ''' writes "1" or "0".
    ''' </summary>
    Public Property moveIsInvalid() As Boolean
        Get
            If chkCannotMove = "1" Then
                Return True
            Else
                Return False
            End If
        End Get

        Set(ByVal value As Boolean)
            If value = True Then
                chkCannotMove = "1"
            Else
                chkCannotMove = "0"
            End If
        End Set
    End Property

    Public Function returnEditClass() As clsPlotItemEdited Implements IPlotItems.returnEditClass
        If edited Is Nothing Then
            edited = New clsPlotItemEdited
        End If
        Return edited
    End Function

    Public Sub storeTotalExtents(ByVal ext As clsMaxMinXY)


        totalExt = ext
    End Sub
    Public Sub New()


        lineItems = New List(Of clsPlotTextItem0)
        edited = New clsPlotItemEdited()
        textEdit = New List(Of clsLabelTextEdit)

        multiLineChildren = New List(Of clsPlotDrawTextItem1)
        ' -9999 and -1 mark an item that is not a multiline part; draw tests fudgeMultiLineNumber
        ' < 0.
        fudgeMultiLineNumber = -9999
        fudgeTotalOfMultiLines = -1
        aboveNumber = -999
        belowNumber = -999
        multiBorderList = New List(Of clsAutocadPolyLine)
    End Sub

    ''' <summary>
    ''' Fields are written in a fixed order that breakString reads by index, with FID first. New
    ''' settings go on the end, so a shorter string still loads and leaves the newer fields
    ''' unchanged.
    ''' </summary>
    Public Function makeARDString() As String Implements IPlotItems.makeARDString
        ' *b:\create\screens\plot\progProfileEx\clsARDDatastring.bas
        ' create datastream string for this class
        Dim workString As New StringBuilder
        'hard numbering needed so no undue errors creep in
        appendItem(workString, FID) ' Linear Item Identifier
        appendItem(workString, chkPlanReadable) ' 0 No!!! 1 yes
        appendItem(workString, cboANgle) ' Angle correction for following lines
        appendItem(workString, cboTextLayer) ' What layer are we going to put the data on..
        appendItem(workString, cboTextStyle) ' Style name used in CADD FROM item CBO
        appendItem(workString, cboVertical) ' Alignment for the text broken into x and y
        appendItem(workString, cboHorizontal) '    these are retained in the strick, but not used
        appendItem(workString, txtDHeight) ' Height of text 
        appendItem(workString, txtDYposition) ' Height Offset
        appendItem(workString, txtDXPosition) ' Horizontal Offset
        appendItem(workString, txtSDDescription) ' Long description of text Block Long 40
        appendItem(workString, chkApplyBorder) ' Flag to draw Border around text
        appendItem(workString, cboBorderLayer) ' What layer do we draw it on
        appendItem(workString, txtdborderoffset) ' How many units seperate the text to the border
        appendItem(workString, chkIncludeInBorder) ' Include this text in the BorderBlock (in development)
        appendItem(workString, chkinsertMarker) ' Mark as start of new Item Set (for insert combo)
        appendItem(workString, _ID)
        appendItem(workString, chkDrawLeader)
        appendItem(workString, cboLeaderLayer)
        appendItem(workString, cboStartArrow)
        appendItem(workString, cboEndArrow)
        appendItem(workString, txtDMinLeaderDistance)
        appendItem(workString, txtdleaderlandinglength)
        appendItem(workString, chkCannotMove) ' Newly Inserted Item mustn't be moved
        appendItem(workString, chkUseSymbolAngle) ' 
        appendItem(workString, cboLineAlignment) ' 
        appendItem(workString, chkAnchor) ' 
        appendItem(workString, cboLayoutYControl) ' 
        appendItem(workString, cboLinePosition)
        appendItem(workString, _objectSequence) ' How does this relate to other data items
        appendItem(workString, chkAutoY) '
        appendItem(workString, chkIgnoreBlanks) ' 
        appendItem(workString, chkMultiLine) ' 

        'continue with the remaining points
        workString.Append("\G#@")

        ' The header and the line items are split by "\G#@". Each line item is followed by "\#@",
        ' including the last one.
        For Each r As clsPlotTextItem0 In lineItems
            workString.Append(r.makeARDString)
            workString.Append("\#@")
        Next
        Return workString.ToString

    End Function
    ''' <summary>
    ''' "plot001" is written as field 0 of the data string, and breakString skips it.
    ''' </summary>
    Public Function FID() As String Implements IPlotItems.FID
        Return "plot001" ' THE FID NO for plot test
    End Function

    Public Sub breakString(ByVal data As String) Implements IPlotItems.breakString

        ' when this routine is called, we will have already removed the
        ' initial data; in this case A{{ATM1-0 In actual fact the first 
        ' data will be at OURDAT(1)

        ' Declare Variables to breakdown the data string
        '   & to hold interim data.
        Dim marray() As String

        Dim otherMarray() As String
        Dim r As clsPlotTextItem0
        ' Set the general class variables from the DATAstring
        marray = Split(data, "\G#@")

        ' Run Through each entry in the string first half attribute data
        Try
            ' The header fields are read back by position. Index 0 holds the FID that
            ' makeARDString writes first, so settings start at index 1, and this order must match
            ' makeARDString. If the string holds fewer fields, the first missing index ends this
            ' block and every later field keeps its current value.
            otherMarray = Split(marray(0), "|")
            chkPlanReadable = otherMarray(1)
            cboANgle = otherMarray(2)
            cboTextLayer = otherMarray(3)
            cboTextStyle = otherMarray(4)
            cboVertical = otherMarray(5)
            cboHorizontal = otherMarray(6)
            ' Val reads a leading number with "." as the decimal point whatever the culture, and
            ' gives 0 for empty or non-numeric text.
            txtDHeight = Val(otherMarray(7))
            txtDYposition = Val(otherMarray(8))
            txtDXPosition = Val(otherMarray(9))
            txtSDDescription = otherMarray(10)
            chkApplyBorder = otherMarray(11)
            cboBorderLayer = otherMarray(12)
            txtdborderoffset = Val(otherMarray(13))
            chkIncludeInBorder = otherMarray(14)
            chkinsertMarker = Trim$(otherMarray(15))
            _ID = Val(otherMarray(16))
            chkDrawLeader = otherMarray(17)
            cboLeaderLayer = otherMarray(18)
            cboStartArrow = otherMarray(19)
            cboEndArrow = otherMarray(20)
            txtDMinLeaderDistance = Val(otherMarray(21))
            txtdleaderlandinglength = Val(otherMarray(22))
            chkCannotMove = Trim$(otherMarray(23))
            chkUseSymbolAngle = Trim$(otherMarray(24))
            cboLineAlignment = Trim$(otherMarray(25))
            chkAnchor = Trim$(otherMarray(26))
            cboLayoutYControl = Trim$(otherMarray(27))
            cboLinePosition = Trim$(otherMarray(28))
            _objectSequence = otherMarray(29)

            chkAutoY = otherMarray(30)
            chkIgnoreBlanks = otherMarray(31)
            chkMultiLine = otherMarray(32)
        Catch ex As Exception

        End Try
        '******************************************************************
        ' and the lineItems - 
        lineItems = New List(Of clsPlotTextItem0)
        Try
            ' Because every line item ends with "\#@", the last split entry is empty and the blank
            ' test skips it. Without a "\G#@" part this index fails and lineItems stays an empty
            ' list.
            otherMarray = Split(marray(1), "\#@")
            For Each v As String In otherMarray
                If Trim(v) <> "" Then
                    r = New clsPlotTextItem0
                    r.breakstring(v)
                    lineItems.Add(r)
                End If
            Next

        Catch ex As Exception

        End Try
        '******************************************************************

    End Sub

    ''' <summary>
    ''' Builds the list entry, for example "Text :- A / B [Marker]", followed by the object sequence
    ''' in brackets. Each item name is translated, and the last one has no trailing " / ".
    ''' </summary>
    Public Function makeFormString(ByVal combolist As clsComboOptions) As String Implements IPlotItems.makeFormString
        ' The string we return will be used to make the item for this class.

        Dim work As New StringBuilder

        Dim tex As String
        If chkMultiLine = "1" Then
            tex = gettext(-9999, "Multiline Text :- ")
        Else
            tex = gettext(-9999, "Text :- ")
        End If
        work.Append(tex)

        For i As Integer = 0 To lineItems.Count - 1
            Dim temp As String
            temp = combolist.translatedText(lineItems(i).itemName)
            work.Append(temp)
            If i <> lineItems.Count - 1 Then
                work.Append(" / ")
            End If
        Next
        If chkinsertMarker = "1" Then
            work.Append(" [Marker]")
        End If
        work.Append("  (" & _objectSequence & ")")
        Return work.ToString
    End Function

    Public Sub readfromflex(ByVal flex As DataGridView, ByVal combolookup As clsComboOptions, ByVal multiline As Boolean)
        ' *ap:ds20\plot\clsPlotDrawTextItem1.cls

        lineItems = New List(Of clsPlotTextItem0)
        Dim rowdataitem As clsPlotTextItem0

        ' In multiline mode the first grid row is the control row. It is kept even with a blank
        ' item, never starts a new line, and gets aboveBelow "99". Other rows are skipped when the
        ' item cell is blank. firstRow is cleared after every row, whether kept or skipped.
        Dim firstRow As Boolean = True
        Dim multiLineYes As Boolean
        Dim allData As clsALLData = returnCurrentDrawing()

        If multiline = False Then firstRow = False

        With allData.comboDict.combos("17")
            For Each row As DataGridViewRow In flex.Rows

                multiLineYes = False
                If firstRow = True Then
                    multiLineYes = True
                ElseIf Trim(CStr(row.Cells(itemCol).Value)) <> "" Then
                    multiLineYes = True
                End If
                If multiLineYes = True Then
                    rowdataitem = New clsPlotTextItem0
                    lineItems.Add(rowdataitem)

                    Try
                        ' CBool fails on an empty or non-boolean cell, and that counts as "0".
                        If CBool(row.Cells(newLineCol).Value) = True Then
                            rowdataitem.chkNewLine = "1"
                        Else
                            rowdataitem.chkNewLine = "0"
                        End If
                    Catch ex As Exception
                        rowdataitem.chkNewLine = "0"
                    End Try
                    If firstRow = True Then
                        rowdataitem.chkNewLine = "0"
                    End If
                    Dim temp As String
                    If firstRow = True Then
                        rowdataitem.aboveBelow = "99"
                    Else
                        temp = Trim(CStr(row.Cells(aboveBelowCol).Value))
                        ' The shown above/below text is mapped back through combo "17", the same
                        ' combo writetoflex uses for display.
                        rowdataitem.aboveBelow = .readText(temp)
                    End If

                    rowdataitem.prefix = Trim(CStr(row.Cells(prefixCol).Value))

                    temp = Trim(CStr(row.Cells(itemCol).Value))
                    rowdataitem.itemName = combolookup.readText(temp)

                    rowdataitem.suffix = Trim(CStr(row.Cells(suffixCol).Value))
                    rowdataitem.decimals = Val(row.Cells(decimalCol).Value)

                    rowdataitem.chkRemoveTrailingDecimals = "0"
                    rowdataitem.chkRemoveTrailingZero = "0"
                    Try
                        If CBool(row.Cells(trailZeroCol).Value) = True Then
                            rowdataitem.chkRemoveTrailingZero = "1"
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        If CBool(row.Cells(trailDecCol).Value) = True Then
                            rowdataitem.chkRemoveTrailingDecimals = "1"
                        End If
                    Catch ex As Exception

                    End Try
                    ' The GUID is read back as writetoflex wrote it. It is the key
                    ' findTextEditLine uses to match edit records.
                    rowdataitem.GUID = CStr(row.Cells(guidCol).Value)
                    rowdataitem.lineID = Val(row.Cells(testIDCol).Value)
                    If rowdataitem.chkNewLine = "1" Then
                        ' A new-line row without an ID gets one from the shared counter.
                        If rowdataitem.lineID = 0 Then
                            rowdataitem.lineID = zdat.editItemCounter.itemCounter
                        End If
                    End If
                    rowdataitem.setDataType() ' enumertaor for label string, cutfill, counter
                End If
                firstRow = False
            Next
        End With
    End Sub

    Public Sub writetoflex(ByVal flexSomeData As DataGridView, ByVal combolookup As clsComboOptions, ByVal ismultiLine As Boolean)


        Dim rowcounter As Integer = -1
        Call clearFlex(flexSomeData, False)
        Dim tb As DataGridViewTextBoxCell
        Dim allData As clsALLData = returnCurrentDrawing()
        Dim alignCombo As clsComboOptions = allData.comboDict.combos("17")
        Dim firstRow As Boolean = True
        If ismultiLine = False Then firstRow = False
        ' In multiline mode with no items, row 0 still gets the read-only "Control" cell in the
        ' above/below column.
        If (lineItems.Count = 0 And ismultiLine = True) Then
            tb = New DataGridViewTextBoxCell
            flexSomeData.Rows(0).Cells(aboveBelowCol) = tb
            tb.Value = gettext(-9999, "Control")
            tb.ReadOnly = True
            flexSomeData.Rows(0).Cells(newLineCol).Value = False
            flexSomeData.Rows(0).Cells(newLineCol).ReadOnly = True
        End If
        For Each r As clsPlotTextItem0 In lineItems

            rowcounter += 1
            addrowtoflexIfNeeded(rowcounter, flexSomeData)
            With flexSomeData.Rows(rowcounter)
                Dim temp As String

                If ismultiLine = True Then
                    If r.chkNewLine = "1" Then
                        .Cells(newLineCol).Value = True
                    Else
                        .Cells(newLineCol).Value = False
                    End If
                    If firstRow = True Then
                        .Cells(newLineCol).Value = False
                        .Cells(newLineCol).ReadOnly = True
                    End If
                    ' The translated value is written first. On the control row the cell is then
                    ' replaced by a read-only text cell showing "Control".
                    .Cells(aboveBelowCol).Value = alignCombo.translatedText(r.aboveBelow)
                    If firstRow = True Then
                        tb = New DataGridViewTextBoxCell
                        flexSomeData.Rows(0).Cells(aboveBelowCol) = tb
                        tb.Value = gettext(-9999, "Control")
                        tb.ReadOnly = True

                    End If
                End If
                firstRow = False
                .Cells(prefixCol).Value = r.prefix
                temp = combolookup.translatedText(r.itemName)

                .Cells(itemCol).Value = temp
                .Cells(suffixCol).Value = r.suffix
                .Cells(decimalCol).Value = CStr(r.decimals)

                If r.chkRemoveTrailingZero = "1" Then
                    .Cells(trailZeroCol).Value = True
                Else
                    .Cells(trailZeroCol).Value = False
                End If
                If r.chkRemoveTrailingDecimals = "1" Then
                    .Cells(trailDecCol).Value = True
                Else
                    .Cells(trailDecCol).Value = False
                End If
                ' A blank GUID is filled here. This changes the line item itself, so later saves
                ' and edit matching use the same key.
                If Trim(r.GUID) = "" Then
                    r.GUID = System.Guid.NewGuid.ToString
                End If
                .Cells(guidCol).Value = r.GUID
                .Cells(testIDCol).Value = r.lineID

            End With

        Next
    End Sub

    Public Function returnText() As String
        ' Package a string - prefix; item: suffix
        ' IF no plus use project level Variables
        Dim work As New StringBuilder
        Dim tempNeg As String

        ' *P:\datasavetest\plotobjectsOLD\clsPlotDrawTextItem1.cls

        Dim deb As Integer = 0
        ' Override text is used once and cleared on return. draw reads it but does not clear it.
        If Trim(overrideText) <> "" Then
            '**m overide text for multiline
            tempNeg = overrideText
            overrideText = ""
            Return tempNeg
        End If
        Dim hadData As Boolean
        Dim te As clsLabelTextEdit = Nothing
        textEdit.Clear()
        hadData = False
        For Each r As clsPlotTextItem0 In lineItems
            ' A nonzero dataType marks a cut or fill item. Type 2 is shown when checkPositive is
            ' True and type 1 when it is False; otherwise the item adds nothing.
            If r.dataType Then
                Dim isPositive As Boolean = r.checkPositive(plotVar)
                Dim addThis As Boolean = False
                If isPositive And r.dataType = 2 Then
                    addThis = True
                ElseIf isPositive = False And r.dataType = 1 Then
                    addThis = True
                End If
                te = New clsLabelTextEdit
                If addThis Then
                    ' Underscores in the prefix and suffix print as spaces, while the edit records
                    ' keep the raw text.
                    work.Append(Replace(r.prefix, "_", " "))
                    ' passing r.cutfilldata by ref so cutfilldata is returned as string
                    tempNeg = r.plottedABS(plotVar)
                    If Trim(tempNeg) <> "" Then hadData = True
                    work.Append(tempNeg)
                    work.Append(Replace(r.suffix, "_", " "))

                    textEdit.Add(te)
                    te.prefix.text = r.prefix
                    te.suffix.text = r.suffix
                    te.plottedText = tempNeg
                    te.editID = r.itemName
                    te.GUID = r.GUID
                End If
            Else
                Dim urText As String = r.plottedvalue(plotVar, extras, deb)
                ' A plBlank item counts as data even when its text is empty.
                If r.itemName = "plBlank" Then hadData = True
                If Trim(urText) <> "" Then hadData = True
                ' A "|" result adds no text and no edit record.
                If urText <> "|" Then
                    work.Append(Replace(r.prefix, "_", " "))
                    work.Append(urText)
                    work.Append(Replace(r.suffix, "_", " "))

                    te = New clsLabelTextEdit
                    textEdit.Add(te)
                    te.prefix.text = r.prefix
                    te.suffix.text = r.suffix
                    te.plottedText = urText
                    te.editID = r.itemName
                    te.GUID = r.GUID
                End If
            End If
        Next r
        ' With chkIgnoreBlanks "1" the label is empty unless some item gave non-blank text.
        If chkIgnoreBlanks = "1" Then
            If hadData = False Then Return ""
        End If
        Return work.ToString

    End Function
    Public Sub draw(ByVal plotting As clsMyObjectCollection,
                    ByVal autotext As clsAutoText,
                    ByVal parent As clsPlotDrawAllItems,
                    ByRef x As Double, ByRef y As Double,
                    ByRef rotate As Double,
                    ByVal scale As Double,
                    ByVal editDraw As Boolean,
                    ByVal firstLine As clsAutocadPolyLine,
                    ByVal firstsymbol As clsAutocadBlock,
                    ByRef extracount As Integer,
                    ByVal deleteddraw As Boolean,
                    ByVal moresettings As RoadsDrainsCommunicator.clsPlotSettings99,
                    ByVal layerprefix As String) Implements IPlotItems.draw

        ' IF firstline is preceeded by a symbol we will receive the text offset,
        Dim worktext As New StringBuilder
        ' if we are in editdraw we replot regardless of whether 
        ' the standard text, symbol or line is in planable range or not


        Dim airRotate As Double = 1.05
        ' When chkPlanReadable is "1", text whose angle lies between about 1.649 rad (pi/2 x 1.05,
        ' roughly 94.5 degrees) and 1.649 + pi (about 4.791 rad) is turned by pi. For example, an
        ' angle of pi (180 degrees) lies inside and becomes 2pi.
        Dim airBearMin As Double = 1.570796326794895 * airRotate
        Dim airBearMax As Double = airBearMin + 3.14159265358979

        If edited Is Nothing Then
            edited = New clsPlotItemEdited()
        End If
        Dim hadData As Boolean
        ' backupY is the vertical offset passed to labelsNewPoint. It starts as txtDYposition and
        ' the line alignment cases below replace it.
        Dim backupY As Double = txtDYposition

        'Test for optional offset line for adjusting the yPosition
        If editDraw = True Then
        End If

        ' A layout Y control replaces the incoming y with a band level from moresettings. y is
        ' ByRef, so the caller sees the new value.
        If Trim(cboLayoutYControl) <> "" Then
            Select Case cboLayoutYControl
                Case "FromTop"
                    y = moresettings.layoutBandTop
                Case "FromMid"
                    y = moresettings.layoutBandMid
                Case "FromBot"
                    y = moresettings.layoutBandBottom
            End Select
        End If
        '' The actual text on the Line
        hadData = False
        ' Once textEdit holds records, they are reused by GUID so user edits survive a redraw. All
        ' records are marked unused first, each one matched below is marked again, and
        ' removeUnusedTextEdit then drops the rest. Changing this order would delete every record
        ' or keep stale ones.
        If textEdit.Count > 0 Then
            If Trim$(overrideText) = "" Then
                setTextEditUnused()
                For Each r As clsPlotTextItem0 In lineItems

                    If r.dataType Then
                        Dim isPositive As Boolean = r.checkPositive(plotVar)
                        Dim addThis As Boolean = False
                        If isPositive And r.dataType = 2 Then
                            addThis = True
                            removeCutFill("pls-cut-6")
                        ElseIf isPositive = False And r.dataType = 1 Then
                            addThis = True
                            removeCutFill("pls-fill-7")
                        End If

                        If addThis Then
                            ' passing r.cutfilldata by ref so cutfilldata is returned as string
                            Dim s1 As String
                            s1 = r.plottedABS(plotVar)
                            If Trim(s1) <> "" Then hadData = True

                            If s1 <> "|" Then
                                Dim te As clsLabelTextEdit = findTextEditLine(0, r)
                                ' A cut or fill item that is not chosen is still kept, as
                                ' notSelected, so it is not removed with the unused records.
                                te.cutfillNotUsed = labelsUseMode.selected
                                With te
                                    .plottedText = s1
                                    .editID = r.itemName
                                    ' Prefix and suffix are refreshed from the line item only
                                    ' while the user has not edited them (isedited = 0).
                                    If .prefix.isedited = 0 Then
                                        .prefix.text = r.prefix
                                    End If
                                    If .suffix.isedited = 0 Then
                                        .suffix.text = r.suffix
                                    End If
                                    worktext.Append(Replace(.plottedstring, "_", " "))
                                End With
                            End If
                        Else
                            Dim te As clsLabelTextEdit = findTextEditLine(0, r)
                            te.cutfillNotUsed = labelsUseMode.notSelected
                        End If
                    Else
                        Dim s1 As String
                        ' Warning extras counter used as variable - old method for passing variables by ref
                        s1 = r.plottedvalue(plotVar, extras, extracount)
                        If r.itemName = "plBlank" Then hadData = True
                        If Trim(s1) <> "" Then hadData = True
                        If s1 <> "|" Then
                            Dim te As clsLabelTextEdit = findTextEditLine(0, r)
                            te.cutfillNotUsed = labelsUseMode.noDecisionRequired
                            With te
                                .plottedText = s1
                                .editID = r.itemName
                                If .prefix.isedited = 0 Then
                                    .prefix.text = r.prefix
                                End If
                                If .suffix.isedited = 0 Then
                                    .suffix.text = r.suffix
                                End If
                                worktext.Append(Replace(.plottedstring, "_", " "))
                            End With
                        End If
                    End If
                Next
                removeUnusedTextEdit()
            Else
                Debug.Print(overrideText)
                ' With override text the line items are not evaluated, and hadData is forced so
                ' chkIgnoreBlanks never hides it.
                hadData = True
            End If
        Else
            ' no text edit lines yet - build them as we go
            For Each r As clsPlotTextItem0 In lineItems
                If r.dataType Then
                    Dim isPositive As Boolean = r.checkPositive(plotVar)
                    Dim addThis As Boolean = False
                    If isPositive And r.dataType = 2 Then
                        addThis = True
                    ElseIf isPositive = False And r.dataType = 1 Then
                        addThis = True
                    End If
                    ' On the first draw the records are built here, each tagged with
                    ' _objectSequence. A cut or fill item whose sign does not match adds no
                    ' record.
                    Dim te As New clsLabelTextEdit
                    te.textID = _objectSequence
                    If addThis Then
                        Dim s1 As String
                        s1 = r.plottedABS(plotVar)
                        If Trim(s1) <> "" Then hadData = True
                        If s1 <> "|" Then
                            worktext.Append(Replace(r.prefix, "_", " "))
                            worktext.Append(s1)
                            worktext.Append(Replace(r.suffix, "_", " "))
                            textEdit.Add(te)
                            te.prefix.text = r.prefix
                            te.suffix.text = r.suffix
                            te.plottedText = s1
                            te.editID = r.itemName
                            te.GUID = r.GUID
                            te.cutfillNotUsed = labelsUseMode.selected
                        Else
                            ' A "|" result still gets a record, marked notSelected, but adds no
                            ' text.
                            textEdit.Add(te)
                            te.prefix.text = r.prefix
                            te.suffix.text = r.suffix
                            te.plottedText = s1
                            te.editID = r.itemName
                            te.GUID = r.GUID
                            te.cutfillNotUsed = labelsUseMode.notSelected
                        End If
                    End If
                Else
                    Dim s1 As String
                    s1 = r.plottedvalue(plotVar, extras, extracount)
                    If r.itemName = "plBlank" Then hadData = True
                    If Trim(s1) <> "" Then hadData = True
                    Dim te As New clsLabelTextEdit
                    te.textID = _objectSequence
                    ' A "|" result from plottedvalue means the item adds neither text nor a
                    ' record.
                    If s1 <> "|" Then
                        worktext.Append(Replace(r.prefix, "_", " "))
                        worktext.Append(s1)
                        worktext.Append(Replace(r.suffix, "_", " "))
                        textEdit.Add(te)
                        te.prefix.text = r.prefix
                        te.suffix.text = r.suffix
                        te.plottedText = s1
                        te.editID = r.itemName
                        te.GUID = r.GUID
                        te.cutfillNotUsed = labelsUseMode.noDecisionRequired
                    End If
                End If
            Next
        End If
        '**b:\rdpipeline\hadData.txt
        If chkIgnoreBlanks = "1" Then
            ' With chkIgnoreBlanks "1", a label where no item gave non-blank text draws nothing,
            ' not even a border or leader, and plotting.updateText stays as it was. A plBlank item
            ' counts as data.
            If hadData = False Then Exit Sub
        End If
        plotting.updateText = True
        ' create the text item

        ' now deal with the text angle
        ' AT LAST - Knowing the ANGLE of the symbol, we can turn the text.

        ' We need to add markups to this to say if its already rotated.
        ' call setAngle difference and the next routine will deal with it
        ' Rotate Indicates how many radians the symbol has rotated through

        ' movement x and y indicated by the dbx and dby
        ' the original variable names are retained to be called by which ever reference is required 
        ' from the user interface
        ' manual movement to modify any Inserted text
        ' note all manual checks must have x,y recalculated from within the supplied data stream


        ' We have to handle multiline plotting dodgee from here....

        Dim item As New clsAutocadText()
        ' These hold the position before any line or offset placement. They are used later for
        ' plottedX and plottedY, and as the default leader anchor.
        Dim worktextSide As Double = x
        Dim worktextHead As Double = y

        With item

            If Trim(overrideText) <> "" Then
                .text = overrideText
            Else
                .text = worktext.ToString
            End If

            .textStyle = cboTextStyle
            .textSize = txtDHeight * scale
            ' Without a stored angle edit, cboANgle (in degrees) is added to the incoming rotate.
            ' With chkUseSymbolAngle and a symbol, the symbol angle plus cboANgle replaces the
            ' incoming value instead. A stored angle edit overrides both. rotate is ByRef, so the
            ' caller gets the final angle.
            If edited.angleEdit = 0 Then
                rotate = fDegToRadians(Val(cboANgle)) + rotate
                If chkUseSymbolAngle = "1" Then
                    If firstsymbol IsNot Nothing Then
                        rotate = firstsymbol.angle + fDegToRadians(Val(cboANgle))
                    End If
                End If
            Else
                rotate = edited.rotateAngle
            End If

            ' insertEdit = 0 means automatic placement. Otherwise the stored user move, scaled, is
            ' added to x and y.
            If edited.insertEdit = 0 Then

                ' ***************************************
                ' IN HERE+PREFIX = X + Suffix
                ' ***************************************

                '' The position is determined by the next following line

                ' heights - lineItems.aboveBelow
                ' line = 1 above
                ' line = 2 below
                ' line = 0 to override
                Dim ab As Boolean
                Dim ano As Integer
                Dim bno As Integer
                Dim lineX As Double
                Dim lineY As Double
                Dim rotateThis As Double
                If firstLine IsNot Nothing Then
                    ab = False
                    ' A blank or "Ignore1" position takes ano and bno from cboHorizontal: "Left1"
                    ' gives 0 and 0, anything else gives 999 and 2. Both values are only passed
                    ' through to segmentPointsUP.
                    If Trim(cboLinePosition) = "" Or cboLinePosition = "Ignore1" Then
                        ab = True
                    End If
                    If ab = True Then
                        'we have to default the next two items..
                        ' we have around 2 methods of doing this
                        ' we'll just use the H text offset
                        Select Case cboHorizontal
                            Case "Left1"
                                ano = 0
                                bno = 0
                            Case Else
                                ano = 999
                                bno = 2
                        End Select
                    Else
                        ' Codes compare case-insensitively under Option Compare Text. An unknown
                        ' code leaves ano and bno at 0.
                        Select Case cboLinePosition

                            Case "StartStart1"
                                ano = 0
                                bno = 0
                            Case "StartMiddle2"
                                ano = 0
                                bno = 1

                            Case "StartEnd3"
                                ano = 0
                                bno = 2

                            Case "LastStart4"
                                ano = 999
                                bno = 0
                            Case "LastStart5"
                                ano = 999
                                bno = 1
                            Case "LastStart6"
                                ano = 999
                                bno = 2

                        End Select
                    End If

                    ' Each alignment case writes cboVertical, and when ab is set it also zeroes
                    ' txtDXPosition. Both are saved settings, so makeARDString called after a draw
                    ' stores the changed values.
                    Select Case cboLineAlignment
                        Case "Above2"
                            'calls the segment which has the fewest horizontal segments, the highest y coord is taken
                            If firstLine.segmentPointsUP(ano, lineX, lineY, rotateThis, bno, moresettings.lineFlipped, airBearMin, airBearMax) = True Then
                                '**m-below/above test
                                If chkAutoY = "1" Then
                                    If autotext IsNot Nothing Then
                                        ' With AutoY the offset comes from autotext, and the text
                                        ' height is then added to it so the next label on the same
                                        ' side stacks past this one. The read must come before the
                                        ' adjust.
                                        backupY = autotext.nextYLocation(PipeTextLocation.above)
                                        'we need to know how much we have moved up the text
                                        autotext.adjustY(txtDHeight, PipeTextLocation.above)
                                    End If
                                Else
                                    backupY = System.Math.Abs(txtDYposition)
                                End If
                                cboVertical = "Bottom3"
                            Else
                                If chkAutoY = "1" Then
                                    If autotext IsNot Nothing Then
                                        backupY = -autotext.nextYLocation(PipeTextLocation.above)
                                        autotext.adjustY(txtDHeight, PipeTextLocation.above)
                                    End If
                                Else
                                    backupY = -System.Math.Abs(txtDYposition)
                                End If
                                cboVertical = "Top1"
                            End If
                            x = lineX
                            y = lineY
                            If ab = True Then
                                txtDXPosition = 0
                            End If
                            rotate = rotateThis
                        Case "Below3"
                            'calls the segment which has the fewest horizontal segments, the highest y coord is taken
                            If firstLine.segmentPointsUP(ano, lineX, lineY, rotateThis, bno, moresettings.lineFlipped, airBearMin, airBearMax) = False Then


                                '**m-below/above test
                                If chkAutoY = "1" Then
                                    If autotext IsNot Nothing Then
                                        backupY = autotext.nextYLocation(PipeTextLocation.below)
                                        'we need to know how much we have moved up the text
                                        autotext.adjustY(txtDHeight, PipeTextLocation.below)
                                    End If
                                Else
                                    backupY = System.Math.Abs(txtDYposition)
                                End If
                                cboVertical = "Bottom3"
                            Else
                                If chkAutoY = "1" Then
                                    If autotext IsNot Nothing Then
                                        backupY = -autotext.nextYLocation(PipeTextLocation.below)
                                        autotext.adjustY(txtDHeight, PipeTextLocation.below)
                                    End If
                                Else
                                    backupY = -System.Math.Abs(txtDYposition)
                                End If
                                cboVertical = "Top1"
                            End If
                            x = lineX
                            y = lineY
                            If ab = True Then
                                txtDXPosition = 0
                            End If
                            rotate = rotateThis

                        Case "Middle2"
                            ' Only a False result negates the offset; on True, backupY keeps its
                            ' earlier value.
                            If firstLine.segmentPointsUP(ano, lineX, lineY, rotateThis, bno, moresettings.lineFlipped, airBearMin, airBearMax) = False Then

                                backupY = -txtDYposition
                            End If
                            cboVertical = "Middle2"
                            x = lineX
                            y = lineY
                            If ab = True Then
                                txtDXPosition = 0
                            End If
                            rotate = rotateThis

                        Case "Ignore3"

                    End Select

                End If
                ' This also runs when firstLine is Nothing, applying the scaled offsets to the
                ' incoming x and y.
                labelsNewPoint(x, y, txtDXPosition * scale, backupY * scale, rotate)
            Else
                x += edited.delta.x * scale
                y += edited.delta.y * scale
            End If

            .x = x
            .y = y

            ' FINE TUNE spacing...
            'IF YOU WANT IT TO BE READABLE on page and the angle is "bad" then we flip the text
            ' OF C we havent yet checked if its on paper..
            ' also, for some reason the angle reads the steping angle, not what we have plotted
            ' so the easiest is just to re evaluate it.
            fixBearing(rotate)

            Dim tempRotate As Double = rotate

            'IF we are trying to add nextline - we'll need some referance as to where it came from
            ' if the slope symbol has been drawn, then the rotation will have the angle at which the
            ' text is moving - so first in sequence will be at the bottom - this will then be x,y

            If Not firstLine Is Nothing Then
                ' These are offsets in drawing units (divided by scale) from the line end point to
                ' the pre-placement position. When autotext is given, they are replaced by offsets
                ' from its original insert point.
                plottedX = (worktextSide - firstLine.lastpt.X) / scale
                plottedY = (worktextHead - firstLine.lastpt.Y) / scale
            Else
                plottedX = 0
                plottedY = 0
            End If
            plottEdAngle = rotate


            ' We need to store the amount of y adjustment for tailwater..
            '**m:/import/body/rbdrains/addInf
            If Not autotext Is Nothing Then
                ' plotYadjustment is autotext's distance to the plot origin in drawing units, or 0
                ' without autotext.
                plotYadjustment = autotext.DistanceToPlotOrigin / scale
                plottedX = (worktextSide - autotext.originalInsertX) / scale
                plottedY = (worktextHead - autotext.originalInsertY) / scale
            Else
                plotYadjustment = 0
            End If


            If deleteddraw = True Then
                ' Deleted items go to a fixed layer without the layer prefix.
                .textLayer = "LANTERIXLabelDelete" ' layerprefix  cboTextLayer0 
            Else
                .textLayer = layerprefix & cboTextLayer ' cboTextLayer0 
            End If

            Dim planOK As Boolean = False
            ' drawCounter = 0 means justification has not been stored yet. It is worked out here
            ' and saved in edited so later draws can reuse it.
            If edited.drawCounter = 0 Then
                'from here we are flressh from the stove, not editing.
                ' we set the vertical and horizontal mode..

                '!!It could be a problem that if you try to set the .verticalMOde first it will complain about the V and H mode being the wrong way round.
                If chkPlanReadable = "1" Then
                    'IF the .verticalMOde doesnt work from here in, then plots in pipelines wont work
                    If inBetweenWithTolerance(rotate, airBearMin, airBearMax, 0.0001) Then

                        planOK = True
                        rotate = rotate + 3.14159265358979
                    End If
                End If
                .textAngle = rotate

                ' After the half turn, top and bottom and left and right are swapped so the same
                ' corner of the text box stays at the insertion point.
                If planOK = True Then
                    ' mirror the horizontal value
                    Select Case cboVertical
                        Case "Top1"
                            .verticalMode = TextVerticalMode.TextBase
                        Case "Middle2"
                            .verticalMode = TextVerticalMode.TextVerticalMid
                        Case "Bottom3"
                            .verticalMode = TextVerticalMode.TextTop
                    End Select

                    Select Case cboHorizontal
                        Case "Left1"
                            .horizontalMode = TextHorizontalMode.TextRight
                        Case "Centre2"
                            .horizontalMode = TextHorizontalMode.TextCenter
                        Case "Right3"
                            .horizontalMode = TextHorizontalMode.TextLeft
                    End Select
                    edited.textFlipped = 1
                Else
                    Select Case cboVertical
                        Case "Top1"
                            .verticalMode = TextVerticalMode.TextTop
                        Case "Middle2"
                            .verticalMode = TextVerticalMode.TextVerticalMid
                        Case "Bottom3"
                            .verticalMode = TextVerticalMode.TextBase

                    End Select

                    Select Case cboHorizontal
                        Case "Left1"
                            .horizontalMode = TextHorizontalMode.TextLeft
                        Case "Centre2"
                            .horizontalMode = TextHorizontalMode.TextCenter
                        Case "Right3"
                            .horizontalMode = TextHorizontalMode.TextRight
                    End Select
                    edited.textFlipped = 0


                End If

                edited.horizontalMode = .horizontalMode
                edited.verticalMode = .verticalMode
                edited.rotateAngle = .textAngle
            Else


                ' With an angle edit the stored justification is reused as is. Otherwise it is
                ' rebuilt from the settings and flipped again below if the angle falls in the
                ' turned range.
                If edited.angleEdit = "1" Then
                    .horizontalMode = edited.horizontalMode
                    .verticalMode = edited.verticalMode
                Else
                    Select Case cboVertical
                        Case "Top1"
                            .verticalMode = TextVerticalMode.TextTop
                        Case "Middle2"
                            .verticalMode = TextVerticalMode.TextVerticalMid
                        Case "Bottom3"
                            .verticalMode = TextVerticalMode.TextBase

                    End Select

                    Select Case cboHorizontal
                        Case "Left1"
                            .horizontalMode = TextHorizontalMode.TextLeft
                        Case "Centre2"
                            .horizontalMode = TextHorizontalMode.TextCenter
                        Case "Right3"
                            .horizontalMode = TextHorizontalMode.TextRight
                    End Select
                End If

                'We need to use the rotated angle + flag


                .textAngle = rotate
                tempRotate = rotate

                If chkPlanReadable = "1" Then

                    ' The range ends use a tolerance of 0.0001 rad. A flip adds pi and swaps left
                    ' with right and top with bottom; centred modes are left alone.
                    If inBetweenWithTolerance(.textAngle, airBearMin, airBearMax, 0.0001) Then

                        .textAngle = .textAngle + 3.14159265358979
                        Select Case .horizontalMode
                            Case TextHorizontalMode.TextLeft
                                .horizontalMode = TextHorizontalMode.TextRight
                            Case TextHorizontalMode.TextRight
                                .horizontalMode = TextHorizontalMode.TextLeft
                        End Select
                        ' vertical
                        Select Case .verticalMode
                            Case TextVerticalMode.TextBase
                                .verticalMode = TextVerticalMode.TextTop
                            Case TextVerticalMode.TextTop
                                .verticalMode = TextVerticalMode.TextBase
                        End Select
                    End If
                End If
                edited.rotateAngle = .textAngle

                edited.horizontalMode = .horizontalMode
                edited.verticalMode = .verticalMode
            End If

        End With


        ' Test if anything has been made
        If Not Trim(item.text) = "" Then

            ' put text item onto visible item list
            plotting.text.Add(item)

            ' NOW MAKE ACTUAL BLOCK TO DRAW

            ' http://forums.autodesk.com/t5/NET/poorly-drawn-via-ImportCadViaDXF/m-p/1000703
            Dim t1 As clsAutocadText = item
            ' from new symbol insert routine
            ' should also try this on the text the other wway round


            Dim tempWidth As Double
            Dim tempHeight As Double
            clsACW.textSize(t1.text, t1.textStyle, t1.textSize, tempWidth, tempHeight)
            Dim matrix As New clsMatrixOLD()
            matrix.rotation = -t1.textAngle
            matrix.xTranslate = t1.x
            matrix.yTranslate = t1.y

            ' Corners use indices 1 to 4 and index 0 is left empty, so the loops below must start
            ' at 1.
            Dim pts(4) As clsTempPoint

            Dim vertmove As Double
            Select Case t1.verticalMode
                Case TextVerticalMode.TextTop '3
                    vertmove = -tempHeight
                Case TextVerticalMode.TextVerticalMid '2
                    vertmove = -tempHeight * 0.5
                Case TextVerticalMode.TextBase '0
                    vertmove = 0
                    ' average distance for bottom of text
            End Select
            Dim horizmove As Double
            Select Case t1.horizontalMode
                Case TextHorizontalMode.TextLeft '0
                    horizmove = 0
                Case TextHorizontalMode.TextCenter '1
                    horizmove = -tempWidth * 0.5
                Case TextHorizontalMode.TextRight '2
                    horizmove = -tempWidth
            End Select

            Dim bordertext As Double
            If chkApplyBorder = "1" Then
                bordertext = txtdborderoffset * scale
            Else
                bordertext = 0

            End If
            ' These are the box corners around text placed at the origin, widened by the scaled
            ' border offset and then shifted for justification. For example, with width 10, height
            ' 2, border 1 and centred text, x runs from -6 to 6.
            pts(1) = New clsTempPoint(-bordertext, -bordertext)
            pts(2) = New clsTempPoint(-bordertext, tempHeight + bordertext)
            pts(3) = New clsTempPoint(tempWidth + bordertext, tempHeight + bordertext)
            pts(4) = New clsTempPoint(tempWidth + bordertext, -bordertext)

            Dim iLoop1 As Integer
            For iLoop1 = 1 To UBound(pts)
                pts(iLoop1).x += horizmove
                pts(iLoop1).y += vertmove
            Next


            Dim iLoop2 As Integer
            For iLoop2 = 1 To UBound(pts)
                pts(iLoop2).transformby(matrix)
            Next

            Dim newBorder As New clsAutocadPolyLine
            If deleteddraw = True Then
                newBorder.polyLineLayer = "LANTERIXLabelDelete" ' layerprefix  cboTextLayer0 
            Else
                newBorder.polyLineLayer = layerprefix & cboBorderLayer ' cboTextLayer0 
            End If

            Dim iLoop3 As Integer
            For iLoop3 = 1 To UBound(pts)
                newBorder.addNextPoint(pts(iLoop3).x, pts(iLoop3).y)
            Next
            ' The first corner is repeated to close the box.
            newBorder.addNextPoint(pts(1).x, pts(1).y)

            ' Extents come from this box whether or not the border is drawn, so they include the
            ' border offset only when chkApplyBorder is "1".
            localext = New clsMaxMinXY
            For Each p As Point2d In newBorder.coords
                localext.checkPt(p.X, p.Y)
            Next

            'add the polyline to the class of polylinesfor the multiline
            'the pipepitems below for the block
            ' NOTE THAT WE DONT STORE THE BORDER HERE
            ' WE WILL NEED TO MANIPULATE THE BLOCK AROUND THE
            ' TEXTEDIT BEFORE SAVES AND RE-PLOTS
            If Not fudgeMultiLineNumber < 0 Then

                ' A negative fudgeMultiLineNumber (the constructor sets -9999) marks a single
                ' label. Each multiline part adds its box to the parent's list, and the part whose
                ' number equals fudgeTotalOfMultiLines swaps in the combined outline. That part
                ' must therefore be drawn after the others.
                multiLineParent.multiBorderList.Add(newBorder)
                ' we r drawing the last multline section so we can create the final border
                If fudgeMultiLineNumber = fudgeTotalOfMultiLines Then
                    ' new border = routine to return single polyline around the segments
                    newBorder = clsACW.combinepoly(multiLineParent.multiBorderList)
                End If
            End If
            Dim drawBorder As Boolean = False
            If chkApplyBorder = "1" Then drawBorder = True
            ' The border and leader are drawn only by that last part, using the combined outline.
            If Not fudgeMultiLineNumber < 0 Then
                If Not fudgeMultiLineNumber = fudgeTotalOfMultiLines Then
                    '**m-if its a multiline then only plot the border on the last one
                    drawBorder = False
                End If
            End If
            If drawBorder = True Then
                plotting.polylines.Add(newBorder)
            End If


            Dim drawLeader As Boolean = False
            If chkDrawLeader = "1" Then drawLeader = True
            If Not fudgeMultiLineNumber < 0 Then
                If Not fudgeMultiLineNumber = fudgeTotalOfMultiLines Then
                    '**m-if its a multiline then only plot the border on the last one
                    drawLeader = False
                End If
            End If
            If drawLeader = True Then

                ' 10^30 means no side has been measured yet; findnearestsideofortext only lowers
                ' it. The leader anchor defaults to the pre-placement position.
                Dim deltaFirst As Double = 10 ^ 30
                Dim deltanewMidLeft As Double = worktextSide
                Dim deltanewMidRight As Double = worktextHead

                ' ***************************************************************
                ' ** MUST also add in the RECTANGLE SIDES ON THE RECTANGLE
                ' ***************************************************************

                Dim parameterFrom As Integer
                Dim newmid As clsTempPoint = Nothing
                Dim twice As Double
                twice = 0
                Try
                    Select Case moresettings.vcProfileEditprefix ' p-3 from button
                        Case "P-3"

                            'for end of line around symbol
                            If Not firstLine Is Nothing Then
                                ' For "P-3" the anchor is midpoint 1 of firstLine.
                                firstLine.computeMidPoint(1, deltanewMidLeft, deltanewMidRight)
                            End If

                            findnearestsideofortext(newBorder, deltanewMidLeft, deltanewMidRight, deltaFirst, parameterFrom, Nothing, newmid, twice)


                            ' NOTE.... passing nothing to existPt and testPosition.... they are not used in the analysis


                        Case "BVC", "EVC"
                            'If the first point is an intersection with the VC, then no leader
                            ' lines are extended.

                            Dim deltanewMidLeftStart, deltanewMidRightStart As Double
                            If Not firstLine Is Nothing Then

                                Dim ct As Point2d = firstLine.lastPt

                                deltanewMidLeft = ct.X
                                deltanewMidRight = ct.Y
                                ' If testVerticalVCStartEnd is True the distance is set to 0, so
                                ' no leader is drawn unless the minimum distance is 0 or less.
                                If firstLine.testVerticalVCStartEnd(newBorder) Then
                                    '((** a:\updatesetup\vcprofile\p-12\p-12bcbc.ard
                                    '**m-This is not a great solution as it just ignores the BVC if it is
                                    ' within the border... a better solution would be to search only the
                                    ' base of the border as there is already a good system of storing
                                    ' the side that has been used for the label
                                    deltaFirst = 0
                                Else
                                    ' The distance is the smallest from any firstLine vertex to
                                    ' the border, but the leader still ends at lastPt.
                                    Dim i As Integer = 0
                                    For i = 0 To firstLine.coords.Count - 1
                                        deltanewMidLeftStart = firstLine.coords(i).X
                                        deltanewMidRightStart = firstLine.coords(i).Y
                                        findnearestsideofortext(newBorder, deltanewMidLeftStart, deltanewMidRightStart, deltaFirst, parameterFrom, Nothing, newmid, twice)
                                    Next
                                End If
                            Else
                                findnearestsideofortext(newBorder, deltanewMidLeft, deltanewMidRight, deltaFirst, parameterFrom, Nothing, newmid, twice)
                            End If

                        Case Else
                            Dim apts As List(Of clsTempPoint)
                            apts = Nothing
                            ' For multiline parts, side midpoints 1 and 3 of the first stored
                            ' border are added as extra candidate points. The list holds at least
                            ' the entry this part just added.
                            If isMultiLine Then
                                apts = New List(Of clsTempPoint)
                                Dim cx As Double
                                Dim cy As Double
                                ' get the central 2 multi borders....
                                multiLineParent.multiBorderList(0).computeMidPoint(1, cx, cy)
                                apts.Add(New clsTempPoint(cx, cy))
                                multiLineParent.multiBorderList(0).computeMidPoint(3, cx, cy)
                                apts.Add(New clsTempPoint(cx, cy))
                            Else
                            End If
                            'testing whole border
                            findnearestsideofortext(newBorder, deltanewMidLeft, deltanewMidRight, deltaFirst, parameterFrom, apts, newmid, twice)

                    End Select

                Catch ex As Exception
                    debugPrintException(ex)
                End Try
                ' A value still above 10^20 means no side was measured. It becomes -1, which fails
                ' the test below for any non-negative minimum distance.
                If deltaFirst > 10 ^ 20 Then deltaFirst = -1
                ' This could occur if labels are not utilised or are not placed anywhere in the current view
                If deltaFirst >= txtDMinLeaderDistance * scale AndAlso newmid IsNot Nothing Then
                    'okay, the required offset is present
                    ' so entry points....


                    Dim startX As Double = newmid.x
                    Dim startY As Double = newmid.y
                    Dim firstEndPoint As New clsAutocadPolyLine
                    firstEndPoint.addNextPoint(startX, startY)
                    'code from newLabel routine in centralise line ("4250line)
                    ' phase one, move straight up

                    Dim endX As Double
                    Dim endY As Double
                    ' The leader runs from the chosen border point, along squareBear for the
                    ' landing length times scale, and then to the anchor, giving three points.
                    myUtility.sPBBandD(startX, startY, twice, txtdleaderlandinglength * scale, endX, endY)

                    firstEndPoint.addNextPoint(endX, endY)

                    ' phase four - arrow line to start at the firstline base

                    '**m-end of line around centre of symbol
                    firstEndPoint.addNextPoint(deltanewMidLeft, deltanewMidRight)

                    'add correct layer
                    If deleteddraw = True Then
                        firstEndPoint.polyLineLayer = "LANTERIXLabelDelete" ' layerprefix  cboTextLayer0 
                    Else
                        firstEndPoint.polyLineLayer = layerprefix & cboLeaderLayer
                    End If
                    plotting.polylines.Add(firstEndPoint)


                    ' do we need to make a symbolBlock
                    If Not Trim(cboEndArrow) = "" And firstEndPoint.coords.Count >= 2 Then
                        'display the visible symbol at the end of lines...
                        ' fine tune the angle as the p-3 existing is not a guide path
                        plotting.updateBlock = True
                        ' cboEndArrow is placed at coords(0), the border end of the leader.
                        ' cboStartArrow goes at the anchor end.
                        Dim blk0 As New clsAutocadBlock
                        With blk0

                            .x = firstEndPoint.coords(0).X
                            .y = firstEndPoint.coords(0).Y
                            If deleteddraw = True Then
                                .blockLayer = "LANTERIXLabelDelete" ' layerprefix  cboTextLayer0 
                            Else
                                .blockLayer = layerprefix & cboLeaderLayer
                            End If

                            .name = cboEndArrow
                            .xScale = scale
                            .yScale = scale
                            .zScale = 1
                            .checkForAttributes = False

                            Dim B As Double
                            Dim C As Double
                            Dim p As Double
                            Dim q As Double
                            B = firstEndPoint.coords(0).X
                            C = firstEndPoint.coords(0).Y
                            p = firstEndPoint.coords(1).X
                            q = firstEndPoint.coords(1).Y

                            ' The block angle is pi/2 minus the bearing from the arrow point to
                            ' its neighbour, plus a half turn. For example, a bearing of 0 gives
                            ' about 4.712.
                            .angle = 1.570796326794895 - myUtility.calcbearing(B, C, p, q) + 3.14159265358979


                        End With

                        plotting.blocks.Add(blk0)
                    End If
                    If Not Trim(cboStartArrow) = "" And firstEndPoint.coords.Count >= 2 Then
                        'display the visible symbol at the end of lines...
                        ' fine tune the angle as the p-3 existing is not a guide path
                        plotting.updateBlock = True
                        Dim lastPoint As Integer = firstEndPoint.coords.Count - 1
                        Dim blk1 As New clsAutocadBlock
                        With blk1

                            .x = firstEndPoint.coords(lastPoint).X
                            .y = firstEndPoint.coords(lastPoint).Y
                            If deleteddraw = True Then
                                .blockLayer = "LANTERIXLabelDelete" ' layerprefix  cboTextLayer0 
                            Else
                                .blockLayer = layerprefix & cboLeaderLayer
                            End If

                            .name = cboStartArrow
                            .xScale = scale
                            .yScale = scale
                            .zScale = 1
                            .checkForAttributes = False

                            Dim B As Double
                            Dim C As Double
                            Dim p As Double
                            Dim q As Double
                            B = firstEndPoint.coords(lastPoint).X
                            C = firstEndPoint.coords(lastPoint).Y
                            p = firstEndPoint.coords(lastPoint - 1).X
                            q = firstEndPoint.coords(lastPoint - 1).Y

                            .angle = 1.570796326794895 - myUtility.calcbearing(B, C, p, q) + 3.14159265358979

                        End With
                        plotting.blocks.Add(blk1)
                    End If

                End If

            End If

        End If
    End Sub
    ''' <summary>
    ''' Removes all text edit lines that do not have data
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub removeUnusedTextEdit()
        ' The list is rebuilt only when a notused record was found.
        Dim temp As New List(Of clsLabelTextEdit)
        Dim foundblank As Boolean = False
        For Each rec As clsLabelTextEdit In textEdit
            If Not rec.cutfillNotUsed = labelsUseMode.notused Then
                temp.Add(rec)
            Else
                foundblank = True
            End If
        Next
        If foundblank Then
            textEdit.Clear()
            textEdit.AddRange(temp)
        End If
    End Sub
    ''' <summary>
    ''' Set all lines to NOT USED (ie delete)
    ''' </summary>
    ''' <remarks>Used before the draw routine, the line is 
    ''' reset when used.</remarks>
    Public Sub setTextEditUnused()
        For Each rec As clsLabelTextEdit In textEdit
            rec.cutfillNotUsed = labelsUseMode.notused
        Next

    End Sub
    Public Sub removeCutFill(ByVal edititem As String)

    End Sub
    ''' <summary>
    ''' Returns the first record with the item's GUID, or creates, adds and returns a new one. Items
    ''' with the same GUID share a record.
    ''' </summary>
    Public Function findTextEditLine(ByVal counter As Integer, ByVal current As clsPlotTextItem0) As clsLabelTextEdit

        For Each rec As clsLabelTextEdit In textEdit
            If rec.GUID = current.GUID Then
                rec.textID = _objectSequence
                Return rec
            End If
        Next
        'if not found then create a new line
        Dim newrec As New clsLabelTextEdit
        newrec.textID = _objectSequence
        newrec.prefix.text = current.prefix
        newrec.suffix.text = current.suffix
        newrec.editID = current.itemName
        newrec.GUID = current.GUID
        textEdit.Add(newrec)
        Return newrec
    End Function

    ''' <summary>
    ''' minDist, minPos, midPoint and squareBear are ByRef and change only when a closer point is
    ''' found, so repeated calls keep the overall minimum. A Nothing polyline sets minDist to 0.
    ''' Otherwise midPoint is created when it is Nothing and is otherwise updated in place.
    ''' </summary>
    Private Sub findnearestsideofortext(ByVal leaderLine As clsAutocadPolyLine, ByVal testx As Double, ByVal testy As Double, ByRef minDist As Double, ByRef minPos As Integer, ByVal extras As List(Of clsTempPoint), ByRef midPoint As clsTempPoint, ByRef squareBear As Double)
        ' with a line going to the side of the text..
        '             we test where the minimum distance is.

        If leaderLine Is Nothing Then
            minDist = 0
            Exit Sub
        End If
        If midPoint Is Nothing Then midPoint = New clsTempPoint
        Dim x As Double
        Dim y As Double
        Dim a As Double
        Dim dist As Double
        Dim temptestposn As Integer
        ' The four sides are numbered 1 to 4, as computeMidPoint takes them.
        For temptestposn = 1 To 4
            leaderLine.computeMidPoint(temptestposn, x, y)
            dist = myUtility.distance(x, y, testx, testy)
            If dist < minDist Then
                minDist = dist
                minPos = temptestposn
                midPoint.x = x
                midPoint.y = y
                squareBear = leaderLine.computeMidPointSquareBearing(temptestposn)
            End If
        Next

        If Not extras Is Nothing Then
            ' Extra points are projected only onto sides 1 and 3. A hit there reports minPos as 5
            ' plus the extra point's index.
            For temptestposn = 1 To 4 Step 2
                For i As Integer = 0 To extras.Count - 1
                    'Warning this now searches all the way round the point, not just the top and the bottom
                    If leaderLine.computePointOnPolySide(temptestposn, extras(i).x, extras(i).y, x, y, a) = True Then
                        dist = myUtility.distance(testx, testy, x, y)
                        If dist < minDist Then
                            minDist = dist
                            minPos = 5 + i
                            midPoint.x = x
                            midPoint.y = y
                            squareBear = a
                        End If
                    End If
                Next
            Next
        End If

    End Sub


    ''' <summary>
    ''' Does nothing until a draw has produced text, then adds the two opposite corners of the last
    ''' box.
    ''' </summary>
    Public Sub extents(ByVal currentext As clsMaxMinXY) Implements IPlotItems.extents
        If localext Is Nothing Then Exit Sub
        currentext.checkPt(localext.xMin, localext.yMin)
        currentext.checkPt(localext.xMax, localext.yMax)
    End Sub

    Public Property uniqueID() As Integer Implements IPlotItems.uniqueID
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    Public Property insertmarker() As String Implements IPlotItems.insertmarker
        Get
            Return chkinsertMarker
        End Get
        Set(ByVal value As String)
            chkinsertMarker = value
        End Set
    End Property
    ''' <summary>
    ''' The order is border, text, leader. The names are without the layer prefix that draw adds.
    ''' </summary>
    Public Function layer() As List(Of String) Implements IPlotItems.layer
        Dim workdata As New List(Of String)
        workdata.Add(cboBorderLayer)
        workdata.Add(cboTextLayer)
        workdata.Add(cboLeaderLayer)
        Return workdata
    End Function


    ' all following needed for translation text:

    Private bigTrans As clsTranslate1
    ''' <summary>
    ''' Any failure returns deftext. The table is loaded once per instance, and an empty lookup
    ''' falls back to moduleGetTxt.
    ''' </summary>
    Private Function gettext(ByVal number As Integer, ByVal deftext As String) As String

        Try
            If bigTrans Is Nothing Then
                bigTrans = setUpTranslation(Me.ToString)
                If bigTrans Is Nothing Then
                    bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
                End If
            End If
            If bigTrans.lookup.Count = 0 Then
                Return moduleGetTxt.GETTEXT(number, deftext)
            Else
                Return gettextTRANS(number, deftext, bigTrans)
            End If
        Catch ex As Exception
            Return deftext
        End Try


    End Function

    ' end of translation testing stuff

    Private newLineCol As Integer = 0
    ''' <summary>
    ''' These column indices must match the grid's column order, since both readfromflex and
    ''' writetoflex use them.
    ''' </summary>
    Private aboveBelowCol As Integer = 1
    Private prefixCol As Integer = 2
    Private itemCol As Integer = 3
    Private suffixCol As Integer = 4
    Private decimalCol As Integer = 5
    Private trailZeroCol As Integer = 6
    Private trailDecCol As Integer = 7
    Private guidCol As Integer = 8
    Private testIDCol As Integer = 9


    Public Property objectTypeSequenceNo() As String Implements IPlotItems.objectTypeSequenceNo
        Get
            Return _objectSequence
        End Get
        Set(ByVal value As String)
            _objectSequence = value
        End Set
    End Property
End Class
