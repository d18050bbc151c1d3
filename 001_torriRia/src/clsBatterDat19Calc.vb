' Holds one fixed batter offset, reads and writes it as a record of fields joined by zdat.cSep,
' and adds a single batter point to a cross-section at that offset. The calculation takes the
' section points in nssect and writes into calcs. Left points fill calcs downward from leftCounter
' and right points fill it upward from rightCounter, and both counters go back to the caller. The
' static lineNo picks where the new point's level comes from: interpolation between two section
' points, or the surface height at the offset's plan position.
Option Compare Text
Option Strict On
Option Explicit On
Public Class clsBatterDat19Calc
	Implements IDataStore
	Implements IComparable
	Implements ICalculate
	''' <summary>
	''' Batter offset. A value below -1E29 means unset and 0 means no batter, and either one makes
	''' the calculation return without adding a point.
	''' </summary>
	Public txtDFixedWidth As Double
	Public hasData As Boolean
	Private _editNumber As Integer
	Private _justAdded As Boolean
	Public Property editIDNumber() As Integer Implements IDataStore.editIDNumber
		Get
			Return _editNumber
		End Get
		Set(ByVal Value As Integer)
			_editNumber = Value
		End Set
	End Property

	''' <summary>
	''' Field 0 is the record ID written by makeRALLAVIOString, so the width is at index 1 and the
	''' edit number at index 2. Val gives 0 for text that is not numeric.
	''' </summary>
	Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
		Dim MySplit() As String = Split(param, zdat.cSep)
		' Under On Error Resume Next, a missing field leaves the earlier value in place, but
		' hasData is still set to True.
		On Error Resume Next
		txtDFixedWidth = Val(MySplit(1))
		On Error Resume Next
		_editNumber = CInt(Val(MySplit(2)))
		hasData = True
	End Sub
	Public Function makeFormString() As String Implements IDataStore.makeFormString
		Dim j As String
		j = "Fixed Batter"
		' For example, a width of 2.5 shows as "Fixed Batter (1)=2.5 ".
		j = j & " (1)=" & Format(txtDFixedWidth, "#########0.###") & " "
		makeFormString = j
	End Function
	Public Function makeRALLAVIOString() As String
		Dim returnString As String
		returnString = fID & zdat.cSep
		' Invariant culture always writes a point as the decimal separator, which Val in
		' breakString reads in any locale. For width 2.5 and edit number 4 the record is Tem02,
		' 2.5 and 4, each followed by cSep.
		returnString = returnString & Trim(txtDFixedWidth.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep '1
		returnString = returnString & _editNumber.ToString & zdat.cSep
		makeRALLAVIOString = returnString
	End Function

	Public Sub writeToForm(ByVal aForm As System.Windows.Forms.Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm
	End Sub
	Public Sub readFromForm(ByVal aForm As System.Windows.Forms.Form) Implements IDataStore.readFromForm
	End Sub
	Private Function readCheckBox(ByVal chkBox As System.Windows.Forms.CheckBox) As String
		If chkBox.Checked Then
			readCheckBox = "1"
		Else
			readCheckBox = "0"
		End If
	End Function
	Private Sub SetCheckBox(ByVal chkBox As System.Windows.Forms.CheckBox, ByVal value As String)
		If value = "1" Then
			chkBox.Checked = True
		Else
			chkBox.Checked = False
		End If
	End Sub

	''' <summary>
	''' Orders by startChainage, which is always 0 here, so comparing with another record of this
	''' class gives 0. A Nothing argument gives -1, which sorts this record before it.
	''' </summary>
	Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
		If obj Is Nothing Then Return -1
		Dim otherClass As IDataStore = CType(obj, IDataStore)
		If startChainage < otherClass.startChainage Then Return -1
		If startChainage = otherClass.startChainage Then Return 0
		Return 1
	End Function
	Public ReadOnly Property startChainage() As Double Implements IDataStore.startChainage
		Get
			Return 0.0
		End Get
	End Property
	Public ReadOnly Property endChainage() As Double Implements IDataStore.endChainage
		Get
			Return 0.0
		End Get
	End Property
	Public ReadOnly Property fID() As String Implements IDataStore.fID
		Get
			Return "Tem02"
		End Get
	End Property
	Public Property justAdded() As Boolean Implements IDataStore.justAdded
		Get
			Return _justAdded
		End Get
		Set(ByVal Value As Boolean)
			_justAdded = Value
		End Set
	End Property
	Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
	End Sub
	Friend Sub calculate(exist() As sectionTYPEQZ, design() As sectionTYPEQZ, leftPos As Integer, rightPos As Integer)
	End Sub

	Private Sub ICalculate_calculateBatter(exist() As sectionTYPEQZ, design() As sectionTYPEQZ, leftPos As Integer, rightPos As Integer) Implements ICalculate.calculateBatter
		calculate(exist, design, leftPos, rightPos)
	End Sub
	Private Sub ICalculate_calculateBatter(ByRef calcs() As sectionTYPEQZ, ByRef leftCounter As Integer, ByRef rightCounter As Integer, ByRef side As String, ByRef nssect As clsSection1, ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, ByRef station As Double, ByRef tMode As Integer, ByRef vcLevel As Double, thesect As clsSection2, Optional ByRef defaultLevel As Double = -1.0E+30) Implements ICalculate.calculateBatter
		' Being Static, lineNo keeps its value between calls. Case 0 interpolates on the section
		' and case 1 reads the surface.
		Static lineNo As Integer
		Dim prevPt As Integer
		Dim mgaD As Double
		Dim mgaE As Double
		Dim mgaN As Double
		Dim xH As Double
		Dim xV As Double
		Dim i As Integer
		Dim offset As Double
		Dim level As Double
		Dim surfaceLevel As Double
		If txtDFixedWidth < -1.0E+29 Then Exit Sub
		If txtDFixedWidth = 0.0 Then Exit Sub

		Select Case lineNo
			Case 0
				'   For exact match
				prevPt = nssect.ptCount
				' Option Compare Text makes this match ignore letter case.
				Select Case side
					Case "LEFT"
						leftCounter = leftCounter
						offset = calcs(leftCounter).offsetQZ
						level = calcs(leftCounter).levelQZ
						xH = txtDFixedWidth
						If xH < -1.0E+29 Then Exit Sub
						' Looks for a segment whose offsets bracket xH, with 0.0001 allowed on
						' either side so that a width equal to a section offset still matches. For
						' section offsets -10, -5 and 0 with xH = -7.5, the segment from -10 to -5
						' is taken.
						For i = 2 To nssect.ptCount
							If xH + 0.0001 >= nssect.xsectCLS(i - 1).offsetQZ And xH - 0.0001 <= nssect.xsectCLS(i).offsetQZ Then
								myUtility.RoadPtsInterpolate(nssect.xsectCLS(i - 1).offsetQZ, nssect.xsectCLS(i - 1).levelQZ, nssect.xsectCLS(i).offsetQZ, nssect.xsectCLS(i).levelQZ, xH, xV)
								' Left points sit at falling indices, so the new point goes just
								' below the current leftmost entry, and leftCounter is left
								' pointing at it.
								leftCounter = leftCounter - 1
								calcs(leftCounter) = New sectionTYPEQZ
								sectCheck(114) = 1
								calcs(leftCounter).offsetQZ = CDbl(xH)
								calcs(leftCounter).levelQZ = CDbl(xV)
								calcs(leftCounter).Plot = "Y"
								calcs(leftCounter).desLabelQZ = "LBAT"
								calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
								Exit Sub
							End If
							' If xH is not bracketed yet is below this segment's end, it lies left
							' of the segment's start by more than the tolerance. The search stops
							' there and no point is added.
							If xH < nssect.xsectCLS(i).offsetQZ Then
								Exit Sub
							End If
						Next


					Case "RIGHT"
						xH = txtDFixedWidth
						If xH < -1.0E+29 Then Exit Sub
						' Mirrors the left case. It scans from the last segment back to the first,
						' appends at rightCounter + 1, and stops once xH lies beyond a segment's
						' end.
						For i = prevPt To 2 Step -1
							If xH + 0.0001 >= nssect.xsectCLS(i - 1).offsetQZ And xH - 0.0001 <= nssect.xsectCLS(i).offsetQZ Then
								myUtility.RoadPtsInterpolate(nssect.xsectCLS(i - 1).offsetQZ, nssect.xsectCLS(i - 1).levelQZ, nssect.xsectCLS(i).offsetQZ, nssect.xsectCLS(i).levelQZ, xH, xV)
								rightCounter = rightCounter + 1
								calcs(rightCounter) = New sectionTYPEQZ
								sectCheck(115) = 1
								calcs(rightCounter).offsetQZ = CDbl(xH)
								calcs(rightCounter).levelQZ = CDbl(xV)

								calcs(rightCounter).Plot = "Y"
								calcs(rightCounter).desLabelQZ = "RBAT"
								calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
								Exit Sub
							End If
							If xH > nssect.xsectCLS(i).offsetQZ Then
								Exit Sub
							End If
						Next
				End Select
			Case 1
				'   For given offset
				Select Case side
					Case "RIGHT"
						xH = txtDFixedWidth
						On Error Resume Next
						' Err is checked after each call because On Error Resume Next lets
						' execution carry on. On any failure the method returns with no point
						' added and both counters unchanged.
						myalign.pointLocation(alignmentNo, station, xH, mgaE, mgaN, mgaD)
						If Err.Number <> 0 Then
							Exit Sub
						End If
						' Here the level is the surface height at the offset's plan position from
						' pointLocation, not a level interpolated from the section.
						surfaceLevel = zdat.mysurface.getHeight(surfaceNo, mgaE, mgaN)
						If Err.Number <> 0 Then
							Exit Sub
						End If
						rightCounter = rightCounter + 1 '//for later
						calcs(rightCounter) = New sectionTYPEQZ
						sectCheck(116) = 1
						calcs(rightCounter).offsetQZ = CDbl(xH)
						calcs(rightCounter).levelQZ = CDbl(surfaceLevel)

						calcs(rightCounter).Plot = "Y"
						calcs(rightCounter).desLabelQZ = "RBAT"
						calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
					Case "LEFT"
						xH = txtDFixedWidth
						If xH < -1.0E+29 Then Exit Sub
						On Error Resume Next
						myalign.pointLocation(alignmentNo, station, xH, mgaE, mgaN, mgaD)
						If Err.Number <> 0 Then
							Exit Sub
						End If
						surfaceLevel = zdat.mysurface.getHeight(surfaceNo, mgaE, mgaN)
						If Err.Number <> 0 Then
							Exit Sub
						End If
						leftCounter = leftCounter - 1 '//for later
						calcs(leftCounter) = New sectionTYPEQZ
						sectCheck(117) = 1
						calcs(leftCounter).offsetQZ = CDbl(xH)
						calcs(leftCounter).levelQZ = CDbl(surfaceLevel)
						calcs(leftCounter).Plot = "Y"
						calcs(leftCounter).desLabelQZ = "LBAT"
						calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
				End Select

		End Select
	End Sub
	Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages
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
		' Uses the same record format as makeRALLAVIOString.
		Return makeRALLAVIOString()
	End Function
End Class
