' Holds the settings of one grid-plot band as an ordered list of clsDataStorage entries, and turns
' them into a delimited string and back. The constructor creates every entry and appends it to
' formVar in a fixed order. makestring walks formVar in that order, breakstring assigns split
' pieces by the same position, and compare pairs two instances entry by entry by index. The order
' of the Add calls in New is therefore the storage format, and reordering or inserting entries
' shifts every later value. Option Compare Text makes the string = and <> tests below
' case-insensitive, which changes what compare reports. The IPlotBandLocation members mostly
' return fixed answers, so this band is described by its stored values rather than drawn by
' itself.
Option Compare Text
Public Class DATfrmObjectGrid
	Implements IPlotBandLocation
	''' <summary>
	''' Master list of every stored value. The index of an entry here is its position in the
	''' serialised string and the key that compare uses to pair old and new values.
	''' </summary>
	Public formVar As List(Of clsDataStorage)
	''' <summary>
	''' These three entries carry no form control. They are added first, at indexes 0, 1 and 2,
	''' ahead of all control-backed entries.
	''' </summary>
	Public GUID, dataType, bandID As clsDataStorage
	Public txtdGridBorderRightCH As clsDataStorage
	Public txtdGridBorderLeftCH As clsDataStorage
	Public txtdGridBorderBelowLowestZ As clsDataStorage
	Public txtdGridBorderAboveHighestZ As clsDataStorage
	Public txtdGridPadRightCH As clsDataStorage
	Public txtdGridPadLeftCH As clsDataStorage
	Public txtdGridPadBelowLowestZ As clsDataStorage
	Public txtDGridPadAboveHighestZ As clsDataStorage
	Public chkZOmitGridInPaddedRegion As clsDataStorage
	Public optZClipToHighest As clsDataStorage
	Public optZClipToExisting As clsDataStorage
	Public optZNoClipping As clsDataStorage
	Public chkCHOmitGridInPaddedRegion As clsDataStorage
	Public optCHClipToHighest As clsDataStorage
	Public optCHClipToExisting As clsDataStorage
	Public optCHNoClipping As clsDataStorage
	Public cboZhighrounding As clsDataStorage
	Public cboZlowrounding As clsDataStorage
	Public cboLevelMinorJustRight As clsDataStorage
	Public txtdtextyoffsetZZMinorRight As clsDataStorage
	Public txtdtextxoffsetZZMinorRight As clsDataStorage
	Public cboLevelMinorJustLeft As clsDataStorage
	Public cboTextRotateZZMinor As clsDataStorage
	Public txtdtextyoffsetZZMinorLeft As clsDataStorage
	Public txtdtextxoffsetZZMinorLeft As clsDataStorage
	Public cboDecimalsZZMinor As clsDataStorage
	Public txtdTickZZMinor As clsDataStorage
	Public cboTickLayerZZMinor As clsDataStorage
	Public txtdIntervalZZMinor As clsDataStorage
	Public cboGridLineLayerZZMinor As clsDataStorage
	Public cboTextLayerZZMinor As clsDataStorage
	Public cboTextStyleZZMinor As clsDataStorage
	Public txtdTextSizeZZMinor As clsDataStorage
	Public cboLevelMajorJustRight As clsDataStorage
	Public txtdtextyoffsetZMajorRight As clsDataStorage
	Public txtdtextxoffsetZMajorRight As clsDataStorage
	Public cboLevelMajorJustLeft As clsDataStorage
	Public cboTextRotateZMajor As clsDataStorage
	Public txtdtextyoffsetZMajorLeft As clsDataStorage
	Public txtdtextxoffsetZMajorLeft As clsDataStorage
	Public cboDecimalsZMajor As clsDataStorage
	Public txtdTickZMajor As clsDataStorage
	Public cboTickLayerZMajor As clsDataStorage
	Public txtdIntervalZMajor As clsDataStorage
	Public cboGridLineLayerZMajor As clsDataStorage
	Public cboTextLayerZMajor As clsDataStorage
	Public cboTextStyleZMajor As clsDataStorage
	Public txtdTextSizeZMajor As clsDataStorage
	Public cboCHEndRounding As clsDataStorage
	Public cboCCHMinortartRounding As clsDataStorage
	Public cboCHGridLocation As clsDataStorage
	Public cboOffsetTextLocation As clsDataStorage
	Public cboChainMinorJustTop As clsDataStorage
	Public txtdtextyoffsetCHMinorTop As clsDataStorage
	Public cboChainMinorJustBottom As clsDataStorage
	Public txtdtextxoffsetCHMinorTop As clsDataStorage
	Public cboTextRotateCHMinor As clsDataStorage
	Public txtdtextyoffsetCHMinorBottom As clsDataStorage
	Public txtdtextxoffsetCHMinorBottom As clsDataStorage
	Public cboDecimalsCHMinor As clsDataStorage
	Public txtdTickCHMinor As clsDataStorage
	Public cboTickLayerCHMinor As clsDataStorage
	Public txtdIntervalCHMinor As clsDataStorage
	Public cboGridLineLayerCHMinor As clsDataStorage
	Public cboTextLayerCHMinor As clsDataStorage
	Public cboTextStyleCHMinor As clsDataStorage
	Public txtdTextSizeCHMinor As clsDataStorage
	Public cboChainCHMajorJustTop As clsDataStorage
	Public txtdtextyoffsetCHMajorTop As clsDataStorage
	Public txtdtextxoffsetCHMajorTop As clsDataStorage
	Public cboChainCHMajorJustBottom As clsDataStorage
	Public cboTextRotateCHMajor As clsDataStorage
	Public txtdtextyoffsetCHMajorBottom As clsDataStorage
	Public txtdtextxoffsetCHMajorBottom As clsDataStorage
	Public cboDecimalsCHMajor As clsDataStorage
	Public txtdTickCHMajor As clsDataStorage
	Public cboTickLayerCHMajor As clsDataStorage
	Public txtdIntervalCHMajor As clsDataStorage
	Public cboGridLineLayerCHMajor As clsDataStorage
	Public cboTextLayerCHMajor As clsDataStorage
	Public cboTextStyleCHMajor As clsDataStorage
	Public txtdTextSizeCHMajor As clsDataStorage
	''' <summary>
	''' Returns whatever GUID holds. That text stays empty on a new instance until makestring
	''' assigns one or breakstring loads one from index 1 of a stored string.
	''' </summary>
	Public Function returnGUID() As String Implements IPlotBandLocation.returnGUID
		Return GUID.text
	End Function
	''' <summary>
	''' This band supplies no heading spec, so callers receive Nothing and must handle it.
	''' </summary>
	Public Function returnBandSpec() As clsPlottingDrawHeading Implements IPlotBandLocation.returnBandSpec
		Return Nothing
	End Function
	''' <summary>
	''' Builds every entry and appends it to formVar. The sequence of Add calls fixes each value's
	''' position for makestring, breakstring and compare alike.
	''' </summary>
	Public Sub New()

		formVar = New List(Of clsDataStorage)

		' Index 0 holds the type id. fid returns 3027, which is converted to the text "3027", so a
		' string from makestring starts with that id.
		dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
		dataType.text = fid()
		formVar.Add(dataType)

		' Index 1 starts empty. makestring fills it with a new GUID on first use.
		GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
		formVar.Add(GUID)

		' Index 2 has an empty control name. A change here still appears in compare's list, but
		' with a blank controlName.
		bandID = New clsDataStorage("", "", controltype.nonformItem)
		formVar.Add(bandID)

		' From here on, each entry's control name matches its field name, so a compare result can
		' be traced back to the matching field.
		txtdGridBorderRightCH = New clsDataStorage("txtdGridBorderRightCH", "", controltype.textbox)
		formVar.Add(txtdGridBorderRightCH)

		txtdGridBorderLeftCH = New clsDataStorage("txtdGridBorderLeftCH", "", controltype.textbox)
		formVar.Add(txtdGridBorderLeftCH)

		txtdGridBorderBelowLowestZ = New clsDataStorage("txtdGridBorderBelowLowestZ", "", controltype.textbox)
		formVar.Add(txtdGridBorderBelowLowestZ)

		txtdGridBorderAboveHighestZ = New clsDataStorage("txtdGridBorderAboveHighestZ", "", controltype.textbox)
		formVar.Add(txtdGridBorderAboveHighestZ)

		txtdGridPadRightCH = New clsDataStorage("txtdGridPadRightCH", "", controltype.textbox)
		formVar.Add(txtdGridPadRightCH)

		txtdGridPadLeftCH = New clsDataStorage("txtdGridPadLeftCH", "", controltype.textbox)
		formVar.Add(txtdGridPadLeftCH)

		txtdGridPadBelowLowestZ = New clsDataStorage("txtdGridPadBelowLowestZ", "", controltype.textbox)
		formVar.Add(txtdGridPadBelowLowestZ)

		txtDGridPadAboveHighestZ = New clsDataStorage("txtDGridPadAboveHighestZ", "", controltype.textbox)
		formVar.Add(txtDGridPadAboveHighestZ)

		' A check entry followed by three radio entries for the Z clipping choice. Each option is
		' stored and compared as its own value, not as one selection.
		chkZOmitGridInPaddedRegion = New clsDataStorage("chkZOmitGridInPaddedRegion", "", controltype.check)
		formVar.Add(chkZOmitGridInPaddedRegion)

		optZClipToHighest = New clsDataStorage("optZClipToHighest", "", controltype.radio)
		formVar.Add(optZClipToHighest)

		optZClipToExisting = New clsDataStorage("optZClipToExisting", "", controltype.radio)
		formVar.Add(optZClipToExisting)

		optZNoClipping = New clsDataStorage("optZNoClipping", "", controltype.radio)
		formVar.Add(optZNoClipping)

		' The same check-plus-three-radio pattern for chainage clipping, stored after the Z group.
		chkCHOmitGridInPaddedRegion = New clsDataStorage("chkCHOmitGridInPaddedRegion", "", controltype.check)
		formVar.Add(chkCHOmitGridInPaddedRegion)

		optCHClipToHighest = New clsDataStorage("optCHClipToHighest", "", controltype.radio)
		formVar.Add(optCHClipToHighest)

		optCHClipToExisting = New clsDataStorage("optCHClipToExisting", "", controltype.radio)
		formVar.Add(optCHClipToExisting)

		optCHNoClipping = New clsDataStorage("optCHNoClipping", "", controltype.radio)
		formVar.Add(optCHNoClipping)

		' Combo entries also carry a comboSpecial list identifier. Both Z rounding combos share
		' the same rounding list.
		cboZhighrounding = New clsDataStorage("cboZhighrounding", "", controltype.combo, comboSpecial.gridRounding21)
		formVar.Add(cboZhighrounding)

		cboZlowrounding = New clsDataStorage("cboZlowrounding", "", controltype.combo, comboSpecial.gridRounding21)
		formVar.Add(cboZlowrounding)

		cboLevelMinorJustRight = New clsDataStorage("cboLevelMinorJustRight", "", controltype.combo, comboSpecial.gridTextJustification23)
		formVar.Add(cboLevelMinorJustRight)

		txtdtextyoffsetZZMinorRight = New clsDataStorage("txtdtextyoffsetZZMinorRight", "", controltype.textbox)
		formVar.Add(txtdtextyoffsetZZMinorRight)

		txtdtextxoffsetZZMinorRight = New clsDataStorage("txtdtextxoffsetZZMinorRight", "", controltype.textbox)
		formVar.Add(txtdtextxoffsetZZMinorRight)

		cboLevelMinorJustLeft = New clsDataStorage("cboLevelMinorJustLeft", "", controltype.combo, comboSpecial.gridTextJustification23)
		formVar.Add(cboLevelMinorJustLeft)

		cboTextRotateZZMinor = New clsDataStorage("cboTextRotateZZMinor", "", controltype.combo, comboSpecial.rotate90List20)
		formVar.Add(cboTextRotateZZMinor)

		txtdtextyoffsetZZMinorLeft = New clsDataStorage("txtdtextyoffsetZZMinorLeft", "", controltype.textbox)
		formVar.Add(txtdtextyoffsetZZMinorLeft)

		txtdtextxoffsetZZMinorLeft = New clsDataStorage("txtdtextxoffsetZZMinorLeft", "", controltype.textbox)
		formVar.Add(txtdtextxoffsetZZMinorLeft)

		cboDecimalsZZMinor = New clsDataStorage("cboDecimalsZZMinor", "", controltype.combo, comboSpecial.cbodecimals15)
		formVar.Add(cboDecimalsZZMinor)

		txtdTickZZMinor = New clsDataStorage("txtdTickZZMinor", "", controltype.textbox)
		formVar.Add(txtdTickZZMinor)

		cboTickLayerZZMinor = New clsDataStorage("cboTickLayerZZMinor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboTickLayerZZMinor)

		txtdIntervalZZMinor = New clsDataStorage("txtdIntervalZZMinor", "", controltype.textbox)
		formVar.Add(txtdIntervalZZMinor)

		cboGridLineLayerZZMinor = New clsDataStorage("cboGridLineLayerZZMinor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboGridLineLayerZZMinor)

		cboTextLayerZZMinor = New clsDataStorage("cboTextLayerZZMinor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboTextLayerZZMinor)

		cboTextStyleZZMinor = New clsDataStorage("cboTextStyleZZMinor", "", controltype.combo, comboSpecial.textStyle4)
		formVar.Add(cboTextStyleZZMinor)

		txtdTextSizeZZMinor = New clsDataStorage("txtdTextSizeZZMinor", "", controltype.textbox)
		formVar.Add(txtdTextSizeZZMinor)

		' The Z major block repeats the Z minor block's layout and order, so its positions follow
		' directly after the minor text size.
		cboLevelMajorJustRight = New clsDataStorage("cboLevelMajorJustRight", "", controltype.combo, comboSpecial.gridTextJustification23)
		formVar.Add(cboLevelMajorJustRight)

		txtdtextyoffsetZMajorRight = New clsDataStorage("txtdtextyoffsetZMajorRight", "", controltype.textbox)
		formVar.Add(txtdtextyoffsetZMajorRight)

		txtdtextxoffsetZMajorRight = New clsDataStorage("txtdtextxoffsetZMajorRight", "", controltype.textbox)
		formVar.Add(txtdtextxoffsetZMajorRight)

		cboLevelMajorJustLeft = New clsDataStorage("cboLevelMajorJustLeft", "", controltype.combo, comboSpecial.gridTextJustification23)
		formVar.Add(cboLevelMajorJustLeft)

		cboTextRotateZMajor = New clsDataStorage("cboTextRotateZMajor", "", controltype.combo, comboSpecial.rotate90List20)
		formVar.Add(cboTextRotateZMajor)

		txtdtextyoffsetZMajorLeft = New clsDataStorage("txtdtextyoffsetZMajorLeft", "", controltype.textbox)
		formVar.Add(txtdtextyoffsetZMajorLeft)

		txtdtextxoffsetZMajorLeft = New clsDataStorage("txtdtextxoffsetZMajorLeft", "", controltype.textbox)
		formVar.Add(txtdtextxoffsetZMajorLeft)

		cboDecimalsZMajor = New clsDataStorage("cboDecimalsZMajor", "", controltype.combo, comboSpecial.cbodecimals15)
		formVar.Add(cboDecimalsZMajor)

		txtdTickZMajor = New clsDataStorage("txtdTickZMajor", "", controltype.textbox)
		formVar.Add(txtdTickZMajor)

		cboTickLayerZMajor = New clsDataStorage("cboTickLayerZMajor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboTickLayerZMajor)

		txtdIntervalZMajor = New clsDataStorage("txtdIntervalZMajor", "", controltype.textbox)
		formVar.Add(txtdIntervalZMajor)

		cboGridLineLayerZMajor = New clsDataStorage("cboGridLineLayerZMajor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboGridLineLayerZMajor)

		cboTextLayerZMajor = New clsDataStorage("cboTextLayerZMajor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboTextLayerZMajor)

		cboTextStyleZMajor = New clsDataStorage("cboTextStyleZMajor", "", controltype.combo, comboSpecial.textStyle4)
		formVar.Add(cboTextStyleZMajor)

		txtdTextSizeZMajor = New clsDataStorage("txtdTextSizeZMajor", "", controltype.textbox)
		formVar.Add(txtdTextSizeZMajor)

		cboCHEndRounding = New clsDataStorage("cboCHEndRounding", "", controltype.combo, comboSpecial.gridRounding21)
		formVar.Add(cboCHEndRounding)

		' The field name is used exactly as spelled. Because it is also the stored control name,
		' renaming it changes what compare reports.
		cboCCHMinortartRounding = New clsDataStorage("cboCCHMinortartRounding", "", controltype.combo, comboSpecial.gridRounding21)
		formVar.Add(cboCCHMinortartRounding)

		cboCHGridLocation = New clsDataStorage("cboCHGridLocation", "", controltype.combo, comboSpecial.GridChainageLocations22)
		formVar.Add(cboCHGridLocation)

		cboOffsetTextLocation = New clsDataStorage("cboOffsetTextLocation", "", controltype.combo, comboSpecial.GridChainageLocations22)
		formVar.Add(cboOffsetTextLocation)

		cboChainMinorJustTop = New clsDataStorage("cboChainMinorJustTop", "", controltype.combo, comboSpecial.gridTextJustification23)
		formVar.Add(cboChainMinorJustTop)

		txtdtextyoffsetCHMinorTop = New clsDataStorage("txtdtextyoffsetCHMinorTop", "", controltype.textbox)
		formVar.Add(txtdtextyoffsetCHMinorTop)

		' In this block the bottom justification sits between the top y and x offsets, unlike the
		' major block below. The positions are fixed, so do not tidy the order.
		cboChainMinorJustBottom = New clsDataStorage("cboChainMinorJustBottom", "", controltype.combo, comboSpecial.gridTextJustification23)
		formVar.Add(cboChainMinorJustBottom)

		txtdtextxoffsetCHMinorTop = New clsDataStorage("txtdtextxoffsetCHMinorTop", "", controltype.textbox)
		formVar.Add(txtdtextxoffsetCHMinorTop)

		cboTextRotateCHMinor = New clsDataStorage("cboTextRotateCHMinor", "", controltype.combo, comboSpecial.rotate90List20)
		formVar.Add(cboTextRotateCHMinor)

		txtdtextyoffsetCHMinorBottom = New clsDataStorage("txtdtextyoffsetCHMinorBottom", "", controltype.textbox)
		formVar.Add(txtdtextyoffsetCHMinorBottom)

		txtdtextxoffsetCHMinorBottom = New clsDataStorage("txtdtextxoffsetCHMinorBottom", "", controltype.textbox)
		formVar.Add(txtdtextxoffsetCHMinorBottom)

		cboDecimalsCHMinor = New clsDataStorage("cboDecimalsCHMinor", "", controltype.combo, comboSpecial.cbodecimals15)
		formVar.Add(cboDecimalsCHMinor)

		txtdTickCHMinor = New clsDataStorage("txtdTickCHMinor", "", controltype.textbox)
		formVar.Add(txtdTickCHMinor)

		cboTickLayerCHMinor = New clsDataStorage("cboTickLayerCHMinor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboTickLayerCHMinor)

		txtdIntervalCHMinor = New clsDataStorage("txtdIntervalCHMinor", "", controltype.textbox)
		formVar.Add(txtdIntervalCHMinor)

		cboGridLineLayerCHMinor = New clsDataStorage("cboGridLineLayerCHMinor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboGridLineLayerCHMinor)

		cboTextLayerCHMinor = New clsDataStorage("cboTextLayerCHMinor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboTextLayerCHMinor)

		cboTextStyleCHMinor = New clsDataStorage("cboTextStyleCHMinor", "", controltype.combo, comboSpecial.textStyle4)
		formVar.Add(cboTextStyleCHMinor)

		txtdTextSizeCHMinor = New clsDataStorage("txtdTextSizeCHMinor", "", controltype.textbox)
		formVar.Add(txtdTextSizeCHMinor)

		cboChainCHMajorJustTop = New clsDataStorage("cboChainCHMajorJustTop", "", controltype.combo, comboSpecial.gridTextJustification23)
		formVar.Add(cboChainCHMajorJustTop)

		txtdtextyoffsetCHMajorTop = New clsDataStorage("txtdtextyoffsetCHMajorTop", "", controltype.textbox)
		formVar.Add(txtdtextyoffsetCHMajorTop)

		txtdtextxoffsetCHMajorTop = New clsDataStorage("txtdtextxoffsetCHMajorTop", "", controltype.textbox)
		formVar.Add(txtdtextxoffsetCHMajorTop)

		cboChainCHMajorJustBottom = New clsDataStorage("cboChainCHMajorJustBottom", "", controltype.combo, comboSpecial.gridTextJustification23)
		formVar.Add(cboChainCHMajorJustBottom)

		cboTextRotateCHMajor = New clsDataStorage("cboTextRotateCHMajor", "", controltype.combo, comboSpecial.rotate90List20)
		formVar.Add(cboTextRotateCHMajor)

		txtdtextyoffsetCHMajorBottom = New clsDataStorage("txtdtextyoffsetCHMajorBottom", "", controltype.textbox)
		formVar.Add(txtdtextyoffsetCHMajorBottom)

		txtdtextxoffsetCHMajorBottom = New clsDataStorage("txtdtextxoffsetCHMajorBottom", "", controltype.textbox)
		formVar.Add(txtdtextxoffsetCHMajorBottom)

		cboDecimalsCHMajor = New clsDataStorage("cboDecimalsCHMajor", "", controltype.combo, comboSpecial.cbodecimals15)
		formVar.Add(cboDecimalsCHMajor)

		txtdTickCHMajor = New clsDataStorage("txtdTickCHMajor", "", controltype.textbox)
		formVar.Add(txtdTickCHMajor)

		cboTickLayerCHMajor = New clsDataStorage("cboTickLayerCHMajor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboTickLayerCHMajor)

		txtdIntervalCHMajor = New clsDataStorage("txtdIntervalCHMajor", "", controltype.textbox)
		formVar.Add(txtdIntervalCHMajor)

		cboGridLineLayerCHMajor = New clsDataStorage("cboGridLineLayerCHMajor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboGridLineLayerCHMajor)

		cboTextLayerCHMajor = New clsDataStorage("cboTextLayerCHMajor", "", controltype.combo, comboSpecial.layers3)
		formVar.Add(cboTextLayerCHMajor)

		cboTextStyleCHMajor = New clsDataStorage("cboTextStyleCHMajor", "", controltype.combo, comboSpecial.textStyle4)
		formVar.Add(cboTextStyleCHMajor)

		' Last entry, so it is the final position in the serialised string. A stored string with
		' fewer pieces leaves it at its constructed empty value.
		txtdTextSizeCHMajor = New clsDataStorage("txtdTextSizeCHMajor", "", controltype.textbox)
		formVar.Add(txtdTextSizeCHMajor)
	End Sub
	''' <summary>
	''' Produces the stored form of all values. It also changes state: a blank or whitespace-only
	''' GUID is replaced with a fresh one, so the first save gives the band a lasting identity that
	''' later calls keep.
	''' </summary>
	Public Function makestring() As String
		If Trim(GUID.text) = "" Then GUID.text = System.Guid.NewGuid.ToString
		Dim abuilder As New System.Text.StringBuilder
		' Visits entries in constructor order, so each value lands at its fixed index. How items
		' are joined depends on appendItem.
		For Each dvar In formVar
			appendItem(abuilder, dvar.text)
		Next
		Return abuilder.ToString
	End Function
	''' <summary>
	''' Splits on "|" and hands the pieces to the array overload. For example, "3027|abc|" gives
	''' avar = {"3027", "abc", ""}, which fills indexes 0 to 2 only. A value that itself contains
	''' "|" would split into extra pieces and shift every later position. An empty data string still
	''' yields one empty piece, so dataType is overwritten with "".
	''' </summary>
	Public Sub breakstring(data As String)
		Dim avar() As String
		avar = Split(data, "|")
		breakstring(avar)
	End Sub
	''' <summary>
	''' Assigns pieces by position, including index 0, so the type id is replaced by whatever the
	''' string held there. Entries beyond the last piece keep their current values. Extra pieces
	''' beyond formVar.Count are ignored. computeValue(0) runs only on entries that received a
	''' piece.
	''' </summary>
	Public Sub breakstring(avar As String())
		For a = 0 To formVar.Count - 1
			If a <= UBound(avar) Then
				formVar(a).text = avar(a)
				formVar(a).computeValue(0)
			End If
		Next
	End Sub
	''' <summary>
	''' Adds one clsDataChecker to changeList for each entry whose trimmed text differs from the
	''' same index in lastClass. Both instances are built by the same constructor, so the index
	''' pairing lines up. Under Option Compare Text, " 5" against "5" and "Abc" against "abc" are
	''' not reported. The stored current and last values are the untrimmed texts. drawingName and
	''' roadname are copied onto every record unchanged.
	''' </summary>
	Public Sub compare(lastClass As DATfrmObjectGrid, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
		Dim acheck As clsDataChecker

		For a = 0 To formVar.Count - 1
			If Trim(formVar(a).text) <> Trim(lastClass.formVar(a).text) Then
				acheck = New clsDataChecker
				acheck.controlName = formVar(a).controlName
				acheck.currentValue = formVar(a).text
				acheck.lastValue = lastClass.formVar(a).text
				acheck.roadName = roadname
				acheck.drawingName = drawingName
				acheck.combo = formVar(a).combo
				changeList.Add(acheck)
			End If
		Next
	End Sub
	''' <summary>
	''' The id 3027 written at index 0 and shown in formString. Changing it alters the first field
	''' of every string saved from now on.
	''' </summary>
	Public Function fid() As Integer
		Return 3027
	End Function
	''' <summary>
	''' Fixed location code for this band type, regardless of the stored values.
	''' </summary>
	Public Function bandLocation() As String Implements IPlotBandLocation.bandLocation
		Return "B"
	End Function
