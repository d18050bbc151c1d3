' Holds the settings of one object VC plot item as an ordered list of storage fields plus a list
' of per-design-string rows, and presents them to the tree view through ITreeViewData. The
' constructor fixes the field order: makestring writes the fields in that order, and breakstring
' reads a pipe-split record back by position, so both rely on the same order. makestring(output)
' emits the header record followed by one record per grid row, and breakGrid rebuilds one row for
' each incoming array. compare walks two instances field by field to collect changes, and the
' lookup functions search the rows by their design string text. Option Compare Text makes the =
' and <> string tests in this file case-insensitive.
Option Compare Text
Public Class DATfrmObjectVCPlotCSD
    Implements ITreeViewData

    ''' <summary>
    ''' Every storage item in the order it is written and read; an item's index here is its field
    ''' position in the saved record.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    ''' <summary>
    ''' Backing store for objectPlanItemID; it sits in formVar so it is saved and compared with the
    ''' other fields.
    ''' </summary>
    Private _objectPlanItemID As clsDataStorage
    ''' <summary>
    ''' One entry per design string row; filled by breakGrid and written after the header by
    ''' makestring(output).
    ''' </summary>
    Public gridVar As New List(Of DATfrmObjectVCPlotCSDFLEX)
    Public cboSelection As clsDataStorage
    Public txtsDescription As clsDataStorage
    Public cboTangentStyleUphill As clsDataStorage
    Public cboIPStyle As clsDataStorage
    Public cboTangentStyle As clsDataStorage
    Public cboHighLow As clsDataStorage
    Public cboEndStyle As clsDataStorage
    Public cboStartStyle As clsDataStorage
    Public cboDetailsStyle As clsDataStorage
    Public txtdCreatedScale As clsDataStorage
    Public cboScale As clsDataStorage
    Public chkAppend As clsDataStorage
    Public cboScaleOption As clsDataStorage

    Public Function returnDeleted(ByVal vp As List(Of clsARDViewport)) As clsLabelUndelete Implements ITreeViewData.returnDeleted

        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up the alignment by name and zooms to it with the given offset; any exception is
    ''' swallowed, and the function returns Nothing in every case, so callers never get a range
    ''' back.
    ''' </summary>
    Public Function findZoomRange(ByVal alname As String, ByVal offset As Double) As clsMaxMinXY

        Try
            Dim disNum As Integer = myalign.findAlignment(alname)
            myalign.zoomToExtents(disNum, offset)
        Catch ex As Exception

        End Try

        Return Nothing
    End Function

    Public Function returnDefaultLabelStyle() As String Implements ITreeViewData.returnDefaultLabelStyle
        Return cboStartStyle.text
    End Function

    Public Function zCalculatedFromXY() As Boolean Implements ITreeViewData.zCalculatedFromXY
        Return False
    End Function

    ''' <summary>
    ''' Ignores data and builds the scale from this item's own two combo texts.
    ''' </summary>
    Public Function findscale(data As clsObjectPlanDataCollection) As clsLabelsCanoScale Implements ITreeViewData.findscale
        Dim thescale As New clsLabelsCanoScale

        thescale.cboScale = cboScale.text
        thescale.cboScaleOption = cboScaleOption.text
        Return thescale
    End Function

    Public Function draw(ByVal data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.draw


        Return True
    End Function
    Public Function gripEdit(ByVal x As Double, ByVal y As Double, ByVal data As clsDictionaryDraw, ByVal myobj As List(Of clsMyObjectCollection), ByVal thecache As clsAutocadEntities, vp As clsARDViewport, entity As RoadsDrainsCommunicator.clsAutocadEntityReturn) As Boolean Implements ITreeViewData.gripEdit

        Return False
    End Function

    Public Function deleteUserItems(ByVal data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteUserItems
    End Function


    Public Function deleteDrawEntities(ByVal data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteDrawEntities
    End Function

    Public Function description() As String Implements ITreeViewData.description
        Return txtsDescription.text
    End Function

    ''' <summary>
    ''' Each grid line handed over through the interface becomes one new row appended to the end of
    ''' gridVar.
    ''' </summary>
    Public Sub ITreeViewData_breakGrid(ByVal avar() As String) Implements ITreeViewData.breakGrid
        breakGrid(avar)
    End Sub

    Public Property node As Windows.Forms.TreeNode Implements ITreeViewData.node
        Get
        End Get
        Set(value As Windows.Forms.TreeNode)
        End Set
    End Property

    ''' <summary>
    ''' FID always reports the fixed fid() constant; values assigned through the interface are
    ''' discarded.
    ''' </summary>
    Private Property ITreeViewData_FID As Integer Implements ITreeViewData.FID
        Get
            Return fid()
        End Get
        Set(value As Integer)

        End Set
    End Property

    Public Property objectPlanItemID As String Implements ITreeViewData.objectPlanItemID
        Get
            Return _objectPlanItemID.text
        End Get
        Set(value As String)
            _objectPlanItemID.text = value
        End Set
    End Property

    ''' <summary>
    ''' Creates every field with empty text and adds it to formVar. The Add order here is the field
    ''' order of the saved record, so inserting a field anywhere but the end shifts every later
    ''' index and misreads existing records and compare results.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", modEnums.controltype.nonformItem)
        ' The type field carries this class's fid() constant (3053), converted to text, as the
        ' first value of each record.
        dataType.text = Me.fid
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", modEnums.controltype.nonformItem)
        formVar.Add(GUID)
        _objectPlanItemID = New clsDataStorage("objectPlanItemID", "", modEnums.controltype.nonformItem)
        formVar.Add(_objectPlanItemID)
        cboSelection = New clsDataStorage("cboSelection", "", modEnums.controltype.combo)
        formVar.Add(cboSelection)
        txtsDescription = New clsDataStorage("txtsDescription", "", modEnums.controltype.textbox)
        formVar.Add(txtsDescription)
        ' The seven label style combos all draw on one combo list, comboSpecial.labelStyleVC33.
        cboTangentStyleUphill = New clsDataStorage("cboTangentStyleUphill", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboTangentStyleUphill)
        cboIPStyle = New clsDataStorage("cboIPStyle", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboIPStyle)
        cboTangentStyle = New clsDataStorage("cboTangentStyle", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboTangentStyle)
        cboHighLow = New clsDataStorage("cboHighLow", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboHighLow)
        cboEndStyle = New clsDataStorage("cboEndStyle", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboEndStyle)
        cboStartStyle = New clsDataStorage("cboStartStyle", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboStartStyle)
        cboDetailsStyle = New clsDataStorage("cboDetailsStyle", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboDetailsStyle)
        txtdCreatedScale = New clsDataStorage("txtdCreatedScale", "", modEnums.controltype.textbox)
        formVar.Add(txtdCreatedScale)
        cboScale = New clsDataStorage("cboScale", "", controltype.combo, comboSpecial.scaleValues52)
        formVar.Add(cboScale)
        chkAppend = New clsDataStorage("chkAppend", "", modEnums.controltype.check)
        formVar.Add(chkAppend)
        cboScaleOption = New clsDataStorage("cboScaleOption", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.scaleOptions51)
        formVar.Add(cboScaleOption)

    End Sub

    Public Function makestring() As String
        ' A blank or whitespace-only GUID is replaced with a new one the first time the item is
        ' written, so calling makestring changes the object and later calls reuse the same GUID.
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        'PUT ANY REQUIRED DEFAULTS HERE
        Dim therec As New System.Text.StringBuilder
        ' Fields are appended in formVar order, which is the same order breakstring reads them
        ' back.
        For Each avar In formVar
            appendItem(therec, avar.text)
        Next
        Return therec.ToString
    End Function

    Public Sub breakstring(ByVal data As String)
        ' Splits on the pipe character; an empty string still yields one empty element, so only
        ' the TYPE field is cleared.
        Dim avar() As String = Split(data, "|")
        breakstring(avar)
    End Sub

    Public Sub breakstring(ByVal avar() As String)
        ' Fields are matched by position and only as far as both lengths allow. With 3 values,
        ' only TYPE, GUID and objectPlanItemID are set and the other 13 keep their current text,
        ' while values past the 16th are ignored. Each field that is set is passed to
        ' computeValue(0) straight after.
        For x As Integer = 0 To formVar.Count - 1
            If x <= UBound(avar) Then
                formVar(x).text = avar(x)
                formVar(x).computeValue(0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' lastClass has the same field layout because it is the same type. Only header fields are
    ''' compared; gridVar rows are not.
    ''' </summary>
    Public Sub compare(lastClass As DATfrmObjectVCPlotCSD, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        Dim userMessage As clsDataChecker

        For x As Integer = 0 To formVar.Count - 1
            ' Trimmed and, under Option Compare Text, case-insensitive, so " abc" and "ABC" count
            ' as equal and produce no entry.
            If Trim(formVar(x).text) <> Trim(lastClass.formVar(x).text) Then
                'these variables are different at this index
                userMessage = New clsDataChecker
                userMessage.controlName = formVar(x).controlName
                userMessage.currentValue = formVar(x).text
                userMessage.lastValue = lastClass.formVar(x).text
                userMessage.roadName = roadname
                userMessage.drawingName = drawingName
                userMessage.combo = formVar(x).combo
                changeList.Add(userMessage)
            End If
        Next
    End Sub
    Public Sub breakGrid(ByVal avar() As String)
        Dim newClass As New DATfrmObjectVCPlotCSDFLEX
        newClass.breakstring(avar)
        gridVar.Add(newClass)
    End Sub
    ''' <summary>
    ''' Produces one header line, then one line per gridVar row in list order;
    ''' ITreeViewData_breakString and breakGrid read them back in that same split.
    ''' </summary>
    Public Sub makestring(ByVal output As List(Of String))

        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        'PUT ANY REQUIRED DEFAULTS HERE
        Dim therec As New System.Text.StringBuilder
        For Each avar In formVar
            appendItem(therec, avar.text)
        Next
        output.Add(therec.ToString)
        ' Each row's makestring may also assign that row its own GUID.
        For Each avar In gridVar
            output.Add(avar.makestring)
        Next
    End Sub

    Public Function fid() As Integer
        Return 3053
    End Function

    Private Function makeString1() As String Implements ITreeViewData.makeString
    End Function

    Private Sub ITreeViewData_breakString(data As String) Implements ITreeViewData.breakString
        breakstring(data)
    End Sub

    Public Function writeToForm() As String Implements ITreeViewData.writeToForm
        Dim objectVCText As String
        ' The label comes from GETTEXT with -9999 and "Object VC"; the result is that text, a
        ' space and the description, so an empty description leaves a trailing space.
        objectVCText = GETTEXT(-9999, "Object VC")
        Return objectVCText + " " + txtsDescription.text
    End Function

    Private Sub ITreeViewData_makeString(output As List(Of String)) Implements ITreeViewData.makeString
        makestring(output)
    End Sub

    Public Function addThisQuickly() As String Implements ITreeViewData.addThisQuickly
    End Function

    Public Function findENtry(ByVal roadGUID As String) As DATfrmObjectVCPlotCSDFLEX

        ' Returns the first row whose design string matches, or Nothing when none does.
        Dim ind As Integer = roadGUIDExists(roadGUID)
        If ind >= 0 Then
            Return gridVar(ind)
        End If
        Return Nothing
    End Function

    Public Function roadGUIDExists(ByVal GUID As String) As Integer
        ' The match is on each row's txtsDesignString text, not on the row's GUID field. Both
        ' sides are trimmed and upper-cased, and the first match wins, so a later duplicate row is
        ' never found; returns -1 when nothing matches.
        GUID = Trim(UCase(GUID))
        For x As Integer = 0 To gridVar.Count - 1
            If Trim(UCase(gridVar(x).txtsDesignString.text)) = GUID Then Return x
        Next
        Return -1
    End Function
    Public Function roadnameexists(ByVal roadname As String) As Integer


        'returns ID to the road name given
        'An Id is not unique depends on the sequencial order of the paths
        roadname = Trim(UCase(roadname))
        ' Same search as roadGUIDExists, so with rows "A" then " a " it returns 0.
        For x As Integer = 0 To gridVar.Count - 1
            If Trim(UCase(gridVar(x).txtsDesignString.text)) = roadname Then Return x
        Next

        Return -1
    End Function
    Public Sub deleteOneItemByNumber(ByVal itemNum As Integer) Implements ITreeViewData.deleteOneItemByNumber
    End Sub

End Class
