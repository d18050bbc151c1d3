' Holds the start and end chainage and the left and right codes of a delete-outside variation, and
' converts them to and from a separator-delimited record. The constructor that takes params splits
' that record with create and fills the browsable properties. prepare writes the same fields back
' into dataString in the same order, so any change to the field layout must be made in both
' methods. Both constructors fix the type and fID, while copy moves only the four parameter
' properties between instances.
Option Compare Text

Imports System.ComponentModel

Public Class AJEBvarDeleteOutsideCode
    Implements IAJEBDesignData

    ''' <summary>
    ''' A blank instance keeps index -1 until a caller sets it.
    ''' </summary>
    Public Sub New()
        _index = -1
        fID = "DELETEOUTSIDE"
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varDeleteAllSectionsOutside
    End Sub

    ''' <summary>
    ''' Index is first reset to -1 as in the blank constructor, then replaced by the caller's value
    ''' before create parses params.
    ''' </summary>
    Public Sub New(ByVal [params] As String, ByVal index As Integer)
        Me._index = -1
        Me.fID = "DELETEOUTSIDE"
        Me._type = BELVETECDesignDataEnums.BELVETECDesignData.varDeleteAllSectionsOutside

        Me._index = index
        Call create([params])
    End Sub

    ''' <summary>
    ''' The direct cast throws InvalidCastException for any object that is not an
    ''' AJEBvarDeleteOutsideCode. The check strings and edit number are not transferred, so the
    ''' target keeps its own values for prepare.
    ''' </summary>
    Public Sub copy(ByVal objCopy As Object) Implements IAJEBDesignData.copy
        Dim ocopy As AJEBvarDeleteOutsideCode = CType(objCopy, AJEBvarDeleteOutsideCode)

        Me.startChainage = ocopy.startChainage
        Me.endChainage = ocopy.endChainage
        Me.leftCode = ocopy.leftCode
        Me.rightCode = ocopy.rightCode


    End Sub


    ''' <summary>
    ''' prepare writes this as field 0 of dataString, but create skips field 0, so a record's own ID
    ''' is never read back.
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

    ''' <summary>
    ''' These four properties appear in a property grid under Parameters. The two code properties
    ''' take their values through the AJEBPGCodeList converter.
    ''' </summary>
    <Browsable(True), BELVETECDisplayName("Start chainage"), BELVETECDescription("Start chainage of the variation"), Category("Parameters")> Public Property startChainage As Double
    <Browsable(True), BELVETECDisplayName("End chainage"), BELVETECDescription("End chainage of the variation"), Category("Parameters")> Public Property endChainage As Double
    <Browsable(True), BELVETECDisplayName("Left code"), BELVETECDescription("Delete all codes outside this code"), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGCodeList))> Public Property leftCode As String
    <Browsable(True), BELVETECDisplayName("Right code"), BELVETECDescription("Delete all codes outside this code"), Category("Parameters"), TypeConverterAttribute(GetType(AJEBPGCodeList))> Public Property rightCode As String

    ''' <summary>
    ''' These are carried as trimmed text from create to prepare and are never shown in the grid.
    ''' </summary>
    Private chk010CreateChainageatStart_x5, chk010CreateChainageatEnd_x6 As String
    Private _editNumber As Integer

    ''' <summary>
    ''' Field 0 is the ID and fields 1 to 7 hold the values in the order prepare writes them, so a
    ''' record with fewer than eight fields raises IndexOutOfRangeException. The locals shadow the
    ''' same-named properties, which is why the assignments below use Me.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim str As Double
        Dim endChainage As Double
        Dim leftCode As String
        Dim rightCode As String


        Dim SVals() As String

        SVals = Split(param, zdat.cSep)
        str = myVal(SVals(1))
        endChainage = myVal(SVals(2))
        leftCode = SVals(3)
        rightCode = SVals(4)
        chk010CreateChainageatStart_x5 = Trim(SVals(5))
        chk010CreateChainageatEnd_x6 = Trim(SVals(6))
        ' Val reads the leading number of the text and returns 0 for non-numeric text, and the
        ' result is converted to Integer on assignment.
        _editNumber = Val(SVals(7))

        Me.startChainage = str
        Me.endChainage = endChainage
        Me.leftCode = leftCode
        Me.rightCode = rightCode


    End Sub

    ''' <summary>
    ''' Every field, including the last, is followed by the separator, so splitting the result in
    ''' create yields one extra empty trailing element, which is ignored. Chainages are formatted by
    ''' writeDoubleToTextBox with width 10 and 3 decimals.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare

        Dim str As String = fID & zdat.cSep
        str = str & writeDoubleToTextBox(Me.startChainage, 10, 3) & zdat.cSep
        str = str & writeDoubleToTextBox(Me.endChainage, 10, 3) & zdat.cSep
        str = str & Me.leftCode & zdat.cSep
        str = str & Me.rightCode & zdat.cSep
        str = str & Me.chk010CreateChainageatStart_x5 & zdat.cSep
        str = str & Me.chk010CreateChainageatEnd_x6 & zdat.cSep
        str = str & Me._editNumber.ToString & zdat.cSep

        Me._dataString = str


    End Sub


End Class
