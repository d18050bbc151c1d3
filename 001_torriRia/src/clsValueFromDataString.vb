' Five classes each convert one kind of design-data record, a line of text split on zdat.cSep, to
' and from public fields, and each implements IAJEBDesignData. A record comes in through the
' two-argument constructor, which stores the index and then calls create to split the text and
' fill the fields. Callers read or edit those fields and then call prepare, which rebuilds the
' record text from them into dataString. create never stores the text it parses, so dataString
' stays unset until prepare runs or a caller assigns it. Option Compare Text makes the "Yes" tests
' below case-insensitive, so "yes" and "YES" also read as true.
Option Compare Text

''' <summary>
''' create reads elements 1 to 20 of the split record, so a record with fewer than 21 elements
''' throws IndexOutOfRangeException out of the constructor. Element 0, the tag, is never read or
''' checked.
''' </summary>
Public Class BELVETECDesConstraintFromCodeDesign
    Implements IAJEBDesignData
    ''' <summary>
    ''' prepare writes this value as element 0. The field is public and writable, so changing it
    ''' changes the tag of the rebuilt record but not how create parses a record.
    ''' </summary>
    Public fID As String = "DESIGN LABEL"
    ''' <summary>
    ''' The type property returns this value. Neither create nor prepare reads it, so the element
    ''' layout depends on the class alone and not on this value.
    ''' </summary>
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.desConFromCodeDesign
    Private _dataString As String
    ''' <summary>
    ''' This stays -1 for an object built with the parameterless constructor. The two-argument
    ''' constructor overwrites it with the caller's index before parsing.
    ''' </summary>
    Private _index As Integer = -1

    Public name As String
    Public startChainage As Double, endChainage As Double
    Public interpolateFromRoad As String, code As String
    Public offset As Double
    Public levelAdjustment As Double, lowerCrossFall As Double, upperCrossFall As Double
    Public selectable As Boolean, displayOnCrossSection As Boolean, lowerActive As Boolean, upperActive As Boolean
    ''' <summary>
    ''' create builds these with three-argument FromArgb, so the parsed colours are opaque. prepare
    ''' writes only R, G and B, so any alpha that a caller sets is lost on the next rebuild.
    ''' </summary>
    Public upperConColour As Drawing.Color, lowerConColour As Drawing.Color
    Private hasData As Boolean
    ''' <summary>
    ''' This is read from the last element and written back unchanged by prepare. Nothing in the
    ''' class changes it.
    ''' </summary>
    Private _editNumber As Integer

    Sub New()
    End Sub

    ''' <summary>
    ''' create runs inside the constructor and has no error handling here, so a malformed record
    ''' surfaces as an exception from New rather than as a half-filled object.
    ''' </summary>
    Sub New(params As String, index As Integer)
        _index = index
        Me.create(params)
    End Sub

    Sub copy(objCopy) Implements IAJEBDesignData.copy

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
    ''' <summary>
    ''' The setter only stores the text and does not reparse it, so assigning a new record leaves
    ''' the fields as they were. Only create, through the constructor, fills the fields.
    ''' </summary>
    Property dataString As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property

    'DESIGN LABEL,Name,startChainage,endChainage,Interpolate From Road
    'Code,offset,Level Adjustment,Lower Cross Fall %, Upper Cross Fall %
    'Selectable,Display On Cross Section, Lower Active, Upper Active
    'LowerRed, lowerGreen, lowerBlue 
    'upperRed, upperGreen,upperBlue
    'EditNumber
    Private Sub create(param As String) Implements IAJEBDesignData.create
        ' These locals have the same names as the fields, which is why the copy step qualifies the
        ' fields with Me. Every value is parsed into a local first, so an index error part-way
        ' through leaves the object's fields untouched.
        Dim bits() As String

        Dim name As String

        Dim startChainage As Double, endChainage As Double
        Dim interpolateFromRoad As String, code As String
        Dim offset As Double
        Dim levelAdjustment As Double, lowerCrossFall As Double, upperCrossFall As Double
        Dim selectable As String, displayOnCrossSection As String, lowerActive As String, upperActive As String
        Dim lowerConColour As New modStructFromRoads.myColourRec
        Dim upperConColour As New modStructFromRoads.myColourRec

        ' Split returns one more element than there are separators. The separator that prepare
        ' appends after the last value therefore gives an extra empty element, which create never
        ' reads.
        bits = Split(param, zdat.cSep)
        name = bits(1)
        startChainage = myVal(bits(2))
        endChainage = myVal(bits(3))
        interpolateFromRoad = bits(4)
        code = bits(5)
        offset = myVal(bits(6))
        levelAdjustment = myVal(bits(7))
        lowerCrossFall = myVal(bits(8))
        upperCrossFall = myVal(bits(9))
        selectable = bits(10)
        displayOnCrossSection = bits(11)
        lowerActive = bits(12)
        upperActive = bits(13)
        ' The two start indexes are three apart and the edit number follows at 20, which matches
        ' the three colour components that prepare writes for each colour.
        breakColours(lowerConColour, 14, bits)
        breakColours(upperConColour, 17, bits)
        ' Val reads the leading number of the text, so "4" gives 4. The Double it returns is
        ' converted to Integer on assignment.
        _editNumber = Val(bits(20))
        'now put in locals
        Me.startChainage = startChainage : Me.endChainage = endChainage : Me.name = name
        Me.interpolateFromRoad = interpolateFromRoad : Me.code = code
        Me.offset = offset
        Me.levelAdjustment = levelAdjustment : Me.lowerCrossFall = lowerCrossFall : Me.upperCrossFall = upperCrossFall
        ' Only the exact token "1" sets True. In this class a padded " 1" or the word "true" gives
        ' False, because the token is not trimmed.
        If selectable = "1" Then Me.selectable = True Else Me.selectable = False
        If displayOnCrossSection = "1" Then Me.displayOnCrossSection = True Else Me.displayOnCrossSection = False
        ' "Yes" is matched regardless of case under Option Compare Text. "No", or any other text,
        ' gives False.
        If lowerActive = "Yes" Then Me.lowerActive = True Else Me.lowerActive = False
        If upperActive = "Yes" Then Me.upperActive = True Else Me.upperActive = False
        ' FromArgb throws ArgumentException when a component lies outside 0 to 255. With no error
        ' handling in this create, such a record fails the constructor.
        Me.lowerConColour = Drawing.Color.FromArgb(lowerConColour.red, lowerConColour.green, lowerConColour.blue)
        Me.upperConColour = Drawing.Color.FromArgb(upperConColour.red, upperConColour.green, upperConColour.blue)

    End Sub
    ''' <summary>
    ''' The record is rebuilt from the current field values in the same element order that create
    ''' reads. Fields edited after construction reach dataString only once this method runs.
    ''' </summary>
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim dString As String

        dString = fID & zdat.cSep
        dString &= name & zdat.cSep
        ' Each Double goes through myUtility.fPbFormat(value, 10, 3), and Trim strips any
        ' surrounding spaces from the result before it is added to the record.
        dString &= Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        dString &= interpolateFromRoad & zdat.cSep
        dString &= code & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(offset, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(levelAdjustment, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(lowerCrossFall, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(upperCrossFall, 10, 3)) & zdat.cSep
        ' The booleans are written back as the tokens that create tests for: "1" or "0" for the
        ' selectable and display flags, and "Yes" or "No" for the active flags.
        If selectable Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        If displayOnCrossSection Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        If lowerActive Then dString &= "Yes" & zdat.cSep Else dString &= "No" & zdat.cSep
        If upperActive Then dString &= "Yes" & zdat.cSep Else dString &= "No" & zdat.cSep
        ' The R, G and B components are joined with a literal comma, not with zdat.cSep. create
        ' reads each colour back from breakColours' start index, at 14 for the lower colour and 17
        ' for the upper colour.
        dString &= lowerConColour.R & "," & lowerConColour.G & "," & lowerConColour.B & zdat.cSep
        dString &= upperConColour.R & "," & upperConColour.G & "," & upperConColour.B & zdat.cSep
        ' Every value, the last included, is followed by the separator, so the record always ends
        ' with zdat.cSep.
        dString &= _editNumber.ToString & zdat.cSep
        _dataString = dString

    End Sub
End Class

''' <summary>
''' This is the same scheme as DESIGN LABEL, except that surface and alignment names and a chainage
''' flag take the place of road and code. Every later element moves along by one: the colours start
''' at 15 and 18, and the edit number is at 21.
''' </summary>
Public Class BELVETECDesConstraintFromAlignmentExisting
    Implements IAJEBDesignData
    Public fID As String = "EXISTING ALIGNMENT"
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.desConFromAlignmentExisting
    Private _dataString As String
    Private _index As Integer = -1

    Public name As String, surfaceName As String
    Public alignment As String
    Public startChainage As Double, endChainage As Double
    Public useMainRoadChainages As Boolean
    Public offset As Double
    Public levelAdjustment As Double, lowerCrossFall As Double, upperCrossFall As Double
    Public selectable As Boolean, displayOnCrossSection As Boolean, lowerActive As Boolean, upperActive As Boolean
    Public upperConColour As Drawing.Color, lowerConColour As Drawing.Color
    Private hasData As Boolean
    Private _editNumber As Integer

    Sub New()
    End Sub

    Sub New(params As String, index As Integer)
        _index = index
        Me.create(params)
    End Sub

    Sub copy(objCopy) Implements IAJEBDesignData.copy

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

    'EXISTING ALIGNMENT,Name,Surface,Alignment,startChainage,endChainage,Use Main Road Chainages
    'offset,Level Adjustment,Lower Cross Fall %, Upper Cross Fall %
    'Selectable,Display On Cross Section, Lower Active, Upper Active
    'LowerRed, lowerGreen, lowerBlue 
    'upperRed, upperGreen,upperBlue
    'EditNumber
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim bits() As String

        Dim name As String, surface As String
        Dim alignment As String
        Dim startChainage As Double, endChainage As Double
        Dim useMainRoadChainages As String
        Dim offset As Double
        Dim levelAdjustment As Double, lowerCrossFall As Double, upperCrossFall As Double
        Dim selectable As String, displayOnCrossSection As String, lowerActive As String, upperActive As String
        Dim lowerConColour As New modStructFromRoads.myColourRec
        Dim upperConColour As New modStructFromRoads.myColourRec

        ' Nothing is guarded until after the upper colour, so a record missing any of elements 1
        ' to 14 throws from the constructor.
        bits = Split(param, zdat.cSep)
        name = bits(1)
        surface = bits(2)
        alignment = bits(3)
        startChainage = myVal(bits(4))
        endChainage = myVal(bits(5))
        useMainRoadChainages = bits(6)
        offset = myVal(bits(7))
        levelAdjustment = myVal(bits(8))
        lowerCrossFall = myVal(bits(9))
        upperCrossFall = myVal(bits(10))
        selectable = bits(11)
        displayOnCrossSection = bits(12)
        lowerActive = bits(13)
        upperActive = bits(14)
        breakColours(lowerConColour, 15, bits)
        breakColours(upperConColour, 18, bits)
        'now put in locals
        On Error Resume Next
        ' On Error Resume Next covers only the rest of create. A record that stops after the upper
        ' colour leaves _editNumber at 0, and every parsed value is still copied. An out-of-range
        ' colour component likewise leaves that Color at its default instead of failing.
        Me._editNumber = Val(bits(21))
        Me.startChainage = startChainage : Me.endChainage = endChainage : Me.name = name
        Me.surfaceName = surface
        Me.alignment = alignment
        ' As with the other flags, only "1" gives True, and that is the token prepare writes for
        ' True.
        If useMainRoadChainages = "1" Then Me.useMainRoadChainages = True Else Me.useMainRoadChainages = False
        Me.offset = offset
        Me.levelAdjustment = levelAdjustment : Me.lowerCrossFall = lowerCrossFall : Me.upperCrossFall = upperCrossFall
        If selectable = "1" Then Me.selectable = True Else Me.selectable = False
        If displayOnCrossSection = "1" Then Me.displayOnCrossSection = True Else Me.displayOnCrossSection = False
        If lowerActive = "Yes" Then Me.lowerActive = True Else Me.lowerActive = False
        If upperActive = "Yes" Then Me.upperActive = True Else Me.upperActive = False
        Me.lowerConColour = Drawing.Color.FromArgb(lowerConColour.red, lowerConColour.green, lowerConColour.blue)
        Me.upperConColour = Drawing.Color.FromArgb(upperConColour.red, upperConColour.green, upperConColour.blue)

    End Sub
    ''' <summary>
    ''' The order matches this create: surface, alignment and the chainage flag come between the
    ''' name and the numeric values.
    ''' </summary>
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim dString As String

        dString = fID & zdat.cSep
        dString &= name & zdat.cSep
        dString &= surfaceName & zdat.cSep
        dString &= alignment & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        If useMainRoadChainages Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(offset, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(levelAdjustment, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(lowerCrossFall, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(upperCrossFall, 10, 3)) & zdat.cSep
        If selectable Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        If displayOnCrossSection Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        If lowerActive Then dString &= "Yes" & zdat.cSep Else dString &= "No" & zdat.cSep
        If upperActive Then dString &= "Yes" & zdat.cSep Else dString &= "No" & zdat.cSep
        dString &= lowerConColour.R & "," & lowerConColour.G & "," & lowerConColour.B & zdat.cSep
        dString &= upperConColour.R & "," & upperConColour.G & "," & upperConColour.B & zdat.cSep
        dString &= _editNumber.ToString & zdat.cSep
        _dataString = dString

    End Sub
End Class

''' <summary>
''' A PROFILE record has 11 elements: no chainages, one colour starting at 7, and the edit number at
''' 10. The edit number and the copy steps run under On Error Resume Next, as in EXISTING ALIGNMENT.
''' </summary>
Public Class BELVETECDesConstraintFromString
    Implements IAJEBDesignData
    Public fID As String = "PROFILE"
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.desConFromString
    Private _dataString As String
    Private _index As Integer = -1

    Public name As String, stringName As String
    Public levelAdjustment As Double
    Public selectable As Boolean, displayOnCrossSection As Boolean, active As Boolean
    Public colourCon As Drawing.Color
    Private hasData As Boolean
    Private _editNumber As Integer

    Sub New()
    End Sub

    Sub New(params As String, index As Integer)
        _index = index
        Me.create(params)
    End Sub

    Sub copy(objCopy) Implements IAJEBDesignData.copy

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

    'PROFILE,Name,stringName,levelAdjustment,Selectable,Display On Cross Section,Active,Red,Green,Blue,EditNumber
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim bits() As String

        Dim name As String, stringName As String
        Dim levelAdjustment As Double
        Dim selectable As String, displayOnCrossSection As String, active As String
        Dim CodeconColour As New modStructFromRoads.myColourRec

        bits = Split(param, zdat.cSep)
        name = bits(1)
        stringName = bits(2)
        levelAdjustment = myVal(bits(3))
        selectable = bits(4)
        displayOnCrossSection = bits(5)
        active = bits(6)
        ' Take elements tag, "Kerb", "S1", a level, "1", "0", "yes", 255, 0, 0, 4. This gives
        ' selectable True, displayOnCrossSection False and active True, because "yes" matches
        ' under Option Compare Text. The colour is pure red from FromArgb(255, 0, 0), and the edit
        ' number is 4.
        breakColours(CodeconColour, 7, bits)

        'now put in locals
        On Error Resume Next
        ' If element 10 is missing, the error is skipped and the edit number stays 0. The name and
        ' the other values are still copied.
        Me._editNumber = Val(bits(10))
        Me.name = name : Me.stringName = stringName
        Me.levelAdjustment = levelAdjustment
        If selectable = "1" Then Me.selectable = True Else Me.selectable = False
        If displayOnCrossSection = "1" Then Me.displayOnCrossSection = True Else Me.displayOnCrossSection = False
        If active = "Yes" Then Me.active = True Else Me.active = False
        ' Under On Error Resume Next, a component outside 0 to 255 makes FromArgb fail silently,
        ' and colourCon keeps its default value.
        Me.colourCon = Drawing.Color.FromArgb(CodeconColour.red, CodeconColour.green, CodeconColour.blue)

    End Sub
    ''' <summary>
    ''' This writes ten values plus the edit number, each followed by the separator, in the order
    ''' this create reads them.
    ''' </summary>
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim dString As String

        dString = fID & zdat.cSep
        dString &= name & zdat.cSep
        dString &= stringName & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(levelAdjustment, 10, 3)) & zdat.cSep
        If selectable Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        If displayOnCrossSection Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        If active Then dString &= "Yes" & zdat.cSep Else dString &= "No" & zdat.cSep
        dString &= colourCon.R & "," & colourCon.G & "," & colourCon.B & zdat.cSep
        dString &= _editNumber.ToString & zdat.cSep
        _dataString = dString

    End Sub

End Class

''' <summary>
''' This layout has no offset, levels or display flag. The chainages are at 4 and 5, selectable at
''' 6, active at 7, the colour from 8 and the edit number at 11. There is no error handling, so a
''' short record throws from the constructor.
''' </summary>
Public Class BELVETECDesConstraintFromStringAlignment
    Implements IAJEBDesignData
    Public fID As String = "USE PROFILE (Alignment)"
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.desConFromStringAlignment
    Private _dataString As String
    Private _index As Integer = -1

    Public name As String, surface As String, alignment As String
    Public startChainage As Double, endChainage As Double
    Public selectable As Boolean, active As Boolean
    Public colourCon As Drawing.Color
    Private hasData As Boolean
    Private _editNumber As Integer

    Sub New()
    End Sub

    Sub New(params As String, index As Integer)
        _index = index
        Me.create(params)
    End Sub

    Sub copy(objCopy) Implements IAJEBDesignData.copy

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

    'Use String (alignment),Name,Surface,AlignmentName,startChainage,endChainage,Selectable,active,red,green,blue,editingNumber
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim bits() As String
        Dim name As String, surface As String, alignment As String
        Dim startChainage As Double, endChainage As Double
        Dim selectable As String, active As String
        Dim colourCon As New modStructFromRoads.myColourRec

        bits = Split(param, zdat.cSep)
        name = bits(1)
        surface = bits(2)
        alignment = bits(3)
        startChainage = myVal(bits(4))
        endChainage = myVal(bits(5))
        ' Trim here lets a padded " 1" still read as selectable, unlike the first three classes.
        ' active is not trimmed, so " Yes" reads as False.
        selectable = Trim(bits(6))
        active = bits(7)
        breakColours(colourCon, 8, bits)
        '10/4/22 added next line for missing edit number 
        _editNumber = Val(bits(11))

        'now put in locals
        Me.name = name : Me.surface = surface : Me.alignment = alignment
        Me.startChainage = startChainage
        Me.endChainage = endChainage
        If selectable = "1" Then Me.selectable = True Else Me.selectable = False
        If active = "Yes" Then Me.active = True Else Me.active = False
        Me.colourCon = Drawing.Color.FromArgb(colourCon.red, colourCon.green, colourCon.blue)
    End Sub

    'Use String (alignment),Name,Surface,AlignmentName,startChainage,endChainage,Selectable,active,red,green,blue,editingNumber
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim dString As String
        dString = fID & zdat.cSep
        dString &= name & zdat.cSep
        dString &= surface & zdat.cSep
        dString &= alignment & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        If selectable Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        If active Then dString &= "Yes" & zdat.cSep Else dString &= "No" & zdat.cSep
        ' The colour is written comma-joined, like the other classes, followed by the edit number
        ' and a trailing separator.
        dString &= colourCon.R & "," & colourCon.G & "," & colourCon.B & zdat.cSep
        dString &= _editNumber.ToString & zdat.cSep
        _dataString = dString
    End Sub

End Class

''' <summary>
''' This is like the alignment variant, but a string name and a code replace the alignment, which
''' moves everything after them along by one. The chainages are at 5 and 6, selectable at 7
''' (trimmed), active at 8, the colour from 9 and the edit number at 12.
''' </summary>
Public Class BELVETECDesConstraintFromStringCode
    Implements IAJEBDesignData
    Public fID As String = "USE PROFILE (Code)"
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.desConFromCode
    Private _dataString As String
    Private _index As Integer = -1

    Public name As String, surface As String, stringName As String, code As String
    Public startChainage As Double, endChainage As Double
    Public selectable As Boolean, active As Boolean
    Public colourCon As Drawing.Color
    Private hasData As Boolean
    Private _editNumber As Integer

    Sub New()
    End Sub

    Sub New(params As String, index As Integer)
        _index = index
        Me.create(params)
    End Sub

    Sub copy(objCopy) Implements IAJEBDesignData.copy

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

    'Use String (code),Name,surface,stringName,code,startChainage,endChainage,selectable,active,ColR,ColG,ColB,EditNumber
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim bits() As String

        Dim name As String, surface As String, stringName As String, code As String
        Dim startChainage As Double, endChainage As Double
        Dim selectable As String, active As String
        Dim colourCon As New modStructFromRoads.myColourRec

        bits = Split(param, zdat.cSep)
        name = bits(1)
        surface = bits(2)
        stringName = bits(3)
        code = bits(4)
        startChainage = myVal(bits(5))
        endChainage = myVal(bits(6))
        selectable = Trim(bits(7))
        active = bits(8)
        breakColours(colourCon, 9, bits)
        ' This is unguarded, so a record missing element 12 throws IndexOutOfRangeException out of
        ' New, and the fields stay unset.
        _editNumber = Val(bits(12))
        'now put in locals
        Me.name = name : Me.surface = surface : Me.stringName = stringName : Me.code = code
        Me.startChainage = startChainage
        Me.endChainage = endChainage
        If selectable = "1" Then Me.selectable = True Else Me.selectable = False
        If active = "Yes" Then Me.active = True Else Me.active = False
        Me.colourCon = Drawing.Color.FromArgb(colourCon.red, colourCon.green, colourCon.blue)
    End Sub
    ''' <summary>
    ''' This writes surface, string name and code before the chainages, matching the element order
    ''' that create reads.
    ''' </summary>
    Sub prepare() Implements IAJEBDesignData.prepare
        Dim dString As String
        dString = fID & zdat.cSep
        dString &= name & zdat.cSep
        dString &= surface & zdat.cSep
        dString &= stringName & zdat.cSep
        dString &= code & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        dString &= Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        If selectable Then dString &= "1" & zdat.cSep Else dString &= "0" & zdat.cSep
        If active Then dString &= "Yes" & zdat.cSep Else dString &= "No" & zdat.cSep
        ' The colour's three components are comma-joined as in the other classes, then the edit
        ' number is written back unchanged.
        dString &= colourCon.R & "," & colourCon.G & "," & colourCon.B & zdat.cSep
        dString &= _editNumber.ToString & zdat.cSep
        _dataString = dString
    End Sub

End Class
