' Four design-data records, each implementing IAJEBDesignData, convert between one
' separator-delimited text record and typed properties shown in a property grid. The parameterised
' constructor stores the index and calls create. create splits the text on zdat.cSep and fills the
' fields by position. prepare writes the same positions in the same order and rebuilds the text
' into dataString. Fields the grid does not show, such as the two chk flags and the edit number,
' are read by create and written back unchanged by prepare, so they survive a round trip. Option
' Compare Text makes every string equality test here ignore case, including the method-text
' matching in create.
Option Compare Text

Imports System.ComponentModel

''' <summary>
''' Record for deleting a code between two chainages. Unlike the other three classes, its text puts
''' the code after the chainages, and it reads its identifier back from field 0.
''' </summary>
Public Class AJEBvarDeleteSection
    Implements IAJEBDesignData
    ''' <summary>
    ''' _type, _dataString and _index are private auto-properties; the public interface properties
    ''' below read and write them directly.
    ''' </summary>
    Private Property _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private Property _dataString As String
    ''' <summary>
    ''' Holds -1 until the parameterised constructor or the index setter assigns a value.
    ''' </summary>
    Private Property _index As Integer = -1
    ''' <summary>
    ''' prepare writes this as field 0, and create overwrites it with whatever field 0 holds, so a
    ''' parsed record keeps its own identifier text.
    ''' </summary>
    Public fID As String = "DELETE LEG"
    ''' <summary>
    ''' Browsable, Category and TypeConverter come from System.ComponentModel and control how a
    ''' property grid lists and edits these values; the display-name and description attributes are
    ''' the program's own.
    ''' </summary>
    <Browsable(True), BELVETECDisplayName("Start chainage"), Category("Parameters"), BELVETECDescription("Start chainage of the variation")>
    Public Property startChainage As Double
    <Browsable(True), BELVETECDisplayName("End chainage"), Category("Parameters"), BELVETECDescription("End chainage of the variation")>
    Public Property endChainage As Double
    ''' <summary>
    ''' The converter class named here supplies the grid editor for this text; create and copy
    ''' assign the text as given.
    ''' </summary>
    <TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code"), Category("Parameters"), BELVETECDescription("Code to be deleted")>
    Public Property code As String
    ''' <summary>
    ''' These two flags are kept as trimmed text, hidden from the grid and not transferred by copy;
    ''' they only pass from create through to prepare.
    ''' </summary>
    Private chk004CreateChainageatStart_x4 As String
    Private chk004CreateChainageatEnd_x5 As String
    ''' <summary>
    ''' create reads this edit counter with Val and prepare writes it back with ToString; nothing in
    ''' this class changes it in between.
    ''' </summary>
    Private _editNumber As Integer

    ''' <summary>
    ''' Sets only the record type; the parameters stay at their defaults, and dataString stays
    ''' Nothing until prepare or its setter runs.
    ''' </summary>
    Sub new()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varDeleteSection
    End Sub
    ''' <summary>
    ''' _type is set before create runs. create throws an index error if params has fewer than seven
    ''' separated fields.
    ''' </summary>
    Sub new(params As String, index As Integer)
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varDeleteSection
        _index = index
        create(params)
    End Sub
    ''' <summary>
    ''' The implicit conversion of objCopy to this class fails at run time with a cast error if
    ''' another type is passed. Only the three grid values are copied; this instance keeps its own
    ''' index, type, flags, edit number, fID and dataString.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim cop As AJEBvarDeleteSection = objCopy
        startChainage = cop.startChainage
        endChainage = cop.endChainage
        code = cop.code
    End Sub
    ''' <summary>
    ''' index, type and dataString are plain pass-throughs to their backing members, as
    ''' IAJEBDesignData requires.
    ''' </summary>
    Property index As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property
    Property type As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get
        Set(value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property
    ''' <summary>
    ''' dataString reflects property edits only after prepare has been called; changing
    ''' startChainage or the other values does not update it by itself.
    ''' </summary>
    Property dataString As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property
    ''' <summary>
    ''' Field layout: 0 identifier, 1 start chainage, 2 end chainage, 3 code, 4 and 5 the two flags,
    ''' 6 edit number. A string built by prepare ends with a separator, so Split yields eight
    ''' elements and the empty last one is ignored.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim parts() As String = Split(param, zdat.cSep)
        fID = parts(0)
        Dim oStartChainage As Double = myVal(parts(1))
        Dim oEndChainage As Double = myVal(parts(2))
        Dim oCode As String = parts(3)
        chk004CreateChainageatStart_x4 = Trim(parts(4))
        chk004CreateChainageatEnd_x5 = Trim(parts(5))
        ' Val reads leading numeric text and gives 0 for empty text; its Double result is
        ' converted to Integer on assignment, so "12" gives 12.
        _editNumber = Val(parts(6))
        ' Assigns the auto-property's backing field directly, which has the same effect as setting
        ' startChainage.
        _startChainage = oStartChainage
        endChainage = oEndChainage
        code = oCode
    End Sub
    ''' <summary>
    ''' Writes the fields in exactly the order create reads them, each followed by zdat.cSep,
    ''' including the last. Any change to the order here needs the same change in create.
    ''' </summary>
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim s As String = fID & zdat.cSep
        ' Chainages are formatted by myUtility.fPbFormat with arguments 10 and 3, and Trim removes
        ' any spaces around the result.
        s = s & Trim(myUtility.fPbFormat(_startChainage, 10, 3)) & zdat.cSep
        s = s & Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        s = s & code & zdat.cSep
        s = s & chk004CreateChainageatStart_x4 & zdat.cSep
        s = s & chk004CreateChainageatEnd_x5 & zdat.cSep
        s = s & _editNumber.ToString & zdat.cSep
        _dataString = s
    End Sub
End Class
''' <summary>
''' Record that points a code at an alignment and chooses where its slope is taken from, optionally
''' using a surface. Its text layout is identifier, code, start, end, alignment, slope-position
''' phrase, surface, two flags, edit number.
''' </summary>
Public Class AJEBvarAlignmentSlopeandOffset
    Implements IAJEBDesignData
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String
    Private _index As Integer = -1
    ''' <summary>
    ''' prepare writes this, but create skips field 0, so a parsed object keeps this initial text.
    ''' </summary>
    Public fID As String = "ALIGNMENT SLOPE AND OFFSET"
    <Browsable(True), BELVETECDisplayName("Start chainage"), Category("Parameters"), BELVETECDescription("Start chainage of the variation")>
    Public Property startChainage As Double
    <Browsable(True), BELVETECDisplayName("End chainage"), Category("Parameters"), BELVETECDescription("End chainage of the variation")>
    Public Property endChainage As Double
    <TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code"), Category("Parameters"), BELVETECDescription("Code to edit")>
    Public Property code As String
    <TypeConverter(GetType(AJEBPGAlignmentList)), Browsable(True), BELVETECDisplayName("Alignment"), Category("Parameters"), BELVETECDescription("Reference alignment for new offset")>
    Public Property alignment As String
    ''' <summary>
    ''' Stored in the text as one of five fixed phrases; create and prepare translate between phrase
    ''' and enum value.
    ''' </summary>
    <Browsable(True), BELVETECDisplayName("Calculate from Surface"), Category("Parameters"), BELVETECDescription("Specify where slope is calculated from")>
    Public Property calculatedFromSurface As BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset
    <TypeConverter(GetType(AJEBPGSurfaceList)), Browsable(True), BELVETECDisplayName("Surface"), Category("Parameters"), BELVETECDescription("Surface used to interpolate slope")>
    Public Property surface As String
    ''' <summary>
    ''' Carried unchanged from create to prepare, hidden from the grid, and left alone by copy.
    ''' </summary>
    Private chk005CreateChainageatStart_x7 As String
    Private chk005CreateChainageatEnd_x8 As String
    Private _editNumber As Integer

    Sub new()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varSetAlignmentSlopeOffset
    End Sub
    Sub new(params As String, index As Integer)
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varSetAlignmentSlopeOffset
        _index = index
        create(params)
    End Sub
    ''' <summary>
    ''' Copies the six grid values only; this instance keeps its own flags, edit number, index and
    ''' dataString.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim cop As AJEBvarAlignmentSlopeandOffset = objCopy
        startChainage = cop.startChainage
        endChainage = cop.endChainage
        code = cop.code
        alignment = cop.alignment
        calculatedFromSurface = cop.calculatedFromSurface
        surface = cop.surface
    End Sub
    Property index As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property
    Property type As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get
        Set(value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property
    Property dataString As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property
    ''' <summary>
    ''' Field 1 holds the code despite the local name oFID, and field 0, the identifier, is skipped.
    ''' Ten fields, indices 0 to 9, are expected, otherwise an index error results.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim parts() As String = Split(param, zdat.cSep)
        Dim oFID As String = parts(1)
        Dim oStartChainage As Double = myVal(parts(2))
        Dim oEndChainage As Double = myVal(parts(3))
        Dim oAlignment As String = parts(4)
        Dim oCalculatedFromSurface As String = parts(5)
        Dim oSurface As String = parts(6)
        chk005CreateChainageatStart_x7 = Trim(parts(7))
        chk005CreateChainageatEnd_x8 = Trim(parts(8))
        _editNumber = Val(parts(9))
        code = oFID
        startChainage = oStartChainage
        endChainage = oEndChainage
        alignment = oAlignment
        ' The phrase comparisons ignore case under Option Compare Text, so "at end of section"
        ' also matches. If no phrase matches, calculatedFromSurface keeps its current value, which
        ' on a freshly constructed object is the enum's zero value.
        If oCalculatedFromSurface = "At End of Section" Then calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.atEndOfSection
        If oCalculatedFromSurface = "At Start of Section" Then calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.atStartOfSection
        If oCalculatedFromSurface = "Between Section Start/End" Then calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.betweenSectionStartEnd
        If oCalculatedFromSurface = "Between CL and Section End" Then calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.betweenClandSectionEnd
        If oCalculatedFromSurface = "Midway Between Section Start/End" Then calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.midWayBetweenSectionStartEnd
        surface = oSurface
    End Sub
    ''' <summary>
    ''' Writes the code at position 1 and the chainages at 2 and 3 to mirror create. At most one of
    ''' the five If tests can match, and each writes the same phrase that create accepts.
    ''' </summary>
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim s As String = fID & zdat.cSep
        s = s & code & zdat.cSep
        s = s & Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        s = s & Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        s = s & alignment & zdat.cSep
        If calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.atEndOfSection Then s = s & "At End of Section" & zdat.cSep
        If calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.atStartOfSection Then s = s & "At Start of Section" & zdat.cSep
        If calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.betweenClandSectionEnd Then s = s & "Between CL and Section End" & zdat.cSep
        If calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.betweenSectionStartEnd Then s = s & "Between Section Start/End" & zdat.cSep
        If calculatedFromSurface = BELVETECDesignDataEnums.BELVETECAlignmentSlopeandOffset.midWayBetweenSectionStartEnd Then s = s & "Midway Between Section Start/End" & zdat.cSep
        s = s & surface & zdat.cSep
        s = s & chk005CreateChainageatStart_x7 & zdat.cSep
        s = s & chk005CreateChainageatEnd_x8 & zdat.cSep
        s = s & _editNumber.ToString & zdat.cSep
        _dataString = s
    End Sub
End Class
''' <summary>
''' Record that ties a code to an alignment, with a two-way choice of whether level changes along
''' with offset.
''' </summary>
Public Class AJEBvarWidenToAlignment
    Implements IAJEBDesignData
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String
    Private _index As Integer = -1
    Public fID As String = "WIDEN TO ALIGNMENT"
    <Browsable(True), BELVETECDisplayName("Start chainage"), Category("Parameters"), BELVETECDescription("Start chainage of the variation")>
    Public Property startChainage As Double
    <Browsable(True), BELVETECDisplayName("End chainage"), Category("Parameters"), BELVETECDescription("End chainage of the variation")>
    Public Property endChainage As Double
    <TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code"), Category("Parameters"), BELVETECDescription("Code to edit")>
    Public Property code As String
    <Browsable(True), BELVETECDisplayName("Method"), Category("Parameters"), BELVETECDescription("Specify how the code will reference the alignment")>
    Public Property widenMethod As BELVETECDesignDataEnums.BELVETECWidenMethod
    <TypeConverter(GetType(AJEBPGAlignmentList)), Browsable(True), BELVETECDisplayName("Alignment"), Category("Parameters"), BELVETECDescription("Specify the alignment that the code will reference")>
    Public Property alignment As String
    Private chk006CreateChainageatStart_x6 As String
    Private chk006CreateChainageatEnd_x7 As String
    Private _editNumber As Integer

    Sub new()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToAlignment
    End Sub
    Sub new(params As String, index As Integer)
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToAlignment
        _index = index
        create(params)
    End Sub
    ''' <summary>
    ''' Copies the five grid values; the flags, edit number and index of this instance stay as they
    ''' were.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim cop As AJEBvarWidenToAlignment = objCopy
        startChainage = cop.startChainage
        endChainage = cop.endChainage
        code = cop.code
        widenMethod = cop.widenMethod
        alignment = cop.alignment
    End Sub
    Property index As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property
    Property type As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get
        Set(value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property
    Property dataString As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property
    ''' <summary>
    ''' Nine fields, 0 to 8, are expected: identifier (ignored), code, start, end, method text,
    ''' alignment, two flags, edit number.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim parts() As String = Split(param, zdat.cSep)
        Dim oFID As String = parts(1)
        Dim oStartChainage As Double = myVal(parts(2))
        Dim oEndChainage As Double = myVal(parts(3))
        Dim oWidenMethod As String = parts(4)
        Dim oAlignment As String = parts(5)
        chk006CreateChainageatStart_x6 = Trim(parts(6))
        chk006CreateChainageatEnd_x7 = Trim(parts(7))
        _editNumber = Val(parts(8))
        code = oFID
        startChainage = oStartChainage
        endChainage = oEndChainage
        ' Only text equal to ts(125).U, ignoring case, selects changeOffsetandLevel. Any other
        ' text, including empty or unknown text, falls through to changeOffsetKeepLevel.
        If oWidenMethod = ts(125).U Then
            widenMethod = BELVETECDesignDataEnums.BELVETECWidenMethod.changeOffsetandLevel
        Else
            widenMethod = BELVETECDesignDataEnums.BELVETECWidenMethod.changeOffsetKeepLevel
        End If
        alignment = oAlignment
    End Sub
    ''' <summary>
    ''' The method is written as ts(125).U or ts(126).U. Only the first matches the test in create;
    ''' the second parses back through its else branch.
    ''' </summary>
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim s As String = fID & zdat.cSep
        s = s & code & zdat.cSep
        s = s & Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        s = s & Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        If widenMethod = BELVETECDesignDataEnums.BELVETECWidenMethod.changeOffsetandLevel Then
            s = s & ts(125).U & zdat.cSep
        Else
            s = s & ts(126).U & zdat.cSep
        End If
        s = s & alignment & zdat.cSep
        s = s & chk006CreateChainageatStart_x6 & zdat.cSep
        s = s & chk006CreateChainageatEnd_x7 & zdat.cSep
        s = s & _editNumber.ToString & zdat.cSep
        _dataString = s
    End Sub
End Class
''' <summary>
''' Record that makes a code follow a reference string, with five ways of holding or changing
''' offset, level or slope.
''' </summary>
Public Class AJEBvarSetCodeToString
    Implements IAJEBDesignData
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String
    Private _index As Integer = -1
    ''' <summary>
    ''' prepare writes this at position 0, but create does not read it back, so a parsed object
    ''' keeps this initial text.
    ''' </summary>
    Public fID As String = "USE PROFILE"
    <Browsable(True), BELVETECDisplayName("Start chainage"), Category("Parameters"), BELVETECDescription("Start chainage of the variation")>
    Public Property startChainage As Double
    <Browsable(True), BELVETECDisplayName("End chainage"), Category("Parameters"), BELVETECDescription("End chainage of the variation")>
    Public Property endChainage As Double
    <TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code"), Category("Parameters"), BELVETECDescription("Specify the code that reference the string")>
    Public Property code As String
    <Browsable(True), BELVETECDisplayName("Method"), Category("Parameters"), BELVETECDescription("Sepcify how the code will reference the string")>
    Public Property method As BELVETECDesignDataEnums.BELVETECStringReferenceMethod
    <TypeConverter(GetType(AJEBPGStringList)), Browsable(True), BELVETECDisplayName("String"), Category("Parameters"), BELVETECDescription("String that the code will reference")>
    Public Property referenceString As String
    Private chk007CreateChainageatStart_x6 As String
    Private chk007CreateChainageatEnd_x7 As String
    Private _editNumber As Integer
    Sub new()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToString
    End Sub
    ''' <summary>
    ''' Stores the index and parses params; create needs at least nine separated fields.
    ''' </summary>
    Sub new(params As String, index As Integer)
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToString
        _index = index
        create(params)
    End Sub
    ''' <summary>
    ''' Copies the five grid values; flags, edit number, index and dataString of this instance are
    ''' untouched.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim cop As AJEBvarSetCodeToString = objCopy
        startChainage = cop.startChainage
        endChainage = cop.endChainage
        code = cop.code
        method = cop.method
        referenceString = cop.referenceString
    End Sub
    Property index As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property
    Property type As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get
        Set(value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property
    Property dataString As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property
    ''' <summary>
    ''' Same nine-field layout as the widening record, with the method text at 4 and the reference
    ''' string at 5; field 0 is skipped.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim parts As String() = Split(param, zdat.cSep)
        Dim oFID As String = parts(1)
        Dim oStartChainage As Double = myVal(parts(2))
        Dim oEndChainage As Double = myVal(parts(3))
        Dim oMethod As String = parts(4)
        Dim oReferenceString As String = parts(5)
        chk007CreateChainageatStart_x6 = Trim(parts(6))
        chk007CreateChainageatEnd_x7 = Trim(parts(7))
        _editNumber = Val(parts(8))
        code = oFID
        startChainage = oStartChainage
        endChainage = oEndChainage
        referenceString = oReferenceString
        ' Each test compares the method text with a different ts entry, ignoring case. If none
        ' matches, method keeps its previous value. If two entries held the same text, the last
        ' matching test would win.
        If oMethod = ts(127).U Then method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.holdOffsetandLevel
        If oMethod = ts(125).U Then method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.changeOffsetandLevel
        If oMethod = ts(129).U Then method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.holdLevelChangeOffset
        If oMethod = ts(131).U Then method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.holdOffsetChangeLevel
        If oMethod = ts(130).U Then method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.holdSlopeChangeOffset
    End Sub
    ''' <summary>
    ''' Writes, for each method, the same ts entry that create tests for it, so the method
    ''' round-trips. The If order differs from create, but only one test can match.
    ''' </summary>
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim s As String = fID & zdat.cSep
        s = s & code & zdat.cSep
        s = s & Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        s = s & Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        If method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.changeOffsetandLevel Then s = s & ts(125).U & zdat.cSep
        If method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.holdLevelChangeOffset Then s = s & ts(129).U & zdat.cSep
        If method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.holdOffsetandLevel Then s = s & ts(127).U & zdat.cSep
        If method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.holdOffsetChangeLevel Then s = s & ts(131).U & zdat.cSep
        If method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.holdSlopeChangeOffset Then s = s & ts(130).U & zdat.cSep
        s = s & referenceString & zdat.cSep
        s = s & chk007CreateChainageatStart_x6 & zdat.cSep
        s = s & chk007CreateChainageatEnd_x7 & zdat.cSep
        s = s & _editNumber.ToString & zdat.cSep
        _dataString = s
    End Sub
End Class
