' Defines keys for plan and plate label entries built on clsDictionaryDraw, each stamping a fixed
' object type: 2 for road VC labels, 6 for alignment labels, 3 for road code labels and 3049 for
' plate point labels. The full-key classes expose typed properties over the base class's text
' fields, and their object type setter writes only once. The one-road and ALL classes are partial
' keys whose bucketKeyMatching override compares just form id, object type, label id and, for
' one-road keys, road id, so one instance matches every entry sharing those fields. Option Compare
' Text makes the text comparisons ignore case.
Option Compare Text
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Windows.Forms
Imports System.Drawing
Public Class clsPlateLabelClasses


End Class
''' <summary>
''' Full key for a road VC label entry of kind planLabels16 with object type 2; the integer
''' properties store values in the base text fields and read them back through implicit conversion.
''' </summary>
Public Class clsDictDataRoadVCLabel2
    Inherits clsDictionaryDraw

#Region "here shouldn't use db entries"

#Region "1plan object type"
    Public Overloads Property xxxObjectType4() As Integer
        Get
            xxxObjectType4 = Me._planObjectType4.text
        End Get
        Set(ByVal Value As Integer)
            ' Write-once: once the stored type reads as non-zero under Val, later sets are
            ' ignored, so the constructor's type cannot be replaced.
            If Val(Me._planObjectType4.text) <> 0 Then Exit Property
            Me._planObjectType4.text = Value
        End Set
    End Property
#End Region

#Region "4formid objectplanlistid"
    Public Overloads Property xxxObjectPlanListID8() As Integer
        Get
            xxxObjectPlanListID8 = Me._ObjectPlanListID8.text
        End Get
        Set(ByVal Value As Integer)
            Me._ObjectPlanListID8.text = Value
        End Set
    End Property
#End Region

#Region "109plotstyleid"
    ''' <summary>
    ''' Plot style lives in the base labelStyleID12 field rather than a text field.
    ''' </summary>
    Public Overloads Property xxxPlotStyleID12() As Integer
        Get
            xxxPlotStyleID12 = Me.labelStyleID12
        End Get
        Set(ByVal Value As Integer)
            Me.labelStyleID12 = Value
        End Set
    End Property
#End Region

    
#Region "122 roadid"
    Public Overloads Property xxxRoadID7() As Integer
        Get
            xxxRoadID7 = Me._RoadID7.text
        End Get
        Set(ByVal Value As Integer)
            Me._RoadID7.text = Value
        End Set
    End Property
#End Region

#Region "108vcIdnumber"
    Public Overloads Property xxxVCIDNumber17() As Integer
        Get
            xxxVCIDNumber17 = Me._vcIdNumber17.text
        End Get
        Set(ByVal Value As Integer)
            Me._vcIdNumber17.text = Value
        End Set
    End Property
#End Region



#Region "110vcentity type"
    Public Overloads Property xxxVCEntityType18() As Integer
        Get
            xxxVCEntityType18 = Me._vcENtityType18.text
        End Get
        Set(ByVal Value As Integer)
            Me._vcENtityType18.text = Value
        End Set
    End Property
#End Region


#End Region

    
    Public Sub New()
        MyBase.New(modEnums.DictionaryDraw.planLabels16)
        ' Type 2 goes through the write-once setter while the field is still unset, fixing it for
        ' the object's life.
        Me.xxxObjectType4 = 2
        clsACW.addvpentries(Nothing, Me)
    End Sub
End Class
''' <summary>
''' Partial key for all VC labels of one road on one form: type 2 with form and road ids, other
''' fields left unset.
''' </summary>
Public Class clsRoadVCLabelDeleteONERoad2
    Inherits clsDictionaryDraw
    Public Sub New(objectClass As modEnums.DictionaryDraw, formID As Integer, roadID As Integer)
        MyBase.new(objectClass)
        Me._planObjectType4.text = 2
        Me._ObjectPlanListID8.text = formID
        Me._RoadID7.text = roadID
        clsACW.addvpentries(Nothing, Me)

    End Sub
    ''' <summary>
    ''' Compares form id, object type, road id and label id, returning False on the first
    ''' difference; all other fields of the searched key are ignored, so any entry on the same form
    ''' and road with the same label id matches.
    ''' </summary>
    Public Overrides Function bucketKeyMatching(bucketKey As clsDictionaryDraw) As Boolean
        Dim search As clsDictionaryDraw = bucketKey



        If Me._ObjectPlanListID8.text <> search._ObjectPlanListID8.text Then
            bucketKeyMatching = False
            Exit Function
        End If
        If Me._planObjectType4.text <> search._planObjectType4.text Then
            bucketKeyMatching = False
            Exit Function
        End If

        If Me._RoadID7.text <> search._RoadID7.text Then
            bucketKeyMatching = False
            Exit Function
        End If

        If Me.labelID1 <> search.labelID1 Then
            bucketKeyMatching = False
            Exit Function
        End If

        search = Nothing
        bucketKeyMatching = True
    End Function
