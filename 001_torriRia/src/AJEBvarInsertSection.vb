' Holds the settings for one variation that inserts a new code into a template between two
' chainages, and converts them to and from a single separator-delimited record. A record string is
' parsed by create, which the two-argument constructor calls, into the grid-visible properties
' plus four opaque flag strings and an edit number. prepare writes the same fields back in the
' same order into dataString. Option Compare Text makes every string equality test in the file
' case-insensitive, so "left" and "LEFT" both match "Left".
Option Compare Text
Imports System.ComponentModel

Public Class AJEBvarInsertSection
    Implements IAJEBDesignData

    Sub New()
        ' A parameterless instance keeps index at -1 and dataString at Nothing until index is set
        ' and prepare is called.
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varInsertSection
    End Sub
    Sub New(params As String, index As Integer)
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varInsertSection
        _index = index
        ' The record is parsed at once. It must split into at least 18 fields, or indexing in
        ' create throws.
        create(params)
    End Sub

    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String

    ''' <summary>
    ''' -1 is the value until a constructor or the index property assigns a position.
    ''' </summary>
    Private _index As Integer = -1

    ''' <summary>
    ''' Default only for parameterless instances: create overwrites it with field 0, and prepare
    ''' writes it back as field 0, so a parsed identifier survives a round trip.
    ''' </summary>
    Public fID As String = "INSERT LEG"

    <Browsable(True)>
    <BELVETECDisplayName("Start chainage")>
    <Category("Parameters")>
    <BELVETECDescription("Start chainage of the variation")>
    Public Property startChainage As Double

    <Browsable(True)>
    <BELVETECDisplayName("End chainage")>
    <Category("Parameters")>
    <BELVETECDescription("End chainage of the variation")>
    Public Property endChainage As Double

    <Browsable(True)>
    <BELVETECDisplayName("Left/Right")>
    <Category("Parameters")>
    <BELVETECDescription("Specify whether the code will be inserted to the left or right side of the template")>
    Public Property leftorRight As BELVETECDesignDataEnums.BELVETECCodeLeftOrRight

    <Browsable(True)>
    <BELVETECDisplayName("Before/After")>
    <Category("Parameters")>
    <BELVETECDescription("Specify whether the code will be inserted before or after the reference code")>
    Public Property insertPosition As BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter

    <TypeConverter(GetType(torriRia.AJEBPGCodeList))>
    <Browsable(True)>
    <BELVETECDisplayName("Reference code")>
    <Category("Parameters")>
    <BELVETECDescription("The code used to position the new code")>
    Public Property insertBeforeCode As String

    <Browsable(True)>
    <BELVETECDisplayName("New code")>
    <Category("Parameters")>
    <BELVETECDescription("Specify the name of the new code")>
    Public Property newCode As String

    <Browsable(True)>
    <BELVETECDisplayName("Start width")>
    <Category("Parameters")>
    <BELVETECDescription("Enter the width of the code at the start chainage")>
    Public Property startWidth As Double

    <Browsable(True)>
    <BELVETECDisplayName("End width")>
    <Category("Parameters")>
    <BELVETECDescription("Enter the width of the code at the end chainage")>
    Public Property endWidth As Double

    <Browsable(True)>
    <BELVETECDisplayName("Slope/Vertical")>
    <Category("Parameters")>
    <BELVETECDescription("Set whether code is added using a slope value or vertical distance value")>
    Public Property slopeOrVertical As BELVETECDesignDataEnums.BELVETECCodeSlopeOrVertical

    <Browsable(True)>
    <BELVETECDisplayName("Start Slope/Vertical")>
    <Category("Parameters")>
    <BELVETECDescription("Enter the slope/vertical of the code at the start chainage")>
    Public Property slopeStart As Double

    <Browsable(True)>
    <BELVETECDisplayName("End Slope/Vertical")>
    <Category("Parameters")>
    <BELVETECDescription("Enter the slope/vertical of the code at the end chainage")>
    Public Property slopeEnd As Double

    <Browsable(True)>
    <BELVETECDisplayName("Plot flag")>
    <Category("Parameters")>
    <BELVETECDescription("If set to true, the code will be displayed and detailed on cross section plots")>
    Public Property plotFlag As BELVETECDesignDataEnums.BELVETECYesNo


    ''' <summary>
    ''' Throws InvalidCastException if objCopy is not this type. Only the twelve grid properties are
    ''' copied. fID, index, type, the four flag strings and the edit number stay as they were on
    ''' this instance, and dataString is stale until prepare runs.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim obj As AJEBvarInsertSection = CType(objCopy, AJEBvarInsertSection)
        Me.startChainage = obj.startChainage
        Me.endChainage = obj.endChainage
        Me.leftorRight = obj.leftorRight
        Me.insertPosition = obj.insertPosition
        Me.insertBeforeCode = obj.insertBeforeCode
        Me.newCode = obj.newCode
        Me.startWidth = obj.startWidth
        Me.endWidth = obj.endWidth
        Me.slopeOrVertical = obj.slopeOrVertical
        Me.slopeStart = obj.slopeStart
        Me.slopeEnd = obj.slopeEnd
        Me.plotFlag = obj.plotFlag
    End Sub

    Public Property index As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property

    Public Property type As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get
        Set(value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property
    Public Property dataString As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property

    ''' <summary>
    ''' These four strings are not exposed to the grid. They are read from fields 13–16 and written
    ''' back unchanged, and they default to "0" for new instances.
    ''' </summary>
    Private chk002AdjustStartChainage_x13 As String = "0"
    Private chk002AdjustEndChainage_x14 As String = "0"
    Private chk002CreateChainageatStart_x15 As String = "0"
    Private chk002CreateChainageatEnd_x16 As String = "0"
    Private _editNumber As Integer

    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim values() As String
        ' prepare ends every field with the separator, so one of its strings splits into 19
        ' elements with an empty last one. Only indices 0–17 are read.
        values = Strings.Split(param, zdat.cSep, , CompareMethod.Text)
        Me.fID = values(0)
        Dim tempLeftorRight As String = values(1)
        Dim tempInsertPosition As String = values(2)
        Dim tempInsertBeforeCode As String = values(3)
        Dim tempNewCode As String = values(4)
        Dim tempStartChainage As Double = myVal(values(5))
        Dim tempEndChainage As Double = myVal(values(6))
        Dim tempStartWidth As Double = myVal(values(7))
        Dim tempEndWidth As Double = myVal(values(8))
        Dim tempVerticalOrSlopeFlag As String = values(9)
        Dim tempSlopeStart As Double = myVal(values(10))
        Dim tempSlopeEnd As Double = myVal(values(11))
        Dim tempPlotFlag As String = values(12)
        chk002AdjustStartChainage_x13 = Trim(values(13))
        chk002AdjustEndChainage_x14 = Trim(values(14))
        chk002CreateChainageatStart_x15 = Trim(values(15))
        chk002CreateChainageatEnd_x16 = Trim(values(16))
        ' Val reads leading numeric text only, so non-numeric or empty text gives an edit number
        ' of 0.
        _editNumber = Val(values(17))

        ' Any side text other than "Left" in any letter case, including an empty field, becomes
        ' right.
        If tempLeftorRight = "Left" Then
            Me.leftorRight = BELVETECDesignDataEnums.BELVETECCodeLeftOrRight.left
        Else
            Me.leftorRight = BELVETECDesignDataEnums.BELVETECCodeLeftOrRight.right
        End If
        ' Only text equal to ts(123).U, ignoring case, selects before. Every other value,
        ' including the ts(124).U that prepare writes for after, falls to after.
        If tempInsertPosition = ts(123).U Then
            Me.insertPosition = BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter.before
        Else
            Me.insertPosition = BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter.after
        End If
        Me.insertBeforeCode = tempInsertBeforeCode
        Me.newCode = tempNewCode
        Me.startChainage = tempStartChainage
        Me.endChainage = tempEndChainage
        Me.startWidth = tempStartWidth
        Me.endWidth = tempEndWidth
        ' Mirrors prepare: ts(132).U selects slope, and any other text, such as ts(133).U, selects
        ' vertical.
        If tempVerticalOrSlopeFlag = ts(132).U Then
            Me.slopeOrVertical = BELVETECDesignDataEnums.BELVETECCodeSlopeOrVertical.slope
        Else
            Me.slopeOrVertical = BELVETECDesignDataEnums.BELVETECCodeSlopeOrVertical.vertical
        End If
        Me.slopeStart = tempSlopeStart
        Me.slopeEnd = tempSlopeEnd
        ' Accepts "0" or a trimmed "No" as no. Any other text, including "Yes", "1" or an empty
        ' field, becomes yes.
        If tempPlotFlag = "0" OrElse Trim(tempPlotFlag) = "No" Then
            Me.plotFlag = BELVETECDesignDataEnums.BELVETECYesNo.no
        Else
            Me.plotFlag = BELVETECDesignDataEnums.BELVETECYesNo.yes
        End If

        ' Values below -1000 are reset to 0 after assignment, so -1500 becomes 0 while -1000
        ' itself is kept. Chainages are not clamped.
        If startWidth < -1000 Then startWidth = 0
        If endWidth < -1000 Then endWidth = 0
        If slopeStart < -1000 Then slopeStart = 0
        If slopeEnd < -1000 Then slopeEnd = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the record in the exact field order create reads, so that parsing the result gives
    ''' back the same values. It must be called after property edits for dataString to reflect them.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare
        Dim tempString As String
        tempString = fID & zdat.cSep
        If Me.leftorRight = BELVETECDesignDataEnums.BELVETECCodeLeftOrRight.left Then
            tempString = tempString & "Left" & zdat.cSep
        Else
            tempString = tempString & "Right" & zdat.cSep
        End If
        If Me.insertPosition = BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter.before Then
            tempString = tempString & ts(123).U & zdat.cSep
        Else
            tempString = tempString & ts(124).U & zdat.cSep
        End If
        tempString = tempString & Me.insertBeforeCode & zdat.cSep
        tempString = tempString & Me.newCode & zdat.cSep
        ' Each number goes through writeDoubleToTextBox with 10 and 3 as its formatting arguments.
        ' create reads the text back through myVal.
        tempString = tempString & writeDoubleToTextBox(Me.startChainage, 10, 3) & zdat.cSep
        tempString = tempString & writeDoubleToTextBox(Me.endChainage, 10, 3) & zdat.cSep
        tempString = tempString & writeDoubleToTextBox(Me.startWidth, 10, 3) & zdat.cSep
        tempString = tempString & writeDoubleToTextBox(Me.endWidth, 10, 3) & zdat.cSep
        If Me.slopeOrVertical = BELVETECDesignDataEnums.BELVETECCodeSlopeOrVertical.slope Then
            tempString = tempString & ts(132).U & zdat.cSep
        Else
            tempString = tempString & ts(133).U & zdat.cSep
        End If
        tempString = tempString & writeDoubleToTextBox(Me.slopeStart, 10, 3) & zdat.cSep
        tempString = tempString & writeDoubleToTextBox(Me.slopeEnd, 10, 3) & zdat.cSep
        ' "Yes"/"No" is written, and create maps "No" back to no and anything else to yes, so the
        ' flag round-trips.
        If Me.plotFlag = BELVETECDesignDataEnums.BELVETECYesNo.yes Then
            tempString = tempString & "Yes" & zdat.cSep
        Else
            tempString = tempString & "No" & zdat.cSep
        End If

        ' The flag strings and edit number kept from create are written back unchanged. For a
        ' parameterless instance they are "0" and 0.
        tempString = tempString & chk002AdjustStartChainage_x13 & zdat.cSep
        tempString = tempString & chk002AdjustEndChainage_x14 & zdat.cSep
        tempString = tempString & chk002CreateChainageatStart_x15 & zdat.cSep
        tempString = tempString & chk002CreateChainageatEnd_x16 & zdat.cSep
        tempString = tempString & _editNumber.ToString & zdat.cSep

        _dataString = tempString
    End Sub
End Class
