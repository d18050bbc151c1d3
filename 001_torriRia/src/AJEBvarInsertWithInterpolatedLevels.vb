' Holds one variation that inserts a new code before or after an existing code over a chainage
' range, placed by one of three methods using an offset or an alignment, and shows its parameters
' in a property grid. The parameterized constructor passes a separator-delimited record to create,
' which maps text tokens to enum values and copies the fields into the properties. prepare writes
' the same fields back in the same order into dataString. Two check strings and an edit number are
' not shown in the grid but travel from create to prepare, so a round trip keeps them.
Option Compare Text
Imports System.ComponentModel

Public Class AJEBvarInsertWithInterpolatedLevels
    Implements IAJEBDesignData


    ''' <summary>
    ''' Type of data stored
    ''' </summary>
    ''' <returns></returns>
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String

    ''' <summary>
    ''' Stays -1 until the parsing constructor or the index property sets a position.
    ''' </summary>
    Private _index As Integer = -1


    'method not followed for other data, useful enhancement? Useful for dual chainage in structures

    'properties
    Public fID As String = "INTERPOLATE"
    <Browsable(True), BELVETECDisplayName("Start chainage"), Category("Parameters"), BELVETECDescription("Start chainage of the variation")>
    Public Property startChainage As Double
    <Browsable(True), BELVETECDisplayName("End chainage"), Category("Parameters"), BELVETECDescription("End chainage of the variation")>
    Public Property endChainage As Double
    <Browsable(True), BELVETECDisplayName("Before/after"), Category("Parameters"), BELVETECDescription("Specify whether the code will be inserted before or after the reference code")>
    Public Property beforeOrAfter As BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter

    <Browsable(True), BELVETECDisplayName("Code"), Category("Parameters"), BELVETECDescription("The code used to position the new code"), System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList))>
    Public Property code As String

    <Browsable(True), BELVETECDisplayName("New Code"), Category("Parameters"), BELVETECDescription("Specify a name for the new code")>
    Public Property newCode As String

    <Browsable(True), BELVETECDisplayName("Method"), Category("Parameters"), BELVETECDescription("Specify how the new code will be inserted")>
    Public Property method As BELVETECDesignDataEnums.BELVETECInsertCodeMethod

    ''' <summary>
    ''' When read by create, values below -1000 are replaced with 0.
    ''' </summary>
    <Browsable(True), BELVETECDisplayName("Offset"), Category("Parameters"), BELVETECDescription("Set offset if not using alignment insert method")>
    Public Property offset As Double


    <System.ComponentModel.TypeConverter(GetType(AJEBPGAlignmentList)), Browsable(True), BELVETECDisplayName("Alignment"), Category("Parameters"), BELVETECDescription("Specify the alignment to position the new code if alignment insert method is used")>
    Public Property alignment As String

    ''' <summary>
    ''' Record fields 9 and 10, trimmed on read, not browsable, and written back by prepare
    ''' unchanged.
    ''' </summary>
    Dim chk014CreateChainageatStart_x9 As String
    Dim chk014CreateChainageatEnd_x10 As String
    ''' <summary>
    ''' Field 11; Val then CInt, so a non-numeric field gives 0.
    ''' </summary>
    Dim _editNumber As Integer

    Public Sub New()
        MyBase.New()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varInsertwithInterpolatedLevels
    End Sub

    ''' <summary>
    ''' params must follow the layout prepare writes, since create reads fields by position.
    ''' </summary>
    Public Sub New(params As String, ByVal index As Integer)
        MyBase.New()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varInsertwithInterpolatedLevels
        _index = index
        create(params)
    End Sub

    ''' <summary>
    ''' DirectCast throws for any other type. Only the eight parameter properties are copied; index,
    ''' type, the check strings and the edit number keep this instance's values.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        With DirectCast(objCopy, AJEBvarInsertWithInterpolatedLevels)
            Me.startChainage = .startChainage
            Me.endChainage = .endChainage
            Me.newCode = .newCode
            Me.alignment = .alignment
            Me.beforeOrAfter = .beforeOrAfter
            Me.code = .code
            Me.method = .method
            Me.offset = .offset
        End With

    End Sub

    ''' <summary>
    ''' Position of the data in the index
    ''' </summary>
    ''' <returns></returns>
    Public Property index() As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property


    ''' <summary>
    ''' Type of data stored
    ''' </summary>
    ''' <returns></returns>
    Public Property type() As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get
        Set(value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property

    ''' <summary>
    ''' String representation of the data
    ''' </summary>
    ''' <returns></returns>
    Public Property dataString() As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property


    ''' <summary>
    ''' Field 0 carries the identifier and is skipped. Indexing up to 11 needs at least 12 parts, or
    ''' IndexOutOfRangeException is thrown; prepare's output splits into 13 because of the trailing
    ''' separator.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim dum() As String = Split(param, zDat.cSep)
        Dim startChainage As Double = myVal(dum(1))
        Dim endChainage As Double = myVal(dum(2))
        Dim beforeOrAfter As String = dum(3)
        Dim code As String = dum(4)
        Dim newCode As String = dum(5)
        Dim method As String = dum(6)
        Dim offset As Double = myVal(dum(7))
        Dim alignment As String = dum(8)    'read in load whether alignment still exists or not
        chk014CreateChainageatStart_x9 = Trim(dum(9))
        chk014CreateChainageatEnd_x10 = Trim(dum(10))
        _editNumber = CInt(Val(dum(11)))

        Me.startChainage = startChainage
        Me.endChainage = endChainage

        ' Only a case-insensitive match with ts(123).U gives before; any other token, including
        ' the one prepare writes for after, gives after.
        If (beforeOrAfter = ts(123).U) Then
            Me.beforeOrAfter = BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter.before
        Else
            Me.beforeOrAfter = BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter.after
        End If

        Me.code = code
        Me.newCode = newCode

        ' Three independent tests instead of an Else chain. A token matching none of them leaves
        ' method at its current value, which on a freshly constructed instance is the enum's
        ' default value.
        If (method = ts(142).U) Then Me.method = BELVETECDesignDataEnums.BELVETECInsertCodeMethod.relativeToCode
        If (method = ts(143).U) Then Me.method = BELVETECDesignDataEnums.BELVETECInsertCodeMethod.fixedDistance
        If (method = ts(144).U) Then Me.method = BELVETECDesignDataEnums.BELVETECInsertCodeMethod.useAlignment

        Me.offset = offset

        Me.alignment = alignment

        ' The test is strict and runs after the assignment: a stored -1500 becomes 0, while -1000
        ' itself is kept.
        If (Me.offset < -1000) Then Me.offset = 0

    End Sub

    Public Sub prepare() Implements IAJEBDesignData.prepare
        Dim str As String = fID & zDat.cSep
        str &= writeDoubleToTextBox(startChainage, 10, 3) & zDat.cSep
        str &= writeDoubleToTextBox(endChainage, 10, 3) & zDat.cSep
        ' before writes ts(123).U and reads back as before. after writes ts(141).U, which create
        ' reads as after because it treats any token other than ts(123).U that way.
        If (Me.beforeOrAfter = BELVETECDesignDataEnums.BELVETECCodeBeforeOrAfter.before) Then
            str &= (ts(123).U & zDat.cSep)
        Else
            str &= (ts(141).U & zDat.cSep)
        End If
        str &= code & zDat.cSep
        str &= newCode & zDat.cSep
        ' Each method writes the same token that create tests for it, so a method set from one of
        ' those tokens survives a round trip.
        If (Me.method = BELVETECDesignDataEnums.BELVETECInsertCodeMethod.fixedDistance) Then str &= (ts(143).U & zDat.cSep)
        If (Me.method = BELVETECDesignDataEnums.BELVETECInsertCodeMethod.relativeToCode) Then str &= (ts(142).U & zDat.cSep)
        If (Me.method = BELVETECDesignDataEnums.BELVETECInsertCodeMethod.useAlignment) Then str &= (ts(144).U & zDat.cSep)

        ' Written after create's replacement, so a loaded offset below -1000 is saved as 0.
        str &= writeDoubleToTextBox(offset, 10, 3) & zDat.cSep
        str &= alignment & zDat.cSep

        ' Hidden values return to positions 9 to 11, where create reads them.
        str &= chk014CreateChainageatStart_x9 & zDat.cSep
        str &= chk014CreateChainageatEnd_x10 & zDat.cSep
        str &= _editNumber.ToString & zDat.cSep
        _dataString = str

    End Sub


End Class