End Class

''' <summary>
''' Like the one-road key but without a road id, so it matches entries of any road on the form.
''' </summary>
Public Class clsRoadVCLabelDeleteALL2
    Inherits clsDictionaryDraw

    Public Sub New(objectClass As modEnums.DictionaryDraw, formID As Integer)
        MyBase.new(objectClass)

        Me._planObjectType4.text = 2
        Me._ObjectPlanListID8.text = formID
        clsACW.addvpentries(Nothing, Me)
    End Sub


    ''' <summary>
    ''' Road id is not compared, e.g. type 2 keys for roads 4 and 9 on form 12 both match when their
    ''' label ids agree.
    ''' </summary>
    Public Overrides Function bucketKeyMatching(bucketKey As clsDictionaryDraw) As Boolean
        Dim search As clsDictionaryDraw = bucketKey

        If Me._ObjectPlanListID8.text <> search._ObjectPlanListID8.text Then
            bucketKeyMatching = False
            Exit Function
        End If
        If Me._planObjectType4.text <> search._planObjectType4.text Then
            bucketKeyMatching = False
            Exit Function
        End If
        If Me.labelID1 <> search.labelID1 Then
            bucketKeyMatching = False
            Exit Function
        End If
        search = Nothing
        bucketKeyMatching = True
    End Function
End Class

''' <summary>
''' Full key for an alignment label, type 6; the one-road alignment key stores its alignment id in
''' the same road id field.
''' </summary>
Public Class clsDictDataAlignmentLabel6
    Inherits clsDictionaryDraw

#Region "here shouldn't use db entries"

#Region "1plan object type"
    Public Overloads Property xxxObjectType4() As Integer
        Get
            xxxObjectType4 = Me._planObjectType4.text
        End Get
        Set(ByVal Value As Integer)
            If Val(Me._planObjectType4.text) <> 0 Then Exit Property
            Me._planObjectType4.text = Value
        End Set
    End Property
#End Region

#Region "4formid objectplanlistid"
    Public Overloads Property xxxObjectPlanListID8() As Integer
        Get
            xxxObjectPlanListID8 = Me._ObjectPlanListID8.text
        End Get
        Set(ByVal Value As Integer)
            Me._ObjectPlanListID8.text = Value
        End Set
    End Property
#End Region

#Region "109plotstyleid"
    Public Overloads Property xxxPlotStyleID12() As Integer
        Get
            xxxPlotStyleID12 = Me.labelStyleID12
        End Get
        Set(ByVal Value As Integer)
            Me.labelStyleID12 = Value
        End Set
    End Property
#End Region

    
#Region "122 roadid"
    Public Overloads Property xxxRoadID7() As Integer
        Get
            xxxRoadID7 = Me._RoadID7.text
        End Get
        Set(ByVal Value As Integer)
            Me._RoadID7.text = Value
        End Set
    End Property
#End Region

#Region "chain15 REMIND"
    ''' <summary>
    ''' Always returns Nothing; chainage and code are not exposed for alignment labels.
    ''' </summary>
    Public Overloads ReadOnly Property xxxRemindChainage15() As Object
        Get
            Return Nothing
        End Get
    End Property
#End Region

