' Holds the settings for one variation that linearly changes an existing code's width and slope
' between two chainages, and converts them to and from a separator-delimited record. The
' two-argument constructor hands the record to create, which fills the grid properties plus four
' opaque flag strings and an edit number. prepare writes those back in the same 15-field order
' into dataString. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text
Imports System.ComponentModel

Public Class AJEBvarVarySection
    Implements IAJEBDesignData

#Region "Constructors"
    Sub New()
        ' A parameterless instance keeps index -1, dataString Nothing, and both set/increment
        ' choices at setValue until edited.
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varLinearlyVary
    End Sub
    Sub New(params As String, index As Integer)
        _type = BELVETECDesignDataEnums.BELVETECDesignData.varLinearlyVary
        _index = index
        ' The record must split into at least 15 fields, or create throws on indexing.
        create(params)
    End Sub
#End Region


    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String

    Private _index As Integer = -1

    ''' <summary>
    ''' Default used only when no record was parsed. create replaces it with field 0.
    ''' </summary>
    Public fID As String = "VARY LEG"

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

    <TypeConverter(GetType(torriRia.AJEBPGCodeList))>
    <Browsable(True)>
    <BELVETECDisplayName("Code")>
    <Category("Parameters")>
    <BELVETECDescription("Code to edit")>
    Public Property code As String

    <Browsable(True)>
    <BELVETECDisplayName("Set/increment")>
    <Category("Parameters")>
    <BELVETECDescription("Specify whether a new width is set or incremented from the current offset")>
    Public Property widthVariationIs As BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement = BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement.setValue

    <Browsable(True)>
    <BELVETECDisplayName("Start width")>
    <Category("Parameters")>
    <BELVETECDescription("Specify the new or incremented width at the start chainage")>
    Public Property startWidth As Double

    <Browsable(True)>
    <BELVETECDisplayName("End width")>
    <Category("Parameters")>
    <BELVETECDescription("Specify the new or incremented width at the end chainage")>
    Public Property endWidth As Double

    <Browsable(True)>
    <BELVETECDisplayName("Set/increment")>
    <Category("Parameters")>
    <BELVETECDescription("Specify whether a new slope is set or incremented from the current slope")>
    Public Property slopeVariationIs As BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement = BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement.setValue

    <Browsable(True)>
    <BELVETECDisplayName("Start slope/vertical")>
    <Category("Parameters")>
    <BELVETECDescription("Specify the new or incremented slope at the start chainage")>
    Public Property startSlope As Double

    <Browsable(True)>
    <BELVETECDisplayName("End slope/vertical")>
    <Category("Parameters")>
    <BELVETECDescription("Specify the new or incremented slope at the end chainage")>
    Public Property endSlope As Double


    ''' <summary>
    ''' The cast throws InvalidCastException for any other type. Only the nine grid properties are
    ''' copied; fID, index, the flag strings and the edit number keep this instance's values, and
    ''' dataString is unchanged until prepare.
    ''' </summary>
    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        Dim obj As AJEBvarVarySection = CType(objCopy, AJEBvarVarySection)
        Me.startChainage = obj.startChainage
        Me.endChainage = obj.endChainage
        Me.code = obj.code
        Me.widthVariationIs = obj.widthVariationIs
        Me.startWidth = obj.startWidth
        Me.endWidth = obj.endWidth
        Me.slopeVariationIs = obj.slopeVariationIs
        Me.startSlope = obj.startSlope
        Me.endSlope = obj.endSlope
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
    ''' Read from fields 10–13, trimmed, and written back verbatim by prepare. They default to "0".
    ''' </summary>
    Private chk003AdjustStartChainage_x10 As String = "0"
    Private chk003AdjustEndChainage_x11 As String = "0"
    Private chk003CreateChainageatStart_x12 As String = "0"
    Private chk003CreateChainageatEnd_x13 As String = "0"
    Private _editNumber As Integer

    Private Sub create(param As String) Implements IAJEBDesignData.create
        Dim values() As String
        ' Field layout is identifier, code, start and end chainage, width mode, start and end
        ' width, slope mode, start and end slope, four flags, edit number. A string from prepare
        ' splits into 16 elements, the last being empty.
        values = Strings.Split(param, zdat.cSep, , CompareMethod.Text)
        Me.fID = values(0)
        Dim tempCode As String = values(1)
        Dim tempStartChainage As Double = myVal(values(2))
        Dim tempEndChainage As Double = myVal(values(3))
        Dim tempWidthVariationIs As String = values(4)
        Dim tempStartWidth As Double = myVal(values(5))
        Dim tempEndWidth As Double = myVal(values(6))
        Dim tempSlopeVariationIs As String = values(7)
        Dim tempStartSlope As Double = myVal(values(8))
        Dim tempEndSlope As Double = myVal(values(9))
        chk003AdjustStartChainage_x10 = Trim(values(10))
        chk003AdjustEndChainage_x11 = Trim(values(11))
        chk003CreateChainageatStart_x12 = Trim(values(12))
        chk003CreateChainageatEnd_x13 = Trim(values(13))
        ' Val gives 0 for text that does not start with a number.
        _editNumber = Val(values(14))


        Me.code = tempCode
        Me.startChainage = tempStartChainage
        Me.endChainage = tempEndChainage
        ' Only ts(114).U, ignoring case, means set. Any other text, including the ts(115).U
        ' written for increment or an empty field, becomes increment.
        If tempWidthVariationIs = ts(114).U Then
            Me.widthVariationIs = BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement.setValue
        Else
            Me.widthVariationIs = BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement.incrementValue
        End If
        Me.startWidth = tempStartWidth
        Me.endWidth = tempEndWidth
        If tempSlopeVariationIs = ts(114).U Then
            Me.slopeVariationIs = BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement.setValue
        Else
            Me.slopeVariationIs = BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement.incrementValue
        End If
        Me.startSlope = tempStartSlope
        Me.endSlope = tempEndSlope

        ' Clamps values under -1000 to 0, for example -2000 becomes 0 while -1000 stays. Chainages
        ' pass through unclamped.
        If startWidth < -1000 Then startWidth = 0
        If endWidth < -1000 Then endWidth = 0
        If startSlope < -1000 Then startSlope = 0
        If endSlope < -1000 Then endSlope = 0
    End Sub

    ''' <summary>
    ''' Builds the record in the same field order create parses and stores it in _dataString. Call
    ''' it after edits before dataString is read.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare
        Dim tempString As String
        tempString = fID & zdat.cSep
        tempString = tempString & code & zdat.cSep
        ' Unlike the insert variation, numbers are formatted by myUtility.fPbFormat with 10 and 3
        ' and then trimmed, so padding from the formatter does not enter the record.
        tempString = tempString & Trim(myUtility.fPbFormat(startChainage, 10, 3)) & zdat.cSep
        tempString = tempString & Trim(myUtility.fPbFormat(endChainage, 10, 3)) & zdat.cSep
        ' Both mode fields use the same pair, ts(114).U for set and ts(115).U for increment,
        ' matching the single test create applies to each.
        If Me.widthVariationIs = BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement.setValue Then
            tempString = tempString & ts(114).U & zdat.cSep
        Else
            tempString = tempString & ts(115).U & zdat.cSep
        End If
        tempString = tempString & Trim(myUtility.fPbFormat(startWidth, 10, 3)) & zdat.cSep
        tempString = tempString & Trim(myUtility.fPbFormat(endWidth, 10, 3)) & zdat.cSep
        If Me.slopeVariationIs = BELVETECDesignDataEnums.BELVETECCodeSetOrIncrement.setValue Then
            tempString = tempString & ts(114).U & zdat.cSep
        Else
            tempString = tempString & ts(115).U & zdat.cSep
        End If
        tempString = tempString & Trim(myUtility.fPbFormat(startSlope, 10, 3)) & zdat.cSep
        tempString = tempString & Trim(myUtility.fPbFormat(endSlope, 10, 3)) & zdat.cSep

        ' Flags and edit number are echoed from the last parse. Each field, including the last,
        ' ends with the separator.
        tempString = tempString & chk003AdjustStartChainage_x10 & zdat.cSep
        tempString = tempString & chk003AdjustEndChainage_x11 & zdat.cSep
        tempString = tempString & chk003CreateChainageatStart_x12 & zdat.cSep
        tempString = tempString & chk003CreateChainageatEnd_x13 & zdat.cSep
        tempString = tempString & _editNumber.ToString & zdat.cSep

        _dataString = tempString
    End Sub


End Class