#Region "IPlotBandLocation"
	''' <summary>
	''' The interface members in this region only forward to the public methods, so both routes
	''' produce the same results.
	''' </summary>
	Private Function IPlotBandLocation_makeString() As String Implements IPlotBandLocation.makeString
		Return makestring()
	End Function

	Private Sub IPlotBandLocation_breakString(data As String) Implements IPlotBandLocation.breakString
		breakstring(data)
	End Sub

	''' <summary>
	''' fid returns an Integer, so the interface receives it converted to the text "3027".
	''' </summary>
	Private Function IPlotBandLocation_fid() As String Implements IPlotBandLocation.fid
		Return fid()
	End Function
	Function IPlotBandLocation_formString() As String Implements IPlotBandLocation.formString
		Return formString()
	End Function
#End Region
	''' <summary>
	''' Display name for this form type; it repeats the fid value as text.
	''' </summary>
	Public Function formString() As String
		Return "Object Grid Plot 3027"
	End Function

	''' <summary>
	''' This band reports no lines to plot, so callers relying on this flag skip line plotting for
	''' it.
	''' </summary>
	Public Function plotLines() As Boolean Implements IPlotBandLocation.plotLines
		Return False
	End Function

	''' <summary>
	''' Also reports no band plotting, consistent with drawBandData below doing nothing.
	''' </summary>
	Public Function plotBand() As Boolean Implements IPlotBandLocation.plotBand
		Return False
	End Function

	''' <summary>
	''' Not a multi-line band.
	''' </summary>
	Public Function multiLine() As Boolean Implements IPlotBandLocation.multiLine
		Return False
	End Function
	''' <summary>
	''' No profile is linked, so callers receive an empty name.
	''' </summary>
	Public Function profileName() As String Implements IPlotBandLocation.profileName
		Return ""
	End Function
	''' <summary>
	''' Intentionally empty: a call leaves data untouched and draws nothing for this band.
	''' </summary>
	Public Sub drawBandData(data As clsBandPlotHolder) Implements IPlotBandLocation.drawBandData

	End Sub
End Class
