' Holds two named collections of text lines, a cut list and a fill list, and saves both to one
' text file. Each entry pairs a name with a 1-based array of lines. The file is read lazily on the
' first call that needs data, so the fileName property must be set before that call. readInData
' passes every loaded line through subsText, and writeOutData passes copies through subNumbers
' before writing. Lookup, combo and pipe-string helpers read the cut list, while passInData and
' delete change both lists. Every conversion replaces objects held on the shared zdat instance.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class clsComplexBatStringSaver
	
	''' <summary>
	''' Slot 0 of Data is never used. The outer arrays follow the same rule, so an upper bound of 0
	''' means no entries.
	''' </summary>
	Private Structure saveTYPE
		Dim name As String
		Dim data() As String
	End Structure
	
	'THIS IS THE ARRAY OF DATA WE ACTUALLY SAVE.
	Private cutdata() As saveTYPE
	Private fillData() As saveTYPE
	
	''' <summary>
	''' Set True on the first read attempt even when the file is missing, so the file is read at
	''' most once. writeOutData uses it to tell whether memory reflects the file.
	''' </summary>
	Private dataRead As Boolean
	
	Private theFIleName As String
	
	
	
	
	
	Private Sub Class_Initialize_Renamed()
		ReDim cutdata(0)
		ReDim fillData(0)
		dataRead = False
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub

	
	''' <summary>
	''' Forces the lazy read early; later calls leave memory unchanged.
	''' </summary>
	Public Sub loadData()
		If dataRead = False Then Call readInData()
	End Sub
	
	
	
	''' <summary>
	''' dataOut is first reset to a single unused slot, so an unknown name, or a flag other than cut
	''' or fill, yields an array with upper bound 0. On a match it receives a copy of the stored
	''' lines. Names are trimmed before comparing, and under Option Compare Text the match also
	''' ignores case.
	''' </summary>
	Public Sub returnData(ByRef name As String, ByRef dataOut() As String, ByRef cutFillFlag As modEnums.complexBattersCutFillEnum)
		If dataRead = False Then Call readInData()
		ReDim dataOut(0)
		Select Case cutFillFlag
			Case modEnums.complexBattersCutFillEnum.cut
				For c As Integer = 1 To UBound(cutdata)
					If Trim(UCase(name)) = Trim(UCase(cutdata(c).name)) Then
						dataOut = VB6.CopyArray(cutdata(c).Data)
						Exit Sub
					End If
				Next 
			Case modEnums.complexBattersCutFillEnum.fill
				For c As Integer = 1 To UBound(fillData)
					If Trim(UCase(name)) = Trim(UCase(fillData(c).name)) Then
						dataOut = VB6.CopyArray(fillData(c).Data)
						Exit Sub
					End If
				Next 
		End Select
	End Sub

	''' <summary>
	''' Searches only the cut list and returns the 1-based index of the first match, or 0 when
	''' absent. Callers use a non-zero result directly as an index into cutdata.
	''' </summary>
	Public Function checkForName(ByRef name As String) As Integer
		If dataRead = False Then Call readInData()
		Dim c As Integer
		For c = 1 To UBound(cutdata)
			If Trim(UCase(name)) = UCase(cutdata(c).name) Then
				Return c
			End If
		Next
		Return 0
	End Function
	
	''' <summary>
	''' Replaces the lines of an existing entry with the same trimmed name, or otherwise appends a
	''' new entry at the next index; the stored array is a copy of dataIn. Nothing reaches disk
	''' until writeOutData, and any other flag changes nothing.
	''' </summary>
	Public Sub passInData(ByRef name As String, ByRef dataIn() As String, ByRef cutFillFlag As modEnums.complexBattersCutFillEnum)
		If dataRead = False Then Call readInData()
		Dim ni As Integer
		Dim c As Integer
		Select Case cutFillFlag
			Case modEnums.complexBattersCutFillEnum.cut
				'FIRST GO THROUGH AND SEE IF THE CUT ARRAY HOLDS IT.
				ni = 0
				For c = 1 To UBound(cutdata)
					If Trim(UCase(name)) = Trim(UCase(cutdata(c).name)) Then
						ni = c
						Exit For
					End If
				Next 
				If ni = 0 Then
					' Example: with entries 1 to 3, a new name goes to index 4, and ReDim Preserve
					' keeps the first three.
					ni = UBound(cutdata) + 1
					ReDim Preserve cutdata(ni)
					ReDim cutdata(ni).Data(0)
					cutdata(ni).name = name
				End If
				cutdata(ni).Data = VB6.CopyArray(dataIn)
			Case modEnums.complexBattersCutFillEnum.fill
				'FIRST GO THROUGH AND SEE IF THE FILL ARRAY HOLDS IT.
				ni = 0
				For c = 1 To UBound(fillData)
					If Trim(UCase(name)) = Trim(UCase(fillData(c).name)) Then
						ni = c
						Exit For
					End If
				Next 
				If ni = 0 Then
					ni = UBound(fillData) + 1
					ReDim Preserve fillData(ni)
					ReDim fillData(ni).Data(0)
					fillData(ni).name = name
				End If
				fillData(ni).Data = VB6.CopyArray(dataIn)
			Case Else
		End Select
	End Sub
	
	''' <summary>
	''' File layout, read in order by fileGetASC: the cut entry count, then for each entry its name,
	''' its line count and that many lines; then the same block for fill. A missing file leaves both
	''' lists with upper bound 0.
	''' </summary>
	Private Sub readInData()
        ''READ IN THE DATA.
        Dim c As Integer
		Dim ne As Integer
		dataRead = True
		
		If PBFileExists(theFIleName) = False Then Exit Sub
		Dim F As clsMyFileRead = New clsMyFileRead(theFIleName)
		Dim i As Integer
		Call fileGetASC(F, ne)
		ReDim cutdata(ne)
		For c = 1 To ne
			Call fileGetASC(F, cutdata(c).name)
			Call fileGetASC(F, i)
			ReDim cutdata(c).Data(i)
			For r As Integer = 1 To i
				Call fileGetASC(F, cutdata(c).Data(r))
			Next 
			'ON AN ERROR HERE SET ANY MISSING DATA TO BLANK
			On Error Resume Next
			' ne is reused as scratch here, but the For bound was fixed when the loop started, so
			' this does not change how many entries are read. If UBound raises, the entry is reset
			' to a single blank slot.
			ne = UBound(cutdata(c).Data)
			If Err.Number Then
				Err.Clear()
				ReDim cutdata(c).Data(0)
			End If
			On Error GoTo 0
			
			'SUB OUT OLD COMPLEX TEXTES FORMATS
			For r As Integer = 1 To UBound(cutdata(c).Data)
				cutdata(c).Data(r) = subsText(cutdata(c).Data(r))
			Next 
		Next 
		
		' Reads the fill count, replacing the scratch value left in ne.
		Call fileGetASC(F, ne)
		ReDim fillData(ne)
		For c = 1 To ne
			Call fileGetASC(F, fillData(c).name)
			Call fileGetASC(F, i)
			ReDim fillData(c).Data(i)
			For r As Integer = 1 To i
				Call fileGetASC(F, fillData(c).Data(r))
			Next 
			'ON AN ERROR HERE SET ANY MISSING DATA TO BLANK
			On Error Resume Next
			ne = UBound(fillData(c).Data)
			If Err.Number Then
				Err.Clear()
				ReDim fillData(c).Data(0)
			End If
			On Error GoTo 0
			
			'SUB OUT OLD COMPLEX TEXTES FORMATS
			For r As Integer = 1 To UBound(fillData(c).Data)
				fillData(c).Data(r) = subsText(fillData(c).Data(r))
			Next 
		Next 
		
	End Sub
	
	''' <summary>
	''' Skips writing when nothing was ever read, so an unloaded instance does not replace the file
	''' with empty lists. Output follows the layout readInData expects and overwrites the whole
	''' file.
	''' </summary>
	Public Sub writeOutData()
		Dim myFileWrite As List(Of String) = New List(Of String)
		If dataRead = False Then Exit Sub
		
        ''WRITES OUT THE DATA.
        ''LET'S FIRST SUB ALL THE NUMBERS INTO VARIABLES.
        Dim c As Integer
        Dim r As Integer
		Dim wS As saveTYPE
		
		' The count comes first so readInData knows how many entries follow.
		Call filePutASC(myFileWrite,UBound(cutdata))
		For c = 1 To UBound(cutdata)
			' Assigning the structure copies only the Data reference, so Data is copied before the
			' conversion below, which leaves the lines held in memory unchanged.
			wS = cutdata(c)
			wS.Data = VB6.CopyArray(wS.Data)
			For r = 1 To UBound(wS.Data)
				wS.Data(r) = subNumbers(wS.Data(r))
			Next 
			Call filePutASC(myFileWrite,wS.name)
			Call filePutASC(myFileWrite,UBound(wS.Data))
			For r = 1 To UBound(wS.Data)
				Call filePutASC(myFileWrite,wS.Data(r))
			Next 
		Next 
		
		Call filePutASC(myFileWrite,UBound(fillData))
		For c = 1 To UBound(fillData)
			' Same copy-before-convert step as in the cut loop above.
			wS = fillData(c)
			wS.Data = VB6.CopyArray(wS.Data)
			For r = 1 To UBound(wS.Data)
				wS.Data(r) = subNumbers(wS.Data(r))
			Next 
			Call filePutASC(myFileWrite,wS.name)
			Call filePutASC(myFileWrite,UBound(wS.Data))
			For r = 1 To UBound(wS.Data)
				Call filePutASC(myFileWrite,wS.Data(r))
			Next 
		Next 

        System.IO.File.WriteAllLines(theFIleName, myFileWrite.ToArray)
	End Sub
	
	Public WriteOnly Property fileName() As String
		Set(ByVal Value As String)
			theFIleName = Value
		End Set
	End Property
	
	''' <summary>
	''' Only cut names are returned. data(0) stays unused, and the upper bound equals the number of
	''' cut entries before the array goes to PBSortStringArray.
	''' </summary>
	Public Sub returnList(ByRef data() As String)
		If dataRead = False Then Call readInData()
		ReDim data(UBound(cutdata))
		For c As Integer = 1 To UBound(data)
			data(c) = cutdata(c).name
		Next 
		Call PBSortStringArray(data, UBound(data), 1)
	End Sub
	
	''' <summary>
	''' Skips the "_Settings" entry and blank names, and puts the first name added into the combo
	''' text. With no cut entries the combo is cleared and its text is left unchanged.
	''' </summary>
	Public Sub writeIntoCombo(ByRef combo As System.Windows.Forms.ComboBox)
		Dim li() As String
		Dim i As Integer
		Dim toSel As String
		toSel = ""
		Call returnList(li)
		combo.Items.Clear()
		If UBound(li) < 1 Then Exit Sub
		For i = 1 To UBound(li)
			If Trim(li(i)) <> "_Settings" Then
				If Trim(li(i)) <> "" Then
					combo.Items.Add(li(i))
                    If toSel = "" Then toSel = li(i)
				End If
			End If
		Next 
		combo.Text = toSel
	End Sub
	
	''' <summary>
	''' Works on a copy, so sorting does not reorder the stored lines. An unknown name clears the
	''' combo and exits; otherwise the text is set to the first line after sorting.
	''' </summary>
	Public Sub writeItemIntoCombo(ByRef listName As String, ByRef combo As System.Windows.Forms.ComboBox)
		Dim loc As Integer
		loc = checkForName(listName)
		
		Dim li() As String
		Dim i As Integer
		li = If(loc = 0, New String(0) {}, VB6.CopyArray(cutdata(loc).Data))
        Call PBSortStringArray(li, UBound(li), 1)
        combo.Items.Clear()
		If UBound(li) < 1 Then Exit Sub
		For i = 1 To UBound(li)
			combo.Items.Add(li(i))
		Next 
        combo.Text = li(1)
	End Sub
	
	''' <summary>
	''' Example: an entry holding "A" and "B" gives "|    |A|B|", and an unknown name gives just "|
	''' |".
	''' </summary>
	Public Sub returnPipeData(ByRef listName As String, ByRef listT As String)
		Dim loc As Integer
		loc = checkForName(listName)
		Dim li() As String
		Dim i As Integer
		li = If(loc = 0, New String(0) {}, VB6.CopyArray(cutdata(loc).Data))
        Call PBSortStringArray(li, UBound(li), 1)
        listT = "|    |"
		For i = 1 To UBound(li)
			listT = listT & li(i) & "|"
		Next 
	End Sub
	
    ''' <summary>
    ''' Example: names "_Settings" and "Road" give "Road|". Blank names are kept, unlike in
    ''' writeIntoCombo, and an empty list gives "".
    ''' </summary>
    Public Sub returnHeadsAsPipe(ByRef tStr As String)
        Dim li() As String
        Dim i As Integer
        Call returnList(li)
        tStr = ""
        If UBound(li) < 1 Then Exit Sub
        For i = 1 To UBound(li)
            If Trim(li(i)) <> "_Settings" Then tStr = tStr & li(i) & "|"
        Next
    End Sub
	
    ''' <summary>
    ''' Does not trigger the lazy read, so it returns 0 before any load.
    ''' </summary>
    Public Function count() As Integer
        Return UBound(cutdata)
    End Function
	
	''' <summary>
	''' Returns False and changes nothing when the cut list holds one entry or none, so the last
	''' entry cannot be removed. Otherwise it drops every entry with that name from both lists and
	''' returns True whether or not any matched. It does not trigger the lazy read.
	''' </summary>
	Public Function delete(ByRef name As String) As Boolean
		If UBound(cutdata) <= 1 Then
			delete = False
			Exit Function
		End If
		
		Dim tA() As saveTYPE
        ReDim tA(UBound(cutdata))
		Dim c As Integer
		Dim rI As Integer
		For c = 1 To UBound(cutdata)
			If UCase(name) <> UCase(cutdata(c).name) Then
				rI = rI + 1
				tA(rI) = cutdata(c)
			End If
		Next 
        ' Example: three cut entries with one match leave rI = 2, so tA shrinks to upper bound 2.
        ReDim Preserve tA(rI)
		cutdata = VB6.CopyArray(tA)
		delete = True
		
        'and does fill
		rI = 0
        ReDim tA(UBound(fillData))
		For c = 1 To UBound(fillData)
			If UCase(name) <> UCase(fillData(c).name) Then
				rI = rI + 1
				tA(rI) = fillData(c)
			End If
		Next 
        ReDim Preserve tA(rI)
		fillData = VB6.CopyArray(tA)
		delete = True
	End Function
	
	
	''' <summary>
	''' Identifies the line through clsStringIdentifier and matches its stringID against the U field
	''' of the ts entries. The matching class rebuilds the line with True passed to makeARDString or
	''' with useNumber set. Unmatched lines come back unchanged.
	''' </summary>
	Private Function subNumbers(ByRef tStr As String) As String
		Dim si As clsStringIdentifier
		si = New clsStringIdentifier
		si.splitString(tStr)
		Select Case si.stringID
			Case ts(1).U
                zdat.complexBatStandard = New clsComplexBattersStandardLeg
				zdat.complexBatStandard.breakString(tStr)
				subNumbers = zdat.complexBatStandard.makeARDString(True)
			Case ts(2).U
				zdat.complexBatDepthCheck = New clsComplexBatterDepthCheck
				zdat.complexBatDepthCheck.breakString((tStr))
				zdat.complexBatDepthCheck.useNumber = True
				subNumbers = zdat.complexBatDepthCheck.makeARDString
			Case ts(4).U
                zdat.complexBatAddLabel = New clsComplexBatterAddLabel
				zdat.complexBatAddLabel.breakString((tStr))
				zdat.complexBatAddLabel.useNumber = True
				subNumbers = zdat.complexBatAddLabel.makeARDString
			Case ts(7).U
                zdat.complexBatGOTO = New clsComplexBatterGOTO
				zdat.complexBatGOTO.breakString(tStr)
				subNumbers = zdat.complexBatGOTO.makeARDString(True)
			Case ts(6).U
                ' Built directly from ts(6).a and zdat.cSep without a parser object.
                Return ts(6).a & ",," & zdat.cSep
			Case ts(5).U
                zdat.complexBatLogical = New clsCOmplexBatLogical
				zdat.complexBatLogical.breakString(tStr)
				subNumbers = zdat.complexBatLogical.makeARDString(True)
			' Under Option Compare Text, Select Case ignores case, so either literal matches the
			' same strings.
			Case "QuickSurfaceCopy", "QUICKSURFACECOPY"
                zdat.complexBatCopyExist = New clsComplexBatQikCopySurf
				zdat.complexBatCopyExist.breakString(tStr)
				subNumbers = zdat.complexBatCopyExist.makeARDString
			Case ts(9).U
                zdat.complexBatMultiLine = New clsComplexBattersMultiLine
				zdat.complexBatMultiLine.breakString(tStr)
				subNumbers = zdat.complexBatMultiLine.makeARDString(True)
			Case ts(10).U
                zdat.ComplexBatConstant = New clsComplexBatterConstantDepth
				zdat.ComplexBatConstant.breakString(tStr)
				subNumbers = zdat.ComplexBatConstant.makeARDString(True)
			Case ts(11).U
                zdat.complexBatDrain = New clsComplexBattersDrain
				zdat.complexBatDrain.breakString(tStr)
				' For this command, cboDoesNotFit is also passed through
				' stringConstants.cboTsNothing.subsNumber before the line is rebuilt.
				zdat.complexBatDrain.cboDoesNotFit = stringConstants.cboTsNothing.subsNumber(zdat.complexBatDrain.cboDoesNotFit)
				subNumbers = zdat.complexBatDrain.makeARDString(True)
			Case ts(12).U
                zdat.complexBatStartEndCheck = New clsComplexBatCheckStartEnd
				zdat.complexBatStartEndCheck.breakString(tStr)
				Call zdat.complexBatStartEndCheck.subsNumber()
                subNumbers = zdat.complexBatStartEndCheck.makeARDString(True)
			Case ts(3).U
                zdat.complexBatAddSection = New clsComplexBatterAddSection
				zdat.complexBatAddSection.breakString(tStr)
				subNumbers = zdat.complexBatAddSection.makeARDString(True)
			Case Else
				'END OF NEW ARD USED COMMANDS
                Return tStr
		End Select
	End Function
	
	''' <summary>
	''' Mirror of subNumbers that readInData applies to every loaded line. It matches either ts(n).a
	''' or the uppercased ts(n).E and rebuilds with False. Unmatched lines come back unchanged.
	''' </summary>
	Private Function subsText(ByRef tStr As String) As String
		Dim si As clsStringIdentifier
		si = New clsStringIdentifier
		si.splitString(tStr)
		Select Case si.stringID
			Case ts(1).a, UCase(ts(1).E)
                zdat.complexBatStandard = New clsComplexBattersStandardLeg
				zdat.complexBatStandard.breakString((tStr))
				subsText = zdat.complexBatStandard.makeARDString(False)
			Case ts(2).a, UCase(ts(2).E)
                zdat.complexBatDepthCheck = New clsComplexBatterDepthCheck
				zdat.complexBatDepthCheck.breakString(tStr)
                Return zdat.complexBatDepthCheck.makeARDString
			Case ts(4).a, UCase(ts(4).E)
                zdat.complexBatAddLabel = New clsComplexBatterAddLabel
				zdat.complexBatAddLabel.breakString(tStr)
                Return zdat.complexBatAddLabel.makeARDString
			Case ts(7).a, UCase(ts(7).E)
                zdat.complexBatGOTO = New clsComplexBatterGOTO
				zdat.complexBatGOTO.breakString((tStr))
				subsText = zdat.complexBatGOTO.makeARDString(False)
			Case ts(6).a, UCase(ts(6).E)
                ' Same shortcut as in subNumbers, but it starts from ts(6).t.
                Return ts(6).t & ",," & zdat.cSep
			Case ts(5).a, UCase(ts(5).E)
                zdat.complexBatLogical = New clsCOmplexBatLogical
				zdat.complexBatLogical.breakString((tStr))
				subsText = zdat.complexBatLogical.makeARDString(False)
			Case "QuickSurfaceCopy", "QUICKSURFACECOPY"
                zdat.complexBatCopyExist = New clsComplexBatQikCopySurf
				zdat.complexBatCopyExist.breakString(tStr)
				subsText = zdat.complexBatCopyExist.makeARDString
			Case ts(9).a, UCase(ts(9).E)
                zdat.complexBatMultiLine = New clsComplexBattersMultiLine
				zdat.complexBatMultiLine.breakString((tStr))
				subsText = zdat.complexBatMultiLine.makeARDString(False)
			Case ts(10).a, UCase(ts(10).E)
                zdat.ComplexBatConstant = New clsComplexBatterConstantDepth
				zdat.ComplexBatConstant.breakString((tStr))
				subsText = zdat.ComplexBatConstant.makeARDString(False)
			Case ts(11).a, UCase(ts(11).E)
                zdat.complexBatDrain = New clsComplexBattersDrain
				zdat.complexBatDrain.breakString((tStr))
				zdat.complexBatDrain.cboDoesNotFit = stringConstants.cboTsNothing.subsText(zdat.complexBatDrain.cboDoesNotFit)
                Return zdat.complexBatDrain.makeARDString(False)
			Case ts(12).a, UCase(ts(12).E)
                zdat.complexBatStartEndCheck = New clsComplexBatCheckStartEnd
				zdat.complexBatStartEndCheck.breakString(tStr)
                Call zdat.complexBatStartEndCheck.subsText()
                Return zdat.complexBatStartEndCheck.makeARDString(False)
			Case ts(3).a, UCase(ts(3).E)
                zdat.complexBatAddSection = New clsComplexBatterAddSection
                zdat.complexBatAddSection.breakString(tStr)
                Return zdat.complexBatAddSection.makeARDString(False)
			Case Else
				'END OF NEW ARD USED COMMANDS
                Return tStr
		End Select
    End Function
End Class
