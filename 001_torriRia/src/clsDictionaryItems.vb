' Declares three drawing-dictionary record types. Each is a clsDictionaryDraw built for the
' objectplanLabels17 category, and they differ by the object type code they write: 3049, 3054 or
' 3058. Their Integer properties are views over base-class fields, converting to and from the text
' those fields hold. The object type can be set only while the stored value reads as 0, so the
' first code written stays fixed.
Partial Public Class clsDictDATfrmRandomLabelsOBJECTCSD3049
    Inherits clsDictionaryDraw

    Public Property xxxObjectType4 As Integer
        Get
            Return _planObjectType4.text
        End Get
        Set(value As Integer)
            ' Val of empty or non-numeric text is 0, so a new record accepts the first value; once
            ' 3049 is stored, a later set to 5 leaves 3049 in place.
            If Val(_planObjectType4.text) = 0 Then _planObjectType4.text = value
        End Set
    End Property

    Public Property xxxObjectPlanListID8 As Integer
        Get
            Return _ObjectPlanListID8.text
        End Get
        Set(value As Integer)
            _ObjectPlanListID8.text = value
        End Set
    End Property
    Public Property xxxPlotStyleID12 As Integer
        Get
            ' The style number is kept directly in the base field labelStyleID12, with no text
            ' conversion.
            Return labelStyleID12
        End Get
        Set(value As Integer)
            labelStyleID12 = value
        End Set
    End Property
    Public Property xxxPointNumber21 As Integer
        Get
            Return _randomLabelItemNumber21.text
        End Get
        Set(value As Integer)
            _randomLabelItemNumber21.text = value
        End Set
    End Property


    ''' <summary>
    ''' Fills a complete label record, writing the type code first and then the point, bucket and
    ''' style numbers.
    ''' </summary>
    Public Sub New(ByVal bucketID As Integer, ByVal pointNum As Integer, ByVal styleNum As Integer)
        MyBase.New(modEnums.DictionaryDraw.objectplanLabels17)
        xxxObjectType4 = 3049
        xxxPointNumber21 = pointNum
        xxxObjectPlanListID8 = bucketID
        xxxPlotStyleID12 = styleNum
    End Sub

    ''' <summary>
    ''' The parameterless form leaves the type unset, so the first later assignment to
    ''' xxxObjectType4 takes effect.
    ''' </summary>
    Public Sub New()
        MyBase.New(modEnums.DictionaryDraw.objectplanLabels17)
    End Sub


End Class
Partial Public Class clsDictDATfrmObjectSlopes3054
    Inherits clsDictionaryDraw

    Public Property xxxObjectType4 As Integer
        Get
            Return _planObjectType4.text
        End Get
        Set(value As Integer)
            If Val(_planObjectType4.text) = 0 Then _planObjectType4.text = value
        End Set
    End Property

    Public Property xxxObjectPlanListID8 As Integer
        Get
            Return _ObjectPlanListID8.text
        End Get
        Set(value As Integer)
            _ObjectPlanListID8.text = value
        End Set
    End Property
    Public Property xxxPlotStyleID12 As Integer
        Get
            Return labelStyleID12
        End Get
        Set(value As Integer)
            labelStyleID12 = value
        End Set
    End Property
    Public Property xxxPointNumber21 As Integer
        Get
            Return _randomLabelItemNumber21.text
        End Get
        Set(value As Integer)
            _randomLabelItemNumber21.text = value
        End Set
    End Property


    Public Sub New()
        MyBase.New(modEnums.DictionaryDraw.objectplanLabels17)
        ' Unlike the 3049 class, this parameterless constructor fixes the type code at once, so
        ' later type assignments are ignored.
        xxxObjectType4 = 3054

    End Sub


End Class
Partial Public Class clsDictDATfrmRandomOffsetsOBJECTCSD3058
    Inherits clsDictionaryDraw

    Public Property xxxObjectType4 As Integer
        Get
            Return _planObjectType4.text
        End Get
        Set(value As Integer)
            If Val(_planObjectType4.text) = 0 Then _planObjectType4.text = value
        End Set
    End Property

    Public Property xxxObjectPlanListID8 As Integer
        Get
            Return _ObjectPlanListID8.text
        End Get
        Set(value As Integer)
            _ObjectPlanListID8.text = value
        End Set
    End Property
    Public Property xxxPlotStyleID12 As Integer
        Get
            Return labelStyleID12
        End Get
        Set(value As Integer)
            labelStyleID12 = value
        End Set
    End Property
    Public Property xxxPointNumber21 As Integer
        Get
            Return _randomLabelItemNumber21.text
        End Get
        Set(value As Integer)
            _randomLabelItemNumber21.text = value
        End Set
    End Property


    Public Sub New()
        MyBase.New(modEnums.DictionaryDraw.objectplanLabels17)
        ' As in the 3054 class, the type code is fixed at construction.
        xxxObjectType4 = 3058

    End Sub


End Class
