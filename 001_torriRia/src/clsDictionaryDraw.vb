' Holds one drawing label's record: key fields that say what the label annotates, geometry fields
' that say where and how it is placed, a polyline of offsets from the insert point, the drawing
' entities it produced and its text edits. The constructor creates every storage object and places
' the same objects into partialKey, keyList, makestringlist and geometryList, so writing a named
' field changes every key built from those lists until cloneKey replaces keyList. makeString
' writes the whole record as one delimited string and breakstring reads it back in the same order,
' so the list order set up in the constructor is the stored format. Edit records come in through
' updateInternalEdit and go out through updateeditrecord, or through applyOtherLocationEdit, which
' scales by modelSpaceScale. Option Compare Text makes every string comparison below
' case-insensitive, including the Select Case in findDelete and the editID test in hasBlank.
Option Compare Text
Imports System.Text
Imports Teigha.BoundaryRepresentation
Imports RoadsDrainsCommunicator

''' <summary>
''' Every key, geometry and flag value is kept in a clsDataStorage so the same object can sit in
''' several ordered lists at once; bucketKeyMatching is the only overridable member.
''' </summary>
Public Class clsDictionaryDraw
    ''' <summary>
    ''' Text has the form "ID-" followed by the DictionaryDraw enum number, which enumID parses
    ''' back. It is the first entry of every key list, so breakstring, breakDeleteString,
    ''' copyDatafrom and baseClone can all change it.
    ''' </summary>
    Private _labelID1 As clsDataStorage
    Public _plotSOurceType2 As clsDataStorage
    Public _plotSOurceID3 As clsDataStorage
    Public _planObjectType4 As clsDataStorage
    Public _networkID5 As clsDataStorage
    Public _profileID6 As clsDataStorage
    Public _RoadID7 As clsDataStorage
    Public _ObjectPlanListID8 As clsDataStorage
    Public _drawingElement9 As clsDataStorage
    Public _bandItem10 As clsDataStorage
    Public _classID11 As clsDataStorage
    Public _labelStyleID12 As clsDataStorage
    Public _roadName13 As clsDataStorage
    Public _offset14 As clsDataStorage
    Public _Chainage15 As clsDataStorage
    Public _Code16 As clsDataStorage
    Public _vcIdNumber17 As clsDataStorage
    Public _vcENtityType18 As clsDataStorage
    Public _pipeNumber19 As clsDataStorage
    Public _structureNumber20 As clsDataStorage
    Public _randomLabelItemNumber21 As clsDataStorage
    Public _VPLayerID22 As clsDataStorage
    Public _PLATEID23 As clsDataStorage
    ''' <summary>
    ''' This field still fills a slot in keyList and makestringlist, so removing it would shift
    ''' every later field in stored strings.
    ''' </summary>
    Public _spareItemNo24 As clsDataStorage 'ITEM WAS USED FOR PLATENO BUT IT IS NOT USED ANYMORE ITEM HAS BEEN DELETED BUT KEPT JUST IN CASE
    Public _labelStyleENtityNo25 As clsDataStorage
    ''' <summary>
    ''' Reference point of the label; addpoly stores _polyline60 points as offsets from it.
    ''' </summary>
    Public _insertPt50 As clsXYPoint
    ''' <summary>
    ''' Offset applied to the label; applyOtherLocationEdit multiplies it by modelSpaceScale and
    ''' removeedits replaces it with a new zero point.
    ''' </summary>
    Public _deltaPt51 As clsXYPoint
    ''' <summary>
    ''' This field and the following edit and plotted fields are the members of geometryList,
    ''' written by geometryKey in the order the constructor adds them.
    ''' </summary>
    Public _rotateAngle52 As clsDataStorage
    Public _horizontalMode53 As clsDataStorage
    Public _verticalMode54 As clsDataStorage
    Public _insertEdit55 As clsDataStorage
    Public _angleEdit56 As clsDataStorage
    Public _textFlipped57 As clsDataStorage
    Public _lineFlipped58 As clsDataStorage
    Public _drawCounter59 As clsDataStorage
    Public _layoutEdit60 As clsDataStorage
    Public _originalInsertBearing61 As clsDataStorage
    Public _DataValue62 As clsDataStorage
    Public _userEdit63 As clsDataStorage
    '---------------------------------------------------
    Public plottedX64 As clsDataStorage
    ''' <summary>
    ''' The plotted fields come last in geometryList, so they are the final fields of the geometry
    ''' section; outstring does not print them.
    ''' </summary>
    Public plottedY65 As clsDataStorage
    Public plottedRotate66 As clsDataStorage
    Public plottedYAdjust67 As clsDataStorage
    Public plottedOrigOffsetX68 As clsDataStorage
    Public plottedOrigOffsetY69 As clsDataStorage
    '------------------------------------------------------------------------------
    Public _polyline60 As List(Of clsXYPoint)
    ''' <summary>
    ''' Full identity key of 25 entries: the 11 partialKey entries followed by 14 more, ending with
    ''' _labelStyleENtityNo25.
    ''' </summary>
    Public keyList As List(Of clsDataStorage)
    ''' <summary>
    ''' The 11 leading key fields; makePartialKey and createdeleteKey use it.
    ''' </summary>
    Public partialKey As List(Of clsDataStorage)
    ''' <summary>
    ''' Holds the same 25 storage objects as keyList when built; breakstring and copyDatafrom index
    ''' it position by position.
    ''' </summary>
    Public makestringlist As List(Of clsDataStorage)
    ''' <summary>
    ''' 18 geometry storages: 12 edit fields followed by 6 plotted fields.
    ''' </summary>
    Public geometryList As List(Of clsDataStorage)
    ''' <summary>
    ''' Drawing entities written by makeentitylist as type and handle pairs.
    ''' </summary>
    Public _entities61 As List(Of clsDictionaryENtity)
    ''' <summary>
    ''' Taken from zdat.idCounter at construction, so each new instance gets the next number in
    ''' sequence.
    ''' </summary>
    Public counterNumber As Integer
    ''' <summary>
    ''' Multiplier used by applyOtherLocationEdit to turn stored unscaled offsets into model-space
    ''' lengths.
    ''' </summary>
    Public modelSpaceScale As Double
    Public textEditList As List(Of clsLabelTextEdit)
    ''' <summary>
    ''' True only for plan labels whose object type text equals slopeText; every other label kind
    ''' returns False.
    ''' </summary>
    Function is2PointSlope() As Boolean
        If enumID() = modEnums.DictionaryDraw.plan_label Then
            If _planObjectType4.text = modEnums.plotObjectItemType.slopeText Then Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Compares the stored object type text against the PipeNumber enum; pipeNetworkNo, pipeNumber
    ''' and pitNumber all depend on this test.
    ''' </summary>
    Function isPipePlot() As Boolean
        If _planObjectType4.text = modEnums.plotObjectItemType.PipeNumber Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' The base class accepts every bucket; an override can narrow the match.
    ''' </summary>
    Overridable Function bucketKeyMatching(bucketKey As clsDictionaryDraw) As Boolean
        Return True

    End Function
    ''' <summary>
    ''' Returns -1 when the label is not a pipe plot. Val gives 0 for empty text, so 0 can mean a
    ''' missing network id.
    ''' </summary>
    Function pipeNetworkNo() As Integer
        If isPipePlot() Then
            Return Val(_networkID5.text)
        End If
        Return -1
    End Function
    ''' <summary>
    ''' Returns -1 unless the label is a pipe plot and the entity id is one of the pipe kinds in
    ''' itemIsPipe; a pit returns -1 here and gets its number from pitNumber.
    ''' </summary>
    Function pipeNumber() As Integer
        If isPipePlot() Then
            If itemIsPipe() Then
                Return Val(_pipeNumber19.text)
            Else
                Return -1
            End If
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Mirrors pipeNumber for pits: -1 unless it is a pipe plot and itemIsPit holds, otherwise the
    ''' structure number read with Val.
    ''' </summary>
    Function pitNumber() As Integer
        If isPipePlot() Then
            If itemIsPit() Then
                Return Val(_structureNumber20.text)
            Else
                Return -1
            End If
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Val reads leading digits only, so "3abc" gives 3 and empty text gives 0, which then matches
    ''' no entity kind unless an enum member equals 0.
    ''' </summary>
    Function itemIsPipe() As Boolean
        Dim idx As Integer = Val(_vcIdNumber17.text)
        If idx = modEnums.VCenumPipeEntity.Circular_pipe Or idx = modEnums.VCenumPipeEntity.box_Culvert Or idx = modEnums.VCenumPipeEntity.arch_Culvert Then
            Return True
        Else
            Return False
        End If
    End Function
    Function itemIsPit() As Boolean
        Dim idx As Integer = Val(_vcIdNumber17.text)
        If idx = modEnums.VCenumPipeEntity.Circular_Pit Or idx = modEnums.VCenumPipeEntity.Rectangular_pit Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Rebuilds _polyline60 as offsets from the insert point divided by scale. Insert (100,200),
    ''' point (110,205) and scale 0.5 give (20,10). With no coordinates it returns False and leaves
    ''' the old polyline in place. A zero scale gives infinite offsets.
    ''' </summary>
    Function addpoly(entityxyfound As clsAutocadEntityReturn, scale As Double) As Boolean
        If entityxyfound.coords.Count = 0 Then Return False
        _polyline60.Clear()
        Dim ptX = insertPt50.x, Pty = insertPt50.y
        For Each pt In entityxyfound.coords
            Dim XY As New clsXYPoint
            XY.x = (pt.X - ptX) / scale
            XY.y = (pt.Y - Pty) / scale
            _polyline60.Add(XY)
        Next
        Return True
    End Function
    ''' <summary>
    ''' True when any text edit has the editID "plBlank", in any letter case because of Option
    ''' Compare Text.
    ''' </summary>
    Function hasBlank() As Boolean
        For Each txt In textEditList
            If txt.editID = "plBlank" Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Keeps only the start point (x1,y1) of each line item, so the result has one point per
    ''' segment.
    ''' </summary>
    Sub copyPolyline(labelline As clsPlotDrawLines4)
        _polyline60.Clear()
        For Each line In labelline.lineItems
            Dim XY As New clsXYPoint(line.x1, line.y1)
            _polyline60.Add(XY)
        Next
    End Sub
    ''' <summary>
    ''' Returns 0 for an empty polyline, which cannot be told apart from a real last y of 0; lastx
    ''' reports that case through its return value.
    ''' </summary>
    Function lasty() As Double
        Dim i = _polyline60.Count - 1
        If i < 0 Then Return 0
        Return _polyline60(i).y
    End Function
    ''' <summary>
    ''' Writes the last x into xval and returns True; for an empty polyline it sets xval to 0 and
    ''' returns False.
    ''' </summary>
    Function lastx(ByRef xval As Double) As Boolean
        Dim i = _polyline60.Count - 1
        If i < 0 Then
            xval = 0
            Return False
        End If
        xval = _polyline60(i).x
        Return True
    End Function
    ''' <summary>
    ''' Moves only the y of the final point; does nothing on an empty polyline.
    ''' </summary>
    Sub amendlastY(lastYValue As Double)
        Dim i = _polyline60.Count - 1
        If i < 0 Then Exit Sub
        _polyline60(i).y = lastYValue

    End Sub
    ''' <summary>
    ''' Also moves the x of the point before the last, so the final segment stays vertical. Points
    ''' (0,0),(5,2),(5,6) with value 8 become (0,0),(8,2),(8,6).
    ''' </summary>
    Sub amendlastX(lastXValue As Double)
        Dim i = _polyline60.Count - 1
        If i < 0 Then Exit Sub
        _polyline60(i).x = lastXValue
        If i >= 1 Then _polyline60(i - 1).x = lastXValue

    End Sub
    ''' <summary>
    ''' diff is the midpoint of x1 and x2, so the two points sit symmetrically about 0 on the x
    ''' axis: x1 10 and x2 30 give (-10,0) and (10,0).
    ''' </summary>
    Sub vcDetailsPoly(x1 As Double, x2 As Double)
        Dim diff = (x1 + x2) * 0.5
        _polyline60.Clear()
        Dim xy As clsXYPoint
        xy = New clsXYPoint(x1 - diff, 0)
        _polyline60.Add(xy)
        xy = New clsXYPoint(x2 - diff, 0)
        _polyline60.Add(xy)
    End Sub
    ''' <summary>
    ''' Plan CGM labels always depend on location. Plan labels do for position number, offset from
    ''' limit and slope text. Profile text does for user text, pipe plate and slope. Everything else
    ''' returns False.
    ''' </summary>
    Function textDependsOnLocation() As Boolean
        If enumID() = DictionaryDraw.plan_CGM_label Then Return True
        If enumID() = DictionaryDraw.plan_label Then
            If _planObjectType4.text = modEnums.plotObjectItemType.posNumber Then Return True
            If _planObjectType4.text = modEnums.plotObjectItemType.offSetFromLimit Then Return True
            If _planObjectType4.text = modEnums.plotObjectItemType.slopeText Then Return True
        ElseIf enumID() = modEnums.DictionaryDraw.Profile_Text Then
            If _planObjectType4.text = modEnums.profileObjectItemType.UserProfileText Then Return True
            If _planObjectType4.text = modEnums.profileObjectItemType.ProfileMH_Pipe_Plate Then Return True
            If _planObjectType4.text = modEnums.profileObjectItemType.ProfileSlope Then Return True
        Else
            Return False
        End If
        Return False
    End Function
    ''' <summary>
    ''' True only for plan CGM labels, plan labels, plate data labels and profile text; every other
    ''' enum id returns False.
    ''' </summary>
    Function canDelete() As Boolean
        ''YOU CAN DELETE ANYTHING IF IT HAS STRING KEY SAVED
        ''ANYTHING WITH KEY CAN BE FOUND AGAIN
        ''SO IT CAN BE DELETED
        If enumID() = DictionaryDraw.plan_CGM_label Then Return True '' only deletes if type and model scale is the same
        If enumID() = DictionaryDraw.plan_label Then ''only deletes if type and model scale is the same
            Return True
        ElseIf enumID() = DictionaryDraw.plateData_label Then
            Return True
        ElseIf enumID() = DictionaryDraw.Profile_Text Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Builds a default instance with enum 0, then keeps only the text before the first "|" as the
    ''' label id, so "ID-7|rest" gives "ID-7". A string with no "|" is used whole.
    ''' </summary>
    Sub New(label As String)
        Me.New(CType(0, modEnums.DictionaryDraw))
        Dim stx = Split(label, "|", 2)

        _labelID1.text = stx(0)

    End Sub
    ''' <summary>
    ''' Maps a field name to its deleteKeyComponents number. A name that matches no case leaves
    ''' item.fieldNo unchanged.
    ''' </summary>
    Sub findDelete(item As clsMatchDelete0)
        Select Case item.fieldName
            Case NameOf(_labelID1)
                item.fieldNo = modEnums.deleteKeyComponents._labelID1
            Case NameOf(_planObjectType4)
                item.fieldNo = modEnums.deleteKeyComponents._planObjectType4
            Case NameOf(_networkID5)
                item.fieldNo = modEnums.deleteKeyComponents._networkID5
            Case NameOf(_profileID6)
                item.fieldNo = modEnums.deleteKeyComponents._profileID6
            Case NameOf(_RoadID7)
                item.fieldNo = modEnums.deleteKeyComponents._RoadID7
            Case NameOf(_ObjectPlanListID8)
                item.fieldNo = modEnums.deleteKeyComponents._ObjectPlanListID8
            Case NameOf(_drawingElement9)
                item.fieldNo = modEnums.deleteKeyComponents._drawingElement9
            Case NameOf(_bandItem10)
                item.fieldNo = modEnums.deleteKeyComponents._bandItem10
            Case NameOf(_classID11)
                item.fieldNo = modEnums.deleteKeyComponents._classID11
            Case NameOf(_plotSOurceType2)
                item.fieldNo = modEnums.deleteKeyComponents._plotSOurceType2
            Case NameOf(_plotSOurceID3)
                item.fieldNo = modEnums.deleteKeyComponents._plotSOurceID3
            Case NameOf(_labelStyleID12)
                item.fieldNo = modEnums.deleteKeyComponents._labelStyleID12
            Case NameOf(_roadName13)
                item.fieldNo = modEnums.deleteKeyComponents._roadName13
            Case NameOf(_offset14)
                item.fieldNo = modEnums.deleteKeyComponents._offset14
            Case NameOf(_Chainage15)
                item.fieldNo = modEnums.deleteKeyComponents._Chainage15
            Case NameOf(_Code16)
                item.fieldNo = modEnums.deleteKeyComponents._Code16
            Case NameOf(_vcIdNumber17)
                item.fieldNo = modEnums.deleteKeyComponents._vcIdNumber17
            Case NameOf(_vcENtityType18)
                item.fieldNo = modEnums.deleteKeyComponents._vcENtityType18
            Case NameOf(_pipeNumber19)
                item.fieldNo = modEnums.deleteKeyComponents._pipeNumber19
            Case NameOf(_structureNumber20)
                item.fieldNo = modEnums.deleteKeyComponents._structureNumber20
            Case NameOf(_randomLabelItemNumber21)
                item.fieldNo = modEnums.deleteKeyComponents._randomLabelItemNumber21
            Case NameOf(_VPLayerID22)
                item.fieldNo = modEnums.deleteKeyComponents._VPLayerID22
            ' No field of this class has this name, so it is matched as a literal string rather
            ' than through NameOf.
            Case "_spareItemNo23"
                item.fieldNo = modEnums.deleteKeyComponents._spareItemNo23
            Case NameOf(_spareItemNo24)
                item.fieldNo = modEnums.deleteKeyComponents._spareItemNo24
            Case NameOf(_labelStyleENtityNo25)
                item.fieldNo = modEnums.deleteKeyComponents._labelStyleENtityNo25


        End Select
    End Sub

    ''' <summary>
    ''' Every storage is created here, and the list assembly below fixes the field order of all keys
    ''' and stored strings. Reordering any Add changes the format read by breakstring and
    ''' breakGeometry.
    ''' </summary>
    Sub New(labelEnumNumber As DictionaryDraw)
        ' Shared counter, so each construction advances it even for temporary instances such as
        ' the one the string constructor builds.
        zdat.idCounter += 1
        counterNumber = zdat.idCounter

        ' Created without the nonformItem arguments the other storages receive.
        _labelID1 = New clsDataStorage
        ' Enum 5 gives "ID-5", which enumID reads back as 5.
        _labelID1.text = "ID" & "-" & labelEnumNumber

        _plotSOurceType2 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _plotSOurceID3 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _planObjectType4 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _networkID5 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _profileID6 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _RoadID7 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _ObjectPlanListID8 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _drawingElement9 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _bandItem10 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _classID11 = New clsDataStorage("", "", modEnums.controltype.nonformItem)

        _labelStyleID12 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _roadName13 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _offset14 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _Chainage15 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _Code16 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _vcIdNumber17 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _vcENtityType18 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _pipeNumber19 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _structureNumber20 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _randomLabelItemNumber21 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _VPLayerID22 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _PLATEID23 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _spareItemNo24 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _labelStyleENtityNo25 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _insertPt50 = New clsXYPoint
        _deltaPt51 = New clsXYPoint


        ' Order here is the order of the partial key and the first 11 stored fields: label id,
        ' object type, network, profile, road, plan list, drawing element, band, class, then plot
        ' source type and id.
        partialKey = New List(Of clsDataStorage)
        partialKey.Add(_labelID1)
        partialKey.Add(_planObjectType4)
        partialKey.Add(_networkID5)

        partialKey.Add(_profileID6)
        partialKey.Add(_RoadID7)
        partialKey.Add(_ObjectPlanListID8)
        partialKey.Add(_drawingElement9)
        partialKey.Add(_bandItem10)
        partialKey.Add(_classID11)
        partialKey.Add(_plotSOurceType2)
        partialKey.Add(_plotSOurceID3)

        ' keyList starts with the partialKey objects themselves, not copies, then appends the
        ' remaining 14, so its final entry is _labelStyleENtityNo25, the entry the lookup keys
        ' leave out.
        keyList = New List(Of clsDataStorage)
        keyList.AddRange(partialKey.ToArray)
        keyList.Add(_labelStyleID12)


        keyList.Add(_roadName13)
        keyList.Add(_offset14)
        keyList.Add(_Chainage15)
        keyList.Add(_Code16)
        keyList.Add(_vcIdNumber17)
        keyList.Add(_vcENtityType18)
        keyList.Add(_pipeNumber19)
        keyList.Add(_structureNumber20)
        keyList.Add(_randomLabelItemNumber21)
        keyList.Add(_VPLayerID22)
        keyList.Add(_PLATEID23)
        keyList.Add(_spareItemNo24)
        keyList.Add(_labelStyleENtityNo25)

        ' Gets the same 25 objects as keyList; a later cloneKey replaces keyList but leaves this
        ' list pointing at the original storages.
        makestringlist = New List(Of clsDataStorage)
        makestringlist.AddRange(keyList.ToArray)

        ' Geometry storages are created after the key lists and belong only to geometryList.
        geometryList = New List(Of clsDataStorage)
        _rotateAngle52 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _horizontalMode53 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _verticalMode54 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _insertEdit55 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _angleEdit56 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _textFlipped57 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _lineFlipped58 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _drawCounter59 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _layoutEdit60 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _originalInsertBearing61 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _DataValue62 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        _userEdit63 = New clsDataStorage("", "", modEnums.controltype.nonformItem)

        plottedX64 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        plottedY65 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        plottedRotate66 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        plottedYAdjust67 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        plottedOrigOffsetX68 = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        plottedOrigOffsetY69 = New clsDataStorage("", "", modEnums.controltype.nonformItem)


        geometryList.Add(_rotateAngle52)
        geometryList.Add(_horizontalMode53)
        geometryList.Add(_verticalMode54)
        geometryList.Add(_insertEdit55)
        geometryList.Add(_angleEdit56)
        geometryList.Add(_textFlipped57)
        geometryList.Add(_lineFlipped58)
        geometryList.Add(_drawCounter59)
        geometryList.Add(_layoutEdit60)
        geometryList.Add(_originalInsertBearing61)
        geometryList.Add(_DataValue62)
        geometryList.Add(_userEdit63)

        geometryList.Add(plottedX64)
        geometryList.Add(plottedY65)
        geometryList.Add(plottedRotate66)
        geometryList.Add(plottedYAdjust67)
        geometryList.Add(plottedOrigOffsetX68)
        geometryList.Add(plottedOrigOffsetY69)

        ' Empty collections, so the polyline, entity and text-edit methods can run on a new
        ' instance without null checks.
        _polyline60 = New List(Of clsXYPoint)
        _entities61 = New List(Of clsDictionaryENtity)
        textEditList = New List(Of clsLabelTextEdit)


    End Sub

    ''' <summary>
    ''' Copies an edit record into this label. The property setters route the angle through
    ''' setTextAndCompute, and the polyline is rebuilt from new points so it shares no point objects
    ''' with the record.
    ''' </summary>
    Sub updateInternalEdit(edited As clsPlotItemEdited)
        With edited
            _insertPt50.x = .insert.x
            _insertPt50.y = .insert.y
            _deltaPt51.x = .delta.x
            _deltaPt51.y = .delta.y
            rotateAngle52 = .rotateAngle
            horizontalMode53 = .horizontalMode
            verticalMode54 = .verticalMode
            insertEdit55 = .insertEdit
            angleEdit56 = .angleEdit
            textFlipped57 = .textFlipped
            lineFlipped58 = .lineFlipped
            drawCounter59 = .drawCounter
            ' The layout flag is written straight to its storage; there is no property for it.
            _layoutEdit60.setTextAndCompute(.layOutEditFlag)
            _polyline60.Clear()
            For Each pt In .lineDeltas
                _polyline60.Add(New clsXYPoint(pt.x, pt.y))
            Next
        End With

    End Sub
    ''' <summary>
    ''' Reverse of updateInternalEdit. The text-held flags go through Val, so empty text becomes 0,
    ''' and lineDeltas receives new point copies.
    ''' </summary>
    Sub updateeditrecord(edited As clsPlotItemEdited)
        With edited
            .insert.x = _insertPt50.x
            .insert.y = _insertPt50.y
            .delta.x = _deltaPt51.x
            .delta.y = _deltaPt51.y
            .rotateAngle = rotateAngle52
            .horizontalMode = Val(horizontalMode53)
            .verticalMode = Val(verticalMode54)
            .insertEdit = Val(insertEdit55)
            .angleEdit = Val(angleEdit56)
            .textFlipped = Val(textFlipped57)
            .lineFlipped = Val(lineFlipped58)
            .drawCounter = Val(drawCounter59)
            .layOutEditFlag = Val(_layoutEdit60.text)
            .lineDeltas.Clear()
            For Each pt In _polyline60
                .lineDeltas.Add(New clsXYPoint(pt.x, pt.y))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Mirrors every point's y about the first point's y; x is unchanged. With a first y of 0, a
    ''' point at y 3 becomes -3. The first point stays where it is.
    ''' </summary>
    Sub verticalFlip()
        With _polyline60
            If .Count = 0 Then Exit Sub
            Dim ptx0 = .Item(0).x
            Dim pty0 = .Item(0).y
            For i = 0 To .Count - 1
                Dim dY = .Item(i).y - pty0

                dY = -dY
                .Item(i).y = dY + pty0
            Next
        End With
    End Sub

    ''' <summary>
    ''' Each point is taken relative to the first point, passed through the matrix, then shifted
    ''' back, so the transformation acts about the first point.
    ''' </summary>
    Sub transformby(matrix As clsMatrixOLD)
        With _polyline60
            If .Count = 0 Then Exit Sub
            Dim ptx0 = .Item(0).x
            Dim pty0 = .Item(0).y
            For i = 0 To .Count - 1
                Dim startx = .Item(i).x - ptx0 ' relative to origin
                Dim starty = .Item(i).y - pty0 ' relative to origin
                matrix.multiplyBy(startx, starty)
                .Item(i).x = startx + ptx0
                .Item(i).y = starty + pty0
            Next
        End With

    End Sub
    ''' <summary>
    ''' Like updateeditrecord but multiplies the delta and every line delta by modelSpaceScale, and
    ''' leaves the record's insert point and layout flag untouched. Delta (2,1) with scale 250
    ''' becomes (500,250).
    ''' </summary>
    Sub applyOtherLocationEdit(edited As clsPlotItemEdited)
        With edited
            .delta.x = _deltaPt51.x * modelSpaceScale
            .delta.y = _deltaPt51.y * modelSpaceScale
            .rotateAngle = rotateAngle52
            .horizontalMode = Val(horizontalMode53)
            .verticalMode = Val(verticalMode54)
            .insertEdit = Val(insertEdit55)
            .angleEdit = Val(angleEdit56)
            .textFlipped = Val(textFlipped57)
            .lineFlipped = Val(lineFlipped58)
            .drawCounter = Val(drawCounter59)
            .lineDeltas.Clear()
            For Each pt In _polyline60
                .lineDeltas.Add(New clsXYPoint(pt.x * modelSpaceScale, pt.y * modelSpaceScale))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Two fields each for insert and delta, written as G17 so doubles keep full precision, then
    ''' the 18 geometryList texts in list order.
    ''' </summary>
    Function geometryKey() As String

        Dim strb As New Text.StringBuilder
        appendItem(strb, _insertPt50.x.ToString("G17"))
        appendItem(strb, _insertPt50.y.ToString("G17"))
        appendItem(strb, _deltaPt51.x.ToString("G17"))
        appendItem(strb, _deltaPt51.y.ToString("G17"))
        For Each item In geometryList
            appendItem(strb, item.text)
        Next

        Return strb.ToString

    End Function
    ''' <summary>
    ''' Reverses geometryKey. Blank input or fewer than five "|" fields changes nothing.
    ''' </summary>
    Sub breakGeometry(data As String)
        If Trim(data) = "" Then Exit Sub
        Dim result = Split(data, "|")
        ' Fields from index 4 fill geometryList in order. Four coordinate fields, 18 geometry
        ' fields and a trailing empty field give indices 0 to 22; at index 22 the counter reaches
        ' 18 and the loop exits, so the empty field is never applied.
        If UBound(result) < 4 Then Exit Sub 'do not want last (empty) field
        SETUPCOORD(_insertPt50, result(0), result(1))
        SETUPCOORD(_deltaPt51, result(2), result(3))
        ' Surplus fields are ignored, and a short string leaves the remaining geometry storages
        ' with their previous text.
        Dim counter = -1
        For i = 4 To UBound(result)
            counter += 1
            If counter > geometryList.Count - 1 Then Exit Sub
            geometryList.Item(counter).setTextAndCompute(result(i))
        Next
    End Sub
    ''' <summary>
    ''' Parses both strings with myUVal and writes them into the point passed in, changing that
    ''' object itself.
    ''' </summary>
    Sub SETUPCOORD(PT As clsXYPoint, STR1 As String, STR2 As String)
        Dim X = myUVal(STR1)
        Dim Y = myUVal(STR2)
        PT.x = X
        PT.y = Y
    End Sub
    ''' <summary>
    ''' Uses partialKey entries 0 to 8 only, dropping plot source type and plot source id, the last
    ''' two, so the key is the same whatever the label's plot source.
    ''' </summary>
    Function shortPartialKeyViewports() As String
        Dim strb As New Text.StringBuilder
        For i = 0 To partialKey.Count - 3
            appendItem(strb, partialKey(i).text)
        Next
        Return strb.ToString

    End Function
    Function makePartialKey() As String

        Return makelist(partialKey)

    End Function
    ''' <summary>
    ''' Joins the first num entries of keyList; num 0 gives an empty string and num above 25 fails
    ''' with an index error.
    ''' </summary>
    Function makepartKey(num As Integer) As String
        Dim strb As New Text.StringBuilder
        For i = 0 To num - 1
            appendItem(strb, keyList(i).text)
        Next
        Return strb.ToString


    End Function
    ''' <summary>
    ''' All keyList entries except the last, _labelStyleENtityNo25, followed by the caller's unique
    ''' id in that place.
    ''' </summary>
    Function makeLookUpKey(itemUniqueID As Integer) As String
        Dim strb As New Text.StringBuilder
        For i = 0 To keyList.Count - 2
            appendItem(strb, keyList(i).text)
        Next
        appendItem(strb, itemUniqueID)
        Return strb.ToString

    End Function
    ''' <summary>
    ''' Same as makeLookUpKey but with nothing in the place of the last key field.
    ''' </summary>
    Function makeLookUpKeyNoitemUniqueID() As String
        Dim strb As New Text.StringBuilder
        For i = 0 To keyList.Count - 2
            appendItem(strb, keyList(i).text)
        Next
        Return strb.ToString

    End Function
    Function makeKey() As String
        Return makelist(keyList)
    End Function
    ''' <summary>
    ''' Builds the lookup key as if the label were in model space: source type "M", source id "0"
    ''' and viewport layer 0. It then restores the saved texts so the instance is left unchanged.
    ''' </summary>
    Function makeKeyMODEL() As String
        Dim stx As New List(Of String)
        stx.Add(_plotSOurceType2.text)
        stx.Add(_plotSOurceID3.text)
        stx.Add(_VPLayerID22.text)
        ' These writes reach keyList because it holds the same storage objects, unless cloneKey
        ' has replaced keyList.
        _plotSOurceType2.text = "M"
        _plotSOurceID3.text = "0"
        _VPLayerID22.text = 0
        Dim key As String
        Dim strb As New Text.StringBuilder
        For i = 0 To keyList.Count - 2
            appendItem(strb, keyList(i).text)
        Next
        key = strb.ToString
        ' Restore order matches the save order in stx: type, id, layer.
        _plotSOurceType2.text = stx(0)
        _plotSOurceID3.text = stx(1)
        _VPLayerID22.text = stx(2)
        Return key
    End Function
    ''' <summary>
    ''' Each entity's own string followed by "^"; breakENtityList reads the result as type and
    ''' handle pairs.
    ''' </summary>
    Function makeentitylist() As String
        Dim strb As New Text.StringBuilder
        For Each entity In _entities61
            strb.Append(entity.makestring)
            strb.Append("^")
        Next

        Return strb.ToString

    End Function
    ''' <summary>
    ''' Splits on "^" and reads pairs: type at the even index, handle at the next. Empty fields such
    ''' as the trailing one are skipped. A handle that is not numeric makes CLng throw.
    ''' </summary>
    Sub breakENtityList(data As String)
        Dim result = Split(data, "^")
        _entities61.Clear()
        Dim entity As clsDictionaryENtity
        For i = 0 To UBound(result) Step 2
            If Trim(result(i)) = "" Then Continue For
            entity = New clsDictionaryENtity
            _entities61.Add(entity)
            entity.etype = result(i)
            entity.handle = CLng(result(i + 1))
        Next
    End Sub
    ''' <summary>
    ''' Format: key fields, "[=]", entity list, "[=]", geometry, "[=]", polyline, then "\G#@" and
    ''' each text edit followed by "\#@". VB strings have no escapes, so the backslashes are literal
    ''' characters. breakstring splits in the reverse order.
    ''' </summary>
    Function makeString() As String
        Dim strb As New Text.StringBuilder
        strb.Append(makelist(makestringlist))

        strb.Append("[=]")
        strb.Append(makeentitylist)
        strb.Append("[=]")
        strb.Append(geometryKey)
        strb.Append("[=]")
        strb.Append(polytostring())
        strb.Append("\G#@")

        For Each txt In textEditList
            strb.Append(txt.makestring)
            strb.Append("\#@")
        Next

        Return strb.ToString

    End Function
    ''' <summary>
    ''' Joins the plotted text of every edit that is not marked notSelected, then turns underscores
    ''' into spaces, so "CH_120.5" reads "CH 120.5".
    ''' </summary>
    Function editedText() As String
        Dim strb As New Text.StringBuilder
        For Each txt In textEditList
            If txt.cutfillNotUsed = modEnums.labelsUseMode.notSelected Then Continue For
            strb.Append(txt.plottedstring)
        Next
        Dim txts = strb.ToString
        txts = Replace(txts, "_", " ")
        Return txts
    End Function
    ''' <summary>
    ''' Each point is written as x|y| with G17 and the invariant culture, so the period decimal can
    ''' be read back by Val in breakpoly.
    ''' </summary>
    Function polytostring() As String
        Dim strb As New Text.StringBuilder
        For Each xy In _polyline60
            strb.Append(xy.x.ToString("G17", System.Globalization.CultureInfo.InvariantCulture))
            strb.Append("|")
            strb.Append(xy.y.ToString("G17", System.Globalization.CultureInfo.InvariantCulture))
            strb.Append("|")
        Next
        Return strb.ToString

    End Function
    ''' <summary>
    ''' Reads x,y pairs; "1.5|2|3|4|" gives (1.5,2) and (3,4), and the trailing empty field is
    ''' skipped by the blank check.
    ''' </summary>
    Sub breakpoly(data As String)

        _polyline60.Clear()
        Dim result = Split(data, "|")
        Dim Axy As clsXYPoint
        For i = 0 To UBound(result) Step 2
            If Trim(result(i)) = "" Then Continue For
            Axy = New clsXYPoint(Val(result(i)), Val(result(i + 1)))
            _polyline60.Add(Axy)
        Next
    End Sub
    ''' <summary>
    ''' Copies references, not values: afterwards both instances share every storage, point and
    ''' list, so a change through one is seen by the other. counterNumber is copied too, so the two
    ''' report the same number.
    ''' </summary>
    Sub baseClone(oldclass As clsDictionaryDraw)
        _labelID1 = oldclass._labelID1
        _plotSOurceType2 = oldclass._plotSOurceType2
        _plotSOurceID3 = oldclass._plotSOurceID3
        _planObjectType4 = oldclass._planObjectType4
        _networkID5 = oldclass._networkID5
        _profileID6 = oldclass._profileID6
        _RoadID7 = oldclass._RoadID7
        _ObjectPlanListID8 = oldclass._ObjectPlanListID8
        _drawingElement9 = oldclass._drawingElement9
        _bandItem10 = oldclass._bandItem10
        _classID11 = oldclass._classID11

        _labelStyleID12 = oldclass._labelStyleID12
        _roadName13 = oldclass._roadName13
        _offset14 = oldclass._offset14
        _Chainage15 = oldclass._Chainage15
        _Code16 = oldclass._Code16
        _vcIdNumber17 = oldclass._vcIdNumber17
        _vcENtityType18 = oldclass._vcENtityType18
        _pipeNumber19 = oldclass._pipeNumber19
        _structureNumber20 = oldclass._structureNumber20
        _randomLabelItemNumber21 = oldclass._randomLabelItemNumber21
        _VPLayerID22 = oldclass._VPLayerID22
        _PLATEID23 = oldclass._PLATEID23
        _spareItemNo24 = oldclass._spareItemNo24
        _labelStyleENtityNo25 = oldclass._labelStyleENtityNo25
        _insertPt50 = oldclass._insertPt50
        _deltaPt51 = oldclass._deltaPt51
        _labelStyleID12 = oldclass._labelStyleID12
        _labelStyleENtityNo25 = oldclass._labelStyleENtityNo25
        _RoadID7 = oldclass._RoadID7


        partialKey = oldclass.partialKey
        keyList = oldclass.keyList
        makestringlist = oldclass.makestringlist
        geometryList = oldclass.geometryList
        _rotateAngle52 = oldclass._rotateAngle52
        _horizontalMode53 = oldclass._horizontalMode53
        _verticalMode54 = oldclass._verticalMode54
        _insertEdit55 = oldclass._insertEdit55
        _angleEdit56 = oldclass._angleEdit56
        _textFlipped57 = oldclass._textFlipped57
        _lineFlipped58 = oldclass._lineFlipped58
        _drawCounter59 = oldclass._drawCounter59
        _layoutEdit60 = oldclass._layoutEdit60
        _originalInsertBearing61 = oldclass._originalInsertBearing61
        _DataValue62 = oldclass._DataValue62
        _userEdit63 = oldclass._userEdit63
        plottedX64 = oldclass.plottedX64
        plottedY65 = oldclass.plottedY65
        plottedRotate66 = oldclass.plottedRotate66
        plottedYAdjust67 = oldclass.plottedYAdjust67
        plottedOrigOffsetX68 = oldclass.plottedOrigOffsetX68
        plottedOrigOffsetY69 = oldclass.plottedOrigOffsetY69

        _polyline60 = oldclass._polyline60
        _entities61 = oldclass._entities61
        textEditList = oldclass.textEditList
        counterNumber = oldclass.counterNumber
        modelSpaceScale = oldclass.modelSpaceScale
    End Sub
    ''' <summary>
    ''' Replaces keyList with new storages cloned from the other instance. The named fields,
    ''' partialKey and makestringlist still point at this instance's old storages, so makeKey reads
    ''' the clones while makeString does not.
    ''' </summary>
    Sub cloneKey(oldclass As clsDictionaryDraw) ' typically used to clone for a bucket
        keyList = New List(Of clsDataStorage)
        For Each keyItem In oldclass.keyList
            Dim datastore As New clsDataStorage
            datastore.clone(keyItem)
            keyList.Add(datastore)
        Next
    End Sub

    ''' <summary>
    ''' Copies values into this instance's own storages by position; both instances must have the
    ''' 25-entry lists built by the constructor.
    ''' </summary>
    Sub copyDatafrom(oldclass As clsDictionaryDraw, textedits As List(Of clsLabelTextEdit))
        ' Both text and Value are copied, so no recompute is needed for key fields.
        For i = 0 To makestringlist.Count - 1

            makestringlist(i).text = oldclass.makestringlist(i).text
            makestringlist(i).Value = oldclass.makestringlist(i).Value
        Next
        _insertPt50.x = oldclass._insertPt50.x
        _insertPt50.y = oldclass._insertPt50.y
        _deltaPt51.x = oldclass._deltaPt51.x
        _deltaPt51.y = oldclass._deltaPt51.y
        ' Geometry goes through setTextAndCompute, so each Value is derived again from the copied
        ' text.
        For i = 0 To geometryList.Count - 1

            geometryList.Item(i).setTextAndCompute(oldclass.geometryList.Item(i).text)
        Next
        _polyline60.Clear()
        ' Point objects are shared with the source, not copied, so moving a point in one polyline
        ' moves it in the other.
        For Each item In oldclass._polyline60
            _polyline60.Add(item)
        Next
        ' Passing Nothing clears the text edits; otherwise the given edit objects are shared, not
        ' copied.
        If textedits Is Nothing Then
            textEditList.Clear()
        Else
            textEditList.Clear()
            For Each item In textedits
                textEditList.Add(item)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Accepts a partial key: only as many leading fields as the string supplies are filled, and
    ''' surplus fields are ignored. "ID-3|5|" has three fields, so the first three storages are set
    ''' and the third gets empty text.
    ''' </summary>
    Sub breakDeleteString(data As String)


        Dim result = Split(data, "|")
        Dim kount As Integer = UBound(result)
        If makestringlist.Count - 1 < kount Then kount = makestringlist.Count - 1
        For i = 0 To kount
            makestringlist(i).text = result(i)

            makestringlist(i).computeValue()
        Next

    End Sub
    ''' <summary>
    ''' Blank input leaves the instance unchanged. The key section must have at least 25 "|" fields
    ''' and there must be three "[=]" separators, or indexing fails before the text edits are read.
    ''' </summary>
    Sub breakstring(data As String)
        If Trim(data) = "" Then Exit Sub
        Dim result = Split(data, "\G#@")
        Dim result2 = Split(result(0), "[=]")
        Dim result3 = Split(result2(0), "|")
        Dim result4 As String()
        Dim txtedit As clsLabelTextEdit
        ' Fills every makestringlist entry by position and recomputes its Value from the new text.
        For i = 0 To makestringlist.Count - 1

            makestringlist(i).text = result3(i)

            makestringlist(i).computeValue()
        Next
        ' Sections are read in the order makeString writes them: entities, geometry, polyline.
        breakENtityList(result2(1))
        breakGeometry(result2(2))
        breakpoly(result2(3))
        ' The text edits are cleared before parsing, so a record with no edit section ends with an
        ' empty list.
        textEditList.Clear()

        ' With no "\G#@" section, result(1) does not exist; the exception is caught and the edit
        ' list stays empty.
        Try


            result4 = Split(result(1), "\#@")
            For Each item In result4
                If Trim(item) = "" Then Continue For
                txtedit = New clsLabelTextEdit
                txtedit.breakstring(item)
                textEditList.Add(txtedit)
            Next
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Joins the text of each storage in list order; keys differ when any field text or the list
    ''' order differs.
    ''' </summary>
    Function makelist(list As List(Of clsDataStorage)) As String
        Dim strb As New System.Text.StringBuilder

        For Each item In list
            appendItem(strb, item.text)
        Next
        Return strb.ToString
    End Function
    ''' <summary>
    ''' Stored as chainage plus 10,000,000. Chainage 125.5 gives Value 10000125.5 and text
    ''' "10000125.5000", four decimals with no grouping, and the getter subtracts the offset again.
    ''' Any chainage above -10,000,000 stays positive in storage.
    ''' </summary>
    Property chainage15 As Double 'stored with 10000000 added This is important for the sort it only works on positive values
        Get
            Return _Chainage15.Value - (10000000.0)
        End Get
        Set(ByVal value As Double)
            _Chainage15.Value = value + (10000000.0)
            _Chainage15.text = FormatNumber(value + (10000000.0), 4, TriState.False, TriState.False, TriState.False)
        End Set
    End Property
    Property code16 As String
        Get
            Return _Code16.text
        End Get
        Set(ByVal value As String)
            _Code16.text = value
        End Set
    End Property

    ''' <summary>
    ''' The setter discards its value; the key is always rebuilt from partialKey when read.
    ''' </summary>
    Property createdeleteKey As String
        Get
            Return makePartialKey()
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' The setter discards its value; the key is always rebuilt from the full keyList when read.
    ''' </summary>
    Property createdictionaryKey As String

        Get
            Return makeKey()
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' Val reads the stored text, so empty text gives 0.
    ''' </summary>
    Property labelStyleENtityNo25 As Integer
        Get
            Return Val(_labelStyleENtityNo25.text)
        End Get
        Set(ByVal value As Integer)
            _labelStyleENtityNo25.text = value
        End Set
    End Property
    Property labelStyleID12 As String
        Get
            Return _labelStyleID12.text
        End Get
        Set(ByVal value As String)
            _labelStyleID12.text = value
        End Set
    End Property
    ''' <summary>
    ''' Text gets four decimals without a leading zero or grouping: 0.5 is stored as ".5000" and
    ''' -2.5 as "-2.5000". The getter returns the Value, not the text.
    ''' </summary>
    Property offset14 As Double
        Get
            Return _offset14.Value
        End Get
        Set(ByVal value As Double)
            _offset14.Value = value
            _offset14.text = FormatNumber(value, 4, TriState.False, TriState.False, TriState.False)
        End Set
    End Property

    Property roadID7 As String
        Get
            Return _RoadID7.text
        End Get
        Set(ByVal value As String)
            _RoadID7.text = value
        End Set
    End Property
    Property roadname13 As String
        Get
            Return _roadName13.text
        End Get
        Set(ByVal value As String)
            _roadName13.text = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the numeric prefix of the stored text as a string, so "12abc" reads back as "12".
    ''' </summary>
    Property vcID17 As String
        Get
            Return Val(_vcIdNumber17.text)
        End Get
        Set(ByVal value As String)
            _vcIdNumber17.text = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the number after the first "-" of the label id, so "ID-12" gives 12. Text without a
    ''' "-" makes the index fail.
    ''' </summary>
    Function enumID() As Integer
        Dim strb = Split(_labelID1.text, "-")
        Return Val(strb(1))

    End Function
    ''' <summary>
    ''' Read-only; the id changes only through the constructors, the parsers, copyDatafrom or
    ''' baseClone.
    ''' </summary>
    ReadOnly Property labelID1 As String
        Get
            Return _labelID1.text
        End Get
    End Property
    ''' <summary>
    ''' The setter replaces the point object, so code still holding the old point no longer affects
    ''' this label.
    ''' </summary>
    Property deltaPt51 As clsXYPoint

        Get
            Return _deltaPt51
        End Get
        Set(ByVal value As clsXYPoint)
            _deltaPt51 = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the plot source type storage, not _plotSOurceID3.
    ''' </summary>
    Property plotSOurceID2 As String
        Get
            Return _plotSOurceType2.text
        End Get
        Set(ByVal value As String)
            _plotSOurceType2.text = value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the point object; addpoly and updateInternalEdit change the point in
    ''' place instead.
    ''' </summary>
    Property insertPt50 As clsXYPoint
        Get
            Return _insertPt50
        End Get
        Set(ByVal value As clsXYPoint)
            _insertPt50 = value
        End Set
    End Property
    Property angleEdit56 As String
        Get
            Return _angleEdit56.text
        End Get
        Set(ByVal value As String)
            _angleEdit56.text = value
        End Set
    End Property
    Property drawCounter59 As String
        Get
            Return _drawCounter59.text
        End Get
        Set(ByVal value As String)
            _drawCounter59.text = value
        End Set
    End Property
    Property horizontalMode53 As String
        Get
            Return _horizontalMode53.text
        End Get
        Set(ByVal value As String)
            _horizontalMode53.text = value
        End Set
    End Property
    Property insertEdit55 As String
        Get
            Return _insertEdit55.text
        End Get
        Set(ByVal value As String)
            _insertEdit55.text = value
        End Set
    End Property
    Property lineFlipped58 As String
        Get
            Return _lineFlipped58.text
        End Get
        Set(ByVal value As String)
            _lineFlipped58.text = value
        End Set
    End Property
    Property polyline60 As List(Of clsXYPoint)
        Get
            Return _polyline60
        End Get
        Set(ByVal value As List(Of clsXYPoint))
            _polyline60 = value
        End Set
    End Property
    ''' <summary>
    ''' The setter writes through setTextAndCompute so text and Value stay in step; the same holds
    ''' for the next three numeric properties.
    ''' </summary>
    Property rotateAngle52 As Double
        Get
            Return Val(_rotateAngle52.Value)
        End Get
        Set(ByVal value As Double)
            _rotateAngle52.setTextAndCompute(value)
        End Set
    End Property
    Property originalInsertBearing61 As Double
        Get
            Return Val(_originalInsertBearing61.Value)
        End Get
        Set(ByVal value As Double)
            _originalInsertBearing61.setTextAndCompute(value)
        End Set
    End Property
    Property dataValue62 As Double
        Get
            Return Val(_DataValue62.Value)
        End Get
        Set(ByVal value As Double)
            _DataValue62.setTextAndCompute(value)
        End Set
    End Property

    Property userEdit63 As Double
        Get
            Return Val(_userEdit63.Value)
        End Get
        Set(ByVal value As Double)
            _userEdit63.setTextAndCompute(value)
        End Set
    End Property
    Property textFlipped57 As String
        Get
            Return _textFlipped57.text
        End Get
        Set(ByVal value As String)
            _textFlipped57.text = value
        End Set
    End Property
    Property verticalMode54 As String
        Get
            Return _verticalMode54.text
        End Get
        Set(ByVal value As String)
            _verticalMode54.text = value
        End Set
    End Property
    ''' <summary>
    ''' Same string as geometryKey.
    ''' </summary>
    Function geometryData() As String
        Return geometryKey()
    End Function
    Function polyData() As String

    End Function
    ''' <summary>
    ''' Exposes the live entity list; replacing it also changes what makeentitylist writes.
    ''' </summary>
    Property entities As List(Of clsDictionaryENtity)

        Get
            Return _entities61
        End Get
        Set(ByVal value As List(Of clsDictionaryENtity))
            _entities61 = value
        End Set
    End Property
    ''' <summary>
    ''' Appends a readable dump with each name padded to 25 characters. The polyline and entities
    ''' follow the named fields; the plotted fields are not included.
    ''' </summary>
    Sub outstring(output As List(Of String))
        output.Add(" ")
        output.Add("_labelID1 ".PadRight(25) + " " + _labelID1.text)
        output.Add("_plotSOurceType2 ".PadRight(25) + " " + _plotSOurceType2.text)
        output.Add("_plotSOurceID3".PadRight(25) + " " + _plotSOurceID3.text)
        output.Add("_planObjectType4".PadRight(25) + " " + _planObjectType4.text)
        output.Add("_networkID5".PadRight(25) + " " + _networkID5.text)
        output.Add("_profileID6".PadRight(25) + " " + _profileID6.text)
        output.Add("_RoadID7".PadRight(25) + " " + _RoadID7.text)
        output.Add("_ObjectPlanListID8".PadRight(25) + " " + _ObjectPlanListID8.text)
        output.Add("_drawingElement9".PadRight(25) + " " + _drawingElement9.text)
        output.Add("_bandItem10".PadRight(25) + " " + _bandItem10.text)
        output.Add("_classID11".PadRight(25) + " " + _classID11.text)

        output.Add("_labelStyleID12".PadRight(25) + " " + _labelStyleID12.text)
        output.Add("_roadName13".PadRight(25) + " " + _roadName13.text)
        output.Add("_offset14".PadRight(25) + " " + _offset14.text)
        output.Add("_Chainage15".PadRight(25) + " " + _Chainage15.text)
        output.Add("_Code16".PadRight(25) + " " + _Code16.text)
        output.Add("_vcIdNumber17".PadRight(25) + " " + _vcIdNumber17.text)
        output.Add("_vcENtityType18".PadRight(25) + " " + _vcENtityType18.text)
        output.Add("_pipeNumber19".PadRight(25) + " " + _pipeNumber19.text)
        output.Add("_structureNumber20".PadRight(25) + " " + _structureNumber20.text)
        output.Add("_randomLabelItemNumber21".PadRight(25) + " " + _randomLabelItemNumber21.text)
        output.Add("_VPLayerID22".PadRight(25) + " " + _VPLayerID22.text)
        ' Printed under this label, but the value shown is _PLATEID23.
        output.Add("_spareItemNo23".PadRight(25) + " " + _PLATEID23.text) ' NOT USED WAS REPLACED BY _plateID23
        output.Add("_spareItemNo24".PadRight(25) + " " + _spareItemNo24.text) 'NOT USED
        output.Add("_labelStyleENtityNo25".PadRight(25) + " " + _labelStyleENtityNo25.text)
        output.Add("_insertPt50".PadRight(25) + " " + _insertPt50.makeformatString)
        output.Add("_deltaPt51".PadRight(25) + " " + _deltaPt51.makeformatString) '_deltaPt51
        output.Add("_rotateAngle52".PadRight(25) + " " + _rotateAngle52.text) '_rotateAngle52
        output.Add("_horizontalMode53".PadRight(25) + " " + _horizontalMode53.text) '_horizontalMode53
        output.Add("_verticalMode54".PadRight(25) + " " + _verticalMode54.text) '_verticalMode54
        output.Add("_insertEdit55".PadRight(25) + " " + _insertEdit55.text)
        output.Add("_angleEdit56".PadRight(25) + " " + _angleEdit56.text)
        output.Add("_textFlipped57".PadRight(25) + " " + _textFlipped57.text)
        output.Add("_lineFlipped58".PadRight(25) + " " + _lineFlipped58.text)
        output.Add("_drawCounter59".PadRight(25) + " " + _drawCounter59.text)
        output.Add("_layoutEdit60".PadRight(25) + " " + _layoutEdit60.text)
        output.Add("_originalInsertBearing61".PadRight(25) + " " + _originalInsertBearing61.text)
        output.Add("_DataValue62".PadRight(25) + " " + _DataValue62.text)
        output.Add("_userEdit63".PadRight(25) + " " + _userEdit63.text)
        output.Add("polyline deltas")
        For Each Item In _polyline60
            output.Add(Item.makeformatString)

        Next
        output.Add("entities")
        output.Add(makeentitylist())
    End Sub
    ''' <summary>
    ''' Clears manual placement: delta, edit and flip flags, layout flag, polyline offsets and
    ''' rotation. The horizontal and vertical modes, draw counter and user edit value are kept.
    ''' </summary>
    Sub removeedits()
        ' Prints to the debug output only when the insert was edited; it does not change the
        ' reset.
        If _insertEdit55.text = "1" Then Debug.Print("here")
        ' A new point object is assigned, so anything holding the previous delta keeps its old
        ' values.
        deltaPt51 = New clsXYPoint
        _insertEdit55.text = 0
        _angleEdit56.text = 0
        _textFlipped57.text = 0
        _lineFlipped58.text = 0
        _layoutEdit60.text = 0
        _polyline60.Clear()
        ' Goes through the property setter, so the angle's text and Value are both reset.
        rotateAngle52 = 0

    End Sub
End Class
