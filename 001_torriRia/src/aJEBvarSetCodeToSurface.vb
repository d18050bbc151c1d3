' Holds the parameters of a variation that matches a code to a surface over a chainage range, with
' an optional alignment, a height adjustment and an optional inside code, and converts them to and
' from a separator-delimited record. The constructor that takes params runs create to split a
' record into the properties, and prepare joins them back into dataString. Unlike the other
' variations in this document, the record puts the code before the chainages and the inside code
' last, after the edit number. Both create and prepare must follow that order, and copy transfers
' only the seven browsable parameters.
Option Compare Text

Imports System.ComponentModel

Public Class AJEBvarSetCodeToSurface
    Implements IAJEBDesignData

    ''' <summary>
    ''' A blank instance keeps index -1 and default parameter values until something sets them.
    ''' </summary>
    Public Sub New()
        _index = -1
        fID = "LABEL TO SURFACE"
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToMatchSurface
    End Sub

    ''' <summary>
    ''' The index is set to -1 first and then overwritten by the caller's value, and only then does
    ''' create fill the parameters.
    ''' </summary>
    Public Sub New(ByVal [params] As String, ByVal index As Integer)
        Me._index = -1
        Me.fID = "LABEL TO SURFACE"
        Me._type = BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToMatchSurface

        Me._index = index
        Call create([params])
    End Sub

    ''' <summary>
    ''' The direct cast throws InvalidCastException for any other type. The check strings and edit
    ''' number keep the target's own values.
    ''' </summary>
    Public Sub copy(ByVal objCopy As Object) Implements IAJEBDesignData.copy
        Dim ocopy As AJEBvarSetCodeToSurface = CType(objCopy, AJEBvarSetCodeToSurface)

        Me.startChainage = ocopy.startChainage
        Me.endChainage = ocopy.endChainage
        Me.code = ocopy.code
        Me.surface = ocopy.surface
        Me.optionalAlignment = ocopy.optionalAlignment
        Me.heightAdjustment = ocopy.heightAdjustment
        Me.insideCode = ocopy.insideCode

    End Sub


    ''' <summary>
    ''' Written as field 0 by prepare and skipped by create.
    ''' </summary>
    Public fID As String


    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Public Property type As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get
        Set(value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property

    Private _dataString As String
    Public Property dataString As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(value As String)
            _dataString = value
        End Set
    End Property

    Private _index As Integer
    Public Property index As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property


    <Browsable(True), BELVETECDisplayName("Start chainage"), BELVETECDescription("Start chainage of the variation"), Category("Parameters")> Public Property startChainage As Double
    <Browsable(True), BELVETECDisplayName("End chainage"), BELVETECDescription("End chainage of the variation"), Category("Parameters")> Public Property endChainage As Double

    ''' <summary>
    ''' The code, inside code, surface and optional alignment are chosen in the grid through the
    ''' code, surface and alignment list converters.
    ''' </summary>
    <Browsable(True), BELVETECDisplayName("Code"), BELVETECDescription("Code to be matched to surface"), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGCodeList))>
    Public Property code As String
    <Browsable(True), BELVETECDisplayName("Surface"), BELVETECDescription("Surface that the code will interpolate levels from"), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGSurfaceList))> Public Property surface As String
    <Browsable(True), BELVETECDisplayName("Alignment (optional)"), BELVETECDescription("Alignment used to set the offset of the code"), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGAlignmentList))> Public Property optionalAlignment As String
    <Browsable(True), BELVETECDisplayName("Height adjustment"), BELVETECDescription("Specify an additional height adjustment"), Category("Parameters")> Public Property heightAdjustment As Double
    <Browsable(True), BELVETECDisplayName("Inside code (optional)"), BELVETECDescription("Drape an outside code onto the surface and keep the relative heights/offsets working to inside code."), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGCodeList))> Public Property insideCode As String

    ''' <summary>
    ''' These are carried as trimmed text from create to prepare and are never shown in the grid.
    ''' </summary>
    Private chk008CreateChainageatStart_x7 As String
    Private chk008CreateChainageatEnd_x8 As String
    Private _editNumber As Integer


    ''' <summary>
    ''' Layout by position: 1 is the code, 2 and 3 are the chainages, 4 the surface, 5 the
    ''' alignment, 6 the height, 7 and 8 the check strings, 9 the edit number and 10 the inside
    ''' code. A record with fewer than eleven elements raises IndexOutOfRangeException. Here str
    ''' holds the code as text, not a number.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim str As String
        Dim startChainage As Double
        Dim endChainage As Double
        Dim surface As String
        Dim optionalAlignment As String
        Dim heightAdjustment As Double
        Dim insideCode As String

        Dim SVals() As String

        SVals = Split(param, zdat.cSep)
        str = SVals(1)
        startChainage = myVal(SVals(2))
        endChainage = myVal(SVals(3))
        surface = SVals(4)
        optionalAlignment = SVals(5)
        heightAdjustment = myVal(SVals(6))
        chk008CreateChainageatStart_x7 = Trim(SVals(7))
        chk008CreateChainageatEnd_x8 = Trim(SVals(8))
        ' Val gives 0 for non-numeric text, and the result is converted to Integer on assignment.
        _editNumber = Val(SVals(9))
        ' The inside code is trimmed, while the code, surface and alignment above are stored
        ' exactly as split.
        insideCode = Trim(SVals(10))


        Me.code = str
        Me.startChainage = startChainage
        Me.endChainage = endChainage
        Me.surface = surface
        Me.optionalAlignment = optionalAlignment
        Me.heightAdjustment = heightAdjustment
        Me.insideCode = insideCode

        ' Heights below -1000 become 0, so -2000 is stored as 0 and -1000 is kept. Values set
        ' through the grid or copy are not checked.
        If Me.heightAdjustment < -1000 Then Me.heightAdjustment = 0


    End Sub

    ''' <summary>
    ''' Writes the code first and the inside code last, matching the positions create reads. Numbers
    ''' are formatted with width 10 and 3 decimals and then trimmed. Every field ends with the
    ''' separator, so a round trip through create sees an empty trailing element.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare

        Dim str As String = fID & zdat.cSep
        str = str & code & zdat.cSep
        str = str & Trim(myUtility.fPbFormat(Me.startChainage, 10, 3)) & zdat.cSep
        str = str & Trim(myUtility.fPbFormat(Me.endChainage, 10, 3)) & zdat.cSep
        str = str & Me.surface & zdat.cSep
        str = str & Me.optionalAlignment & zdat.cSep
        str = str & Trim(myUtility.fPbFormat(Me.heightAdjustment, 10, 3)) & zdat.cSep
        str = str & Me.chk008CreateChainageatStart_x7 & zdat.cSep
        str = str & Me.chk008CreateChainageatEnd_x8 & zdat.cSep
        str = str & Me._editNumber.ToString & zdat.cSep
        str = str & insideCode & zdat.cSep

        Me._dataString = str


    End Sub


End Class
