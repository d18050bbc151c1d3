' Holds one grid row of a road-plot entry (a select flag, the road's design string, type, code
' group, chainage group, label style and a logical-check value) as an ordered list of
' clsDataStorage fields. It serves these through IFlexWriter and IGetGUID. The constructor sets
' the field order; makestring writes fields in that order and breakstring reads a "|"-split record
' back by position, so the two must agree. A GUID is only created when makestring runs, so a row
' that is never saved keeps an empty GUID.
Option Compare Text
Option Strict On
Option Explicit On
Imports UtilityLibrary
Imports RoadsDrainsCommunicator

Public Class DATfrmObjectRoadPlotCSDFLEX
    Implements IGetGUID
    Implements IFlexWriter

    'autopopulated by creator
    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    'user settings
    Public chkSelect As clsDataStorage
    ''' <summary>
    ''' Holds the road GUID that the owning entry's roadGUIDExists matches against.
    ''' </summary>
    Public txtSDesignString As clsDataStorage
    Public txtsType As clsDataStorage

    Public cboFlexCodeGroup As clsDataStorage
    Public cboFlexChainageGroup As clsDataStorage
    Public cboFlexLabelStyle As clsDataStorage
    Public txtLogicalSetting As clsDataStorage 'good or bad logical data of check

    Public Property Flexwriter As Object Implements IFlexWriter.flexwriter
        Get
            Throw New NotImplementedException()
        End Get
        Set(value As Object)
            Throw New NotImplementedException()
        End Set
    End Property

    ''' <summary>
    ''' Builds a fresh list on every read with the non-Nothing fields in formVar order, so changes
    ''' to the returned list do not change formVar itself.
    ''' </summary>
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Dim r As New List(Of IDataSource)
            For Each x As clsDataStorage In Me.formVar
                If x IsNot Nothing Then r.Add(x)
            Next

            Return r
        End Get
        Set(value As List(Of IDataSource))
            Throw New NotImplementedException()
        End Set
    End Property


    ''' <summary>
    ''' Record layout by Add order: 0 TYPE, 1 GUID, 2 chkSelect, 3 txtSDesignString, 4 txtsType, 5
    ''' cboFlexCodeGroup, 6 cboFlexChainageGroup, 7 cboFlexLabelStyle, 8 txtLogicalSetting. For
    ''' example, item 3 of a split record becomes the design string.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        ' TYPE starts as "3057" so saved rows are told apart from the parent record's 3056.
        dataType.text = CStr(fid)
        formVar.Add(dataType)

        Me.GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(Me.GUID)

        Me.chkSelect = New clsDataStorage("chkSelect", "", controltype.flexCheck)
        formVar.Add(chkSelect)

        Me.txtSDesignString = New clsDataStorage("txtSDesignString", "", controltype.flexText)
        formVar.Add(Me.txtSDesignString)

        Me.txtsType = New clsDataStorage("txtsType", "", controltype.flexText)
        formVar.Add(txtsType)

        Me.cboFlexCodeGroup = New clsDataStorage("cboFlexCodeGroup", "", controltype.flexCombo, comboSpecial.roadPlotCodeGroup53)
        formVar.Add(cboFlexCodeGroup)

        Me.cboFlexChainageGroup = New clsDataStorage("cboFlexChainageGroup", "", controltype.flexCombo, comboSpecial.chainageList11)
        formVar.Add(cboFlexChainageGroup)

        Me.cboFlexLabelStyle = New clsDataStorage("cboFlexLabelStyle", "", controltype.flexCombo, comboSpecial.labelStyleRoads28)
        formVar.Add(cboFlexLabelStyle)

        Me.txtLogicalSetting = New clsDataStorage("txtLogicalSetting", "", controltype.flexText)
        formVar.Add(txtLogicalSetting)
    End Sub

    Public Function makestring() As String Implements IFlexWriter.makeString

        'makestring gets called only when something Is going to be saved
        'therefore it is a good test to see if that entity has a GUID
        'this prevents GUID being generated when a class Is only used as a
        ' work variable to hold unchanged class data
        If Trim(GUID.text) = "" Then GUID.text = (System.Guid.NewGuid.ToString)
        Dim sb As New System.Text.StringBuilder

        ' Each field's text goes to appendItem in formVar order, the order breakstring expects.
        For Each x As clsDataStorage In Me.formVar
            appendItem(sb, x.text)
        Next

        Return sb.ToString
    End Function

    Public Sub breakstring(ByVal data As String)

        Dim avar() As String = Split(data, "|", , CompareMethod.Text)

        breakstring(avar)

    End Sub

    ''' <summary>
    ''' Positional load that calls computeValue(0) after each field. A 5-item record sets fields 0
    ''' to 4 and leaves the code group, chainage group, label style and logical setting unchanged.
    ''' Items past the 9th are ignored.
    ''' </summary>
    Public Sub breakstring(ByVal avar() As String)
        For i As Integer = 0 To Me.formVar.Count - 1
            If Not (i > UBound(avar)) Then
                Me.formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Trimmed field-by-field comparison against a row with the same layout. Each differing field
    ''' adds one clsDataChecker with both values and the given road and drawing names.
    ''' </summary>
    Public Sub compare(ByVal lastClass As DATfrmObjectRoadPlotCSDFLEX, ByVal changeList As List(Of clsDataChecker), ByVal drawingName As String, ByVal roadname As String)

        Dim adc As clsDataChecker
        For i As Integer = 0 To Me.formVar.Count - 1
            If Trim(Me.formVar(i).text) <> Trim(lastClass.formVar(i).text) Then
                adc = New clsDataChecker
                adc.controlName = Me.formVar(i).controlName
                adc.currentValue = Me.formVar(i).text
                adc.lastValue = lastClass.formVar(i).text
                adc.roadName = roadname
                adc.drawingName = drawingName
                adc.combo = formVar(i).combo
                changeList.Add(adc)
            End If
        Next
    End Sub

    Function fid() As Integer
        Return 3057
    End Function

    ''' <summary>
    ''' Returns the GUID text as stored; it stays empty until makestring runs or a record is loaded.
    ''' </summary>
    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return Me.GUID.text
    End Function

    Public Sub guidMatches(ByVal testGUID As String, ByVal gather As List(Of String)) Implements IGetGUID.guidMatches
        Throw New NotImplementedException()
    End Sub


End Class
