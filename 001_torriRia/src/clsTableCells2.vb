' Lays out and draws a table of text in the drawing from rows of cell strings and per-column
' settings. processColumns fixes the start point and the full width, then fillTable builds the
' rows and cells that drawTable, drawText and the corner helpers all read, so fillTable must run
' first and rows must not be empty. drawTable and drawText put lines, colour solids and text into
' a fresh collection, and addlayer moves them onto the table layer. The collection is then stored
' in the cache under the table key and the drawing refreshed. Arrays passed in count from 1, while
' rows and cells count from 0.
Option Compare Text

Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class clsTableCells2

    ''' <summary>
    ''' Rows from top to bottom, each holding its cells from left to right; fillTable rebuilds this
    ''' list on every processColumns call.
    ''' </summary>
    Public rows As New List(Of clsTableCells1)
    ''' <summary>
    ''' Start point, full width, target layer and output collection are all set in processColumns
    ''' before the drawing helpers run.
    ''' </summary>
    Private totalWidth As Double
    Private xpos As Double
    Private ypos As Double
    Private layer As String
    Private newobj As clsMyObjectCollection

    Public Sub processColumns(ByVal columnList() As zclsTableColumnSettings, ByVal output() As stringHolder, ByVal data() As String, ByVal tablelayer As String, ByVal tableID As String, ByVal myform As Form, ByVal prompt As String)
        ' The XTAB| prefix gives the key used both for the start-point lookup and for storing the
        ' drawn entities at the end, so a line stored for this table by an earlier run supplies
        ' the start point.
        tableID = "XTAB|" & tableID
        'get the startpoint
        Dim tableLine As New List(Of clsAutocadLine)
        zdat.myCache.firstLineForTable(tableID, tableLine)

        Dim tableHeights As zclsTableHeights
        ' Start point choice: the first cached line's first end if one exists, else coordinates
        ' carried in the prompt, else a point picked by the user.
        If tableLine.Count > 0 Then
            xpos = tableLine(0).x1
            ypos = tableLine(0).y1
        Else
            Dim settingType As String = prompt
            ' A prompt such as "#,100,200" gives xpos 100 and ypos 200; Val turns a non-numeric
            ' part into 0, and the prompt needs at least three comma-separated parts.
            If Mid(prompt, 1, 1) = "#" Then
                'then the setting from the RCT2 file is holding the coordinates
                Dim bits() As String = Split(prompt, ",")
                xpos = Val(bits(1))
                ypos = Val(bits(2))
            Else
                Dim pt As Point3d
                ' If the pick with the form as owner throws, it is tried again with no owner.
                Try
                    pt = clsACW.GetPoint(settingType, myform)
                Catch ex As Exception
                    pt = clsACW.GetPoint(settingType, Nothing)
                End Try
                xpos = pt.X
                ypos = pt.Y
            End If
        End If
        'get the parameters that are held in the 2nd line of the data
        layer = tablelayer
        getAutocadTableSettings(data, tableHeights)

        'find the total width of the table
        totalWidth = getTotalWidth(columnList)

        'fill the clsTableCells holder
        fillTable(columnList, output, tableHeights)


        'now start adding to the drawing
        newobj = New clsMyObjectCollection
        ' drawTable and drawText fill newobj, and addlayer must follow them so it reaches every
        ' item they added.
        drawTable()
        drawText(columnList, output, tableHeights)
        addlayer()
        Dim tableKey As String = tableID
        ' The entities go to the cache under the same prefixed key used for the start-point
        ' lookup.
        zdat.myCache.addEntities(tableKey, False, LineWeight.LineWeight000, newobj)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub

    Public Sub addlayer()
        ' Runs after drawText, so for every text in the collection the table layer replaces the
        ' heading and data layers chosen per column there.
        For Each item In newobj.text
            item.textLayer = layer
        Next
        For Each myline In newobj.lines
            myline.lineLayer = layer
        Next
        For Each mySolid In newobj.solids
            mySolid.solidLayer = layer
        Next
    End Sub

    ''' <summary>
    ''' Each non-empty entry becomes either a coloured solid filling its cell or centred text, with
    ''' font, size, layer and angle chosen by the row type held in entry 0 of the row.
    ''' </summary>
    Public Sub drawText(ByVal columnList() As zclsTableColumnSettings, ByVal output() As stringHolder, ByVal tableheight As zclsTableHeights)

        'sort all the text first - just draw it where it should be and set the alignment to middle/middle
        newobj.updateText = True

        Dim angleInDegree As Integer
        Dim inMultiLine As Boolean
        Dim minTextSize As Double = 2.5
        If minTextSize = 0 Then
            minTextSize = 0.5
        End If
        Dim MAXHEADER1TEXT As Double = 3.5
        Dim MAXHEADER2TEXT As Double = 2.5
        Dim headerTextHeight As Double

        headerTextHeight = tableheight.txtDTitleTextHeight

        ' output and its text arrays count from 1, so rows(rowCtr - 1).cells(colCtr - 1) is the
        ' matching cell built by fillTable; an H1 row owns only one cell, so only its first entry
        ' may hold text or a colour.
        For rowCtr As Integer = 1 To UBound(output)
            For colCtr As Integer = 1 To UBound(output(rowCtr).text)
                Dim mysplit As clsSplitText1 = Nothing
                Dim myText As String = Trim(output(rowCtr).text(colCtr))

                ' A colour entry such as "R_G_B|255|0|0" becomes a solid over the cell with red
                ' 255, green 0 and blue 0; the prefix test ignores case, and the entry needs at
                ' least four '|' parts.
                If UCase(Mid(myText, 1, 5)) = "R_G_B" Then
                    'then this is a colour item
                    'the next three items are the red value, green value and blue value
                    Dim mySolid As New clsAutocadSolid
                    newobj.updateSolids = True

                    'SET THE LOCATION OF THE SOLID
                    rows(rowCtr - 1).cells(colCtr - 1).addcornersToSolid(mySolid)

                    Dim bits() As String = Split(myText, "|")
                    mySolid.colour.red = Val(bits(1))
                    mySolid.colour.green = Val(bits(2))
                    mySolid.colour.blue = Val(bits(3))

                    newobj.solids.Add(mySolid)
                Else
                    If Not myText = "" Then
                        Dim myTxObject As New clsAutocadText
                        With myTxObject
                            .text = myText
                            .x = rows(rowCtr - 1).cells(colCtr - 1).middlex
                            .y = rows(rowCtr - 1).cells(colCtr - 1).middley
                            .text = myText
                            .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextCenter
                            .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextVerticalMid


                            ' Row types compare without regard to case under Option Compare Text;
                            ' H1 uses the table's title font and height, the other heading types
                            ' use per-column heading settings, and anything else is a data row.
                            Select Case output(rowCtr).text(0)
                                Case "H1"
                                    .textStyle = tableheight.cboTitleFont
                                    .textLayer = columnList(colCtr).cboHeadingLayer
                                    .textSize = headerTextHeight

                                    inMultiLine = True
                                    angleInDegree = 0

                                Case "H2"
                                    .textStyle = columnList(colCtr).cboHeadingFont2
                                    .textLayer = columnList(colCtr).cboHeadingLayer
                                    .textSize = columnList(colCtr).txtDHeadingTextSize2

                                    inMultiLine = True
                                    Dim tTemp As String = columnList(colCtr).cboHeading1Rotation
                                    ' angleInDegree counts quarter turns, not degrees, since it is
                                    ' multiplied by pi/2 below.
                                    returnRotationAngle(tTemp, angleInDegree)

                                Case "H3"
                                    .textStyle = columnList(colCtr).cboHeadingFont3
                                    .textLayer = columnList(colCtr).cboDataLayer
                                    .textSize = columnList(colCtr).txtDHeadingTextSize3

                                    inMultiLine = True
                                    Dim tTemp As String = columnList(colCtr).cboHeading3Rotation
                                    returnRotationAngle(tTemp, angleInDegree)

                                Case Else
                                    .textStyle = columnList(colCtr).cboDataFont
                                    .textLayer = columnList(colCtr).cboDataLayer
                                    .textSize = columnList(colCtr).txtDDataTextSize
                                    inMultiLine = False
                                    Dim tTemp As String = columnList(colCtr).cboTextAngle
                                    returnRotationAngle(tTemp, angleInDegree)

                            End Select


                            ' The value 999 is reset to no rotation; otherwise 1 gives pi/2
                            ' radians, 2 gives pi and 3 gives 3pi/2.
                            If Not angleInDegree = 999 Then
                                .textAngle = angleInDegree * (pi / 2)
                            Else
                                angleInDegree = 0
                            End If
                            .textAngle = angleInDegree * (pi / 2)

                            ' Only heading rows wrap: the width available is the cell's rowwidth
                            ' for horizontal text (0 or 2), its rowHeight for vertical text (1 or
                            ' 3), and the column width for any other value.
                            If inMultiLine Then
                                Dim txtStringWidth As Double
                                Select Case angleInDegree
                                    Case 0, 2
                                        txtStringWidth = rows(rowCtr - 1).cells(colCtr - 1).rowwidth
                                    Case 1, 3
                                        txtStringWidth = rows(rowCtr - 1).cells(colCtr - 1).rowHeight
                                    Case Else
                                        txtStringWidth = columnList(colCtr).txtDColumnWidth
                                End Select
                                mysplit = New clsSplitText1(myText, .textStyle, .textSize, angleInDegree, txtStringWidth)
                                ' A single line keeps the original text object; otherwise savetext
                                ' receives the split text with the style, size, cell centre, angle
                                ' and layer, and myTxObject itself is not added.
                                If mysplit.textlist.Count = 1 Then
                                    newobj.text.Add(myTxObject)
                                Else
                                    mysplit.savetext(newobj, .textStyle, .textSize, .x, .y, angleInDegree, .textLayer)
                                End If
                            Else
                                newobj.text.Add(myTxObject)
                            End If
                        End With
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Draws the outer border and then the inner grid as separate lines in newobj.
    ''' </summary>
    Private Sub drawTable()

        newobj.updateLines = True
        Dim tx1 As Double, ty1 As Double
        ' Each corner call overwrites one end at a time, so every border line reuses the end left
        ' by the one before: top runs topleft to topright, right bottomright to topright, bottom
        ' bottomright to bottomleft, and left topleft to bottomleft.
        topleft(tx1, ty1)
        Dim tx2 As Double, ty2 As Double
        topright(tx2, ty2)
        Dim myLine As New clsAutocadLine
        myLine.x1 = tx1
        myLine.y1 = ty1
        myLine.x2 = tx2
        myLine.y2 = ty2
        newobj.lines.Add(myLine)

        bottomright(tx1, ty1)
        myLine = New clsAutocadLine
        myLine.x1 = tx1
        myLine.y1 = ty1
        myLine.x2 = tx2
        myLine.y2 = ty2
        newobj.lines.Add(myLine)

        bottomleft(tx2, ty2)
        myLine = New clsAutocadLine
        myLine.x1 = tx1
        myLine.y1 = ty1
        myLine.x2 = tx2
        myLine.y2 = ty2
        newobj.lines.Add(myLine)

        topleft(tx1, ty1)
        myLine = New clsAutocadLine
        myLine.x1 = tx1
        myLine.y1 = ty1
        myLine.x2 = tx2
        myLine.y2 = ty2
        newobj.lines.Add(myLine)

        'draw horizontal lines
        Dim maxCols As Integer
        ' Every row except the last gets a line along its bottom, from its first cell's
        ' bottom-left to its last cell's bottom-right; the last row's bottom is the border.
        For rowCtr As Integer = 0 To rows.Count - 2
            maxCols = rows(rowCtr).cells.Count - 1
            rows(rowCtr).cells(0).bottomleft(tx1, ty1)
            rows(rowCtr).cells(maxCols).bottomright(tx2, ty2)

            myLine = New clsAutocadLine
            myLine.x1 = tx1
            myLine.y1 = ty1
            myLine.x2 = tx2
            myLine.y2 = ty2
            newobj.lines.Add(myLine)
        Next

        'draw vertical lines
        For rowCtr As Integer = 0 To rows.Count - 1
            ' In each row every cell except the last gets a line on its right edge, so an H1 row
            ' with its single cell gets none and the outer right edge comes from the border.
            For colCtr As Integer = 0 To rows(rowCtr).cells.Count - 2
                rows(rowCtr).cells(colCtr).topright(tx1, ty1)
                rows(rowCtr).cells(colCtr).bottomright(tx2, ty2)

                myLine = New clsAutocadLine
                myLine.x1 = tx1
                myLine.y1 = ty1
                myLine.x2 = tx2
                myLine.y2 = ty2
                newobj.lines.Add(myLine)

            Next
        Next

    End Sub

    ''' <summary>
    ''' The corner helpers read the first cell of the top row and the last cell of the top or bottom
    ''' row, so rows must hold at least one row with one cell.
    ''' </summary>
    Public Sub topleft(ByRef tx1 As Double, ByRef ty1 As Double)
        rows(0).cells(0).topleft(tx1, ty1)
    End Sub

    Public Sub topright(ByRef tx1 As Double, ByRef ty1 As Double)
        Dim c As Integer = rows(0).cells.Count - 1
        rows(0).cells(c).topright(tx1, ty1)
    End Sub

    Public Sub bottomleft(ByRef tx1 As Double, ByRef ty1 As Double)
        rows(rows.Count - 1).cells(0).bottomleft(tx1, ty1)
    End Sub

    Public Sub bottomright(ByRef tx1 As Double, ByRef ty1 As Double)
        Dim c As Integer = rows(rows.Count - 1).cells.Count - 1
        rows(rows.Count - 1).cells(c).bottomright(tx1, ty1)
    End Sub

    ''' <summary>
    ''' Builds rows downward from the start point: each row's cells start at xpos, and rowy then
    ''' drops by that row's height.
    ''' </summary>
    Private Sub fillTable(ByVal columnList() As zclsTableColumnSettings, ByVal output() As stringHolder, ByVal tableht As zclsTableHeights)


        'set the height of the line
        Dim rowy As Double = ypos
        Dim CurHeight As Double
        rows = New List(Of clsTableCells1)
        For rowCtr As Integer = 1 To UBound(output)
            Dim myTableCells1 As New clsTableCells1
            rows.Add(myTableCells1)
            myTableCells1.headingType = output(rowCtr).text(0)
            ' Row height falls back from the table setting to column 1's heading row height, then
            ' its heading text size, then 5, where any value up to 0.001 counts as unset; a data
            ' row with heights 0 and 0 and text size 2.5 is 2.5 high.
            Select Case myTableCells1.headingType
                Case "H1"
                    CurHeight = tableht.txtDTitleRowHeight
                    If CurHeight <= 0.001 Then CurHeight = columnList(1).txtDHeadingRowHeight2
                    If CurHeight <= 0.001 Then CurHeight = columnList(1).txtDHeadingTextSize2
                    If CurHeight <= 0.001 Then CurHeight = 5
                Case "H2"
                    CurHeight = tableht.txtDHeadingLine1RowHeight
                    If CurHeight <= 0.001 Then CurHeight = columnList(1).txtDHeadingRowHeight3
                    If CurHeight <= 0.001 Then CurHeight = columnList(1).txtDHeadingTextSize3
                    If CurHeight <= 0.001 Then CurHeight = 5
                Case "H3"
                    CurHeight = tableht.txtDHeadingLine2RowHeight
                    If CurHeight <= 0.001 Then CurHeight = columnList(1).txtDHeadingRowHeight3
                    If CurHeight <= 0.001 Then CurHeight = columnList(1).txtDHeadingTextSize3
                    If CurHeight <= 0.001 Then CurHeight = 5
                Case Else
                    CurHeight = tableht.txtDTableDataRowHeight
                    If CurHeight <= 0.001 Then CurHeight = columnList(1).txtDHeadingRowHeight3
                    If CurHeight <= 0.001 Then CurHeight = columnList(1).txtDHeadingTextSize3
                    If CurHeight <= 0.001 Then CurHeight = 5
            End Select

            Dim x As Double = xpos
            Dim newcell As clsTableCells0
            ' Cells advance by column width, so widths 20 and 30 put cells at xpos and xpos + 20;
            ' an H1 row gets a single cell of the full width (50 here) and stops after it.
            For colCtr As Integer = 1 To UBound(output(rowCtr).text)
                If output(rowCtr).text(0) = "H1" Then
                    newcell = New clsTableCells0(x, rowy, totalWidth, CurHeight)
                Else
                    newcell = New clsTableCells0(x, rowy, columnList(colCtr).txtDColumnWidth, CurHeight)
                End If
                myTableCells1.cells.Add(newcell)
                x += columnList(colCtr).txtDColumnWidth
                If output(rowCtr).text(0) = "H1" Then Exit For
            Next
            rowy -= CurHeight
        Next
    End Sub

    ''' <summary>
    ''' Sums column widths from index 1, skipping index 0 like the other column loops; this local
    ''' shadows the field, which processColumns sets from the result.
    ''' </summary>
    Private Function getTotalWidth(ByVal columnList() As zclsTableColumnSettings) As Double
        Dim totalWidth As Double = 0
        For widthCtr As Integer = 1 To UBound(columnList)
            totalWidth += columnList(widthCtr).txtDColumnWidth
        Next
        getTotalWidth = totalWidth
    End Function

End Class