#Region "code16 remind"
    Public Overloads ReadOnly Property xxxRemindCode16() As Object
        Get
            Return Nothing
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Range id is kept in the base _drawingElement9 field.
    ''' </summary>
    Public Overloads Property xxxRangeID() As Integer
        Get
            xxxRangeID = Me._drawingElement9.text
        End Get
        Set(ByVal Value As Integer)
            Me._drawingElement9.text = Value
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New(modEnums.DictionaryDraw.planLabels16)
        Me.xxxObjectType4 = 6
        clsACW.addvpentries(Nothing, Me)
    End Sub
End Class
''' <summary>
''' Partial key for one alignment: alignID goes into the road id field, so matching on that field
''' selects a single alignment.
''' </summary>
Public Class clsDictDataAlignmentLabelOneRoad6
    Inherits clsDictionaryDraw


    Public Sub New(objectClass As modEnums.DictionaryDraw, formID As Integer, alignID As Integer)
        MyBase.New(objectClass)
        Me._planObjectType4.text = 6
        Me._ObjectPlanListID8.text = formID
        Me._RoadID7.text = alignID
        clsACW.addvpentries(Nothing, Me)
    End Sub
    ''' <summary>
    ''' Same four-field test as the road VC one-road key, differing only in the type 6 it is built
    ''' with.
    ''' </summary>
    Public Overrides Function bucketKeyMatching(bucketKey As clsDictionaryDraw) As Boolean
        Dim search As clsDictionaryDraw = bucketKey



        If Me._ObjectPlanListID8.text <> search._ObjectPlanListID8.text Then
            bucketKeyMatching = False
            Exit Function
        End If
        If Me._planObjectType4.text <> search._planObjectType4.text Then
            bucketKeyMatching = False
            Exit Function
        End If

        If Me._RoadID7.text <> search._RoadID7.text Then
            bucketKeyMatching = False
            Exit Function
        End If

        If Me.labelID1 <> search.labelID1 Then
            bucketKeyMatching = False
            Exit Function
        End If


        search = Nothing
        bucketKeyMatching = True
    End Function
End Class
''' <summary>
''' Form-wide alignment key; no road id is compared, so every alignment on the form matches.
''' </summary>
Public Class clsDictDataAlignmentLabelALL6
    Inherits clsDictionaryDraw


    Public Sub New(objectClass As modEnums.DictionaryDraw, formID As Integer)
        MyBase.New(objectClass)
        Me._planObjectType4.text = 6
        Me._ObjectPlanListID8.text = formID
        clsACW.addvpentries(Nothing, Me)
    End Sub
    Public Overrides Function bucketKeyMatching(bucketKey As clsDictionaryDraw) As Boolean
        Dim search As clsDictionaryDraw = bucketKey

        If Me._ObjectPlanListID8.text <> search._ObjectPlanListID8.text Then
            bucketKeyMatching = False
            Exit Function
        End If
        If Me._planObjectType4.text <> search._planObjectType4.text Then
            bucketKeyMatching = False
            Exit Function
        End If

        If Me.labelID1 <> search.labelID1 Then
            bucketKeyMatching = False
            Exit Function
        End If

        search = Nothing
        bucketKeyMatching = True
    End Function
End Class
''' <summary>
''' Full key for a road code label, type 3; unlike the other plan keys it also carries a chainage
''' and a code.
''' </summary>
Public Class clsDictDataRoadCodeLabel3
    Inherits clsDictionaryDraw

#Region "here shouldn't use db entries"

#Region "1plan object type"
    Public Overloads Property xxxObjectType4() As Integer
        Get
            xxxObjectType4 = Me._planObjectType4.text
        End Get
        Set(ByVal Value As Integer)
            If Val(Me._planObjectType4.text) <> 0 Then Exit Property
            Me._planObjectType4.text = Value
        End Set
    End Property
#End Region

#Region "4formid objectplanlistid"
    Public Overloads Property xxxObjectPlanListID8() As Integer
        Get
            xxxObjectPlanListID8 = Me._ObjectPlanListID8.text
        End Get
        Set(ByVal Value As Integer)
            Me._ObjectPlanListID8.text = Value
        End Set
    End Property
#End Region

#Region "109plotstyleid"
    Public Overloads Property xxxPlotStyleID12() As Integer
        Get
            xxxPlotStyleID12 = Me.labelStyleID12
        End Get
        Set(ByVal Value As Integer)
            Me.labelStyleID12 = Value
        End Set
    End Property
#End Region

    
#Region "122 roadid"
    Public Overloads Property xxxRoadID7() As Integer
        Get
            xxxRoadID7 = Me._RoadID7.text
        End Get
        Set(ByVal Value As Integer)
            Me._RoadID7.text = Value
        End Set
    End Property
#End Region

#Region "chain15"
    ''' <summary>
    ''' Write-only: the chainage goes to the base chainage15 field and is not read back here.
    ''' </summary>
    Public Overloads WriteOnly Property xxxRemindChainage15() As Double
        Set(ByVal Value As Double)
            Me.chainage15 = Value
        End Set
    End Property
#End Region

#End Region

#Region "code16"
    ''' <summary>
    ''' The code string is stored as given in the base _Code16 field.
    ''' </summary>
    Public Overloads Property xxxCODE16() As String
        Get
            xxxCODE16 = Me._Code16.text
        End Get
        Set(ByVal Value As String)
            Me._Code16.text = Value
        End Set
    End Property
#End Region


    Public Sub New()
        MyBase.New(modEnums.DictionaryDraw.planLabels16)
        Me.xxxObjectType4 = 3

        clsACW.addvpentries(Nothing, Me)
    End Sub
