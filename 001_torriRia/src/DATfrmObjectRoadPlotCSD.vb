' Holds the settings of one road-plot object entry as an ordered list of clsDataStorage fields,
' plus per-road grid rows of type DATfrmObjectRoadPlotCSDFLEX, and exposes them to the tree view
' through ITreeViewData. The constructor fixes the field order in formVar. makestring writes the
' fields in that order, and breakstring reads a "|"-split record back by position, so both depend
' on that order staying the same. makestring(List) emits the header record first and then one
' record per grid row. breakGrid turns one split record into a new row, and grid rows are found by
' matching their txtSDesignString against a road GUID, ignoring case and surrounding spaces.
Option Compare Text
Option Strict On
Option Explicit On
Imports UtilityLibrary
Imports ardAssemblyOne
Imports RoadsDrainsCommunicator

Public Class DATfrmObjectRoadPlotCSD
    Implements ITreeViewData

    ''' <summary>
    ''' Each field's index here is its index in the saved record. Fields added at the end still let
    ''' shorter records load, because breakstring leaves fields past the record's end untouched.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    ''' <summary>
    ''' One row per road, in the order added; makestring(List) writes these rows after the header
    ''' record.
    ''' </summary>
    Public gridVar As List(Of DATfrmObjectRoadPlotCSDFLEX) = New List(Of DATfrmObjectRoadPlotCSDFLEX)
    ''' <summary>
    ''' Backing storage for the objectPlanItemID property, which reads and writes its text.
    ''' </summary>
    Public _objectPlanItemID As clsDataStorage
    'user settings
    Public cboSelection As clsDataStorage 'drop down list box 1
    Public txtsDescription As clsDataStorage 'textbox 1
    Public cboCodeGroup As clsDataStorage 'drop down list box 2
    Public cboStyle As clsDataStorage 'drop down list box 3
    Public txtdCreatedScale As clsDataStorage 'text 2
    Public cboScale As clsDataStorage
    Public chkAppend As clsDataStorage 'checkbox
    Public cboScaleOption As clsDataStorage

    ''' <summary>
    ''' This entry keeps nothing that can be restored, so it always returns Nothing.
    ''' </summary>
    Public Function returnDeleted(ByVal vp As List(Of clsARDViewport)) As clsLabelUndelete Implements ITreeViewData.returnDeleted
        Return Nothing
    End Function
    ''' <summary>
    ''' Always -1: this entry has no points to pick from.
    ''' </summary>
    Public Function findnearestEntry(ByVal x As Double, ByVal y As Double) As Integer
        Return -1
    End Function

    ''' <summary>
    ''' Zooms the view to the named alignment as a side effect. It returns Nothing whether the zoom
    ''' worked or threw, since any exception is caught and dropped.
    ''' </summary>
    Public Function findZoomRange(ByVal alname As String, ByVal offset As Double) As clsMaxMinXY
        Try
            Dim i As Integer = myalign.findAlignment(alname)
            myalign.zoomToExtents(i, offset)

        Catch ex As Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' The default label style is whatever text cboStyle holds at the moment of the call.
    ''' </summary>
    Public Function returnDefaultLabelStyle() As String Implements ITreeViewData.returnDefaultLabelStyle
        Return cboStyle.text
    End Function
    Property objectPlanItemID() As String Implements ITreeViewData.objectPlanItemID
        Get
            Return _objectPlanItemID.text
        End Get
        Set(ByVal Value As String)
            _objectPlanItemID.text = Value
        End Set
    End Property

    Public Function description() As String Implements ITreeViewData.description
        Return (Me.txtsDescription.text)
    End Function

    Public Sub ITreeViewData_breakGrid(ByVal avar() As String) Implements ITreeViewData.breakGrid
        Me.breakGrid(avar)
    End Sub


    Property node() As TreeNode Implements ITreeViewData.node
        Get
            Throw New NotImplementedException
        End Get
        Set(ByVal Value As TreeNode)
            Throw New NotImplementedException
        End Set
    End Property

    ''' <summary>
    ''' Reads the fixed type number from fid(), 3056. The setter ignores the value because the type
    ''' number cannot change.
    ''' </summary>
    Private Property ITreeViewData_FID() As Integer Implements ITreeViewData.FID
        Get
            Return Me.fid()
        End Get
        Set(ByVal Value As Integer)
            'nothing
        End Set
    End Property


    ''' <summary>
    ''' The Add order below is the record layout: 0 TYPE, 1 GUID, 2 objectPlanItemID, 3
    ''' cboSelection, 4 txtsDescription, 5 cboCodeGroup, 6 cboStyle, 7 txtdCreatedScale, 8 cboScale,
    ''' 9 chkAppend, 10 cboScaleOption. For example, item 4 of a split record becomes the
    ''' description.
    ''' </summary>
    Public Sub New()

        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        ' The TYPE field starts as "3056" so every saved record carries its type number;
        ' breakstring later overwrites it with whatever the record holds.
        dataType.text = CStr(fid)
        formVar.Add(dataType)

        Me.GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(Me.GUID)

        Me._objectPlanItemID = New clsDataStorage("objectPlanItemID", "", controltype.nonformItem)
        formVar.Add(Me._objectPlanItemID)

        Me.cboSelection = New clsDataStorage("cboSelection", "", controltype.combo)
        formVar.Add(cboSelection)

        Me.txtsDescription = New clsDataStorage("txtsDescription", "", controltype.textbox)
        formVar.Add(txtsDescription)

        Me.cboCodeGroup = New clsDataStorage("cboCodeGroup", "", controltype.combo, comboSpecial.roadPlotCodeGroup53)
        formVar.Add(cboCodeGroup)

        Me.cboStyle = New clsDataStorage("cboStyle", "", controltype.combo, comboSpecial.labelStyleRoads28)
        formVar.Add(Me.cboStyle)

        Me.txtdCreatedScale = New clsDataStorage("txtdCreatedScale", "", controltype.textbox)
        formVar.Add(Me.txtdCreatedScale)

        Me.cboScale = New clsDataStorage("cboScale", "", controltype.combo, comboSpecial.scaleValues52)
        formVar.Add(cboScale)

        Me.chkAppend = New clsDataStorage("chkAppend", "", controltype.check)
        formVar.Add(chkAppend)

        Me.cboScaleOption = New clsDataStorage("cboScaleOption", "", controltype.combo, comboSpecial.scaleOptions51)
        formVar.Add(cboScaleOption)
    End Sub

    Public Function makestring() As String
        'makestring gets called only when something Is going to be saved
        'therefore it is a good test to see if that entity has a GUID
        'this prevents GUID being generated when a class Is only used as a
        ' work variable to hold unchanged class data
        If Trim(GUID.text) = "" Then GUID.text = (System.Guid.NewGuid.ToString)

        Dim sb As New System.Text.StringBuilder

        ' Each field's text goes to appendItem in formVar order, the same order breakstring reads
        ' back.
        For Each x As clsDataStorage In Me.formVar
            appendItem(sb, x.text)
        Next

        Return sb.ToString
    End Function

    Public Sub breakstring(ByVal data As String) Implements ITreeViewData.breakString

        Dim avar() As String = Split(data, "|", , CompareMethod.Text)

        breakstring(avar)

    End Sub

    ''' <summary>
    ''' Assigns items by position and calls computeValue(0) after each one. For an 8-item array,
    ''' fields 0 to 7 are set and fields 8 to 10 keep their current text. Items past the 11th are
    ''' ignored.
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
    ''' Compares field by field with both sides trimmed, so a change only in leading or trailing
    ''' spaces is not reported. lastClass has the same constructor layout, so the indexes line up.
    ''' Grid rows are not compared here.
    ''' </summary>
    Public Sub compare(ByVal lastClass As DATfrmObjectRoadPlotCSD, ByVal changeList As List(Of clsDataChecker), ByVal drawingName As String, ByVal roadname As String)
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

    ''' <summary>
    ''' Each call builds and appends a new row. Unlike addRoadandType, it does not check whether a
    ''' row with the same design string already exists.
    ''' </summary>
    Public Sub breakGrid(ByVal avar() As String)

        Dim DATfrmObjectRoadPlotCSDFLEX As New DATfrmObjectRoadPlotCSDFLEX()
        DATfrmObjectRoadPlotCSDFLEX.breakstring(avar)
        Me.gridVar.Add(DATfrmObjectRoadPlotCSDFLEX)
    End Sub

    ''' <summary>
    ''' Produces 1 + gridVar.Count strings: the header first, then each row's own makestring. Each
    ''' row gets its own GUID there if it is empty.
    ''' </summary>
    Public Sub makestring(ByVal output As List(Of String))

        'makestring gets called only when something Is going to be saved
        'therefore it is a good test to see if that entity has a GUID
        'this prevents GUID being generated when a class Is only used as a
        ' work variable to hold unchanged class data
        If Trim(GUID.text) = "" Then GUID.text = (System.Guid.NewGuid.ToString)

        Dim sb As New System.Text.StringBuilder

        For Each x As clsDataStorage In formVar
            appendItem(sb, x.text)
        Next
        output.Add(sb.ToString)

        For Each x As DATfrmObjectRoadPlotCSDFLEX In Me.gridVar
            output.Add(x.makestring)
        Next

    End Sub

    ''' <summary>
    ''' Fixed type number written into the TYPE field; grid rows use 3057.
    ''' </summary>
    Function fid() As Integer
        Return 3056
    End Function

    Private Function makeString1() As String Implements ITreeViewData.makeString
        Throw New NotImplementedException
    End Function

    Sub breakString1(ByVal data As String)
        Me.breakstring(data)
    End Sub


    ''' <summary>
    ''' Tree label: the looked-up caption, a space, then the current description.
    ''' </summary>
    Function writeToForm() As String Implements ITreeViewData.writeToForm
        Return GETTEXT(-9999, "Object Road Codes") & " " & Me.txtsDescription.text

    End Function


    Private Sub makeString1(ByVal output As List(Of String)) Implements ITreeViewData.makeString
        Me.makestring(output)
    End Sub

    ''' <summary>
    ''' Only this entry's scale and scale option are copied into the result; the data argument is
    ''' not read.
    ''' </summary>
    Public Function findscale(ByVal data As clsObjectPlanDataCollection) As clsLabelsCanoScale Implements ITreeViewData.findscale
        Dim r As New clsLabelsCanoScale
        r.cboScale = Me.cboScale.text
        r.cboScaleOption = Me.cboScaleOption.text


        Return r
    End Function
    ''' <summary>
    ''' Returns True with nothing drawn, because this entry only holds settings.
    ''' </summary>
    Public Function draw(ByVal data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.draw
        'Nothing to draw
        Return True
    End Function
    Public Function gripEdit(ByVal x As Double, ByVal y As Double, ByVal data As clsDictionaryDraw, ByVal myobj As List(Of clsMyObjectCollection), ByVal thecache As clsAutocadEntities, ByVal vp As clsARDViewport, ByVal entity As clsAutocadEntityReturn) As Boolean Implements ITreeViewData.gripEdit
        Return False

    End Function

    Public Function deleteUserItems(ByVal data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteUserItems
        Return True
    End Function

    Public Function deleteDrawEntities(ByVal data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteDrawEntities
        Return False
    End Function

    Function zCalculatedFromXY() As Boolean Implements ITreeViewData.zCalculatedFromXY
        'nothing to do
        Return False
    End Function


    Public Function addThisQuickly() As String Implements ITreeViewData.addThisQuickly
        Throw New NotImplementedException
    End Function


    ''' <summary>
    ''' Returns the row whose design string matches roadGUID under the same matching as
    ''' roadGUIDExists, or Nothing when no row matches.
    ''' </summary>
    Public Function findENtry(ByVal roadGUID As String) As DATfrmObjectRoadPlotCSDFLEX
        Dim rnum As Integer = roadGUIDExists(roadGUID)
        If rnum >= 0 Then
            Return gridVar(rnum)
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Updates a row or adds one. An existing row gets only its type replaced; otherwise a new row
    ''' stores roadGUID as its design string. Calls with "abc" and then "ABC " reach the same row,
    ''' and roadname is not stored.
    ''' </summary>
    Public Sub addRoadandType(ByVal roadname As String, ByVal roadtype As String, ByVal roadGUID As String)
        Dim rnum As Integer = roadGUIDExists(roadGUID)
        If rnum >= 0 Then
            Me.gridVar(rnum).txtsType.text = roadtype
        Else
            Dim drafg As New DATfrmObjectRoadPlotCSDFLEX
            drafg.txtSDesignString.text = roadGUID
            drafg.txtsType.text = roadtype
            gridVar.Add(drafg)
        End If
    End Sub
    ''' <summary>
    ''' Linear search that returns the first matching index, or -1. Both sides are upper-cased and
    ''' trimmed before comparing. The parameter hides the GUID field inside this method.
    ''' </summary>
    Public Function roadGUIDExists(ByVal GUID As String) As Integer
        Dim i As Integer
        GUID = Trim(UCase(GUID))
        For i = 0 To Me.gridVar.Count - 1
            If Trim(UCase(gridVar(i).txtSDesignString.text)) = GUID Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Uses the same case- and space-insensitive match, also against each row's txtSDesignString,
    ''' and returns -1 when nothing matches.
    ''' </summary>
    Public Function roadnameexists(ByVal roadname As String) As Integer
        Dim i As Integer
        roadname = Trim(UCase(roadname))
        For i = 0 To Me.gridVar.Count - 1
            If Trim(UCase(gridVar(i).txtSDesignString.text)) = roadname Then Return i
        Next
        Return -1
    End Function

    Public Sub deleteOneItemByNumber(ByVal itemNum As Integer) Implements ITreeViewData.deleteOneItemByNumber
    End Sub
End Class
