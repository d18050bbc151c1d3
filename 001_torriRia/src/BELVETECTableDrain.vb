' Holds one table-drain design record as public fields and converts it to and from a single string
' delimited by zdat.cSep. create splits the string, skips element 0 and reads elements 1 to 24
' into the fields in a fixed order, ending with an edit number. prepare writes fID first, then the
' same fields in the same order, each followed by a separator, and stores the result in
' dataString. Field positions are the only link between the text and the fields, so the two
' methods must keep the same order.
Option Compare Text

Public Class BELVETECTableDrain
    Implements IAJEBDesignData
    ''' <summary>
    ''' Written as element 0 by prepare; create never reads that element, so the tag is not checked
    ''' on load.
    ''' </summary>
    Public fID As String = "Dat17"
    ''' <summary>
    ''' Defaults to tableDrain, so a record built with the parameterless constructor still reports
    ''' this kind.
    ''' </summary>
    Private _type As BELVETECDesignDataEnums.BELVETECDesignData = BELVETECDesignDataEnums.BELVETECDesignData.tableDrain
    Private _dataString As String 'long string of drain data
    Private _index As Integer = -1 'index position in list of data

    Public Overloads Property type() As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get
        Set(ByVal value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property

    Public Overloads Property dataString() As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get
        Set(ByVal value As String)
            _dataString = value
        End Set
    End Property

    Public Overloads Property index() As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its default, and dataString stays Nothing until prepare runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' index is stored before create runs. A string with fewer than 25 elements makes create throw
    ''' IndexOutOfRangeException, and the constructor fails with it.
    ''' </summary>
    Public Sub New(ByVal params As String, ByVal index As Integer)
        Me._index = index
        create(params) 'extract data from long line of params
    End Sub

    Public txtD017StartChainage_x1 As Double
    Public txtD017EndChainage_x2 As Double
    Public txtS017StartLeftSection1Horizontal_x3 As Double
    Public txtS017StartLeftSection1Vertical_x4 As Double
    Public txtS017StartLeftSection2Horizontal_x5 As Double
    Public txtS017StartLeftSection2Vertical_x6 As Double
    Public cbo017LeftInsertionCondition_x7 As String
    Public txtS017DepthTolerance_x8 As Double
    Public txtS017StartRightSection1Horizontal_x9 As Double
    Public txtS017StartRightSection1Vertical_x10 As Double
    Public txtS017StartRightSection2Horizontal_x11 As Double
    Public txtS017StartRightSection2Vertical_x12 As Double
    Public cbo017RightInsertionCondition_x13 As String
    Public chk017ConstantWidth_x14 As String
    Public txtS017EndLeftSection1Horizontal_x15 As Double
    Public txtS017EndLeftSection1Vertical_x16 As Double
    Public txtS017EndLeftSection2Horizontal_x17 As Double
    Public txtS017EndLeftSection2Vertical_x18 As Double
    Public txtS017EndRightSection1Horizontal_x19 As Double
    Public txtS017EndRightSection1Vertical_x20 As Double
    Public txtS017EndRightSection2Horizontal_x21 As Double
    Public txtS017EndRightSection2Vertical_x22 As Double
    Public cbo017PlotFlagsOn_x23 As String
    Private hasData As Boolean


    ''' <summary>
    ''' Read from element 24 by create and written last by prepare, so it round-trips unchanged;
    ''' nothing else here exposes it.
    ''' </summary>
    Private _editNumber As Integer

    Public Sub create(ByVal param As String) Implements IAJEBDesignData.create
        ' Element positions match the _xN suffix on each field, so pr(7) goes to the _x7 field.
        ' Inserting a field means shifting every later index here and in prepare alike.
        Dim pr() As String = Split(param, zdat.cSep)
        Me.txtD017StartChainage_x1 = myVal(pr(1))
        Me.txtD017EndChainage_x2 = myVal(pr(2))
        Me.txtS017StartLeftSection1Horizontal_x3 = myVal(pr(3))
        Me.txtS017StartLeftSection1Vertical_x4 = myVal(pr(4))
        Me.txtS017StartLeftSection2Horizontal_x5 = myVal(pr(5))
        Me.txtS017StartLeftSection2Vertical_x6 = myVal(pr(6))
        ' The text fields at 7, 13, 14 and 23 are copied as-is; every other field goes through
        ' myVal.
        Me.cbo017LeftInsertionCondition_x7 = pr(7)
        Me.txtS017DepthTolerance_x8 = myVal(pr(8))
        Me.txtS017StartRightSection1Horizontal_x9 = myVal(pr(9))
        Me.txtS017StartRightSection1Vertical_x10 = myVal(pr(10))
        Me.txtS017StartRightSection2Horizontal_x11 = myVal(pr(11))
        Me.txtS017StartRightSection2Vertical_x12 = myVal(pr(12))
        Me.cbo017RightInsertionCondition_x13 = pr(13)
        Me.chk017ConstantWidth_x14 = pr(14)
        Me.txtS017EndLeftSection1Horizontal_x15 = myVal(pr(15))
        Me.txtS017EndLeftSection1Vertical_x16 = myVal(pr(16))
        Me.txtS017EndLeftSection2Horizontal_x17 = myVal(pr(17))
        Me.txtS017EndLeftSection2Vertical_x18 = myVal(pr(18))
        Me.txtS017EndRightSection1Horizontal_x19 = myVal(pr(19))
        Me.txtS017EndRightSection1Vertical_x20 = myVal(pr(20))
        Me.txtS017EndRightSection2Horizontal_x21 = myVal(pr(21))
        Me.txtS017EndRightSection2Vertical_x22 = myVal(pr(22))
        Me.cbo017PlotFlagsOn_x23 = pr(23)

        ' Element 24 holds the edit number, which follows the 23 numbered fields.
        Me._editNumber = myVal(pr(24))
    End Sub

    Public Sub prepare() Implements IAJEBDesignData.prepare
        'assume that all participating variables are declared holding the relevant information
        Dim paramString As String = Me.fID & zdat.cSep
            paramString &= Me.txtD017StartChainage_x1 & zdat.cSep
            paramString &= Me.txtD017EndChainage_x2 & zdat.cSep
            paramString &= Me.txtS017StartLeftSection1Horizontal_x3 & zdat.cSep
            paramString &= Me.txtS017StartLeftSection1Vertical_x4 & zdat.cSep
            paramString &= Me.txtS017StartLeftSection2Horizontal_x5 & zdat.cSep
            paramString &= Me.txtS017StartLeftSection2Vertical_x6 & zdat.cSep
            paramString &= Me.cbo017LeftInsertionCondition_x7 & zdat.cSep
            paramString &= Me.txtS017DepthTolerance_x8 & zdat.cSep
            paramString &= Me.txtS017StartRightSection1Horizontal_x9 & zdat.cSep
            paramString &= Me.txtS017StartRightSection1Vertical_x10 & zdat.cSep
            paramString &= Me.txtS017StartRightSection2Horizontal_x11 & zdat.cSep
            paramString &= Me.txtS017StartRightSection2Vertical_x12 & zdat.cSep
            paramString &= Me.cbo017RightInsertionCondition_x13 & zdat.cSep
            paramString &= Me.chk017ConstantWidth_x14 & zdat.cSep
            paramString &= Me.txtS017EndLeftSection1Horizontal_x15 & zdat.cSep
            paramString &= Me.txtS017EndLeftSection1Vertical_x16 & zdat.cSep
            paramString &= Me.txtS017EndLeftSection2Horizontal_x17 & zdat.cSep
            paramString &= Me.txtS017EndLeftSection2Vertical_x18 & zdat.cSep
            paramString &= Me.txtS017EndRightSection1Horizontal_x19 & zdat.cSep
            paramString &= Me.txtS017EndRightSection1Vertical_x20 & zdat.cSep
            paramString &= Me.txtS017EndRightSection2Horizontal_x21 & zdat.cSep
            paramString &= Me.txtS017EndRightSection2Vertical_x22 & zdat.cSep
            paramString &= Me.cbo017PlotFlagsOn_x23 & zdat.cSep
        paramString &= Me._editNumber & zdat.cSep
        'end of paramstring

        Me._dataString = paramString
    End Sub

    Public Sub copy(value As Object) Implements IAJEBDesignData.copy
    End Sub
End Class