End Class
''' <summary>
''' One-road partial key for code labels, type 3, matched on form, type, road and label id.
''' </summary>
Public Class clsRoadCodeLabelsDeleteONERoad3
    Inherits clsDictionaryDraw

    Public Sub New(objectClass As modEnums.DictionaryDraw, formID As Integer, roadID As Integer)
        MyBase.new(objectClass)
        Me._planObjectType4.text = 3
        Me._ObjectPlanListID8.text = formID
        Me._RoadID7.text = roadID
        clsACW.addvpentries(Nothing, Me)

    End Sub
    Public Overrides Function bucketKeyMatching(bucketKey As clsDictionaryDraw) As Boolean
        Dim search As clsDictionaryDraw = bucketKey



        If Me._ObjectPlanListID8.text <> search._ObjectPlanListID8.text Then
            bucketKeyMatching = False
            Exit Function
        End If
        If Me._planObjectType4.text <> search._planObjectType4.text Then
            bucketKeyMatching = False
            Exit Function
        End If

        If Me._RoadID7.text <> search._RoadID7.text Then
            bucketKeyMatching = False
            Exit Function
        End If

        If Me.labelID1 <> search.labelID1 Then
            bucketKeyMatching = False
            Exit Function
        End If

        search = Nothing
        bucketKeyMatching = True
    End Function
End Class
''' <summary>
''' Form-wide partial key for code labels, type 3; road id is not compared.
''' </summary>
Public Class clsRoadCodeLabelsDeleteALL3
    Inherits clsDictionaryDraw

    Public Sub New(objectClass As modEnums.DictionaryDraw, formID As Integer)
        MyBase.new(objectClass)

        Me._planObjectType4.text = 3
        Me._ObjectPlanListID8.text = formID
        clsACW.addvpentries(Nothing, Me)
    End Sub

    Public Overrides Function bucketKeyMatching(bucketKey As clsDictionaryDraw) As Boolean
        Dim search As clsDictionaryDraw = bucketKey

        If Me._ObjectPlanListID8.text <> search._ObjectPlanListID8.text Then
            bucketKeyMatching = False
            Exit Function
        End If
        If Me._planObjectType4.text <> search._planObjectType4.text Then
            bucketKeyMatching = False
            Exit Function
        End If
        If Me.labelID1 <> search.labelID1 Then
            bucketKeyMatching = False
            Exit Function
        End If
        search = Nothing
        bucketKeyMatching = True
    End Function
End Class

''' <summary>
''' Key for a label on a plate point, kind objectPlateLabels18 and type 3049, identified by point
''' number text, plate id and plot style.
''' </summary>
Public Class clsPlateLabelPoints
    Inherits clsDictionaryDraw

#Region "here shouldn't use db entries"

#Region "1plan object type"
    Public Overloads Property plateXObjectType4() As Integer
        Get
            plateXObjectType4 = Me._planObjectType4.text
        End Get
        Set(ByVal Value As Integer)
            If Val(Me._planObjectType4.text) <> 0 Then Exit Property
            Me._planObjectType4.text = Value
        End Set
    End Property
#End Region

  
#Region "109plotstyleid"
    Public Overloads Property plateXPlotStyleID12() As Integer
        Get
            plateXPlotStyleID12 = Me.labelStyleID12
        End Get
        Set(ByVal Value As Integer)
            Me.labelStyleID12 = Value
        End Set
    End Property
#End Region


#Region "randomLabelItemNumber21"
    ''' <summary>
    ''' Point number is kept as a string, unlike the integer plate id.
    ''' </summary>
    Public Overloads Property plateXPointNumberString21() As String
        Get
            plateXPointNumberString21 = Me._randomLabelItemNumber21.text
        End Get
        Set(ByVal Value As String)
            Me._randomLabelItemNumber21.text = Value
        End Set
    End Property
#End Region

#Region "plateid"
    Public Property plateXPlateNumber() As Integer
        Get
            plateXPlateNumber = Me._PLATEID23.text
        End Get
        Set(ByVal value As Integer)
            Me._PLATEID23.text = value
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Unlike the plan label keys, addvpentries runs before the fields are filled; type 3049 still
    ''' goes through the write-once setter.
    ''' </summary>
    Public Sub New(pointNum As String, styleNum As Integer, plateID As Integer)
        MyBase.New(modEnums.DictionaryDraw.objectPlateLabels18)
        clsACW.addvpentries(Nothing, Me)

        Me.plateXObjectType4 = 3049
        Me.plateXPointNumberString21 = pointNum
        Me.plateXPlateNumber = plateID
        Me.plateXPlotStyleID12 = styleNum
    End Sub

    ''' <summary>
    ''' Leaves the object type unset, so a later plateXObjectType4 assignment can still fix it.
    ''' </summary>
    Public Sub New()
        MyBase.New(modEnums.DictionaryDraw.objectPlateLabels18)
        clsACW.addvpentries(Nothing, Me)

    End Sub
End Class
