' Converts one conditional-delete variation between a delimited text record and typed,
' property-grid-editable fields. The parameterised constructor calls create, which splits the
' record on modPublics.zdat.cSep and fills the properties. prepare rebuilds the record in the same
' field order and stores it in dataString, so create followed by prepare gives back an equivalent
' record. Option Compare Text makes every string equality test here case-insensitive, which
' includes matching condition and and/or text against the ts entries.
Option Compare Text

Imports TDAddIn
Imports System.ComponentModel.Design
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports csdControls


Public Class AJEBvarConditionalDelete
    Implements IAJEBDesignData

    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String
    ''' <summary>
    ''' Stays -1 unless the parameterised constructor or the index setter assigns a position.
    ''' </summary>
    Private _index As Integer = -1
    ''' <summary>
    ''' prepare writes this identifier as field 0 of the record, and create skips that field when
    ''' reading.
    ''' </summary>
    Public fID As String = "CONDITIONAL DELETE"

    <Browsable(True), BELVETECDisplayName("Start chainage"), Category("Parameters"), BELVETECDescription("Start chainage of the variation")>
    Public Property startChainage As Double

    <Browsable(True), BELVETECDisplayName("End chainage"), Category("Parameters"), BELVETECDescription("End chainage of the variation")>
    Public Property endChainage As Double

    <Browsable(True), BELVETECDisplayName("Trigger code"), Category("Parameters"), BELVETECDescription("This code must exist in order for the variation to be computed"), TypeConverter(GetType(AJEBPGCodeList))>
    Public Property triggerCode As String

    <Browsable(True), BELVETECDisplayName("Delete if this code"), Category("Parameters"), BELVETECDescription("Code used for condition 1"), TypeConverter(GetType(AJEBPGCodeList))>
    Public Property deleteIfCode As String

    <Browsable(True), BELVETECDisplayName("Condition 1"), Category("Parameters"), BELVETECDescription("Condition for deletion of codes")>
    Public Property condition1 As BELVETECDesignDataEnums.BELVETECDeleteCondition

    <Browsable(True), BELVETECDisplayName("Value 1"), Category("Parameters"), BELVETECDescription("")>
    Public Property value1 As Double

    <Browsable(True), BELVETECDisplayName("And/or"), Category("Parameters"), BELVETECDescription("")>
    Public Property andOr As BELVETECDesignDataEnums.BELVETECAndOr

    <Browsable(True), BELVETECDisplayName("Delete if this code"), Category("Parameters"), BELVETECDescription("Code used for condition 2"), TypeConverter(GetType(AJEBPGCodeList))>
    Public Property code2 As String

    <Browsable(True), BELVETECDisplayName("Condition 2"), Category("Parameters"), BELVETECDescription("Condition for deletion of codes")>
    Public Property condition2 As BELVETECDesignDataEnums.BELVETECDeleteCondition

    <Browsable(True), BELVETECDisplayName("Value 2"), Category("Parameters"), BELVETECDescription("")>
    Public Property value2 As Double

    <Browsable(True), BELVETECDisplayName("Delete from code"), Category("Parameters"), BELVETECDescription("Specify the first code for the deletion range"), TypeConverter(GetType(AJEBPGCodeList))>
    Public Property deleteFromCode As String

    <Browsable(True), BELVETECDisplayName("Delete to code"), Category("Parameters"), BELVETECDescription("Specify the second code for the deletion range"), TypeConverter(GetType(AJEBPGCodeList))>
    Public Property deleteToCode As String

    ''' <summary>
    ''' This value has no public property; create reads it from field 13 and prepare writes it back
    ''' unchanged, so the number survives an edit.
    ''' </summary>
    Dim _editNumber As Integer

    ''' <summary>
    ''' Parameters keep their type defaults, and dataString stays Nothing until prepare runs.
    ''' </summary>
    Public Sub New()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varConditionalDelete
    End Sub

    ''' <summary>
    ''' params must be a record in the layout that prepare produces, with at least 14 fields after
    ''' splitting; fewer fields make create throw an index error.
    ''' </summary>
    Public Sub New(params As String, index As Integer)
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varConditionalDelete
        _index = index
        create(params)
    End Sub

    ''' <summary>
    ''' objCopy must be an AJEBvarConditionalDelete, because the assignment below converts it at run
    ''' time. Only the editable parameters are copied; index, type, dataString and the edit number
    ''' of this object are kept.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim obj As AJEBvarConditionalDelete
        obj = objCopy
        startChainage = obj.startChainage
        endChainage = obj.endChainage
        triggerCode = obj.triggerCode
        deleteIfCode = obj.deleteIfCode
        condition1 = obj.condition1
        value1 = obj.value1
        andOr = obj.andOr
        code2 = obj.code2
        condition2 = obj.condition2
        value2 = obj.value2
        deleteFromCode = obj.deleteFromCode
        deleteToCode = obj.deleteToCode
    End Sub

    Public Property index() As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get

        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Property type() As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get

        Set(ByVal value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property

    Public Property dataString() As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get

        Set(ByVal value As String)
            _dataString = value
        End Set
    End Property

    ''' <summary>
    ''' Reads fields 1 to 13 into locals first and only then assigns the properties, mapping
    ''' condition and and/or text onto enum values.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim p() As String

        'expected parameters
        Dim sc As Double
        Dim ec As Double
        Dim tc, dic As String
        Dim c1 As String
        Dim v1 As Double
        Dim andOr As String
        Dim c2 As String
        Dim cn2 As String
        Dim v2 As Double
        Dim dfc, dtc As String

        ' Field 0 holds fID, so the parameters start at index 1.
        p = Split(param, modPublics.zdat.cSep)

        sc = myVal(p(1))
        ec = myVal(p(2))
        tc = p(3)
        dic = p(4)
        c1 = p(5)
        v1 = myVal(p(6))
        andOr = p(7)
        c2 = p(8)
        cn2 = p(9)
        v2 = myVal(p(10))
        dfc = p(11)
        dtc = p(12)

        ' Val reads only the leading numeric part of the text, so "7abc" gives 7 and text with no
        ' leading number gives 0.
        _editNumber = CInt(Val(p(13)))

        startChainage = sc
        endChainage = ec
        triggerCode = tc
        deleteIfCode = dic

        ' Only the test whose ts entry matches has any effect. If no entry matches, condition1
        ' keeps its previous value, which is the enum default on a new object.
        If c1 = ts(146).U Then condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutGreaterThan
        If c1 = ts(147).U Then condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutLessThan
        If c1 = ts(128).U Then condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillGreaterThan
        If c1 = ts(135).U Then condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillLessThan
        If c1 = ts(92).U Then condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.always

        value1 = v1

        ' The local variable andOr hides the property of the same name, so Me. is needed to assign
        ' the property.
        If andOr = ts(145).U Then Me.andOr = BELVETECDesignDataEnums.BELVETECAndOr.noSecondPoint
        If andOr = ts(236).U Then Me.andOr = BELVETECDesignDataEnums.BELVETECAndOr._And
        If andOr = ts(237).U Then Me.andOr = BELVETECDesignDataEnums.BELVETECAndOr._Or

        code2 = c2

        ' Uses the same text-to-enum mapping as condition 1, applied to field 9.
        If cn2 = ts(146).U Then condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutGreaterThan
        If cn2 = ts(147).U Then condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutLessThan
        If cn2 = ts(128).U Then condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillGreaterThan
        If cn2 = ts(135).U Then condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillLessThan
        If cn2 = ts(92).U Then condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.always

        value2 = v2
        deleteFromCode = dfc
        deleteToCode = dtc
        ' Values below -1000 are reset to 0 and everything else is kept: -1500 becomes 0, while
        ' -1000 and -500 stay as they are.
        If value1 < -1000 Then value1 = 0
        If value2 < -1000 Then value2 = 0
    End Sub

    ''' <summary>
    ''' Writes the fields in the same order and with the same ts entries that create reads, so a
    ''' record written here loads back to the same property values.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare
        Dim s As String
        s = fID & modPublics.zdat.cSep

        s = s & writeDoubleToTextBox(startChainage, 10, 3) & modPublics.zdat.cSep
        s = s & writeDoubleToTextBox(endChainage, 10, 3) & modPublics.zdat.cSep
        s = s & triggerCode & modPublics.zdat.cSep
        s = s & deleteIfCode & modPublics.zdat.cSep
        If condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.always Then s = s & ts(92).U & modPublics.zdat.cSep
        If condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutGreaterThan Then s = s & ts(146).U & modPublics.zdat.cSep
        If condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutLessThan Then s = s & ts(147).U & modPublics.zdat.cSep
        If condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillGreaterThan Then s = s & ts(128).U & modPublics.zdat.cSep
        If condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillLessThan Then s = s & ts(135).U & modPublics.zdat.cSep
        s = s & writeDoubleToTextBox(value1, 10, 3) & modPublics.zdat.cSep
        If andOr = BELVETECDesignDataEnums.BELVETECAndOr.noSecondPoint Then s = s & ts(145).U & modPublics.zdat.cSep
        If andOr = BELVETECDesignDataEnums.BELVETECAndOr._And Then s = s & ts(236).U & modPublics.zdat.cSep
        If andOr = BELVETECDesignDataEnums.BELVETECAndOr._Or Then s = s & ts(237).U & modPublics.zdat.cSep
        s = s & code2 & modPublics.zdat.cSep
        If condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.always Then s = s & ts(92).U & modPublics.zdat.cSep
        If condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutGreaterThan Then s = s & ts(146).U & modPublics.zdat.cSep
        If condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutLessThan Then s = s & ts(147).U & modPublics.zdat.cSep
        If condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillGreaterThan Then s = s & ts(128).U & modPublics.zdat.cSep
        If condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillLessThan Then s = s & ts(135).U & modPublics.zdat.cSep
        s = s & writeDoubleToTextBox(value2, 10, 3) & modPublics.zdat.cSep
        s = s & deleteFromCode & modPublics.zdat.cSep
        s = s & deleteToCode & modPublics.zdat.cSep
        ' The trailing separator gives Split one extra empty element when the record is read back;
        ' create never reads that element.
        s = s & _editNumber.ToString & modPublics.zdat.cSep
        _dataString = s
    End Sub
End Class
