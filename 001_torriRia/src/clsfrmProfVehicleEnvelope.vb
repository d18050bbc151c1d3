' Draws a vehicle clearance envelope along a vertical profile as one band of a multi-band profile
' plot, and implements IMultiPlotting so the plot driver can save, size and draw it like the other
' bands. The band's settings round-trip through a pipe-separated string in makeString and
' breakString. Before plotting, the driver must pass in the profile through
' gatherProfileAndLevelDataDRIVEWAYS and supply common settings through setCommonSettings.
' plotProfileLine then drives the library vehicle along that profile in each drawn direction and
' plots the resulting envelope, with an optional label and optional grade and curve-length
' dimension rows placed by computeVCGradeAndLengPositions. All geometry collects in one object
' collection, which drawTheDataNow offsets and hands to the caller; Option Compare Text makes
' every string comparison here, including the Select Case labels and the "1" flags, ignore case.
Option Compare Text
Imports Teigha.DatabaseServices
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
''' <summary>
''' One instance holds one envelope band. Its form-style fields are filled by the constructor
''' defaults, by breakString or by direct assignment to the public fields.
''' </summary>
Public Class clsfrmProfVehicleEnvelope
    Implements IMultiPlotting


    ''' <summary>
    ''' Set only through passInSectionClasses. While it, or its data, is Nothing,
    ''' basicSettingSectionDataChkOmitBands reports False, so bands are treated as not omitted.
    ''' </summary>
    Dim basicSettingSection As clsfrmProfBasics
    ''' <summary>
    ''' Wider of the two heading text lines, as measured by computeHeadingTextWidth or assigned
    ''' through HeadingTextWidthValue; it is passed to the heading drawing.
    ''' </summary>
    Private headingWidth As Double
    Private commonSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Starts as an empty profile and is replaced by the profile that
    ''' gatherProfileAndLevelDataDRIVEWAYS passes in. All chainage, level and vertical-curve queries
    ''' in this class read from it.
    ''' </summary>
    Dim plotVC As New clsVCCopy
    ''' <summary>
    ''' Stays Nothing until gatherProfileAndLevelDataDRIVEWAYS runs, and returnMaxMinVals reports
    ''' False while it is Nothing.
    ''' </summary>
    Dim worldDataRange As clsMaxMinVals 'this is the maximum and minimum values of the chainages and levels

    Private _bandHeight As Double
    Private _datumLevel As Double

    Private bottomLineY As Double
    Private topLineY As Double
    ''' <summary>
    ''' computeVCGradeAndLengPositions sets both offsets either to -1E30, which means no row, or to
    ''' a real distance above the top line. plotProfileLine draws a row only when the value is above
    ''' -1E29.
    ''' </summary>
    Private _verticalDetailsGradeOffsetFromDatum As Double
    Private _verticalDetailsLengthOffsetFromDatum As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Private datum As Double
    Private midbandPlottingIsUsed As Boolean
    ''' <summary>
    ''' Receives every line, polyline, block and text this band produces. drawTheDataNow sets its
    ''' translation and adds it to the caller's plotting list.
    ''' </summary>
    Private plotobjects As clsMyObjectCollection
    Private headingCLearance As Double

    ''' <summary>
    ''' Filled by createElementList with alternating tangent and curve elements; plotElements asks
    ''' each of them to plot itself with the common settings.
    ''' </summary>
    Dim plotList As New List(Of IprofilePlotElements)
    '-----------------------------------------------------
    'form data variables
    Private chkVCDetails As String = "0"
    Private chkDrawTextInBands As String = "0"
    ''' <summary>
    ''' Gates both the envelope drawing (through directionsDrawn) and maximumYatChainagePositions;
    ''' any value other than "1" switches off both of them.
    ''' </summary>
    Private chkProfileLineWork As String = "1"
    '<--line details section 1-->
    Private cboRoadToUse As String = "(Current Road)"
    '<--line details section 2-->
    Private cboProfileType As String = "Existing C.L."
    Public cboForwardsLayer As String
    Public cboReverseLayer As String
    Public chkFOrwards As String
    Public chkReverse As String
    '<--line details section 3-->
    Public txtIDrawingID As Integer
    Public cboVehicle As String
    Public cboDirection As String
    Public cboLocation As String
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public cboVCSegments As String
    Public chkAddText As String
    Public chkAddVehicleName As String
    Public txtDChainageIncrement As Double
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public txtSTextSuffix As String
    Private cboContinuationArrow As String = ""
    Private cboNormalArrow As String = ""
    Private cboDecimals As String = "3"
    Private cboExistingSUrface As String = ""
    Private cboHeadingLayer As String = ""
    Private cboHeadingStyle As String = ""
    Private cboNormalArrowLayer As String = ""
    Private cboOffsetCode As String = "" 'cOffsetCode
    Private cboLengthLineLayer As String = ""  'CboLengthLine
    Private cboGradeLineLayer As String = "" 'CboGradeLine
    Private cboContinuationArrowLayer As String = ""
    Private txtDHeadingHeight As Double
    Private txtDFixedOffset As Double
    Private txtDRowHeight As Double
    Private cboDisplayMethodLength As String = ""
    Private cboGradeDIsplayMethod As String = ""
    Private cboOffsetAlignment As String = "" 'cboOffsetAlignment
    Private txtDVCMidBankRowSpacing As Double 'txtVCMidBankRowSpacing
    Private txtDSuperEndCh As Double 'txtSuperEndCh
    Private cboVCSpecLineLayer As String = "" 'Code for the definition line for the surface for the superelevation  
    Private cboVCTextLayerDefault As String = "" 'this is the default text layer used for all the text when used off the dialog window
    Private cboVCTextStyleMidBands As String = "" 'the name of the text style used for all the text in the supereleveation midbands
    Private txtDSuperSTartCh As Double 'txtSuperStartCh
    Public vcItems As New List(Of clsFrmProfLevelsVC0) 'this is the list of all the items associated with VC's
    Private txtDVCMidBandTextHeight As Double 'the height of the text used in the mid bands
    Private txtSHeadingLine2 As String = "" 'this is the second line of the text used in the heading information this describes the section itself usually a section name
    Private txtSHeadingLine1 As String = "" 'this is the first line of the text used in the heading information this describes things like vertical grid  
    Private txtDLineOffset As Double


    Public gridItems As String
    ''' <summary>
    ''' Each item carries a show flag, layer, style and text height. Only items with show = "1"
    ''' reserve a row in computeVCGradeAndLengPositions or get text in plotVCText.
    ''' </summary>
    Public gradeItems As New List(Of clsFrmProflevelsItemSelect)  'group items to create below/above grade levels data
    Public lengthItems As New List(Of clsFrmProflevelsItemSelect) 'group items to create below/above length levels data

    Private txtDMidBandAboveDatum As Double 'distance above the datum mid bands are added
    Private txtDLineOffsetForDatumShift As Double 'this is an offset value for each profile plotted above or below the datum

    'end of form data variables
    '----------------------------------------------------

    '-----------------------------------------------------
    'interface members
    Public Function makeString() As String Implements IMultiPlotting.makeString
        ' Builds 18 fields in a fixed order, each followed by "|", so that Split later yields 19
        ' parts with an empty last one. Field 0 is FID, and breakString depends on this exact
        ' order, so any field added here must also be added at the same index there.
        Dim m As String = FID & "|"
        m = m & cboForwardsLayer & "|"
        m = m & cboReverseLayer & "|"
        m = m & chkFOrwards & "|"
        m = m & chkReverse & "|"
        m = m & txtIDrawingID & "|" ' drawingid
        m = m & cboVehicle & "|"
        m = m & cboDirection & "|"
        m = m & cboLocation & "|"
        'LayerName
        m = m & cboTextLayer & "|"
        m = m & cboTextStyle & "|"
        m = m & cboVCSegments & "|"
        m = m & chkAddText & "|"
        m = m & chkAddVehicleName & "|"
        m = m & txtDChainageIncrement & "|"
        m = m & txtDTextHeight & "|"
        m = m & txtSTextPrefix & "|"
        m = m & txtSTextSuffix & "|"
        Return m
    End Function
    Public Sub breakString(ByVal data As String) Implements IMultiPlotting.breakString
        ' Expects the layout written by makeString: c(0), the FID, is skipped and c(1) to c(17)
        ' fill the fields. A string with fewer than 18 parts raises an index error at the first
        ' missing position.
        Dim c() As String = Split(data, "|")
        cboForwardsLayer = c(1)
        cboReverseLayer = c(2)
        chkFOrwards = c(3)
        chkReverse = c(4)
        ' Val reads a leading number and gives 0 for text it cannot parse, so a blank drawing ID,
        ' increment or text height comes back as 0.
        txtIDrawingID = Val(c(5))
        cboVehicle = c(6)
        cboDirection = c(7)
        cboLocation = c(8)
        cboTextLayer = c(9)
        cboTextStyle = c(10)
        cboVCSegments = c(11)
        chkAddText = c(12)
        chkAddVehicleName = c(13)
        txtDChainageIncrement = Val(c(14))
        txtDTextHeight = Val(c(15))
        txtSTextPrefix = c(16)
        txtSTextSuffix = c(17)
    End Sub

    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    ''' <summary>
    ''' Fixed type tag that makeString writes as the first field of the saved record.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "ProfileVehicleENvelope"
        End Get

    End Property

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed


    End Function

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' Short list caption, for example "Plot Envelopes " followed by the vehicle name, a space
        ' and "Forwards".
        Dim m As String = "Plot Envelopes "
        m = m & cboVehicle & " " & cboDirection
        Return m

    End Function

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        ' Headings are only drawn when this band plots text in bands and the basic settings do not
        ' omit bands.
        If plottedInBands = False Then Return
        Dim headingValues As New clsProfilePlotHeadingValues
        With headingValues
            .headingWidth = Me.headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = cboHeadingLayer
            .cboHeadingStyle = cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = commonSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = txtSHeadingLine1
            .txtSHeadingLine2 = txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = txtDHeadingHeight
            .cboLineWorkLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
            ' The right-hand offset and _MaxXValue both take the largest plotted X from the common
            ' settings, so the heading frame spans everything plotted so far.
            .rightXOffset = commonSettings.maximumXValuePlotted
            .chkdrawheading = "1"

        End With
        'we probably create the frame data in a pseudo section settings class with just the
        'distance information in there and the line work data useful if we start pulling
        'across individual plotting pieces for standalone events.
        Dim frameData As New clsfrmxsectplotHeadings9
        With frameData
            .cboHeadingBlock = ""
            .chkRotateHeadingText = "0"
            .formatData = New clsfrmxsectplotFormat24Data

        End With
        ' Only the heading values are passed here; the frame data built just above is not handed
        ' to the call.
        drawHeadingAndFrame(headingValues, Nothing, 1, 1, Nothing)

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


        'plotting the vehicle's envelope first, once for each direction the band draws
        For Each reverse As Boolean In directionsDrawn()
            ' The envelope's stations on the sheet plot into a new polyline, the reverse one on
            ' cboReverseLayer (on cboForwardsLayer when the band names none).
            commonSettings.polyLine = New clsAutocadPolyLine
            ' A fresh polyline per direction keeps the forwards and reverse envelopes as separate
            ' entities. Storing it on commonSettings leaves the last one drawn visible to other
            ' code that reads the shared settings.
            commonSettings.polyLine.polyLineLayer = cboForwardsLayer
            If reverse And Trim(cboReverseLayer) <> "" Then commonSettings.polyLine.polyLineLayer = cboReverseLayer
            commonSettings.vc = plotVC
            ' Keeps only the stations inside the sheet's start and end chainages (both inclusive),
            ' in their original order, so envelope(0) and the last entry are the sheet's first and
            ' last stations.
            Dim envelope As List(Of clsVCChainages) = vehicleEnvelope(reverse).FindAll(Function(pt) pt.chainage >= commonSettings.startChainage And pt.chainage <= commonSettings.endChainage)
            For Each pt As clsVCChainages In envelope
                commonSettings.polyLine.addNextPoint(plotmm(pt.chainage, 0, commonSettings.lowestXValueWorld, commonSettings.xScale), plotmm(pt.level, commonSettings.positionOfTopLine, commonSettings.datumLevel, commonSettings.yScale))
            Next
            ' The polyline is added even when no station falls on the sheet, so an empty envelope
            ' still contributes an empty polyline; only the label depends on the count.
            plotobjects.updatePolyLines = True
            plotobjects.polylines.Add(commonSettings.polyLine)
            If envelope.Count > 0 Then
                If chkAddText = "1" Then
                    Dim mytext As String = txtSTextPrefix
                    If chkAddVehicleName = "1" Then mytext = mytext & cboVehicle
                    mytext = mytext & txtSTextSuffix
                    ' Underscores become spaces, so a prefix of "Env_" with no suffix gives the
                    ' label "Env " followed by the vehicle name.
                    mytext = Replace(mytext, "_", " ")
                    Dim singletext As New clsAutocadText
                    ' The label goes at the envelope's first or last station. It is
                    ' pushed outward by txtDTextStartEndOffset and justified away from the line.
                    ' Any other location adds no label.
                    Select Case cboLocation
                        Case Is = "Left"
                            Dim miData As clsVCChainages = envelope(0)
                            singletext.x = plotmm(miData.chainage, 0, commonSettings.lowestXValueWorld, commonSettings.xScale)
                            singletext.y = plotmm(miData.level, commonSettings.positionOfTopLine, commonSettings.datumLevel, commonSettings.yScale)
                            singletext.x = singletext.x - commonSettings.basicClass.data.txtDTextStartEndOffset
                            singletext.textLayer = cboTextLayer
                            singletext.textStyle = cboTextStyle
                            singletext.textSize = txtDTextHeight
                            singletext.verticalMode = TextVerticalMode.TextVerticalMid
                            singletext.horizontalMode = TextHorizontalMode.TextRight
                            singletext.text = mytext
                            plotobjects.text.Add(singletext)
                        Case Is = "Right"
                            Dim miData As clsVCChainages = envelope(envelope.Count - 1)
                            singletext.x = plotmm(miData.chainage, 0, commonSettings.lowestXValueWorld, commonSettings.xScale)
                            singletext.y = plotmm(miData.level, commonSettings.positionOfTopLine, commonSettings.datumLevel, commonSettings.yScale)
                            singletext.x = singletext.x + commonSettings.basicClass.data.txtDTextStartEndOffset
                            singletext.textLayer = cboTextLayer
                            singletext.textStyle = cboTextStyle
                            singletext.textSize = txtDTextHeight
                            singletext.verticalMode = TextVerticalMode.TextVerticalMid
                            singletext.horizontalMode = TextHorizontalMode.TextLeft
                            singletext.text = mytext
                            plotobjects.text.Add(singletext)
                    End Select
                End If
            End If
        Next

        'grade lines plotting
        If _verticalDetailsGradeOffsetFromDatum > -1 * 10 ^ 29 Then
            ' The grade row runs only when computeVCGradeAndLengPositions gave it a real offset.
            ' Each pass covers the straight segment between IP i-1 and IP i, so a profile with n
            ' IPs gives n-1 grade dimensions and one with fewer than two gives none.
            Dim numputs As Integer = plotVC.getNumIps
            For i As Integer = 2 To numputs
                Dim currentChainage As Double, currentLevel As Double, currentRadius As Double, nextChainage As Double, nextLevel As Double, vcLength As Integer
                Dim istart As Double, iEnd As Double
                plotVC.getIP(i - 1, currentChainage, currentLevel, currentRadius)
                ' The second call reads the later IP of the pair and writes over currentRadius.
                ' The grade value istart used for the text is therefore the one returned with IP
                ' i, not with IP i-1.
                plotVC.getIP(i, nextChainage, nextLevel, currentRadius, vcLength, istart, iEnd)

                Dim currentXval As Double = plotmm(currentChainage, 0, commonSettings.lowestXValueWorld, commonSettings.xScale)
                Dim nextXVal As Double = plotmm(nextChainage, 0, commonSettings.lowestXValueWorld, commonSettings.xScale)

                'draw the base line
                Dim currentYval As Double = commonSettings.positionOfTopLine + _verticalDetailsGradeOffsetFromDatum
                ' The dimension line is horizontal at the grade row's height and runs from the X
                ' of IP i-1 to the X of IP i.
                Dim myline As New clsAutocadLine
                With myline
                    .lineLayer = cboGradeLineLayer
                    .x1 = currentXval
                    .x2 = nextXVal
                    .y1 = currentYval
                    .y2 = currentYval
                End With
                plotobjects.linesADD(myline)
                plotobjects.updateLines = True
                'now plot the end arrows for the grade lines
                Dim mybt As New clsAutocadBlock
                ' The same arrow block is placed at both ends of the line, rotated 0 at the end
                ' and π at the start, so the two arrows mirror each other.
                mybt.name = cboNormalArrow
                mybt.blockLayer = cboNormalArrowLayer
                mybt.angle = 0
                mybt.x = nextXVal
                mybt.y = currentYval
                plotobjects.blocks.Add(mybt)
                'now plot the end arrows for the grade lines
                mybt = New clsAutocadBlock
                mybt.name = cboNormalArrow
                mybt.blockLayer = cboNormalArrowLayer
                mybt.angle = Math.PI
                mybt.x = currentXval
                mybt.y = currentYval
                plotobjects.blocks.Add(mybt)

                plotobjects.updateBlock = True
                ' With no grade items at all, the line and arrows are still drawn, but no text is
                ' added.
                If gradeItems.Count < 1 Then

                Else
                    For Each Item As clsFrmProflevelsItemSelect In gradeItems
                        Select Case Item.item
                            Case Is = "Grade %"
                                ' The percent text uses the absolute grade, so a grade of -0.02 is
                                ' shown as 2.
                                Item.createPlottedText(Math.Abs(istart * 100))
                            Case Is = "Grade 1:"
                                If Math.Abs(istart) > 0.0001 Then
                                    ' The 1-in-X figure keeps the sign of istart, so 0.02 gives 50
                                    ' and -0.04 gives -25. Grades within ±0.0001 show the word
                                    ' "Flat" instead, which also prevents a division by zero.
                                    Dim gradeX As Double = 1 / istart
                                    Item.createPlottedText(gradeX)
                                Else
                                    Item.plottedText = "Flat"
                                End If
                        End Select
                    Next
                    ' The dimension text is centred between the two IP X positions on the grade
                    ' row; plotVCText chooses which items appear and where.
                    plotVCText(gradeItems, cboGradeDIsplayMethod, currentXval, nextXVal, currentYval)

                End If


            Next
        End If
        'length
        If _verticalDetailsLengthOffsetFromDatum > -1 * 10 ^ 29 Then

            Dim numputs As Integer = plotVC.getNumIps
            ' Every IP is visited, including the first and last ones, but only IPs carrying a
            ' curve value above 0.001 produce a length dimension.
            For i As Integer = 1 To numputs
                Dim currentChainage As Double, currentLevel As Double, currentRadius As Double, vcLength As Integer
                Dim istart As Double, iEnd As Double
                plotVC.getIP(i, currentChainage, currentLevel, currentRadius, vcLength, istart, iEnd)
                If currentRadius > 0.001 Then
                    ' The value read into currentRadius is used as the full curve length, half on
                    ' each side of the IP. An IP at chainage 100 with 40 spans chainages 80 to
                    ' 120.
                    Dim startch As Double = currentChainage - currentRadius * 0.5
                    Dim endch As Double = currentChainage + currentRadius * 0.5

                    Dim currentXval As Double = plotmm(startch, 0, commonSettings.lowestXValueWorld, commonSettings.xScale)
                    Dim nextXVal As Double = plotmm(endch, 0, commonSettings.lowestXValueWorld, commonSettings.xScale)

                    'draw the base line
                    Dim currentYval As Double = commonSettings.positionOfTopLine + _verticalDetailsLengthOffsetFromDatum


                    Dim myline As New clsAutocadLine
                    With myline
                        .lineLayer = cboLengthLineLayer
                        .x1 = currentXval
                        .x2 = nextXVal
                        .y1 = currentYval
                        .y2 = currentYval
                    End With
                    plotobjects.linesADD(myline)
                    plotobjects.updateLines = True

                    'now plot the end arrows for the grade lines
                    Dim mybt As New clsAutocadBlock
                    mybt.name = cboNormalArrow
                    mybt.blockLayer = cboNormalArrowLayer
                    mybt.angle = 0
                    mybt.x = nextXVal
                    mybt.y = currentYval
                    plotobjects.blocks.Add(mybt)

                    'now plot the end arrows for the grade lines
                    mybt = New clsAutocadBlock
                    mybt.name = cboNormalArrow
                    mybt.blockLayer = cboNormalArrowLayer
                    mybt.angle = Math.PI
                    mybt.x = currentXval
                    mybt.y = currentYval
                    plotobjects.blocks.Add(mybt)

                    plotobjects.updateBlock = True

                    If lengthItems.Count < 1 Then

                    Else
                        For Each Item As clsFrmProflevelsItemSelect In lengthItems
                            Select Case Item.item
                                Case Is = "Length"
                                    Item.createPlottedText(currentRadius)
                                Case Is = "Radius"
                                    ' The "Radius" text is the length divided by the absolute
                                    ' change in grade. For a length of 60 with istart 0.02 and
                                    ' iEnd -0.03 the change is 0.05, giving 1200; a change within
                                    ' 0.0001 shows "_" instead.
                                    Dim oGradeChange As Double = Math.Abs(iEnd - istart)
                                    If Math.Abs(oGradeChange) > 0.0001 Then
                                        Dim textRadius As Double = currentRadius / oGradeChange
                                        Item.createPlottedText(textRadius)
                                    Else
                                        Item.plottedText = "_"

                                    End If
                            End Select
                        Next
                        ' Uses the length display method rather than the grade method, so the two
                        ' rows can be laid out differently.
                        plotVCText(lengthItems, cboDisplayMethodLength, currentXval, nextXVal, currentYval)

                    End If
                End If
            Next
        End If

    End Sub

    Private Sub plotVCText(ByVal textItems As List(Of clsFrmProflevelsItemSelect), ByVal cboGradeDisplayMethod As String, ByVal startCh As Double, ByVal endCh As Double, ByVal yPosition As Double)
        ' Slots 1 and 2 hold the first two items whose show flag is "1", in list order; slot 0 is
        ' never used, and any further shown items are ignored.
        Dim plotText(2) As clsFrmProflevelsItemSelect
        Dim myCount As Integer = 0
        For Each Item In textItems
            If Item.show = "1" Then
                myCount = myCount + 1
                plotText(myCount) = Item
                If myCount >= 2 Then Exit For
            End If
        Next
        ' When no item is shown, nothing is drawn, even though the line and arrows already exist.
        If myCount = 0 Then Return
        ' Text is centred on the midpoint of the dimension, for example X 80 when the dimension
        ' runs from 40 to 120.
        Dim xLocation As Double = (startCh + endCh) * 0.5
        If myCount = 1 Then
            ' With one shown item, the "above" methods put it on a baseline one text offset above
            ' the row and the "below" methods hang it one offset below. Any other method name
            ' draws nothing.
            Select Case cboGradeDisplayMethod
                Case Is = "Above/Below", "Stack Above", "Side by Side Above"
                    Dim mytext As New clsAutocadText
                    mytext.x = xLocation
                    mytext.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(1).Layer
                    mytext.textStyle = plotText(1).Style
                    mytext.textSize = plotText(1).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextCenter
                    mytext.verticalMode = TextVerticalMode.TextBase
                    mytext.text = Replace(plotText(1).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True
                Case Is = "Stack Below", "Side by Side Below"
                    Dim mytext As New clsAutocadText
                    mytext.x = xLocation
                    mytext.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(1).Layer
                    mytext.textStyle = plotText(1).Style
                    mytext.textSize = plotText(1).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextCenter
                    mytext.verticalMode = TextVerticalMode.TextTop
                    mytext.text = Replace(plotText(1).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True
            End Select
        Else
            ' With two shown items, Above/Below splits them across the line: the first item sits
            ' above it and the second hangs below it.
            Select Case cboGradeDisplayMethod
                Case Is = "Above/Below"
                    Dim mytext As New clsAutocadText
                    '1 above/below
                    mytext.x = xLocation
                    mytext.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(1).Layer
                    mytext.textStyle = plotText(1).Style
                    mytext.textSize = plotText(1).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextCenter
                    mytext.verticalMode = TextVerticalMode.TextBase
                    mytext.text = Replace(plotText(1).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                    mytext = New clsAutocadText
                    '2
                    mytext.x = xLocation
                    mytext.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(2).Layer
                    mytext.textStyle = plotText(2).Style
                    mytext.textSize = plotText(2).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextCenter
                    mytext.verticalMode = TextVerticalMode.TextTop
                    mytext.text = Replace(plotText(2).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                Case Is = "Stack Above"
                    Dim mytext As New clsAutocadText
                    mytext.x = xLocation
                    mytext.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(1).Layer
                    mytext.textStyle = plotText(1).Style
                    mytext.textSize = plotText(1).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextCenter
                    mytext.verticalMode = TextVerticalMode.TextBase
                    mytext.text = Replace(plotText(1).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                    mytext = New clsAutocadText
                    mytext.x = xLocation
                    ' The second line sits one offset plus the first line's text height plus a
                    ' second offset above the row. With an offset of 1 and a height of 2.5, the
                    ' lines sit at +1 and +4.5.
                    mytext.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset + plotText(1).textHt + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(2).Layer
                    mytext.textStyle = plotText(2).Style
                    mytext.textSize = plotText(2).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextCenter
                    mytext.verticalMode = TextVerticalMode.TextBase
                    mytext.text = Replace(plotText(2).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                Case Is = "Stack Below"
                    Dim mytext As New clsAutocadText
                    mytext.x = xLocation
                    mytext.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(1).Layer
                    mytext.textStyle = plotText(1).Style
                    mytext.textSize = plotText(1).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextCenter
                    mytext.verticalMode = TextVerticalMode.TextTop
                    mytext.text = Replace(plotText(1).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                    mytext = New clsAutocadText
                    mytext.x = xLocation
                    ' This mirrors Stack Above downwards: with an offset of 1 and a first height
                    ' of 2.5, the tops of the two lines sit at -1 and -4.5.
                    mytext.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset - plotText(1).textHt - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(2).Layer
                    mytext.textStyle = plotText(2).Style
                    mytext.textSize = plotText(2).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextCenter
                    mytext.verticalMode = TextVerticalMode.TextTop
                    mytext.text = Replace(plotText(2).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                Case Is = "Side by Side Above"
                    Dim mytext As New clsAutocadText
                    mytext.x = xLocation
                    mytext.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(1).Layer
                    mytext.textStyle = plotText(1).Style
                    mytext.textSize = plotText(1).textHt
                    ' For Side by Side, both items share the midpoint: the first is
                    ' right-justified so it ends there, and the second is left-justified so it
                    ' starts there.
                    mytext.horizontalMode = TextHorizontalMode.TextRight
                    mytext.verticalMode = TextVerticalMode.TextBase
                    mytext.text = Replace(plotText(1).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                    mytext = New clsAutocadText
                    mytext.x = xLocation
                    mytext.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(2).Layer
                    mytext.textStyle = plotText(2).Style
                    mytext.textSize = plotText(2).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextLeft
                    mytext.verticalMode = TextVerticalMode.TextBase
                    mytext.text = Replace(plotText(2).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                Case Is = "Side by Side Below"
                    Dim mytext As New clsAutocadText
                    mytext.x = xLocation
                    mytext.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(1).Layer
                    mytext.textStyle = plotText(1).Style
                    mytext.textSize = plotText(1).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextRight
                    mytext.verticalMode = TextVerticalMode.TextTop
                    mytext.text = Replace(plotText(1).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True

                    mytext = New clsAutocadText
                    mytext.x = xLocation
                    mytext.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    mytext.textLayer = plotText(2).Layer
                    mytext.textStyle = plotText(2).Style
                    mytext.textSize = plotText(2).textHt
                    mytext.horizontalMode = TextHorizontalMode.TextLeft
                    mytext.verticalMode = TextVerticalMode.TextTop
                    mytext.text = Replace(plotText(2).plottedText, "_", " ")
                    plotobjects.text.Add(mytext)
                    plotobjects.updateText = True


            End Select
        End If
    End Sub

    ''' <summary>
    ''' False draws forwards and True reverse: the band's direction, and each direction ticked.
    ''' None when the band draws no line work.
    ''' </summary>
    Private Function directionsDrawn() As List(Of Boolean)
        Dim directions As New List(Of Boolean)
        If chkProfileLineWork <> "1" Then Return directions
        ' Forwards is added once when either the band direction is "Forwards" or the forwards box
        ' is ticked, so no direction appears twice. Direction "Forwards" with chkReverse = "1"
        ' gives False then True, so forwards is drawn first.
        If cboDirection = "Forwards" Or chkFOrwards = "1" Then directions.Add(False)
        If cboDirection = "Reverse" Or chkReverse = "1" Then directions.Add(True)
        Return directions
    End Function

    ''' <summary>
    ''' The band's vehicle from the library (turned round for reverse) driven along the profile:
    ''' its back wheel every txtDChainageIncrement and at cboVCSegments steps over each curve, both
    ''' wheels on the profile and its shape tilted between them, and the lowest level of its
    ''' outline at each station. Empty when the library has no vehicle of the band's name.
    ''' </summary>
    Private Function vehicleEnvelope(ByVal reverse As Boolean) As List(Of clsVCChainages)
        Dim vehicle As clsVehicleShape1 = Nothing
        ' findVehicle reports success and hands the vehicle back through its ByRef argument; when
        ' the name is not found the result is an empty list, and plotProfileLine then adds an
        ' empty polyline with no label.
        If Not zdat.globalVehicleCollection.findVehicle(cboVehicle, vehicle) Then Return New List(Of clsVCChainages)
        Dim driven As New clsVehiclePositioning1
        vehicle.cloneOriginalVehicle(driven.vehicle)
        If reverse Then driven.vehicle.reverseVehicle()
        ' The wheelbase is the X distance from the back wheel to the front wheel, measured after
        ' any reversal, so the reversed vehicle uses its own wheel positions.
        Dim wheelBase As Double = driven.vehicle.txtfrontWheelX - driven.vehicle.txtbackWheelX
        ' Val turns a non-numeric segment count into 0. The chainage step comes straight from
        ' txtDChainageIncrement, which the constructor sets to 0.1.
        plotVC.computeVehicleChainages(driven, txtDChainageIncrement, wheelBase, Val(cboVCSegments))
        ' The per-station minimum levels that this pass leaves in driven.minLevels are what the
        ' method returns.
        plotVC.computeClashes(driven, wheelBase, False, False, True)
        Return driven.minLevels
    End Function

    ''' <summary>
    ''' Draws whatever createElementList has put into plotList; if that list is empty, nothing is
    ''' drawn.
    ''' </summary>
    Public Sub plotElements()

        For Each element As IprofilePlotElements In plotList
            element.plot(commonSettings)
        Next


    End Sub
    Private Sub createElementList()
        ' Example with IPs at 0, 100 (curve 40) and 200. Pass 2 gives tangent 0–80 and curve
        ' 80–120. Pass 3 gives tangent 120–200, and no curve is added after the last IP.
        Dim numputs As Integer = plotVC.getNumIps
        For i As Integer = 2 To numputs
            Dim currentChainage As Double, currentLevel As Double, currentRadius As Double, nextChainage As Double, nextLevel As Double, nextRadius As Double
            plotVC.getIP(i - 1, currentChainage, currentLevel, currentRadius)
            If i = 2 Or currentRadius <= 0.001 Then currentRadius = 0
            plotVC.getIP(i, nextChainage, nextLevel, nextRadius)
            If i = numputs Or nextRadius <= 0.001 Then nextRadius = 0
            'now we have a number of element sections
            'tangent 1
            Dim myTangent As New clsFrmVCElementTangent
            ' Every pass adds a tangent first, and the last pass adds no curve. Both the first and
            ' last entries in plotList are therefore tangents.
            plotList.Add(myTangent)
            Dim startTangentCh, endTangentCh As Double
            ' Each tangent starts half a curve length after IP i-1 and ends half a curve length
            ' before IP i, so it meets the neighbouring curves exactly.
            startTangentCh = currentChainage + currentRadius * 0.5
            endTangentCh = nextChainage - nextRadius * 0.5
            myTangent.x1 = startTangentCh
            myTangent.x2 = endTangentCh
            Dim level As Double
            Dim slope As Double
            Dim iGradeStart As Integer
            Dim iGradeEnd As Integer
            Dim leidfound As Boolean
            plotVC.getLevel(startTangentCh, level, slope, iGradeStart, iGradeEnd, leidfound)
            myTangent.y1 = level
            plotVC.getLevel(endTangentCh, level, slope, iGradeStart, iGradeEnd, leidfound)
            myTangent.y2 = level
            'Vertical Curve
            If nextRadius > 0.001 Then
                Dim myVC As New clsFrmVCElementVC
                plotList.Add(myVC)
                myVC.startCh = endTangentCh
                myVC.endCh = nextChainage + nextRadius * 0.5

            End If
        Next

    End Sub

    'end of interface members
    '-----------------------------------------------------

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        'gets the maximum values of chainage and levels to use to update the commonvariables
        If worldDataRange Is Nothing Then
            ' Returns False until gatherProfileAndLevelDataDRIVEWAYS has run; the ByRef outputs
            ' are then left as the caller passed them.
            Return False
        End If
        ' A profile with no IPs also reports False, even though the range was seeded with the
        ' point (0, 0).
        If plotVC.getNumIps = 0 Then Return False
        With worldDataRange
            minx = .xmin
            miny = .ymin
            maxx = .xMax
            maxy = .ymax
        End With
        Return True

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY

        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY

        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property

    ''' <summary>
    ''' This must be called before any of the plotting or positioning methods, because they read the
    ''' shared settings without checking for Nothing.
    ''' </summary>
    Public Sub setCommonSettings(ByVal mycommonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        commonSettings = mycommonSettings
    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' The defaults give a forwards envelope on layer "0" with its label on the left, a 0.1
    ''' chainage step, 10 curve steps and 2.5 text height; they apply until breakString or the
    ''' public fields change them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The heading clearance is copied once from the shared default here and is not
        ' recalculated later.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        With plotobjects
            .updateLines = True
            .updateText = True
        End With
        txtDChainageIncrement = 0.1
        cboVCSegments = CStr(10)
        cboDirection = "Forwards"
        cboLocation = "Left"
        cboTextLayer = "0"
        cboTextStyle = "Standard"
        cboForwardsLayer = "0"
        txtDTextHeight = 2.5
    End Sub

    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return txtIDrawingID
        End Get
        Set(value As Integer)
            txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Omitted bands get zero height. Otherwise a row height below 0.0001 falls back to the default
    ''' passed in, so a row height of 0 with a default of 10 gives 10.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSettingSectionDataChkOmitBands() = True Then
            _bandHeight = 0
        Else

            If txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = txtDRowHeight

            End If
        End If
    End Sub

    ''' <summary>
    ''' True only when basic settings exist, have data and their omit-bands flag is "1"; if any of
    ''' those is missing the result is False.
    ''' </summary>
    Public Function basicSettingSectionDataChkOmitBands() As Boolean
        If basicSettingSection Is Nothing Then Return False
        If basicSettingSection.data Is Nothing Then Return False
        If basicSettingSection.data.chkOmitBands = "1" Then Return True Else Return False

    End Function

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim width1 As Double, width2 As Double, height As Double
        ' A blank line, or a heading height of 0.001 or less, skips the measurement, so that
        ' line's width stays 0.
        If Trim(txtSHeadingLine1) <> "" And txtDHeadingHeight > 0.001 Then
            clsACW.textSize(txtSHeadingLine1, cboHeadingStyle, txtDHeadingHeight, width1, height)
        End If
        If Trim(txtSHeadingLine2) <> "" And txtDHeadingHeight > 0.001 Then
            clsACW.textSize(txtSHeadingLine2, cboHeadingStyle, txtDHeadingHeight, width2, height)
        End If
        ' The heading width is the wider of the two lines; 0 when neither line is measured.
        headingWidth = Math.Max(width1, width2)
    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
        ' The profile passed in replaces plotVC for all later plotting, and a new range object
        ' discards any earlier range.
        plotVC = vc
        worldDataRange = New clsMaxMinVals
        ' Seeding with (0, 0) gives an empty profile a defined range, although returnMaxMinVals
        ' still reports False for it.
        If plotVC.getNumIps = 0 Then
            worldDataRange.maxMin(0, 0, 0)
        End If
        Dim x1, l1 As Double
        Dim nips As Integer = plotVC.getNumIps
        For i As Integer = 1 To nips
            plotVC.getIP(i, x1, l1)
            worldDataRange.maxMin(x1, l1, 0)
        Next
    End Sub
    'in bands 

    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight

        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' With text in bands and a band height of at least 0.002, the top line sits one band height
    ''' above the bottom line. In every other case the band collapses to zero height.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If chkDrawTextInBands = "1" Then
            If _bandHeight < 0.002 Then
                topLineY = bottomLineY
            Else
                topLineY = bottomLineY + _bandHeight
            End If
        Else
            topLineY = bottomLineY
        End If
        'both the heading and the mid band lines are going to be drawn at the same y location
        'if there is no room for the text then the cleareance to plot the headings increases the height of
        'the horizontal line.
    End Sub

    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        ' Assigning the function name first means the Exit Function below returns lastPosition
        ' unchanged.
        computeVCGradeAndLengPositions = lastPosition
        midbandPlottingIsUsed = False 'for each new vertical curve this is set to false and is used to
        'set whether the grade and length positions need setting or not.
        '-----------
        _verticalDetailsGradeOffsetFromDatum = -1 * 10 ^ 30
        _verticalDetailsLengthOffsetFromDatum = -1 * 10 ^ 30
        '------------

        If chkVCDetails = "0" Then Exit Function

        'check to see if it is actually needed again - if nothing has to be plotted then it will not be used
        Dim mycountg1 As Integer = 0
        ' Only the presence of at least one shown item matters, so the loop stops at the first
        ' one.
        For Each item As clsFrmProflevelsItemSelect In gradeItems
            If item.show = "1" Then
                mycountg1 = mycountg1 + 1
                Exit For
            End If
        Next
        If mycountg1 > 0 Then
            ' The rows are stacked. With lastPosition 10, datum-to-grade 5 and grade-to-length 4,
            ' the grade row goes at 15, the length row at 19, and 19 is returned. With only
            ' lengths shown, the length row goes at 14.
            lastPosition = lastPosition + commonSettings.basicClass.data.txtDDatumToGrade
            _verticalDetailsGradeOffsetFromDatum = lastPosition
            midbandPlottingIsUsed = True
        End If
        Dim mycountL As Integer = 0
        For Each item As clsFrmProflevelsItemSelect In lengthItems
            If item.show = "1" Then
                mycountL = mycountL + 1
                Exit For
            End If
        Next
        If mycountL > 0 Then
            'next set the lengths row if needed
            lastPosition = lastPosition + commonSettings.basicClass.data.txtDGradeToLength

            _verticalDetailsLengthOffsetFromDatum = lastPosition
            midbandPlottingIsUsed = True
        End If
        Return lastPosition

    End Function

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted

        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            ' Omitted bands take precedence: they override the draw-text-in-bands setting.
            If basicSettingSectionDataChkOmitBands() = True Then
                Return False
            End If

            If chkDrawTextInBands = "1" Then Return True Else Return False
        End Get
    End Property
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
        ' Offsets are only contributed when the profile type is "Design VC"; for any other type
        ' nothing is added.
        If cboProfileType <> "Design VC" Then Exit Sub
        Dim mych, mylevel, myrad As Double
        Dim numputs As Integer
        Dim ip As Integer
        numputs = plotVC.getNumIps
        Dim myoffset As clsfrmprofilePlotChainagePosition
        For ip = 1 To numputs
            plotVC.getIP(ip, mych, mylevel, myrad)
            myoffset = New clsfrmprofilePlotChainagePosition(txtIDrawingID)
            myoffset.actualChainage = mych
            myoffset.priority = 10
            commonSettings.offsetListPlot.Add(myoffset)
            ' Each IP adds a priority-10 position. Interior IPs whose curve value is above 0.001
            ' also add the curve's start and end, for example 80 and 120 for an IP at 100 with
            ' curve 40.
            If ip <> 1 And ip <> numputs Then
                If myrad > 0.001 Then
                    myoffset = New clsfrmprofilePlotChainagePosition(txtIDrawingID)
                    myoffset.actualChainage = mych - myrad * 0.5
                    myoffset.priority = 10
                    commonSettings.offsetListPlot.Add(myoffset)
                    myoffset = New clsfrmprofilePlotChainagePosition(txtIDrawingID)
                    myoffset.actualChainage = mych + myrad * 0.5
                    myoffset.priority = 10
                    commonSettings.offsetListPlot.Add(myoffset)
                End If
            End If
        Next
        ' Adds priority-0 positions at multiples of the spacing. With first chainage 12.3, spacing
        ' 5 and last 31, the start rounds down to 10, and the loop adds 15, 20, 25 and 30,
        ' stopping at 35.
        If commonSettings.drivewaySpacing > 0.01 Then
            Dim firstch, startch, endch As Double
            firstch = plotVC.firstChainageValue
            startch = Math.Floor(firstch / commonSettings.drivewaySpacing) * commonSettings.drivewaySpacing
            endch = plotVC.lastChainageValue
            firstch = firstch - commonSettings.drivewaySpacing
            Dim complete As Boolean = False
            Do Until complete = True
                startch = startch + commonSettings.drivewaySpacing
                If startch < firstch Then
                Else
                    If startch < endch Then
                        myoffset = New clsfrmprofilePlotChainagePosition(txtIDrawingID)
                        myoffset.actualChainage = startch
                        myoffset.priority = 0
                        commonSettings.offsetListPlot.Add(myoffset)
                    Else
                        Exit Do
                    End If
                End If
            Loop
        End If
    End Sub

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

        If chkProfileLineWork <> "1" Then
            Exit Sub
        End If
        Dim y1 As Double
        Dim level As Double
        Dim y2, y3 As Integer
        Dim y4 As Boolean
        ' Only the level at the chainage is used; the other outputs are discarded. The position's
        ' maximum Y is raised to the profile level there and is never lowered.
        plotVC.getLevel(position.actualChainage, level, y1, y2, y3, y4)
        position.actualMaxYValue = Math.Max(position.actualMaxYValue, level)


    End Sub

    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjust
            ' The translation is the sum of the corner, page and caller offsets, applied to
            ' everything collected in plotobjects.
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
        End With
        Dim dxData As New clsDriveXDATA(drivewayID, txtIDrawingID)
        ' The drawn objects carry the driveway and drawing IDs as extended data, built by
        ' clsDriveXDATA.
        plotobjects.setOutXData = dxData.makeString 'sets the xdata for the vc to the drivewayid - this is used in the trace tool
        plotting.Add(plotobjects)
    End Sub

    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            ' This always reads 0, and assignments to it are discarded.
            distanceAboveDatum = 0
        End Get
        Set(value As Double)

        End Set
    End Property
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        ' The envelope label height is the value reported as this band's vertical text height.
        Return txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets


    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection


    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        ' Only the basic settings are kept; the section, global, local and section-list arguments
        ' are ignored.
        basicSettingSection = formBasics
    End Sub

    Private _CurrentUsage As String
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        ' Returns Nothing rather than an empty list, so callers must check for Nothing before
        ' using the result.
        Return Nothing
    End Function

    Private _editDateTime As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property


    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Private _bandLocation As Integer
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
        ' Return Nothing in an Integer function yields 0.
        Return Nothing
    End Function

    ''' <summary>
    ''' These numbered interface functions, and isActive below, all return 0.
    ''' </summary>
    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11
        Return Nothing
    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12
        Return Nothing
    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13
        Return Nothing
    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14
        Return Nothing
    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15
        Return Nothing
    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16
        Return Nothing
    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17
        Return Nothing
    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18
        Return Nothing
    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19
        Return Nothing
    End Function


    Private _drawDownTopLeaders As Boolean

    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        Return Nothing
    End Function

    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3
        Return Nothing
    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4
        Return Nothing
    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5
        Return Nothing
    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6
        Return Nothing
    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7
        Return Nothing
    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8
        Return Nothing
    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9
        Return Nothing
    End Function

    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone


    End Sub

    Public Sub createPlotLists(ByVal Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
