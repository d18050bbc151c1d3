' Passes a batter calculation to a clsPrivevioBatters reader that is loaded from this object. When
' the reader returns 2, the work falls back to a daylight batter calculation stored in
' zdat.dayLightBATTERS. Both paths receive calcs and the two counters by reference, so points the
' first path wrote, and the counters it moved, carry over into the fallback. adjustChainages keeps
' the chainage range in order when the alignment changes.
Option Compare Text
Option Strict On
Option Explicit On
''' <summary>
''' Holds a chainage range, left/right widths and slope limits. The batter calculation itself is
''' done by clsPrivevioBatters, which reads these fields.
''' </summary>
Public Class clsBatterDat20Calc
	Implements ICalculate
	Implements IDataStore
	''' <summary>
	''' adjustChainages keeps the start chainage no greater than the end chainage.
	''' </summary>
	Public txtD020StartChainage_x1 As Double
	Public txtD020EndChainage_x2 As Double
	Public txtS020LeftWidth_x3 As Double
	Public txtS020RightWidth_x4 As Double
	Public txtS020MinimumSlope1_x5 As Double
	Public txtS020MaximumSlope1_x6 As Double
	Public txtS020CutSlope1_x7 As Double
	Public txtS020FillSlope1_x8 As Double
	Private _editNumber As Integer
	Property editIDNumber() As Integer Implements IDataStore.editIDNumber
		Get
			Return _editNumber
		End Get
		Set(ByVal Value As Integer)
			_editNumber = Value
		End Set
	End Property

	Friend Sub calculate(exist() As sectionTYPEQZ, design() As sectionTYPEQZ, leftPos As Integer, rightPos As Integer)
	End Sub

	Private Sub ICalculate_calculateBatter(exist() As sectionTYPEQZ, design() As sectionTYPEQZ, leftPos As Integer, rightPos As Integer) Implements ICalculate.calculateBatter
		calculate(exist, design, leftPos, rightPos)
	End Sub

	Private Sub ICalculate_calculateBatter(ByRef calcs() As sectionTYPEQZ, ByRef leftCounter As Integer, ByRef rightCounter As Integer, ByRef side As String, ByRef nssect As clsSection1, ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, ByRef station As Double, ByRef tMode As Integer, ByRef vcLevel As Double, thesect As clsSection2, Optional ByRef defaultLevel As Double = -1.0E+30) Implements ICalculate.calculateBatter
		' tMode is passed by reference, so it is cleared here before either computation runs and a
		' value from an earlier call cannot carry into this one.
		tMode = 0
		Dim myAnswer As Integer
		Dim reader As New clsPrivevioBatters
		reader.splitString(Me)
		' Any side other than LEFT goes to the right-hand computation, and under Option Compare
		' Text "left" in any letter case still counts as LEFT.
		If side = "LEFT" Then
			myAnswer = reader.computeBattersLEFT(calcs, leftCounter, rightCounter, nssect, side, Me, surfaceNo, alignmentNo, station, tMode)
		Else
			myAnswer = reader.computeBattersRIGHT(calcs, leftCounter, rightCounter, nssect, side, Me, surfaceNo, alignmentNo, station, tMode)
		End If
		' A result of 2 sends the section to the daylight calculation instead. Each time, a new
		' clsDayBatters replaces zdat.dayLightBATTERS and takes the cut and fill slopes from the
		' reader, and a new clsBatterDat18 is passed as its data. The daylight calculation starts
		' from the counters the first computation left.
		If myAnswer = 2 Then
			Dim Battering18 As New clsBatterDat18
			zdat.dayLightBATTERS = New clsDayBatters
			zdat.dayLightBATTERS.cutSlope = reader.tCutSlope
			zdat.dayLightBATTERS.fillSlope = reader.tFIllSlope
			zdat.dayLightBATTERS.computeBatters(calcs, leftCounter, rightCounter, nssect, side, Battering18, surfaceNo, alignmentNo, station, tMode)
		End If
	End Sub

	Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
	End Sub

	Public ReadOnly Property endChainage() As Double Implements IDataStore.endChainage
		Get

		End Get
	End Property

	Public ReadOnly Property fID() As String Implements IDataStore.fID
		Get

		End Get
	End Property

	Public Property justAdded() As Boolean Implements IDataStore.justAdded
		Get

		End Get
		Set(ByVal Value As Boolean)

		End Set
	End Property

	Public Function makeRALLAVIOString() As String
		Return Nothing
	End Function

	Public Function makeFormString() As String Implements IDataStore.makeFormString
		Return Nothing
	End Function

	Public Sub readFromForm(ByVal form As System.Windows.Forms.Form) Implements IDataStore.readFromForm

	End Sub

	Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

	End Sub

	Public ReadOnly Property startChainage() As Double Implements IDataStore.startChainage
		Get

		End Get
	End Property

	Public Sub writeToForm(ByVal form As System.Windows.Forms.Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

	End Sub
	Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages
		' Each chainage is re-mapped from the old alignment onto the new one, with reversing
		' telling the alignment whether the direction flips.
		newAlign.fixUpDesignChainage(oldAlign, txtD020StartChainage_x1, reversing)
		newAlign.fixUpDesignChainage(oldAlign, txtD020EndChainage_x2, reversing)
		' If re-mapping leaves the start above the end, the two are swapped, so a start of 400 and
		' an end of 250 become 250 and 400.
		If txtD020StartChainage_x1 > txtD020EndChainage_x2 Then swapDouble(txtD020StartChainage_x1, txtD020EndChainage_x2)
	End Sub
	Public Overloads Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements IDataStore.alignmentInUse
	End Function
	Public Overloads Function surfaceNameInUse(ByVal surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse
	End Function
	Public Function chainagesInRange(ByVal startCh As Double, ByVal endCh As Double) As Boolean Implements IDataStore.chainagesInRange
	End Function
	Public Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel
	End Sub
	Public Sub readFromPanel(ByVal aPanel As IEditor2) Implements IDataStore.ReadFromPanel
	End Sub
	Public Function make3dString() As System.Collections.Generic.List(Of String) Implements IDataStore.make3dString
	End Function
	Public Function alignmentsUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.alignmentsUsed
	End Function
	Public Function roadsUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.roadsUsed
	End Function
	Public Function surfacesUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.surfacesUsed
	End Function
	Public Function makeARDString() As String Implements IDataStore.makeARDString
		Return makeRALLAVIOString()
	End Function
End Class
