' Holds three kinds of road design record and converts each between its in-memory values and one
' line of text split on zdat.cSep. Each class implements IAJEBDesignData. The two-argument
' constructor stores the index and passes the line to create, which splits it and reads fields by
' fixed position, skipping item 0 (the fID tag). prepare rebuilds a line in the same order from
' the current values and stores it in dataString. Only prepare builds dataString from the values,
' so it must be called after any edit and before the text is used. Option Compare Text makes every
' string equality test below case-insensitive.
Option Compare Text

Imports torriRia.BELVETECDesignDataEnums
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports rendaRo.StandardRoutines
Imports torriRia.modPublics.myMaths


''' <summary>
''' Batter record whose cut and fill slopes are set per side at both the start and end chainage.
''' Browsable and Category are the System.ComponentModel attributes a PropertyGrid reads to show and
''' group each property.
''' </summary>
Public Class BELVETECSlopeBatter
    Implements IAJEBDesignData

    Private _type As BELVETECDesignData
    Private _dataString As String
    ''' <summary>
    ''' Stays -1 until the two-argument constructor or the index setter assigns a position, so a
    ''' record built with the parameterless constructor reports -1.
    ''' </summary>
    Private _index As Integer = -1

    ''' <summary>
    ''' Written as field 0 by prepare; create never reads field 0, so a loaded line's tag is not
    ''' checked against this value.
    ''' </summary>
    Public fID As String 'Only used when writing to file

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Start chainage"), BELVETECDescription("Start chainage of the batter")>
    Public Property startChainage As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("End chainage"), BELVETECDescription("End chainage of the batter")>
    Public Property endChainage As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Side to apply"), BELVETECDescription("Specify side(s) to apply override")>
    Public Property sidetoApply As BELVETECCodeLeftOrRight

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Start left cut slope"), BELVETECDescription("Batter slope at the start chainage when in a cut situation")>
    Public Property startLeftCutSlope As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Start left fill slope"), BELVETECDescription("Batter slope at the start chainage when in a fill situation")>
    Public Property startLeftFillSlope As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Start right cut slope"), BELVETECDescription("Batter slope at the start chainage when in a cut situation")>
    Public Property startRightCutSlope As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Start right fill slope"), BELVETECDescription("Batter slope at the start chainage when in a fill situation")>
    Public Property startRightFillSlope As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Constant slopes"), BELVETECDescription("By setting this value to true, filling out the end shape is not required")>
    Public Property constantSlopes As Boolean

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("End left cut slope"), BELVETECDescription("Batter slope at the end chainage when in a cut situation")>
    Public Property endLeftCutSlope As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("End left fill slope"), BELVETECDescription("Batter slope at the end chainage when in a fill situation")>
    Public Property endLeftFillSlope As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("End right cut slope"), BELVETECDescription("Batter slope at the end chainage when in a cut situation")>
    Public Property endRightCutSlope As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("End right fill slope"), BELVETECDescription("Batter slope at the end chainage when in a fill situation")>
    Public Property endRightFillSlope As Double

    ''' <summary>
    ''' Shown through the AJEBPGAlignmentList type converter in the grid. The value is stored and
    ''' written as a plain alignment name.
    ''' </summary>
    <TypeConverter(GetType(AJEBPGAlignmentList)), Browsable(True), Category("Parameters"), BELVETECDisplayName("Left max. offset alignment"), BELVETECDescription("Specify an alignment to set a maximum offset of the batter")>
    Public Property leftMaximumOffsetAlignment As String

    <TypeConverter(GetType(AJEBPGAlignmentList)), Browsable(True), Category("Parameters"), BELVETECDisplayName("Right max. offset alignment"), BELVETECDescription("Specify an alignment to set a maximum offset of the batter")>
    Public Property rightMaximumOffsetAlignment As String

    ''' <summary>
    ''' For building a new record in code: numbers start at 0, flags False, _editNumber 0 and
    ''' dataString Nothing until prepare runs.
    ''' </summary>
    Sub New()
        fID = "BATTERS"
        _type = BELVETECDesignData.batSlope
    End Sub
    ''' <summary>
    ''' create reads items up to index 15, so a line with fewer than 16 separated items throws
    ''' IndexOutOfRangeException here.
    ''' </summary>
    Sub New(params As String, index As Integer)
        fID = "BATTERS"
        _type = BELVETECDesignData.batSlope
        _index = index
        create(params)
    End Sub

    ''' <summary>
    ''' Copies only the fourteen grid properties. index, type, fID, _editNumber and dataString keep
    ''' this object's values, so a later prepare writes the copied values with this record's own
    ''' edit number. CType throws InvalidCastException if objCopy is not a BELVETECSlopeBatter.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim aCopy As BELVETECSlopeBatter = CType(objCopy, BELVETECSlopeBatter)
        Me.startChainage = aCopy.startChainage
        Me.endChainage = aCopy.endChainage
        Me.sidetoApply = aCopy.sidetoApply
        Me.startLeftCutSlope = aCopy.startLeftCutSlope
        Me.startLeftFillSlope = aCopy.startLeftFillSlope
        Me.startRightCutSlope = aCopy.startRightCutSlope
        Me.startRightFillSlope = aCopy.startRightFillSlope
        Me.constantSlopes = aCopy.constantSlopes
        Me.endLeftCutSlope = aCopy.endLeftCutSlope
        Me.endLeftFillSlope = aCopy.endLeftFillSlope
        Me.endRightCutSlope = aCopy.endRightCutSlope
        Me.endRightFillSlope = aCopy.endRightFillSlope
        Me.leftMaximumOffsetAlignment = aCopy.leftMaximumOffsetAlignment
        Me.rightMaximumOffsetAlignment = aCopy.rightMaximumOffsetAlignment

    End Sub

    Private hasData As Boolean

    Public Property index As Integer Implements IAJEBDesignData.index
        Get
            index = _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property

    Public Property type As BELVETECDesignData Implements IAJEBDesignData.type
        Get
            type = _type
        End Get
        Set(value As BELVETECDesignData)
            _type = value
        End Set
    End Property

    Public Property dataString As String Implements IAJEBDesignData.dataString
        Get
            dataString = _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property

    ''' <summary>
    ''' Read from the last field by create and written back by prepare. Nothing in this class
    ''' changes it, so it round-trips unchanged.
    ''' </summary>
    Private _editNumber As Integer
    Private Sub create(param As String) Implements IAJEBDesignData.create
        'fID will always be BATTERS for first column
        Dim dataItems() As String = Split(param, zdat.cSep)
        ' Field layout: 1–2 chainages; 3–6 start slopes in the order left cut, left fill, right
        ' cut, right fill; 7 constant flag; 8–11 end slopes in the same order; 12–13 maximum
        ' offset alignments; 14 side code; 15 edit number.
        Dim startChainageExtract As Double = myVal(dataItems(1))
        Dim endChainageExtract As Double = myVal(dataItems(2))
        Dim startLeftCutSlopeExtract As Double = myVal(dataItems(3))
        Dim startLeftFillSlopeExtract As Double = myVal(dataItems(4))
        Dim startRightCutSlopeExtract As Double = myVal(dataItems(5))
        Dim startRightFillSlopeExtract As Double = myVal(dataItems(6))
        ' Trimmed, so " 1 " still counts as true. Any other text after trimming, including empty,
        ' gives False below.
        Dim constantSlopesExtract As String = Trim(dataItems(7))
        Dim endLeftCutSlopeExtract As Double = myVal(dataItems(8))
        Dim endLeftFillSlopeExtract As Double = myVal(dataItems(9))
        Dim endRightCutSlopeExtract As Double = myVal(dataItems(10))
        Dim endRightFillSlopeExtract As Double = myVal(dataItems(11))
        Dim leftMaximumOffsetAlignmentExtract As String = dataItems(12)
        Dim rightMaxmimumOffsetAlignmentExtract As String = dataItems(13)
        ' The side code is not trimmed, so "Left " with a trailing space matches none of the tests
        ' below.
        Dim leftOrRightCode As String = dataItems(14)
        ' Val reads the leading number and gives 0 when there is none, so "7x" becomes 7 and ""
        ' becomes 0. CInt then rounds halves to even, so "2.5" becomes 2. A value outside the
        ' Integer range throws OverflowException.
        _editNumber = CInt(Val(dataItems(15)))

        startChainage = startChainageExtract
        endChainage = endChainageExtract
        startLeftCutSlope = startLeftCutSlopeExtract
        startLeftFillSlope = startLeftFillSlopeExtract
        startRightCutSlope = startRightCutSlopeExtract
        startRightFillSlope = startRightFillSlopeExtract
        If constantSlopesExtract = "1" Then
            constantSlopes = True
        Else
            constantSlopes = False
        End If
        endLeftCutSlope = endLeftCutSlopeExtract
        endLeftFillSlope = endLeftFillSlopeExtract
        endRightCutSlope = endRightCutSlopeExtract
        endRightFillSlope = endRightFillSlopeExtract
        leftMaximumOffsetAlignment = leftMaximumOffsetAlignmentExtract
        rightMaximumOffsetAlignment = rightMaxmimumOffsetAlignmentExtract

        ' Under Option Compare Text, "left" or "BOTH" also match. A code matching none leaves
        ' sidetoApply at its previous value, which is the enum default for a fresh object.
        If leftOrRightCode = "Left" Then sidetoApply = BELVETECCodeLeftOrRight.left
        If leftOrRightCode = "Right" Then sidetoApply = BELVETECCodeLeftOrRight.right
        If leftOrRightCode = "Both" Then sidetoApply = BELVETECCodeLeftOrRight.both


    End Sub

    ''' <summary>
    ''' Emits fields in exactly the order create reads them, so the line parses back. Every field,
    ''' including the last, ends with zdat.cSep, so splitting the result gives one extra empty item
    ''' at index 16, which create ignores.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare

        Dim pString As String

        pString = fID + zdat.cSep
        ' Trim strips any padding the formatter produces, so numeric fields carry no surrounding
        ' spaces into the line.
        pString = pString & Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(startLeftCutSlope, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(startLeftFillSlope, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(startRightCutSlope, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(startRightFillSlope, 10, 3)) & zdat.cSep
        If constantSlopes Then
            pString = pString & "1" & zdat.cSep
        Else
            pString = pString & "0" & zdat.cSep
        End If
        pString = pString & Trim(myUtility.fPbFormat(endLeftCutSlope, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(endLeftFillSlope, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(endRightCutSlope, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(endRightFillSlope, 10, 3)) & zdat.cSep
        ' Names go in unformatted. Field positions on reload hold only while a name contains no
        ' zdat.cSep; otherwise the side code and edit number shift to later items.
        pString = pString & leftMaximumOffsetAlignment & zdat.cSep
        pString = pString & rightMaximumOffsetAlignment & zdat.cSep

        ' The words written here are the same ones create compares against, so each of the three
        ' sides round-trips.
        If sidetoApply = BELVETECCodeLeftOrRight.both Then pString = pString & "Both" & zdat.cSep
        If sidetoApply = BELVETECCodeLeftOrRight.left Then pString = pString & "Left" & zdat.cSep
        If sidetoApply = BELVETECCodeLeftOrRight.right Then pString = pString & "Right" & zdat.cSep

        ' Written back as read, so reloading this line restores the same edit number.
        pString = pString & _editNumber.ToString() & zdat.cSep

        _dataString = pString

    End Sub


End Class
''' <summary>
''' Batter record that sets a fixed width per side at the start and end chainage instead of slopes.
''' It follows the same constructor, create and prepare lifecycle as the slope batter, with its own
''' FIXBATTERS tag in field 0.
''' </summary>
Public Class BELVETECFixedWidthBatter
    Implements IAJEBDesignData

    Private _type As BELVETECDesignData
    Private _dataString As String
    Private _index As Integer = -1

    Public fID As String 'Only used when writing to file

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Start chainage"), BELVETECDescription("Start chainage of the batter")>
    Public Property startChainage As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("End chainage"), BELVETECDescription("End chainage of the batter")>
    Public Property endChainage As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Left width"), BELVETECDescription("Set the width of the batter at the start chainage on the left side")>
    Public Property leftWidth As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Right width"), BELVETECDescription("Set the width of the batter at the start chainage on the right side")>
    Public Property rightWidth As Double

    ''' <summary>
    ''' When True, the end widths are still stored and written. The flag is saved as "1" or "0".
    ''' </summary>
    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Constant width"), BELVETECDescription("By setting this value to true, filling out the end shape is not required")>
    Public Property constantWidth As Boolean

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Left width"), BELVETECDescription("Set the width of the batter at the end chainage on the left side")>
    Public Property leftEndWidth As Double

    <Browsable(True), Category("Parameters"), BELVETECDisplayName("Right width"), BELVETECDescription("Set the width of the batter at the end chainage on the right side")>
    Public Property rightEndWidth As Double

    ''' <summary>
    ''' Parameterless constructor for a new record: widths and chainages start at 0, the index at
    ''' -1, and dataString is empty until prepare runs.
    ''' </summary>
    Sub New()
        fID = "FIXBATTERS"
        _type = BELVETECDesignData.batFixedWidth
    End Sub
    ''' <summary>
    ''' create reads items up to index 8, so a line with fewer than 9 separated items throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Sub New(params As String, index As Integer)
        fID = "FIXBATTERS"
        _type = BELVETECDesignData.batFixedWidth
        _index = index
        create(params)
    End Sub

    ''' <summary>
    ''' Copies the seven grid properties only. The index, tag, edit number and dataString stay as
    ''' they were, so prepare must run again to refresh the text.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim aCopy As BELVETECFixedWidthBatter = CType(objCopy, BELVETECFixedWidthBatter)
        Me.startChainage = aCopy.startChainage
        Me.endChainage = aCopy.endChainage
        Me.leftWidth = aCopy.leftWidth
        Me.rightWidth = aCopy.rightWidth
        Me.constantWidth = aCopy.constantWidth
        Me.leftEndWidth = aCopy.leftEndWidth
        Me.rightEndWidth = aCopy.rightEndWidth

    End Sub

    Private hasData As Boolean

    Public Property index As Integer Implements IAJEBDesignData.index
        Get
            index = _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property

    Public Property type As BELVETECDesignData Implements IAJEBDesignData.type
        Get
            type = _type
        End Get
        Set(value As BELVETECDesignData)
            _type = value
        End Set
    End Property

    Public Property dataString As String Implements IAJEBDesignData.dataString
        Get
            dataString = _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property


    ''' <summary>
    ''' Taken from field 8 and written back unchanged by prepare.
    ''' </summary>
    Private _editNumber As Integer
    Private Sub create(param As String) Implements IAJEBDesignData.create
        'fID will always be FIXBATTERS for first column
        Dim dataItems() As String = Split(param, zdat.cSep)
        ' Field layout: 1–2 chainages, 3–4 left and right start widths, 5 constant flag, 6–7 left
        ' and right end widths, 8 edit number.
        Dim startChainageExtract As Double = myVal(dataItems(1))
        Dim endChainageExtract As Double = myVal(dataItems(2))
        Dim leftWidthExtract As Double = myVal(dataItems(3))
        Dim rightWidthExtract As Double = myVal(dataItems(4))
        ' Trimmed before the test, so only text equal to "1" after trimming sets constantWidth
        ' True.
        Dim constantWidthExtract As String = Trim(dataItems(5))
        Dim leftEndWidthExtract As Double = myVal(dataItems(6))
        Dim rightEndWidthExtract As Double = myVal(dataItems(7))
        ' Same Val and CInt handling as the slope batter: non-numeric text gives 0, and halves
        ' round to even.
        _editNumber = CInt(Val(dataItems(8)))

        startChainage = startChainageExtract
        endChainage = endChainageExtract
        leftWidth = leftWidthExtract
        rightWidth = rightWidthExtract
        If constantWidthExtract = "1" Then
            constantWidth = True
        Else
            constantWidth = False
        End If
        leftEndWidth = leftEndWidthExtract
        rightEndWidth = rightEndWidthExtract


    End Sub

    Public Sub prepare() Implements IAJEBDesignData.prepare

        Dim pString As String

        pString = fID + zdat.cSep
        ' Unlike the other two classes, numbers here go through writeDoubleToTextBox and are not
        ' trimmed. create reads these fields back through myVal.
        pString = pString & writeDoubleToTextBox(startChainage, 10, 3) & zdat.cSep
        pString = pString & writeDoubleToTextBox(endChainage, 10, 3) & zdat.cSep
        pString = pString & writeDoubleToTextBox(leftWidth, 10, 3) & zdat.cSep
        pString = pString & writeDoubleToTextBox(rightWidth, 10, 3) & zdat.cSep
        If constantWidth Then
            pString = pString & "1" & zdat.cSep
        Else
            pString = pString & "0" & zdat.cSep
        End If
        pString = pString & writeDoubleToTextBox(leftEndWidth, 10, 3) & zdat.cSep
        pString = pString & writeDoubleToTextBox(rightEndWidth, 10, 3) & zdat.cSep

        ' The trailing separator leaves an empty ninth item after the edit number when the line is
        ' split again.
        pString = pString & _editNumber.ToString() & zdat.cSep

        _dataString = pString

    End Sub


End Class
''' <summary>
''' Record of a design alignment constraint: a name, a chainage range, a source alignment with
''' offset and level adjustment, lower and upper cross falls, display flags and two colours. It uses
''' plain public fields, so nothing here is marked for a property grid.
''' </summary>
Public Class BELVETECDesConstraintAlignmentDesign
    Implements IAJEBDesignData

    Private _type As BELVETECDesignData
    Private _dataString As String
    Private _index As Integer = -1

    Public fID As String 'Only used when writing to file
    Public name As String
    Public startChainage As Double
    Public endChainage As Double
    Public interpolateFromRoad As String
    Public alignment As String
    Public offset As Double
    Public levelAdjustment As Double
    Public lowerCrossFall As Double
    Public upperCrossFall As Double
    Public selectable As Boolean
    Public displayOnCrossSection As Boolean
    Public lowerActive As Boolean
    Public upperActive As Boolean
    ''' <summary>
    ''' Both colours hold Color.Empty until create sets them; prepare writes 0,0,0 for that value.
    ''' </summary>
    Public upperConColour As Color
    Public lowerConColour As Color

    Sub New()
        fID = "DESIGN ALIGNMENT"
        _type = BELVETECDesignData.varComment
    End Sub
    ''' <summary>
    ''' create reads items up to index 20, so fewer than 21 separated items throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Sub New(params As String, index As Integer)
        fID = "DESIGN ALIGNMENT"
        _type = BELVETECDesignData.varComment
        _index = index
        create(params)
    End Sub

    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy

    End Sub

    Private hasData As Boolean

    Public Property index As Integer Implements IAJEBDesignData.index
        Get
            index = _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property

    Public Property type As BELVETECDesignData Implements IAJEBDesignData.type
        Get
            type = _type
        End Get
        Set(value As BELVETECDesignData)
            _type = value
        End Set
    End Property

    Public Property dataString As String Implements IAJEBDesignData.dataString
        Get
            dataString = _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property


    ''' <summary>
    ''' Taken from item 20 and written back unchanged by prepare.
    ''' </summary>
    Private _editNumber As Integer
    Private Sub create(param As String) Implements IAJEBDesignData.create
        ' Field layout: 1 name, 2–3 chainages, 4 interpolation source, 5 alignment, 6 offset, 7
        ' level adjustment, 8–9 lower and upper cross fall, 10–11 "1"/"0" flags, 12–13 "Yes"/"No"
        ' flags, then the lower colour from item 14, the upper colour from 17 and the edit number
        ' at 20.
        Dim dataItems() As String = Split(param, zdat.cSep)
        Dim nameExtract As String = dataItems(1)
        Dim startChainageExtract As Double = myVal(dataItems(2))
        Dim endChainageExtract As Double = myVal(dataItems(3))
        Dim interpolateFromRoadExtract As String = dataItems(4)
        Dim alignmentExtract As String = dataItems(5)
        Dim offsetExtract As Double = myVal(dataItems(6))
        Dim levelAdjustmentExtract As Double = myVal(dataItems(7))
        Dim lowerCrossFallExtract As Double = myVal(dataItems(8))
        Dim upperCrossFallExtract As Double = myVal(dataItems(9))
        ' These four flag items are not trimmed, unlike the batter flags, so " 1" or "Yes " reads
        ' as False.
        Dim selectableExtract As String = dataItems(10)
        Dim displayOnCrossSectionExtract As String = dataItems(11)
        Dim lowerActiveExtract As String = dataItems(12)
        Dim upperActiveExtract As String = dataItems(13)
        Dim myCon As New myColourRec, myLowCon As New myColourRec
        ' Starts three items apart, so each colour spans three items for red, green and blue. That
        ' matches prepare only when the commas inside each written colour split it into three
        ' items: lower at 14–16, upper at 17–19, edit number at 20.
        breakColours(myLowCon, 14, dataItems)
        breakColours(myCon, 17, dataItems)

        _editNumber = CInt(Val(dataItems(20)))

        startChainage = startChainageExtract
        endChainage = endChainageExtract
        name = nameExtract
        interpolateFromRoad = interpolateFromRoadExtract
        alignment = alignmentExtract
        offset = offsetExtract
        levelAdjustment = levelAdjustmentExtract
        lowerCrossFall = lowerCrossFallExtract
        upperCrossFall = upperCrossFallExtract
        If selectableExtract = "1" Then
            selectable = True
        Else
            selectable = False
        End If
        If displayOnCrossSectionExtract = "1" Then
            displayOnCrossSection = True
        Else
            displayOnCrossSection = False
        End If

        ' Only "Yes" (any case, by Option Compare Text) sets the flag; any other text, including
        ' "1", leaves it False.
        If lowerActiveExtract = "Yes" Then
            lowerActive = True
        Else
            lowerActive = False
        End If
        If upperActiveExtract = "Yes" Then
            upperActive = True
        Else
            upperActive = False
        End If

        ' The three-argument FromArgb gives full alpha. A component outside 0 to 255 makes it
        ' throw ArgumentException.
        lowerConColour = Color.FromArgb(myLowCon.red, myLowCon.green, myLowCon.blue)
        upperConColour = Color.FromArgb(myCon.red, myCon.green, myCon.blue)

    End Sub

    Public Sub prepare() Implements IAJEBDesignData.prepare

        Dim pString As String

        ' Writes fields in create's order. The name, interpolation source and alignment go in
        ' unformatted, so they must not contain zdat.cSep for positions to hold on reload.
        pString = fID + zdat.cSep
        pString = pString & name & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        pString = pString & interpolateFromRoad & zdat.cSep
        pString = pString & alignment & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(offset, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(levelAdjustment, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(lowerCrossFall, 10, 3)) & zdat.cSep
        pString = pString & Trim(myUtility.fPbFormat(upperCrossFall, 10, 3)) & zdat.cSep

        ' These two flags use "1"/"0" while the next two use "Yes"/"No", matching what create
        ' tests for each.
        If selectable Then
            pString = pString & "1" & zdat.cSep
        Else
            pString = pString & "0" & zdat.cSep
        End If
        If displayOnCrossSection Then
            pString = pString & "1" & zdat.cSep
        Else
            pString = pString & "0" & zdat.cSep
        End If
        If lowerActive Then
            pString = pString & "Yes" & zdat.cSep
        Else
            pString = pString & "No" & zdat.cSep
        End If
        If upperActive Then
            pString = pString & "Yes" & zdat.cSep
        Else
            pString = pString & "No" & zdat.cSep
        End If

        ' Each colour is written as red, green and blue joined by commas and closed by one
        ' separator, for example 255,0,0 for pure red. Alpha is not saved, so reloading always
        ' gives full alpha.
        pString = pString & lowerConColour.R & "," & lowerConColour.G & "," & lowerConColour.B & zdat.cSep
        pString = pString & upperConColour.R & "," & upperConColour.G & "," & upperConColour.B & zdat.cSep

        ' The closing separator leaves one empty item after the edit number on the next split.
        pString = pString & _editNumber.ToString() & zdat.cSep

        _dataString = pString

    End Sub


End Class
