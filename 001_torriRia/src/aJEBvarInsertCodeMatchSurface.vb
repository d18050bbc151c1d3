' Holds the parameters of a variation that inserts a new code after an existing one over a
' chainage range, with a surface, an alignment and a height adjustment, and converts them to and
' from a separator-delimited record. The constructor that takes params runs create, which splits
' the record and fills the properties. prepare rebuilds dataString with fields in the same order,
' so the two methods must stay in step. copy transfers the seven browsable parameters, and the two
' check strings and edit number are only passed from create through to prepare.
Option Compare Text

Imports System.ComponentModel

Public Class AJEBvarInsertCodeMatchSurface
    Implements IAJEBDesignData

        ''' <summary>
        ''' Without a record, index stays -1 and the parameters keep their defaults: 0 for numbers
        ''' and Nothing for strings.
        ''' </summary>
        Public Sub New()
        _index = -1
        fID = "INSERT WITH SURFACE"
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varInsertCodeAndMatchToSurface
    End Sub

    ''' <summary>
    ''' The type and fID are set before create runs, so prepare can use fID straight after
    ''' construction.
    ''' </summary>
    Public Sub New(ByVal [params] As String, ByVal index As Integer)
        Me._index = -1
        Me.fID = "INSERT WITH SURFACE"
        Me._type = BELVETECDesignDataEnums.BELVETECDesignData.varInsertCodeAndMatchToSurface

        Me._index = index
        Call create([params])
    End Sub


    ''' <summary>
    ''' The direct cast throws InvalidCastException for any other type. The check strings and edit
    ''' number are not transferred.
    ''' </summary>
    Public Sub copy(ByVal objCopy As Object) Implements IAJEBDesignData.copy
        Dim ocopy As AJEBvarInsertCodeMatchSurface = CType(objCopy, AJEBvarInsertCodeMatchSurface)

        Me.startChainage = ocopy.startChainage
        Me.endChainage = ocopy.endChainage
        Me.newCode = ocopy.newCode
        Me.insertAfterCode = ocopy.insertAfterCode
        Me.surface = ocopy.surface
        Me.alignment = ocopy.alignment
        Me.heightAdjustment = ocopy.heightAdjustment

    End Sub


    ''' <summary>
    ''' Emitted as field 0 by prepare but skipped by create.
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
    ''' newCode has no type converter, so it is typed freely, while the other text parameters take
    ''' their values through the code, surface and alignment list converters.
    ''' </summary>
    <Browsable(True), BELVETECDisplayName("New Code"), BELVETECDescription("Specify a name for the new code"), Category("Parameters")> Public Property newCode As String
    <Browsable(True), BELVETECDisplayName("Insert after code"), BELVETECDescription("The new code will be inserted after this code"), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGCodeList))> Public Property insertAfterCode As String
    <Browsable(True), BELVETECDisplayName("Surface"), BELVETECDescription("Specify the surface used to interpolate the elevation"), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGSurfaceList))> Public Property surface As String
    <Browsable(True), BELVETECDisplayName("Alignment"), BELVETECDescription("Specify the alignment used to position the new code"), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGAlignmentList))> Public Property alignment As String
    <Browsable(True), BELVETECDisplayName("Height adjustment"), BELVETECDescription("Specify a height adjustment to the new code in reference to the surface"), Category("Parameters")> Public Property heightAdjustment As Double

    ''' <summary>
    ''' Unlike the other check fields in this document, these are Public, so callers can change them
    ''' before prepare writes them out.
    ''' </summary>
    Public chk009CreateChainageatStart_x8 As String

    Public chk009CreateChainageatEnd_x9 As String

    Private _editNumber As Integer

    ''' <summary>
    ''' Fields 1 to 10 are read by position after the ID at field 0, so a record with fewer than
    ''' eleven elements raises IndexOutOfRangeException. The locals shadow the properties and are
    ''' copied in through Me afterwards.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim str As Double
        Dim endChainage As Double
        Dim newCode As String
        Dim insertAfterCode As String
        Dim surface As String
        Dim alignment As String
        Dim heightAdjustment As Double

        Dim SVals() As String

        SVals = Split(param, zdat.cSep)
        str = myVal(SVals(1))
        endChainage = myVal(SVals(2))
        newCode = SVals(3)
        insertAfterCode = SVals(4)
        surface = SVals(5)
        alignment = SVals(6)
        heightAdjustment = myVal(SVals(7))
        chk009CreateChainageatStart_x8 = Trim(SVals(8))
        chk009CreateChainageatEnd_x9 = Trim(SVals(9))
        ' Val returns 0 for non-numeric text, and the Double is converted to Integer when stored.
        _editNumber = Val(SVals(10))

        Me.startChainage = str
        Me.endChainage = endChainage
        Me.newCode = newCode
        Me.insertAfterCode = insertAfterCode
        Me.surface = surface
        Me.alignment = alignment
        Me.heightAdjustment = heightAdjustment

        ' Any height below -1000 is replaced by 0, so -1500 becomes 0 while -1000 itself is kept.
        ' The check runs after parsing, so copy and direct property sets bypass it.
        If Me.heightAdjustment < -1000 Then Me.heightAdjustment = 0

    End Sub

    ''' <summary>
    ''' Numbers go through fPbFormat with width 10 and 3 decimals and are then trimmed, so padding
    ''' does not enter the record. A separator follows every field, giving eleven values plus an
    ''' empty trailing element when create splits the result.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare

        Dim str As String = fID & zdat.cSep
        str = str & Trim(myUtility.fPbFormat(Me.startChainage, 10, 3)) & zdat.cSep
        str = str & Trim(myUtility.fPbFormat(Me.endChainage, 10, 3)) & zdat.cSep
        str = str & Me.newCode & zdat.cSep
        str = str & Me.insertAfterCode & zdat.cSep
        str = str & Me.surface & zdat.cSep
        str = str & Me.alignment & zdat.cSep
        str = str & Trim(myUtility.fPbFormat(Me.heightAdjustment, 10, 3)) & zdat.cSep
        str = str & Me.chk009CreateChainageatStart_x8 & zdat.cSep
        str = str & Me.chk009CreateChainageatEnd_x9 & zdat.cSep
        str = str & Me._editNumber.ToString & zdat.cSep

        Me._dataString = str

    End Sub
End Class
