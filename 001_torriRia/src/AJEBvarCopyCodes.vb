' Holds one copy-codes variation (a chainage range, a source string, a copy method and six pairs
' of edit and reference codes) and shows its parameters in a property grid through the attributes
' on its properties. The parameterized constructor passes a separator-delimited record to create,
' which reads the fields by position and copies them into the properties. prepare writes the same
' fields back in the same order into dataString. Two check strings and an edit number are not
' shown in the grid but are carried from create to prepare, so a load-save round trip keeps them.
' Option Compare Text makes the string equality tests in create case-insensitive.
Option Compare Text
Imports System.ComponentModel

Public Class AJEBvarCopyCodes
    Implements IAJEBDesignData
    ''' <summary>
    ''' Both constructors set this to varCopyCodes; the type property setter can change it
    ''' afterwards.
    ''' </summary>
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String
    ''' <summary>
    ''' Stays -1 until the parsing constructor or the index property gives the record a position.
    ''' </summary>
    Private _index As Integer = -1

    ''' <summary>
    ''' Written as field 0 by prepare; create skips field 0, so the identifier is never read back
    ''' into this field.
    ''' </summary>
    Public fID As String = "COPY LABEL"
    <Browsable(True), BELVETECDisplayName("Start chainage"), Category("Parameters"), BELVETECDescription("Start chainage of the variation")>
    Public Property startChainage As Double
    <Browsable(True), BELVETECDisplayName("End chainage"), Category("Parameters"), BELVETECDescription("End chainage of the variation")>
    Public Property endChainage As Double
    <Browsable(True), BELVETECDisplayName("String to copy from"), Category("Parameters"), BELVETECDescription("Select the string containing the codes to reference"), System.ComponentModel.TypeConverter(GetType(AJEBPGStringList))>
    Public Property stringToCopyFrom As String
    <Browsable(True), BELVETECDisplayName("Copy method"), Category("Parameters"), BELVETECDescription("Specify how the codes will be referenced")>
    Public Property method As BELVETECDesignDataEnums.BELVETECCopyCodeMethod

    ''' <summary>
    ''' Each codeN names the code to be edited and codeNFrom the code it is referenced from; the six
    ''' pairs occupy record fields 5 to 16 as consecutive edit/reference pairs.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 1 (edit code)"), Category("Parameters"), BELVETECDescription("Select code to be edited")>
    Public Property code1 As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 1 (reference code)"), Category("Parameters"), BELVETECDescription("Select code to reference")>
    Public Property code1From As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 2 (edit code)"), Category("Parameters"), BELVETECDescription("Select code to be edited")>
    Public Property code2 As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 2 (reference code)"), Category("Parameters"), BELVETECDescription("Select code to reference")>
    Public Property code2From As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 3 (edit code)"), Category("Parameters"), BELVETECDescription("Select code to be edited")>
    Public Property code3 As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 3 (reference code)"), Category("Parameters"), BELVETECDescription("Select code to reference")>
    Public Property code3From As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 4 (edit code)"), Category("Parameters"), BELVETECDescription("Select code to be edited")>
    Public Property code4 As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 4 (reference code)"), Category("Parameters"), BELVETECDescription("Select code to reference")>
    Public Property code4From As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 5 (edit code)"), Category("Parameters"), BELVETECDescription("Select code to be edited")>
    Public Property code5 As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 5 (reference code)"), Category("Parameters"), BELVETECDescription("Select code to reference")>
    Public Property code5From As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 6 (edit code)"), Category("Parameters"), BELVETECDescription("Select code to be edited")>
    Public Property code6 As String

    <System.ComponentModel.TypeConverter(GetType(AJEBPGCodeList)), Browsable(True), BELVETECDisplayName("Code 6 (reference code)"), Category("Parameters"), BELVETECDescription("Select code to reference")>
    Public Property code6From As String



    ''' <summary>
    ''' Not browsable and never changed after create, so prepare writes fields 17 and 18 back
    ''' exactly as read, minus surrounding spaces removed by Trim.
    ''' </summary>
    Dim chk013CreateChainageatStart_x17 As String
    Dim chk013CreateChainageatEnd_x18 As String
    ''' <summary>
    ''' Field 19 of the record; Val reads only a leading number, so a non-numeric field gives 0, and
    ''' CInt rounds, e.g. "3.6" becomes 4.
    ''' </summary>
    Dim _editNumber As Integer



    ''' <summary>
    ''' Blank instance for a new variation; _index stays -1 and dataString stays Nothing until
    ''' prepare runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varCopyCodes
    End Sub


    ''' <summary>
    ''' params must follow the field layout that prepare produces, because create reads fields
    ''' purely by position.
    ''' </summary>
    Public Sub New(params As String, ByVal index As Integer)
        MyBase.New()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varCopyCodes
        _index = index
        create(params)
    End Sub

    ''' <summary>
    ''' DirectCast throws InvalidCastException for any other type. Only the sixteen parameter
    ''' properties are copied; index, type, the two check strings and the edit number keep this
    ''' instance's own values.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        With DirectCast(objCopy, AJEBvarCopyCodes)
            Me.startChainage = .startChainage
            Me.endChainage = .endChainage
            Me.stringToCopyFrom = .stringToCopyFrom
            Me.method = .method
            Me.code1 = .code1
            Me.code1From = .code1From
            Me.code2 = .code2
            Me.code2From = .code2From
            Me.code3 = .code3
            Me.code3From = .code3From
            Me.code4 = .code4
            Me.code4From = .code4From
            Me.code5 = .code5
            Me.code5From = .code5From
            Me.code6 = .code6
            Me.code6From = .code6From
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
    ''' Field 0 holds the identifier and is ignored. Fields 1 to 19 are indexed directly, so a
    ''' record that splits into fewer than 20 parts throws IndexOutOfRangeException. A record made
    ''' by prepare splits into 21, the last one empty, because of the trailing separator.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim dum() As String = Split(param, zDat.cSep)
        ' These locals shadow the properties of the same names, so the parsed values reach the
        ' object only in the Me assignments further down.
        Dim startChainage As Double = myVal(dum(1))
        Dim endChainage As Double = myVal(dum(2))
        Dim stringToCopyFrom As String = dum(3)
        Dim method As String = dum(4)
        Dim code1 As String = dum(5)
        Dim code1From As String = dum(6)
        Dim code2 As String = dum(7)
        Dim code2From As String = dum(8)
        Dim code3 As String = dum(9)
        Dim code3From As String = dum(10)
        Dim code4 As String = dum(11)
        Dim code4From As String = dum(12)
        Dim code5 As String = dum(13)
        Dim code5From As String = dum(14)
        Dim code6 As String = dum(15)
        Dim code6From As String = dum(16)
        chk013CreateChainageatStart_x17 = Trim(dum(17))
        chk013CreateChainageatEnd_x18 = Trim(dum(18))
        _editNumber = CInt(Val(dum(19)))

        Me.startChainage = startChainage
        Me.endChainage = endChainage
        Me.stringToCopyFrom = stringToCopyFrom
        ' Only a case-insensitive match with ts(117).U gives fullPosition; any other token,
        ' including an empty field, falls back to justLevel.
        If (method = ts(117).U) Then
            Me.method = BELVETECDesignDataEnums.BELVETECCopyCodeMethod.fullPosition
        Else
            Me.method = BELVETECDesignDataEnums.BELVETECCopyCodeMethod.justLevel
        End If

        Me.code1 = code1
        Me.code1From = code1From
        Me.code2 = code2
        Me.code2From = code2From
        Me.code3 = code3
        Me.code3From = code3From
        Me.code4 = code4
        Me.code4From = code4From
        Me.code5 = code5
        Me.code5From = code5From
        Me.code6 = code6
        Me.code6From = code6From

    End Sub

    ''' <summary>
    ''' Builds the record in the order create reads it, with every field followed by the separator,
    ''' and stores it in _dataString. It has to be called after properties change for dataString to
    ''' reflect the edits.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare
        Dim str As String = fID & zDat.cSep
        ' Chainages are formatted by writeDoubleToTextBox with arguments 10 and 3 and are read
        ' back through myVal in create.
        str &= writeDoubleToTextBox(startChainage, 10, 3) & zDat.cSep
        str &= writeDoubleToTextBox(endChainage, 10, 3) & zDat.cSep
        str &= stringToCopyFrom & zDat.cSep

        ' fullPosition writes ts(117).U, which create maps back to fullPosition. Every other
        ' method writes ts(118).U, which create reads as justLevel whenever it does not match
        ' ts(117).U.
        If (Me.method = BELVETECDesignDataEnums.BELVETECCopyCodeMethod.fullPosition) Then
            str &= (ts(117).U & zDat.cSep)
        Else
            str &= (ts(118).U & zDat.cSep)
        End If

        str &= code1 & zDat.cSep
        str &= code1From & zDat.cSep
        str &= code2 & zDat.cSep
        str &= code2From & zDat.cSep
        str &= code3 & zDat.cSep
        str &= code3From & zDat.cSep
        str &= code4 & zDat.cSep
        str &= code4From & zDat.cSep
        str &= code5 & zDat.cSep
        str &= code5From & zDat.cSep
        str &= code6 & zDat.cSep
        str &= code6From & zDat.cSep
        ' Hidden values go back to positions 17 to 19, the same positions create takes them from.
        str &= chk013CreateChainageatStart_x17 & zDat.cSep
        str &= chk013CreateChainageatEnd_x18 & zDat.cSep
        str &= _editNumber.ToString & zDat.cSep

        _dataString = str

    End Sub


End Class
