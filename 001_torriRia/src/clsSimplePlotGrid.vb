' Holds a profile grid's settings: two horizontal and two vertical line specs, a distance and a
' datum-text flag. It turns them into a delimited string and back, and builds the grid's lines and
' labels into an object collection. Drawing starts at drawGrid, which hands off to
' drawHorizontals. That routine derives the top level and builds major and secondary value lists
' with makeList. It passes the lists to drawH and drawV, then adds boundary verticals at the
' chainage limits unless a grid line already sits there.
Option Compare Text
Public Class clsSimplePlotGrid
    Implements IFormReader
    Public gridHMajor As New clsPlotGridSpec
    Public gridHS As New clsPlotGridSpec
    Public gridVMajor As New clsPlotGridSpec
    Public gridVS As New clsPlotGridSpec
    Public txtdDistAbove As Double
    Public chkOmitDatumText As String
    ''' <summary>
    ''' Segments are joined by the \G#@ marker in a fixed order that breakString reads back by
    ''' index. Index 0 is the identifier and index 1 the distance and omit flag. Indexes 2 to 5 are
    ''' the major and secondary horizontal specs, then the major and secondary vertical specs. G17
    ''' writes enough digits for the distance to round-trip.
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim sARDtxt As New System.Text.StringBuilder
        sARDtxt.Append(FID)
        sARDtxt.Append("\G#@")
        appendItem(sARDtxt, txtdDistAbove.ToString("G17"))
        appendItem(sARDtxt, chkOmitDatumText)
        sARDtxt.Append("\G#@")
        sARDtxt.Append(gridHMajor.makeString)
        sARDtxt.Append("\G#@")
        sARDtxt.Append(Me.gridHS.makeString)
        sARDtxt.Append("\G#@")
        sARDtxt.Append(Me.gridVMajor.makeString)
        sARDtxt.Append("\G#@")
        sARDtxt.Append(Me.gridVS.makeString)
        sARDtxt.Append("\G#@")
        makeARDString = sARDtxt.ToString
    End Function
    Public Function FID() As String
        FID = "ProfileGrid"
    End Function
    Public Sub breakString(ByVal data As String) Implements IFormReader.breakString
        Dim leadBreaker() As String
        leadBreaker = Split(data, "\G#@")
        Dim Breaker() As String
        ' Index 0 of the split, the identifier, is never read. From here any failing statement,
        ' such as reading past the end of a short string, is skipped rather than raised, so
        ' missing segments leave their fields as they were.
        On Error Resume Next
        Breaker = Split(leadBreaker(1), "|")
        txtdDistAbove = myUVal(Breaker(0))
        chkOmitDatumText = Breaker(1)
        gridHMajor.breakString(leadBreaker(2))
        Me.gridHS.breakString(leadBreaker(3))
        Me.gridVMajor.breakString(leadBreaker(4))
        Me.gridVS.breakString(leadBreaker(5))
    End Sub
    Public Sub New()
    End Sub
    Public Sub readFromForm(ByRef aForm As System.Windows.Forms.Form) Implements IFormReader.readFromForm

    End Sub
    Public Sub writeToForm(ByRef aform As System.Windows.Forms.Form) Implements IFormReader.writeToForm

    End Sub
    ''' <summary>
    ''' This is the only drawing entry point; the routine it calls also produces the verticals and
    ''' end lines.
    ''' </summary>
    Public Sub drawGrid(ByVal objectCollect As clsMyObjectCollection, ByVal settings As clsGridPlotSettings)
        drawHorizontals(objectCollect, settings)
    End Sub
    Public Sub drawHorizontals(ByVal objectCollect As clsMyObjectCollection, ByVal settings As clsGridPlotSettings)
        Dim gridHVals As List(Of Double)
        Dim gridHSVals As List(Of Double)
        Dim gridVVals As List(Of Double)
        Dim gridVSVals As List(Of Double)
        'horizontals
        Dim topvalue As Double = settings.topLevelDrawing
        ' The top level is the drawing top less the y offset, times the y scale, plus the datum.
        ' For example, top 150, offset 100, scale 0.1 and datum 20 give (150 - 100) * 0.1 + 20 =
        ' 25, so horizontal levels run from 20 to 25.
        topvalue = (topvalue - settings.yoffset) * settings.yscale
        topvalue = topvalue + settings.datumLevel
        gridHVals = Me.makeList(settings.datumLevel, topvalue, Me.gridHMajor.txtdInterval)
        ' Passing the major list drops any secondary level within 0.001 of a major one, so no line
        ' is drawn twice in two styles.
        gridHSVals = makeList(settings.datumLevel, topvalue, gridHS.txtdInterval, gridHVals)
        drawH(gridHVals, gridHMajor, settings, objectCollect)
        drawH(gridHSVals, gridHS, settings, objectCollect)
        'verticals
        gridVVals = Me.makeList(settings.minCh, settings.maxCh, gridVMajor.txtdInterval)
        gridVSVals = makeList(settings.minCh, settings.maxCh, gridVS.txtdInterval, gridVVals)
        drawV(gridVVals, gridVMajor, settings, objectCollect, topvalue)
        drawV(gridVSVals, gridVS, settings, objectCollect, topvalue)
        ' The start boundary line is added only when neither the lowest major nor the lowest
        ' secondary vertical lies within 0.1 in x of it. An empty list never blocks it, and both
        ' boundary lines use the major vertical layer.
        If Not Me.checkPlottooclose(settings.minCh, gridVVals, True, settings) Then
            If Not Me.checkPlottooclose(settings.minCh, gridVSVals, True, settings) Then
                drawEndLine(settings.minCh, settings, objectCollect, topvalue, gridVMajor)
            End If
        End If
        If Not Me.checkPlottooclose(settings.maxCh, gridVVals, False, settings) Then
            If Not Me.checkPlottooclose(settings.maxCh, gridVSVals, False, settings) Then
                drawEndLine(settings.maxCh, settings, objectCollect, topvalue, Me.gridVMajor)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Despite the parameter name, this receives a horizontal spec. For each level it adds a
    ''' full-width line from the first to the last chainage, optional outward ticks, and the level
    ''' label at both ends.
    ''' </summary>
    Public Sub drawH(ByVal values As List(Of Double), ByVal gridV As clsPlotGridSpec, ByVal settings As clsGridPlotSettings, ByVal objectCollect As clsMyObjectCollection)
        Dim myline As clsAutocadLine
        Dim mytext As clsAutocadText
        Dim x1, y1, x2, y2 As Double
        For Each dValue As Double In values
            myline = New clsAutocadLine
            x1 = xp(settings.minCh, settings.xoffset, settings.minCh, settings.xscale)
            y1 = yp(dValue, settings.yoffset, settings.datumLevel, settings.yscale)
            x2 = xp(settings.maxCh, settings.xoffset, settings.minCh, settings.xscale)
            y2 = yp(dValue, settings.yoffset, settings.datumLevel, settings.yscale)
            myline.x1 = x1
            myline.y1 = y1
            myline.x2 = x2
            myline.y2 = y2
            myline.lineLayer = gridV.cboGridLineLayer
            objectCollect.lines.Add(myline)
            'ticks
            If gridV.txtdTick > 0.0001 Then
                myline = New clsAutocadLine
                myline.lineLayer = gridV.cboTickLayer
                myline.x1 = x1 - gridV.txtdTick
                myline.y1 = y1
                myline.x2 = x1

                myline.y2 = y1
                objectCollect.lines.Add(myline)
                myline = New clsAutocadLine
                myline.lineLayer = gridV.cboTickLayer
                myline.x1 = x2 + gridV.txtdTick
                myline.y1 = y1
                myline.x2 = x2
                myline.y2 = y2
                objectCollect.lines.Add(myline)
            End If
            'text
            mytext = New clsAutocadText
            objectCollect.text.Add(mytext)
            With mytext
                ' The left label is right-aligned and moved left by the text x offset so it ends
                ' before the line; the right label below mirrors it with left alignment.
                .x = x1 - gridV.txtdtextxoffset
                .y = y1 + gridV.txtdtextyoffset
                .textLayer = gridV.cboTextLayer
                .textStyle = gridV.cboTextStyle
                .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextRight
                .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                .textSize = gridV.txtdTextSize
                ' Val reads the leading number of the decimals text, so empty or non-numeric text
                ' gives 0 decimals.
                Dim decimals As Integer = CInt(Val(gridV.cboDecimals))
                .text = Trim(myUtility.fPbFormat(dValue, 10, decimals))

            End With

            'text

            mytext = New clsAutocadText
            objectCollect.text.Add(mytext)
            With mytext
                .x = x2 + gridV.txtdtextxoffset
                .y = y1 + gridV.txtdtextyoffset
                .textLayer = gridV.cboTextLayer
                .textStyle = gridV.cboTextStyle
                .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                .textSize = gridV.txtdTextSize
                Dim decimals As Integer = CInt(Val(gridV.cboDecimals))
                .text = Trim(myUtility.fPbFormat(dValue, 10, decimals))

            End With
        Next
    End Sub
    ''' <summary>
    ''' Draws a single vertical at one chainage, from the raw y offset up to the converted top
    ''' level, without ticks or text.
    ''' </summary>
    Public Sub drawEndLine(ByVal chainage As Double, ByVal settings As clsGridPlotSettings, ByVal objectCollect As clsMyObjectCollection, ByVal highval As Double, ByVal gridV As clsPlotGridSpec)
        Dim myline As New clsAutocadLine
        Dim x1, y1, x2, y2 As Double
        x1 = xp(chainage, settings.xoffset, settings.minCh, settings.xscale)
        y1 = settings.yoffset
        x2 = xp(chainage, settings.xoffset, settings.minCh, settings.xscale)
        y2 = yp(highval, settings.yoffset, settings.datumLevel, settings.yscale)
        myline.x1 = x1
        myline.y1 = y1
        myline.x2 = x2
        myline.y2 = y2
        myline.lineLayer = gridV.cboGridLineLayer
        objectCollect.lines.Add(myline)
    End Sub
    ''' <summary>
    ''' Returns true when the x position of the chainage and that of the list's first value (start)
    ''' or last value (not start) differ by less than 0.1. Nothing or an empty list gives false.
    ''' Checking only the ends relies on the list being ascending, as makeList builds it.
    ''' </summary>
    Public Function checkPlottooclose(ByVal chainage As Double, ByVal value As List(Of Double), ByVal start As Boolean, ByVal settings As clsGridPlotSettings) As Boolean
        If value Is Nothing Then Return False
        If value.Count = 0 Then Return False
        Dim newxp As Double
        Dim checkxp As Double
        Dim checkval As Double
        If start Then
            checkval = value(0)
        Else
            checkval = value(value.Count - 1)
        End If
        newxp = xp(chainage, settings.xoffset, settings.minCh, settings.xscale)
        checkxp = xp(checkval, settings.xoffset, settings.minCh, settings.xscale)
        If Math.Abs(newxp - checkxp) < 0.1 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' For each chainage, a vertical runs from the y offset to the top level, with an optional
    ''' upward tick above the top and a label placed there.
    ''' </summary>
    Public Sub drawV(ByVal values As List(Of Double), ByVal gridV As clsPlotGridSpec, ByVal settings As clsGridPlotSettings, ByVal objectCollect As clsMyObjectCollection, ByVal highval As Double)
        Dim myline As clsAutocadLine
        Dim mytext As clsAutocadText
        Dim x1, y1, x2, y2 As Double
        For Each chainage As Double In values
            myline = New clsAutocadLine
            x1 = xp(chainage, settings.xoffset, settings.minCh, settings.xscale)
            y1 = settings.yoffset
            x2 = xp(chainage, settings.xoffset, settings.minCh, settings.xscale)
            y2 = yp(highval, settings.yoffset, settings.datumLevel, settings.yscale)
            myline.x1 = x1
            myline.y1 = y1
            myline.x2 = x2
            myline.y2 = y2
            myline.lineLayer = gridV.cboGridLineLayer
            objectCollect.lines.Add(myline)
            'ticks
            If gridV.txtdTick > 0.0001 Then
                myline = New clsAutocadLine
                myline.lineLayer = gridV.cboTickLayer
                myline.x1 = x2
                myline.y1 = y2
                myline.x2 = x2
                myline.y2 = y2 + gridV.txtdTick
                objectCollect.lines.Add(myline)
            End If
            'text
            mytext = New clsAutocadText
            objectCollect.text.Add(mytext)
            With mytext
                .x = x2 - gridV.txtdtextxoffset
                .y = y2 + gridV.txtdtextyoffset
                .textLayer = gridV.cboTextLayer
                .textStyle = gridV.cboTextStyle
                .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                .textSize = gridV.txtdTextSize
                ' The angle is pi/2 radians, so the left-bottom anchored label reads upward from
                ' its insertion point.
                .textAngle = 1.570796326794895
                Dim decimals As Integer = CInt(Val(gridV.cboDecimals))
                .text = Trim(myUtility.fPbFormat(chainage, 10, decimals))

            End With

        Next
    End Sub
    ''' <summary>
    ''' Returns an empty list, not Nothing, when the interval is under 0.0001. Candidates step by
    ''' the interval from a multiple at or below lowValue until one passes highValue, with at most
    ''' 1000 tested.
    ''' </summary>
    Public Function makeList(ByVal lowValue As Double, ByVal highValue As Double, ByVal interval As Double, Optional ByVal checkList As List(Of Double) = Nothing) As List(Of Double)
        makeList = New List(Of Double)
        'makes a list of chainages interval apart between low value and highvalue
        If interval < 0.0001 Then Exit Function
        Dim startChainage As Double
        Dim nowValue As Double
        ' Fix truncates toward zero, so for a negative low value the multiple can land above it
        ' and is stepped back once. With low -7 and interval 5, Fix(-1.4) * 5 = -5, which exceeds
        ' -7, so the start becomes -10.
        startChainage = Fix(lowValue / interval) * interval
        If startChainage > lowValue Then startChainage = startChainage - interval
        For n As Integer = 1 To 1000
            nowValue = startChainage + (n - 1) * interval
            ' With low 7, high 22 and interval 5, the candidates 5, 10, 15, 20 and 25 are tested,
            ' and the loop ends after 25 because it exceeds 22.
            If inBetweenWithTolerance(nowValue, lowValue, highValue, 0.001) Then
                If checkList Is Nothing Then
                    makeList.Add(nowValue)
                Else
                    Dim addItem As Boolean
                    addItem = True
                    ' A candidate within 0.001 of any check value is dropped; with a major
                    ' interval of 10 and a secondary of 2, the secondary list omits 10 and 20.
                    For Each checkVal As Double In checkList
                        If Math.Abs(checkVal - nowValue) < 0.001 Then
                            addItem = False
                            Exit For
                        End If
                    Next
                    If addItem Then makeList.Add(nowValue)
                End If
            End If
            If nowValue > highValue Then
                Exit For
            End If
        Next
    End Function
End Class
