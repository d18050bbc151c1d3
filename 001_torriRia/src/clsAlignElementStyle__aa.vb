' Holds one set of annotation settings for alignment elements, covering text, position, offset,
' leader, symbol, circle, line, arrow and border, all kept in public fields. The settings move
' three ways. makeARDString and breakString write and read a pipe-delimited record. A property
' grid is built from the row list made by setUpForGrid; createCombos and createCheck set the row
' editors, lookHeading and lookUp fill in labels and values, and readBack stores edits. layerList
' gathers the layers that the enabled parts would draw on. Option Compare Text makes every
' item-name Select Case and every "1" flag test case-insensitive.
Option Compare Text
Imports System.Windows.Forms
''' <summary>
''' The check-box settings are held as strings rather than Booleans. layerList treats exactly "1" as
''' on and any other text as off.
''' </summary>
Public Class clsAlignElementStyle__aa


#Region " For Annotation of Alignments ........"
    ''' <summary>
    ''' Reached only through RoadNumber. It is not written by makeARDString and is not copied by
    ''' deepcopy.
    ''' </summary>
    Private _roadNumber As Integer
    ''' <summary>
    ''' Stored at record index 1. It has no grid row, so readBack and lookUp never touch it, and
    ''' deepcopy does not copy it.
    ''' </summary>
    Public txtsName As String
    Public cboTextLayer As String = "TEXT"
    Public cboTextStyle As String = "Standard"
    Public txtSOverRideText As String = ""
    Public txtSPrefix As String = ""
    Public txtsSuffix As String = ""
    Public cboTextPosition As String = ""
    Public cboNumDecimals As String = "3"
    ''' <summary>
    ''' Flag fields such as this one start as "" and are therefore off, because layerList compares
    ''' them with "1".
    ''' </summary>
    Public chkRemoveTrailingZero As String = ""
    Public chkRemoveTrailingDecimal As String = ""
    Public txtdTextSize As Double = 3
    Public cboPosition As String = "Left"
    Public cboAboveBelow As String = "Middle"
    Public txtdClearance As Double = 1
    Public txtdTextOffset As Double = 10
    Public chkAddLeader As String = ""
    Public cboLeaderLayer As String = "TEXT"

    Public txtdHookLength As Double = 2
    Public cboLeaderArrowLayer As String = "TEXT"
    Public cboLeaderArrowType As String = ""
    Public cboDragTextAngle As String = ""
    Public chkDrawSymbol As String = ""
    Public cboSymbolName As String = ""
    Public cboSymbolLayer As String = "TEXT"
    Public chkDrawCircle As String = ""
    Public txtDCircleRadius As Double = 0.5
    Public cboCircleLayer As String = "TEXT"
    Public chkDrawLine As String = ""
    Public cboLinePosition As String = "Left"
    Public txtDLineLength As Double = 2
    Public cboLineLayer As String = "TEXT"
    Public chkDrawArrow As String = ""
    Public cboArrowLayer As String = "TEXT"
    Public cboArrowType As String = ""
    Public chkDrawBorder As String = ""
    Public cboBorderLayer As String = "TEXT"
    Public txtDBorderGap As Double = 0.5

    ''' <summary>
    ''' Reads a record laid out by makeARDString. Index 0, the fID marker, is never read or checked.
    ''' Fields are matched by position only, so new settings must be added at the end of both
    ''' methods in the same order.
    ''' </summary>
    Public Sub breakString(param As String)
        Dim x() As String =
             Split(param, "|")
        Dim tmp As String
        ' A record with too few fields makes each later x(i) throw, and that statement is skipped.
        ' For "alElStyle|Name|Layer", x(3) onward fails: txtsName and cboTextLayer are set, every
        ' other field keeps its current value, and the forceLayer calls still run.
        On Error Resume Next
        txtsName = x(1)
        cboTextLayer = x(2)
        cboTextStyle = x(3)
        txtSOverRideText = x(4)
        txtSPrefix = x(5)
        txtsSuffix = x(6)
        cboTextPosition = x(7)
        cboNumDecimals = x(8)
        chkRemoveTrailingZero = x(9)
        chkRemoveTrailingDecimal = x(10)

        ' Val reads digits with "." as the decimal point whatever the culture, which matches the
        ' invariant text written by makeARDString. Text that is not a number gives 0.
        txtdTextSize = Val(x(11))
        cboPosition = x(12)
        ' Indices 13, 14, 16 and 17 hold "DEL" placeholders. They are read into tmp and discarded
        ' so that the later indices keep their positions.
        tmp = x(13)
        tmp = x(14)

        txtdTextOffset = Val(x(15))
        tmp = x(16)
        tmp = x(17)
        chkDrawSymbol = x(18)
        cboSymbolName = x(19)
        cboSymbolLayer = x(20)
        chkDrawCircle = x(21)
        txtDCircleRadius = Val(x(22))
        cboCircleLayer = x(23)
        chkDrawLine = x(24)
        cboLineLayer = x(25)
        chkDrawArrow = x(26)
        cboArrowLayer = x(27)
        cboArrowType = x(28)
        chkDrawBorder = x(29)
        cboBorderLayer = x(30)
        txtDBorderGap = Val(x(31))
        cboLinePosition = x(32)
        txtDLineLength = Val(x(33))
        cboAboveBelow = x(34)
        txtdClearance = Val(x(35))
        chkAddLeader = x(36)
        cboLeaderLayer = x(37)
        txtdHookLength = Val(x(38))
        cboLeaderArrowLayer = x(39)
        cboLeaderArrowType = x(40)
        cboDragTextAngle = x(41)
        ' This runs after every field is read, so a blank or missing layer in the record ends up
        ' as "TEXT", not as an empty layer name.
        forceLayer(cboTextLayer)
        forceLayer(cboSymbolLayer)
        forceLayer(cboCircleLayer)
        forceLayer(cboLineLayer)
        forceLayer(cboArrowLayer)
        forceLayer(cboBorderLayer)
        forceLayer(cboLeaderLayer)
        forceLayer(cboLeaderArrowLayer)
    End Sub
    ''' <summary>
    ''' Because layerName is ByRef, the field passed in is rewritten in place. Trim makes a value of
    ''' only spaces count as blank, so " " becomes "TEXT". In this file it is called only from
    ''' breakString, so a blank layer entered through readBack stays blank.
    ''' </summary>
    Public Sub forceLayer(ByRef layerName As String)
        If Trim(layerName) = "" Then
            layerName = "TEXT"
        End If
    End Sub
    ''' <summary>
    ''' Writes fID and then each value followed by "|", in the index order breakString expects. The
    ''' values are joined with no escaping, so the round trip holds only while no value contains
    ''' "|".
    ''' </summary>
    Public Function makeARDString() As String
        Dim strRet As String = fID & "|"

        strRet &= txtsName & "|"
        strRet &= cboTextLayer & "|"
        strRet &= cboTextStyle & "|"
        strRet &= txtSOverRideText & "|"
        strRet &= txtSPrefix & "|"
        strRet &= txtsSuffix & "|"
        strRet &= cboTextPosition & "|"
        strRet &= cboNumDecimals & "|"
        strRet &= chkRemoveTrailingZero & "|"
        strRet &= chkRemoveTrailingDecimal & "|"
        ' InvariantCulture always writes "." as the decimal point, so 2.5 is written as "2.5" and
        ' Val reads it back as 2.5 under any culture.
        strRet &= txtdTextSize.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        strRet &= cboPosition & "|"
        ' Placeholders for indices 13 and 14, which breakString reads and throws away.
        strRet &= "DEL" & "|"
        strRet &= "DEL" & "|"

        strRet &= txtdTextOffset.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"

        ' Placeholders for indices 16 and 17. They keep chkDrawSymbol at index 18.
        strRet &= "DEL" & "|"

        strRet &= "DEL" & "|"

        strRet &= chkDrawSymbol & "|"

        strRet &= cboSymbolName & "|"
        strRet &= cboSymbolLayer & "|"

        strRet &= chkDrawCircle & "|"

        strRet &= txtDCircleRadius.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        strRet &= cboCircleLayer & "|"

        strRet &= chkDrawLine & "|"

        strRet &= cboLineLayer & "|"

        strRet &= chkDrawArrow & "|"

        strRet &= cboArrowLayer & "|"

        strRet &= cboArrowType & "|"

        strRet &= chkDrawBorder & "|"

        strRet &= cboBorderLayer & "|"

        strRet &= txtDBorderGap.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        strRet &= cboLinePosition & "|"
        strRet &= txtDLineLength.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        strRet &= cboAboveBelow & "|"
        strRet &= txtdClearance.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        strRet &= chkAddLeader & "|"
        strRet &= cboLeaderLayer & "|"
        strRet &= txtdHookLength.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        strRet &= cboLeaderArrowLayer & "|"
        strRet &= cboLeaderArrowType & "|"
        ' The trailing "|" means Split in breakString yields one extra empty element after index
        ' 41, and that element is never read.
        strRet &= cboDragTextAngle & "|"

        Return strRet
    End Function
    ''' <summary>
    ''' Written as record index 0 by makeARDString. breakString skips this index without comparing
    ''' it.
    ''' </summary>
    ReadOnly Property fID As String
        Get
            Return "alElStyle"
        End Get
    End Property
    ''' <summary>
    ''' Copies every field except txtsName into dobj, so the target keeps its own name and road
    ''' number. dobj must already exist, since With on Nothing throws. Doubles and strings are
    ''' assigned directly, and because strings are immutable the copies share no editable state.
    ''' </summary>
    Sub deepcopy(ByRef dobj As clsAlignElementStyle__aa)
        With dobj
            .cboTextLayer = cboTextLayer
            .cboTextStyle = cboTextStyle
            .txtSOverRideText = txtSOverRideText
            .txtSPrefix = txtSPrefix
            .txtsSuffix = txtsSuffix
            .cboTextPosition = cboTextPosition
            .cboNumDecimals = cboNumDecimals
            .chkRemoveTrailingZero = chkRemoveTrailingZero
            .chkRemoveTrailingDecimal = chkRemoveTrailingDecimal
            .txtdTextSize = txtdTextSize

            .cboPosition = cboPosition
            .cboAboveBelow = cboAboveBelow
            .txtdClearance = txtdClearance

            .txtdTextOffset = txtdTextOffset

            .chkAddLeader = chkAddLeader
            .cboLeaderLayer = cboLeaderLayer
            .txtdHookLength = txtdHookLength
            .cboLeaderArrowLayer = cboLeaderArrowLayer
            .cboLeaderArrowType = cboLeaderArrowType
            .cboDragTextAngle = cboDragTextAngle

            .chkDrawSymbol = chkDrawSymbol
            .cboSymbolName = cboSymbolName
            .cboSymbolLayer = cboSymbolLayer

            .chkDrawCircle = chkDrawCircle
            .txtDCircleRadius = txtDCircleRadius
            .cboCircleLayer = cboCircleLayer

            .chkDrawLine = chkDrawLine
            .cboLinePosition = cboLinePosition
            .txtDLineLength = txtDLineLength
            .cboLineLayer = cboLineLayer


            .chkDrawArrow = chkDrawArrow
            .cboArrowLayer = cboArrowLayer
            .cboArrowType = cboArrowType

            .chkDrawBorder = chkDrawBorder
            .cboBorderLayer = cboBorderLayer
            .txtDBorderGap = txtDBorderGap


        End With
    End Sub
    ''' <summary>
    ''' Sets one setting from grid text, chosen by its item name. txtdTextSize uses Val, which
    ''' turns non-numeric text into 0, so blank or non-numeric input falls below 0.0001 and sets
    ''' dataError, and that value is still stored. Other numeric settings set dataError, and store 0,
    ''' when the text is not a number.
    ''' </summary>
    Public Sub readBack(itemName As String, data As String, ByRef dataError As Boolean)
        ' Text settings never fail, so dataError is cleared first and stays False unless a numeric
        ' case sets it.
        dataError = False
        ' Under Option Compare Text, "TXTDTEXTSIZE" matches the "txtdTextSize" case as well.
        Select Case itemName
            Case "cboTextLayer" : cboTextLayer = data
            Case "cboTextStyle" : cboTextStyle = data
            Case "txtSOverRideText" : txtSOverRideText = data
            Case "txtSPrefix" : txtSPrefix = data
            Case "txtsSuffix" : txtsSuffix = data
            Case "cboTextPosition" : cboTextPosition = data
            Case "cboNumDecimals" : cboNumDecimals = data
            Case "chkRemoveTrailingZero" : chkRemoveTrailingZero = data
            Case "chkRemoveTrailingDecimal" : chkRemoveTrailingDecimal = data
            Case "txtdTextSize"
                ' Val reads a leading number and ignores the rest. "12abc" stores 12 with no
                ' error, while "0.00005" stores 5E-05 and flags an error.
                txtdTextSize = Val(data)
                If txtdTextSize < 0.0001 Then dataError = True

            Case "cboPosition" : cboPosition = data
            Case "cboAboveBelow" : cboAboveBelow = data
            ' Double.TryParse uses the current culture, unlike Val above. On a comma-decimal
            ' system "2,5" parses as 2.5 here but would be read as 2 by Val.
            Case "txtdClearance" : dataError = Not Double.TryParse(data, txtdClearance)
            Case "txtdTextOffset" : dataError = Not Double.TryParse(data, txtdTextOffset)
            Case "chkAddLeader" : chkAddLeader = data
            Case "cboLeaderLayer" : cboLeaderLayer = data
            Case "txtdHookLength" : dataError = Not Double.TryParse(data, txtdHookLength)

            Case "cboLeaderArrowLayer" : cboLeaderArrowLayer = data
            Case "cboLeaderArrowType" : cboLeaderArrowType = data
            Case "cboDragTextAngle" : cboDragTextAngle = data

            Case "chkDrawSymbol" : chkDrawSymbol = data
            Case "cboSymbolName" : cboSymbolName = data
            Case "cboSymbolLayer" : cboSymbolLayer = data

            Case "chkDrawCircle" : chkDrawCircle = data
            Case "txtDCircleRadius" : dataError = Not Double.TryParse(data, txtDCircleRadius)
            Case "cboCircleLayer" : cboCircleLayer = data

            Case "chkDrawLine" : chkDrawLine = data
            Case "cboLinePosition" : cboLinePosition = data
            Case "txtDLineLength" : dataError = Not Double.TryParse(data, txtDLineLength)
            Case "cboLineLayer" : cboLineLayer = data

            Case "chkDrawArrow" : chkDrawArrow = data
            Case "cboArrowLayer" : cboArrowLayer = data
            Case "cboArrowType" : cboArrowType = data

            Case "chkDrawBorder" : chkDrawBorder = data
            Case "cboBorderLayer" : cboBorderLayer = data
            Case "txtDBorderGap" : dataError = Not Double.TryParse(data, txtDBorderGap)

            ' Unknown names and the heading rows ("h" prefix) fall here and change nothing, and
            ' dataError stays False.
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Swaps cell 2 of grid row rowNum for a drop-down filled with that setting's choices. Grid
    ''' rows and cdata share indices, so cdata must be the array built by setUpForGrid with the rows
    ''' added in the same order. Rows whose item name has no case keep their existing cell and flag.
    ''' </summary>
    Public Sub createCombos(ByRef cdata() As clsDataType, rowNum As Integer, grid As DataGridView)
        Select Case cdata(rowNum).itemName
            Case "cboTextLayer"
                ' Each local cell has the same name as a field and hides it inside its Case, so
                ' the stored setting is not changed here.
                Dim cboTextLayer As New DataGridViewComboBoxCell
                addLayerCombo(cboTextLayer)
                grid.Rows(rowNum).Cells(2) = cboTextLayer
                ' Sets isCombo so that code elsewhere can tell this row has a drop-down editor.
                cdata(rowNum).isCombo = True

            Case "cboTextStyle"
                Dim cboTextStyle As New DataGridViewComboBoxCell
                addTextStyleCombo(cboTextStyle)
                grid.Rows(rowNum).Cells(2) = cboTextStyle
                cdata(rowNum).isCombo = True

            Case "cboTextPosition"
                Dim cboTextPosition As New DataGridViewComboBoxCell
                textAtStartEndCombo(cboTextPosition)
                grid.Rows(rowNum).Cells(2) = cboTextPosition
                cdata(rowNum).isCombo = True
            Case "cboNumDecimals"
                Dim cboNumDecimals As New DataGridViewComboBoxCell
                addDecimalCombo(cboNumDecimals)
                grid.Rows(rowNum).Cells(2) = cboNumDecimals
                cdata(rowNum).isCombo = True

            Case "cboPosition"
                Dim cboPosition As New DataGridViewComboBoxCell
                addPositionCombo(cboPosition)
                grid.Rows(rowNum).Cells(2) = cboPosition
                cdata(rowNum).isCombo = True
            Case "cboAboveBelow"
                Dim cboAboveBelow As New DataGridViewComboBoxCell
                addAboveBelowCombo(cboAboveBelow)
                grid.Rows(rowNum).Cells(2) = cboAboveBelow
                cdata(rowNum).isCombo = True
            Case "cboLeaderLayer"
                Dim cboLeaderLayer As New DataGridViewComboBoxCell
                addLayerCombo(cboLeaderLayer)
                grid.Rows(rowNum).Cells(2) = cboLeaderLayer
                cdata(rowNum).isCombo = True

            Case "cboLeaderArrowLayer"
                Dim cboLeaderArrowLayer As New DataGridViewComboBoxCell
                addLayerCombo(cboLeaderArrowLayer)
                grid.Rows(rowNum).Cells(2) = cboLeaderArrowLayer
                cdata(rowNum).isCombo = True

            Case "cboLeaderArrowType"
                Dim cboLeaderArrowType As New DataGridViewComboBoxCell
                addArrowCombo(cboLeaderArrowType)
                grid.Rows(rowNum).Cells(2) = cboLeaderArrowType
                cdata(rowNum).isCombo = True

            Case "cboDragTextAngle"
                Dim cboDragTextAngle As New DataGridViewComboBoxCell
                cboLeaderTextAngles(cboDragTextAngle)
                grid.Rows(rowNum).Cells(2) = cboDragTextAngle
                cdata(rowNum).isCombo = True

            Case "cboSymbolName"
                Dim cboSymbolName As New DataGridViewComboBoxCell
                addSymbolsCombo(cboSymbolName)
                grid.Rows(rowNum).Cells(2) = cboSymbolName
                cdata(rowNum).isCombo = True

            Case "cboSymbolLayer"
                Dim cboSymbolLayer As New DataGridViewComboBoxCell
                addLayerCombo(cboSymbolLayer)
                grid.Rows(rowNum).Cells(2) = cboSymbolLayer
                cdata(rowNum).isCombo = True

            Case "cboCircleLayer"
                Dim cboCircleLayer As New DataGridViewComboBoxCell
                addLayerCombo(cboCircleLayer)
                grid.Rows(rowNum).Cells(2) = cboCircleLayer
                cdata(rowNum).isCombo = True

            Case "cboLinePosition"
                Dim cboLinePosition As New DataGridViewComboBoxCell
                addLinePosition(cboLinePosition)
                grid.Rows(rowNum).Cells(2) = cboLinePosition
                cdata(rowNum).isCombo = True

            Case "cboLineLayer"
                Dim cboLineLayer As New DataGridViewComboBoxCell
                addLayerCombo(cboLineLayer)
                grid.Rows(rowNum).Cells(2) = cboLineLayer
                cdata(rowNum).isCombo = True

            Case "cboArrowLayer"
                Dim cboArrowLayer As New DataGridViewComboBoxCell
                addLayerCombo(cboArrowLayer)
                grid.Rows(rowNum).Cells(2) = cboArrowLayer
                cdata(rowNum).isCombo = True

            Case "cboArrowType"
                Dim cboArrowType As New DataGridViewComboBoxCell
                addArrowCombo(cboArrowType)

                grid.Rows(rowNum).Cells(2) = cboArrowType
                cdata(rowNum).isCombo = True

            Case "cboBorderLayer"
                Dim cboBorderLayer As New DataGridViewComboBoxCell
                addLayerCombo(cboBorderLayer)
                grid.Rows(rowNum).Cells(2) = cboBorderLayer
                cdata(rowNum).isCombo = True
        End Select

    End Sub

    ''' <summary>
    ''' Swaps cell 2 of row rowNum for a check box and sets isCheck, for the eight "chk" settings
    ''' only. Like createCombos, it relies on row index equal to cdata index.
    ''' </summary>
    Public Sub createCheck(ByRef cdata() As clsDataType, rowNum As Integer, grid As DataGridView)
        Dim dVar As String
        dVar = cdata(rowNum).itemName
        Select Case dVar
            Case "chkRemoveTrailingZero"
                Dim newCell4 As New DataGridViewCheckBoxCell()
                grid.Rows(rowNum).Cells(2) = newCell4
                cdata(rowNum).isCheck = True
            Case "chkRemoveTrailingDecimal"
                Dim newCell5 As New DataGridViewCheckBoxCell()
                grid.Rows(rowNum).Cells(2) = newCell5
                cdata(rowNum).isCheck = True

            Case "chkAddLeader"
                Dim newCell6 As New DataGridViewCheckBoxCell()
                grid.Rows(rowNum).Cells(2) = newCell6
                cdata(rowNum).isCheck = True

            Case "chkDrawSymbol"
                Dim newCell7 As New DataGridViewCheckBoxCell()
                grid.Rows(rowNum).Cells(2) = newCell7
                cdata(rowNum).isCheck = True

            Case "chkDrawCircle"
                Dim newCell8 As New DataGridViewCheckBoxCell()
                grid.Rows(rowNum).Cells(2) = newCell8
                cdata(rowNum).isCheck = True

            Case "chkDrawLine"
                Dim newCell9 As New DataGridViewCheckBoxCell()
                grid.Rows(rowNum).Cells(2) = newCell9
                cdata(rowNum).isCheck = True

            Case "chkDrawArrow"
                Dim newCell10 As New DataGridViewCheckBoxCell()
                grid.Rows(rowNum).Cells(2) = newCell10
                cdata(rowNum).isCheck = True

            Case "chkDrawBorder"
                Dim newCell11 As New DataGridViewCheckBoxCell()
                grid.Rows(rowNum).Cells(2) = newCell11
                cdata(rowNum).isCheck = True
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Gives the grid label for an item or heading name. Unknown names return "" because of the
    ''' first assignment. Some labels add unit text taken from zdat.
    ''' </summary>
    Public Function lookHeading(itemName As String) As String
        lookHeading = ""
        Select Case itemName
            Case ("hTextDefinition") : lookHeading = "Text Definition"
            Case ("cboTextLayer") : lookHeading = "Text Layer"
            Case ("cboTextStyle") : lookHeading = "Text Style"
            Case ("txtSOverRideText") : lookHeading = "OverRide Text"
            Case ("txtSPrefix") : lookHeading = "Prefix"
            Case ("txtsSuffix") : lookHeading = "Suffix"
            Case ("cboTextPosition") : lookHeading = "Append Text To"
            Case ("cboNumDecimals") : lookHeading = "Number of Decimals"
            Case ("chkRemoveTrailingZero") : lookHeading = "Remove Trailing Zero"
            Case ("chkRemoveTrailingDecimal") : lookHeading = "Remove Trailing Decimal"
            ' The unit text comes from zdat.drDefaultMMText, so the label changes with whatever
            ' that holds.
            Case ("txtdTextSize") : lookHeading = "Test Size " & zdat.drDefaultMMText

            Case ("hTextPosition") : lookHeading = "Text Position"
            Case ("cboPosition") : lookHeading = "Text Position"
            Case ("cboAboveBelow") : lookHeading = "Above Below"
            Case ("txtdClearance") : lookHeading = "Line Clearance"

            ' The unit text goes on the heading row, not on the txtdTextOffset row beneath it.
            Case ("hTextOffset") : lookHeading = "Text Offset " & zdat.drDefaultMetreText
            Case ("txtdTextOffset") : lookHeading = "Text Offset"

            Case ("hDraggedState") : lookHeading = "Dragged State"
            Case ("chkAddLeader") : lookHeading = "Add Leader"
            Case ("cboLeaderLayer") : lookHeading = "Leader Layer"
            Case ("txtdHookLength") : lookHeading = "Hook Length " & zdat.drDefaultMMText

            Case ("cboLeaderArrowLayer") : lookHeading = "Leader Arrow Layer"
            Case ("cboLeaderArrowType") : lookHeading = "Leader Arrow"
            Case ("cboDragTextAngle") : lookHeading = "Angle Setting"

            Case ("hDrawSymbols") : lookHeading = "Draw Symbols"
            Case ("chkDrawSymbol") : lookHeading = "Draw Symbol"
            Case ("cboSymbolName") : lookHeading = "Symbol Name"
            Case ("cboSymbolLayer") : lookHeading = "Symbol Layer"

            Case ("hDrawCircle") : lookHeading = "Draw Circle"
            Case ("chkDrawCircle") : lookHeading = "Draw Circle"
            Case ("txtDCircleRadius") : lookHeading = "Circle Radius"
            Case ("cboCircleLayer") : lookHeading = "Circle Layer"


            Case ("hDrawLine") : lookHeading = "Draw Line"
            Case ("chkDrawLine") : lookHeading = "Draw Line"
            Case ("cboLinePosition") : lookHeading = "Line Position"
            Case ("txtDLineLength") : lookHeading = "Line Length " & zdat.drDefaultMetreText
            Case ("cboLineLayer") : lookHeading = "Line Layer"

            Case ("hDrawArrow") : lookHeading = "Draw Arrow"
            Case ("chkDrawArrow") : lookHeading = "Draw Arrow"
            Case ("cboArrowLayer") : lookHeading = "Arrow Layer"
            Case ("cboArrowType") : lookHeading = "Arrow Type"

            Case ("hDrawBorder") : lookHeading = "Draw Border  "
            Case ("chkDrawBorder") : lookHeading = "Draw Border"
            Case ("cboBorderLayer") : lookHeading = "Border Layer"
            Case ("txtDBorderGap") : lookHeading = "Border Gap " & zdat.drDefaultMMText

            Case Else
        End Select
    End Function
    ''' <summary>
    ''' Gives a setting's current value as grid text. Heading names, txtsName and unknown names
    ''' return "".
    ''' </summary>
    Public Function lookUp(itemName As String) As String
        Select Case itemName
            Case "cboTextLayer" : Return cboTextLayer
            Case "cboTextStyle" : Return cboTextStyle
            Case "txtSOverRideText" : Return txtSOverRideText
            Case "txtSPrefix" : Return txtSPrefix
            Case "txtsSuffix" : Return txtsSuffix
            Case "cboTextPosition" : Return cboTextPosition
            Case "cboNumDecimals" : Return cboNumDecimals
            Case "chkRemoveTrailingZero" : Return chkRemoveTrailingZero
            Case "chkRemoveTrailingDecimal" : Return chkRemoveTrailingDecimal
            ' ToString uses the current culture, unlike makeARDString, so 2.5 shows as "2,5" on a
            ' comma-decimal system. The value then returns to the field through readBack.
            Case "txtdTextSize" : Return txtdTextSize.ToString

            Case "cboPosition" : Return cboPosition
            Case "cboAboveBelow" : Return cboAboveBelow
            Case "txtdClearance" : Return txtdClearance.ToString

            Case "txtdTextOffset" : Return txtdTextOffset.ToString

            Case "chkAddLeader" : Return chkAddLeader
            Case "cboLeaderLayer" : Return cboLeaderLayer
            Case "txtdHookLength" : Return txtdHookLength.ToString

            Case "cboLeaderArrowLayer" : Return cboLeaderArrowLayer
            Case "cboLeaderArrowType" : Return cboLeaderArrowType
            Case "cboDragTextAngle" : Return cboDragTextAngle

            Case "chkDrawSymbol" : Return chkDrawSymbol
            Case "cboSymbolName" : Return cboSymbolName
            Case "cboSymbolLayer" : Return cboSymbolLayer

            Case "chkDrawCircle" : Return chkDrawCircle
            Case "txtDCircleRadius" : Return txtDCircleRadius.ToString
            Case "cboCircleLayer" : Return cboCircleLayer

            Case "chkDrawLine" : Return chkDrawLine
            Case "cboLinePosition" : Return cboLinePosition
            Case "txtDLineLength" : Return txtDLineLength.ToString
            Case "cboLineLayer" : Return cboLineLayer

            Case "chkDrawArrow" : Return chkDrawArrow
            Case "cboArrowLayer" : Return cboArrowLayer
            Case "cboArrowType" : Return cboArrowType

            Case "chkDrawBorder" : Return chkDrawBorder
            Case "cboBorderLayer" : Return cboBorderLayer
            Case "txtDBorderGap" : Return txtDBorderGap.ToString

            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' Builds the ordered row list for the grid: section headings ("h" names, isHeading True), each
    ''' followed by its settings. Row order here fixes the row indices that createCombos and
    ''' createCheck use. cdata is ByRef because ReDim replaces the caller's array.
    ''' </summary>
    Public Sub setUpForGrid(ByRef cdata() As clsDataType)
        Dim dataCount As Integer
        ' ReDim(45) creates 46 slots, indices 0 to 45, and throws away any previous contents. Each
        ' slot gets a new clsDataType so the assignments below never hit Nothing.
        ReDim cdata(45)
        For cnt As Integer = 0 To UBound(cdata)
            cdata(cnt) = New clsDataType
        Next
        ' dataCount starts at -1 and is raised before each use, so the first row goes in index 0.
        dataCount = -1
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hTextDefinition"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboTextLayer"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboTextStyle"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtSOverRideText"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtSPrefix"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtsSuffix"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboTextPosition"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboNumDecimals"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "chkRemoveTrailingZero"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "chkRemoveTrailingDecimal"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtdTextSize"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hTextPosition"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboPosition"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboAboveBelow"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtdClearance"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hTextOffset"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtdTextOffset"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hDraggedState"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "chkAddLeader"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboLeaderLayer"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtdHookLength"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboLeaderArrowLayer"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboLeaderArrowType"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboDragTextAngle"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hDrawSymbols"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "chkDrawSymbol"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboSymbolName"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboSymbolLayer"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hDrawCircle"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "chkDrawCircle"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtDCircleRadius"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboCircleLayer"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hDrawLine"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "chkDrawLine"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboLinePosition"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtDLineLength"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboLineLayer"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hDrawArrow"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "chkDrawArrow"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboArrowLayer"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboArrowType"
        dataCount = dataCount + 1
        cdata(dataCount).isHeading = True : cdata(dataCount).itemName = "hDrawBorder"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "chkDrawBorder"

        dataCount = dataCount + 1
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "cboBorderLayer"

        dataCount = dataCount + 1
        ' The last named row is index 44. Index 45 keeps whatever a new clsDataType holds.
        cdata(dataCount).isHeading = False : cdata(dataCount).itemName = "txtDBorderGap"

    End Sub

    ''' <summary>
    ''' Read and written only by code outside this file. The value is not part of the record, the
    ''' grid or deepcopy.
    ''' </summary>
    Property RoadNumber As Integer
        Get
            Return _roadNumber
        End Get
        Set(value As Integer)
            _roadNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Adds to the caller's dictionary every layer the enabled parts would draw on, without
    ''' clearing it, so several styles can be merged into one dictionary. Keys are upper-cased names
    ''' and values keep the spelling given. A name already present in any case is skipped, so the
    ''' first spelling wins. For example, if cboSymbolLayer is "Anno", the symbol is on and
    ''' cboTextLayer is "ANNO", the entry is "ANNO" mapped to "Anno".
    ''' </summary>
    Public Sub layerList(layers As Dictionary(Of String, String))
        Dim ns As String
        ' The symbol layer is checked before the text layer. When the two names differ only in
        ' case, the symbol spelling is therefore the one kept.
        If chkDrawSymbol = "1" Then
            ns = cboSymbolLayer.ToUpper
            If Not layers.ContainsKey(ns) Then layers.Add(ns, cboSymbolLayer)
        End If

        ' The text layer is added in every case, without any flag check.
        ns = cboTextLayer.ToUpper
        If Not layers.ContainsKey(ns) Then layers.Add(ns, cboTextLayer)

        If chkDrawCircle = "1" Then
            ns = cboCircleLayer.ToUpper
            If Not layers.ContainsKey(ns) Then layers.Add(ns, cboCircleLayer)
        End If

        If chkDrawLine = "1" Then
            ns = cboLineLayer.ToUpper
            If Not layers.ContainsKey(ns) Then layers.Add(ns, cboLineLayer)
        End If

        If chkDrawArrow = "1" Then
            ns = cboArrowLayer.ToUpper
            If Not layers.ContainsKey(ns) Then layers.Add(ns, cboArrowLayer)
        End If

        If chkDrawBorder = "1" Then
            ns = cboBorderLayer.ToUpper
            If Not layers.ContainsKey(ns) Then layers.Add(ns, cboBorderLayer)
        End If

        ' Both leader layers are added only when the leader is turned on. The arrow layer has no
        ' flag of its own.
        If chkAddLeader = "1" Then
            ns = cboLeaderLayer.ToUpper
            If Not layers.ContainsKey(ns) Then layers.Add(ns, cboLeaderLayer)
            ns = cboLeaderArrowLayer.ToUpper
            If Not layers.ContainsKey(ns) Then layers.Add(ns, cboLeaderArrowLayer)
        End If
    End Sub

#End Region

    ' The drop-down lists of the grid cells (createCombos).
    Private Sub addLayerCombo(cbo As DataGridViewComboBoxCell)
        ' Takes the layer names from getLayerList and sorts them before filling the drop-down.
        ' Every layer setting's drop-down is built this way.
        Dim ls As New List(Of String)
        getLayerList(ls)
        ls.Sort()
        cbo.Items.AddRange(ls.ToArray)
    End Sub
    ''' <summary>
    ''' The text styles are added in the order zdat.myFonts gives them, without sorting.
    ''' </summary>
    Private Sub addTextStyleCombo(cbo As DataGridViewComboBoxCell)
        Dim ls As New List(Of String)
        zdat.myFonts.getTextStyleList(ls)
        cbo.Items.AddRange(ls.ToArray)
    End Sub
    ''' <summary>
    ''' Filling is left to zdat.symbolList. addArrowCombo below does the same through its arrow
    ''' variant.
    ''' </summary>
    Private Sub addSymbolsCombo(cbo As DataGridViewComboBoxCell)
        zdat.symbolList.fillCombo(cbo)
    End Sub
    Private Sub addArrowCombo(cbo As DataGridViewComboBoxCell)
        zdat.symbolList.fillComboArrow(cbo)
    End Sub
    Private Sub addDecimalCombo(cbo As DataGridViewComboBoxCell)
        ' Holds the choices "0" to "4", which include the default cboNumDecimals of "3".
        cbo.Items.AddRange("0", "1", "2", "3", "4")
    End Sub
    Private Sub textAtStartEndCombo(cbo As DataGridViewComboBoxCell)
        ' The first choice is "", the default for cboTextPosition.
        cbo.Items.AddRange("", "Start", "End")
    End Sub
    ''' <summary>draw puts the text and line on the left for "Left" and on the right otherwise.</summary>
    Private Sub addPositionCombo(cbo As DataGridViewComboBoxCell)
        cbo.Items.AddRange("Left", "Right")
    End Sub
    ''' <summary>
    ''' Offers "Left" and "Right", matching the cboLinePosition default of "Left".
    ''' </summary>
    Private Sub addLinePosition(cbo As DataGridViewComboBoxCell)
        cbo.Items.AddRange("Left", "Right")
    End Sub
    Private Sub addAboveBelowCombo(cbo As DataGridViewComboBoxCell)
        ' Offers three choices, including "Middle", the default for cboAboveBelow.
        cbo.Items.AddRange("Above", "Middle", "Below")
    End Sub
    Private Sub cboLeaderTextAngles(cbo As DataGridViewComboBoxCell)
        ' The first choice is "", the default for cboDragTextAngle.
        cbo.Items.AddRange("", "Horizontal", "Aligned")
    End Sub

End Class
