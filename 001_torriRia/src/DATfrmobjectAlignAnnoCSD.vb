' Keeps the settings of an alignment annotation object as ordered lists of clsDataStorage fields
' and turns them into strings and back. The main class holds the form-level fields plus a list of
' grid rows, and each row is a DATfrmobjectAlignAnnoCSDFLEX with its own ordered fields. Writing
' produces the main record string, then one string per row. Reading fills fields by position from
' a "|"-split array, so the order in which each constructor adds fields is the record layout.
' Option Compare Text makes the string comparisons in compare ignore case.
Option Compare Text

Public Class DATfrmobjectAlignAnnoCSD
    Implements torriRia.ITreeViewData

    ''' <summary>
    ''' The field order here is the record layout: TYPE, GUID and ObjID first, then the form
    ''' controls in the order the constructor adds them.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage

    Public dataType As clsDataStorage 'data type so that we know the type and whether to delete etc.

    Public _objectPlanItemID As clsDataStorage
    'gridVar

    Public gridVar As New List(Of torriRia.DATfrmobjectAlignAnnoCSDFLEX)



    Public txtsDescription As clsDataStorage
    Public cboPointvsStyleList As clsDataStorage
    Public txtdCreatedScale As clsDataStorage
    Public cboScale As clsDataStorage
    Public chkAppend As clsDataStorage
    Public cboScaleOption As clsDataStorage
    Public cboSelection As clsDataStorage


    ''' <summary>
    ''' Reads and writes the ObjID storage item directly, so it only works after the constructor has
    ''' created that item.
    ''' </summary>
    Public Property objectPlanItemID As String Implements ITreeViewData.objectPlanItemID
        Get
            Return _objectPlanItemID.text
        End Get
        Set(value As String)
            _objectPlanItemID.text = value
        End Set
    End Property


    Public Function returnDeleted(vp As List(Of clsARDViewport)) As clsLabelUndelete Implements ITreeViewData.returnDeleted

    End Function

    Public Property node As Windows.Forms.TreeNode Implements ITreeViewData.node
        Get

        End Get
        Set(value As Windows.Forms.TreeNode)

        End Set
    End Property


    ''' <summary>
    ''' The getter always returns the fid constant 3060, and the setter discards the value.
    ''' </summary>
    Public Property FID1 As Integer Implements ITreeViewData.FID
        Get
            Return fid()
        End Get
        Set(value As Integer)

        End Set
    End Property


    ''' <summary>
    ''' Adding fields in a fixed sequence gives each one a fixed index: 0 TYPE, 1 GUID, 2 ObjID, 3
    ''' txtsDescription, and so on through 9 cboSelection.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)
        _objectPlanItemID = New clsDataStorage("ObjID", "", controltype.nonformItem)
        formVar.Add(_objectPlanItemID)

        txtsDescription = New clsDataStorage("txtsDescription", "", controltype.textbox)
        formVar.Add(txtsDescription)

        cboPointvsStyleList = New clsDataStorage("cboPointvsStyleList", "", controltype.combo, comboSpecial.special1)
        formVar.Add(cboPointvsStyleList)

        txtdCreatedScale = New clsDataStorage("txtdCreatedScale", "", controltype.textbox)
        formVar.Add(txtdCreatedScale)

        cboScale = New clsDataStorage("cboScale", "", controltype.combo, comboSpecial.special1)
        formVar.Add(cboScale)

        chkAppend = New clsDataStorage("chkAppend", "", controltype.check)
        formVar.Add(chkAppend)

        cboScaleOption = New clsDataStorage("cboScaleOption", "", controltype.combo, comboSpecial.special1)
        formVar.Add(cboScaleOption)

        cboSelection = New clsDataStorage("cboSelection", "", controltype.combo, comboSpecial.special1)
        formVar.Add(cboSelection)

    End Sub

    ''' <summary>
    ''' Type code stored in the TYPE field, which sets main records (3060) apart from grid rows
    ''' (3061).
    ''' </summary>
    Public Function fid() As Integer


        Return 3060

    End Function

    ''' <summary>
    ''' A blank or whitespace GUID is replaced on the first write, so the identifier stays stable on
    ''' later writes. Only the main fields are written here, not the grid rows.
    ''' </summary>
    Public Function makestring() As String
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If

        Dim bld As New Text.StringBuilder

        For Each var In formVar
            appendItem(bld, var.text)
        Next

        Return bld.ToString

    End Function
    Public Sub breakstring(data As String)
        ' An empty input string gives one empty element, so only TYPE is overwritten.
        Dim strarr() = Split(data, "|")
        breakstring(strarr)
    End Sub

    ''' <summary>
    ''' Fills fields by index and stops at the end of the shorter list. Extra array items are
    ''' ignored, and a 5-item array sets indexes 0 to 4 (up to cboPointvsStyleList) while leaving
    ''' the rest unchanged. TYPE is overwritten from the input. computeValue runs after each
    ''' assignment.
    ''' </summary>
    Public Sub breakstring(avar() As String)
        For i = 0 To formVar.Count - 1
            If i > UBound(avar) Then Exit For
            formVar(i).text = avar(i)
            formVar(i).computeValue()
        Next

    End Sub


    ''' <summary>
    ''' Pairs fields by index, so lastClass must have at least as many fields. Leading and trailing
    ''' spaces are ignored by Trim and case by Option Compare Text, so "Standard" and " standard"
    ''' count as unchanged. Grid rows are not compared.
    ''' </summary>
    Public Sub compare(lastClass As DATfrmobjectAlignAnnoCSD, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        For i = 0 To formVar.Count - 1
            Dim var As clsDataChecker
            If Trim(formVar(i).text) <> Trim(lastClass.formVar(i).text) Then
                var = New clsDataChecker
                var.controlName = formVar(i).controlName
                var.currentValue = formVar(i).text
                var.lastValue = lastClass.formVar(i).text
                var.roadName = roadname
                var.drawingName = drawingName
                var.combo = formVar(i).combo
                changeList.Add(var)

            End If

        Next

    End Sub
    ''' <summary>
    ''' Each call appends a new row and never clears gridVar, so loading the same data twice gives
    ''' duplicate rows.
    ''' </summary>
    Public Sub breakGrid(avar() As String)
        Dim grid As New DATfrmobjectAlignAnnoCSDFLEX
        grid.breakstring(avar)
        gridVar.Add(grid)


    End Sub
    ''' <summary>
    ''' Main record first, then each row's string in gridVar order. A row's own makestring fills in
    ''' its GUID if blank.
    ''' </summary>
    Public Sub makestring(output As List(Of String))
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If

        Dim bld As New Text.StringBuilder

        For Each var In formVar
            appendItem(bld, var.text)
        Next
        output.Add(bld.ToString)

        For Each var In gridVar
            output.Add(var.makestring)
        Next


    End Sub


    Public Function makeString1() As String Implements ITreeViewData.makeString
        Return makestring()
    End Function

    Public Sub breakString1(data As String) Implements ITreeViewData.breakString
        breakstring(data)
    End Sub

    Public Function writeToForm() As String Implements ITreeViewData.writeToForm
        ' Tree caption is the GETTEXT result for the fixed caption, a space, then the description
        ' text.
        Return GETTEXT(-9999, "Alignment Annotation") & " " & txtsDescription.text
    End Function

    Public Sub breakGrid1(avar() As String) Implements ITreeViewData.breakGrid
        breakGrid(avar)
    End Sub


    Public Function description() As String Implements ITreeViewData.description
        Return txtsDescription.text
    End Function

    ''' <summary>
    ''' Builds a new scale object from just the cboScale and cboScaleOption texts.
    ''' </summary>
    Public Function findscale(data As clsObjectPlanDataCollection) As clsLabelsCanoScale Implements ITreeViewData.findscale

        Dim scale_ As New clsLabelsCanoScale
        scale_.cboScale = cboScale.text
        scale_.cboScaleOption = cboScaleOption.text

        Return scale_
    End Function

    Public Function draw(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.draw

    End Function

    Public Function gripEdit(x As Double, y As Double, data As clsDictionaryDraw, myobj As List(Of clsMyObjectCollection), thecache As clsAutocadEntities, vp As clsARDViewport, entity As RoadsDrainsCommunicator.clsAutocadEntityReturn) As Boolean Implements ITreeViewData.gripEdit

    End Function

    Public Function deleteUserItems(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteUserItems

    End Function

    Public Function deleteDrawEntities(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteDrawEntities

    End Function

    Public Function zCalculatedFromXY() As Boolean Implements ITreeViewData.zCalculatedFromXY

    End Function

    ''' <summary>
    ''' Default label style is whatever text cboPointvsStyleList currently holds.
    ''' </summary>
    Public Function returnDefaultLabelStyle() As String Implements ITreeViewData.returnDefaultLabelStyle
        Return cboPointvsStyleList.text
    End Function

    Public Function addThisQuickly() As String Implements ITreeViewData.addThisQuickly

    End Function

    Public Sub makeString2(output As List(Of String)) Implements ITreeViewData.makeString
        makestring(output)
    End Sub
    Public Sub deleteOneItemByNumber(itemNum As Integer) Implements ITreeViewData.deleteOneItemByNumber

    End Sub
End Class



''' <summary>
''' One grid row; main records hold these in gridVar and read or write them as separate strings.
''' </summary>
Public Class DATfrmobjectAlignAnnoCSDFLEX
    Implements IGetGUID, IFlexWriter


    ''' <summary>
    ''' Row layout by index: 0 TYPE, 1 GUID, 2 chkSelect, 3 txtAlignmentName, 4 txtType, 5
    ''' cboAlignAnnoLabelSet, 6 cboChainageList, 7 chkApplyRanges.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public GUIDitem As clsDataStorage

    Public dataType As clsDataStorage 'data type so that we know the type and whether to delete etc.

    Public chkSelect As clsDataStorage
    Public txtAlignmentName As clsDataStorage
    Public txtType As clsDataStorage
    Public cboAlignAnnoLabelSet As clsDataStorage
    Public cboChainageList As clsDataStorage
    Public chkApplyRanges As clsDataStorage



    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get

        End Get
        Set(value As Object)

        End Set
    End Property


    ''' <summary>
    ''' The getter builds a new list on each read, holding the non-Nothing fields in formVar order.
    ''' The setter discards its value.
    ''' </summary>
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Dim IDataList As New List(Of IDataSource)

            For Each var In formVar
                If Not var Is Nothing Then

                    IDataList.Add(var)
                End If
            Next

            Return IDataList
        End Get
        Set(value As List(Of IDataSource))

        End Set

    End Property


    ''' <summary>
    ''' Same positional construction as the main class, with the row type code placed in TYPE.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)
        GUIDitem = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUIDitem)


        chkSelect = New clsDataStorage("chkSelect", "", controltype.flexCheck)
        formVar.Add(chkSelect)
        txtAlignmentName = New clsDataStorage("txtAlignmentName", "", controltype.flexText)
        formVar.Add(txtAlignmentName)
        txtType = New clsDataStorage("txtType", "", controltype.flexText)
        formVar.Add(txtType)
        cboAlignAnnoLabelSet = New clsDataStorage("cboAlignAnnoLabelSet", "", controltype.flexCombo, comboSpecial.alignmentAnnoLabelSet25)
        formVar.Add(cboAlignAnnoLabelSet)
        cboChainageList = New clsDataStorage("cboChainageList", "", controltype.flexCombo, comboSpecial.chainageList11)
        ' "Standard" is only a default. Loading an array of at least seven items overwrites it at
        ' index 6.
        cboChainageList.text = "Standard"
        formVar.Add(cboChainageList)
        chkApplyRanges = New clsDataStorage("chkApplyRanges", "", controltype.flexCheck)
        formVar.Add(chkApplyRanges)
    End Sub

    ''' <summary>
    ''' As with the main record, a blank GUID is created on the first write so the row keeps one
    ''' identity.
    ''' </summary>
    Public Function makestring() As String Implements IFlexWriter.makeString
        If Trim(GUIDitem.text) = "" Then
            GUIDitem.text = System.Guid.NewGuid.ToString
        End If

        Dim bld As New Text.StringBuilder

        For Each var In formVar
            appendItem(bld, var.text)
        Next

        Return bld.ToString

    End Function
    Public Sub breakstring(data As String)
        Dim strarr() = Split(data, "|")
        breakstring(strarr)
    End Sub

    ''' <summary>
    ''' Same positional fill as the main class: extra items are ignored, and a short array leaves
    ''' the later fields unchanged.
    ''' </summary>
    Public Sub breakstring(avar() As String)
        For i = 0 To formVar.Count - 1
            If i > UBound(avar) Then Exit For
            formVar(i).text = avar(i)
            formVar(i).computeValue()
        Next

    End Sub


    ''' <summary>
    ''' Compares rows field by field by index, ignoring surrounding spaces and case, and adds one
    ''' clsDataChecker per differing field.
    ''' </summary>
    Public Sub compare(lastClass As DATfrmobjectAlignAnnoCSDFLEX, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        For i = 0 To formVar.Count - 1
            Dim var As clsDataChecker
            If Trim(formVar(i).text) <> Trim(lastClass.formVar(i).text) Then
                var = New clsDataChecker
                var.controlName = formVar(i).controlName
                var.currentValue = formVar(i).text
                var.lastValue = lastClass.formVar(i).text
                var.roadName = roadname
                var.drawingName = drawingName
                var.combo = formVar(i).combo
                changeList.Add(var)

            End If

        Next

    End Sub
    ''' <summary>
    ''' Row type code, distinct from the main record's 3060.
    ''' </summary>
    Function fid() As Integer
        Return 3061
    End Function

    ''' <summary>
    ''' May return blank until makestring has assigned a GUID.
    ''' </summary>
    Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUIDitem.text
    End Function

    Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches

    End Sub

End Class
