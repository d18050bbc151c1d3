Option Compare Text
Imports CDS
Imports STRINGS

''' <summary>
''' Settings for one alignment annotation label set. It is saved as one header line built from
''' formVar, then one line per grid row. Every field is read back by its position.
''' </summary>
Public Class DATfrmAlignTextSettings
    Implements IGetGUID
    ''' <summary>
    ''' The order of this list is the record's field order. breakstring and compare both match
    ''' fields by index, so a new field must be appended after the existing ones.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage) 'public variables
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    Public gridVar As New List(Of DATfrmAlignTextSettingsFlex)


    ''' <summary>
    ''' this is used to save settings, does not include GUID line number or combo drawing number see makeStylestring below
    ''' </summary>
    ''' <param name="specFileName"></param>
    Public Sub saveStyle(ByVal specFileName$, currentDrawing As clsALLData)
        Dim output As New List(Of String)
        makeStylestring(currentDrawing, output)
        ' WriteAllLines replaces any file already at this path.
        IO.File.WriteAllLines(specFileName, output)
    End Sub
    ''' <summary>
    ''' wipe everything but the combo number 
    ''' </summary>
    ''' <param name="newlabelset"></param>
    Public Sub cloneOld(newlabelset As DATfrmAlignTextSettings)
        ' Copies this set's values and grid rows into newlabelset. The copies get new GUIDs, so
        ' they never share an identity with the source.
        Dim tempstr$
        'set values
        newlabelset.breakstring(Me.makestring)
        'reset GUID and line number   - do not change the drawing number 
        newlabelset.GUID.text = System.Guid.NewGuid.ToString
        newlabelset.cboCurrentItem.text = ""
        tempstr = ""
        'put the grid in 
        For Each linestyleflex As DATfrmAlignTextSettingsFlex In gridVar
            tempstr = linestyleflex.makestring
            Dim newstyle As New DATfrmAlignTextSettingsFlex
            newstyle.breakstring(tempstr)
            newstyle.GUID.text = System.Guid.NewGuid.ToString
            newlabelset.gridVar.Add(newstyle)
        Next
    End Sub
    Public Sub New()
        ' Fields are added in record order: TYPE, GUID, cboDefaultLabel, cboCurrentItem.
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        GUID.text = System.Guid.NewGuid.ToString
        formVar.Add(GUID)

        cboDefaultLabel = New clsDataStorage("cboDefaultLabel", "", controltype.combo, comboSpecial.labelStyleAlignAnnoation26)
        formVar.Add(cboDefaultLabel)

        cboCurrentItem = New clsDataStorage("cboCurrentItem", "", controltype.combo, comboSpecial.alignmentAnnoLabelSet25)
        cboCurrentItem.noRead = True
        formVar.Add(cboCurrentItem)

    End Sub

    Public Function makestring() As String
        ' Saving an object with a blank GUID gives it a GUID as a side effect.
        If Trim(GUID.text) = "" Then GUID.text = System.Guid.NewGuid.ToString
        Dim tempstring As New Text.StringBuilder
        'the import combo has its value put in as text during the import process ie the text that comes in becomes the combo value
        ' the text boxes also have this datavarible so the text in value goes straight to the map 
        ' for the background combo this information is irrelevant because the map does not stor the combo value only the end text value
        For Each itm As clsDataStorage In formVar
            appendItem(tempstring, itm.text)
        Next
        Return tempstring.ToString()
    End Function

    Public Sub breakstring(data$)
        ' Fields are split on "|". A field whose text contains "|" shifts every later field along
        ' by one.
        Dim splitString() As String = Split(data, "|")
        breakstring(splitString)
    End Sub
    Public Sub breakstring(avar() As String)
        For i As Integer = 0 To formVar.Count - 1
            ' If the record is short, the trailing fields keep their current values. Extra entries
            ' past formVar.Count are ignored.
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next
    End Sub
    Public Sub compare(lastClass As DATfrmAlignTextSettings, changeList As List(Of clsDataChecker), drawingName$, roadname$)
        Dim help As clsDataChecker
        For i As Integer = 0 To formVar.Count - 1
            ' Option Compare Text plus Trim means differences only in letter case or in
            ' surrounding spaces are not reported. Grid rows are not compared here.
            If Not (Trim(formVar.item(i).text) = Trim((lastClass.formVar.item(i).text))) Then
                help = New clsDataChecker
                help.controlName = formVar(i).controlName
                help.currentValue = formVar(i).text
                help.lastValue = lastClass.formVar(i).text
                help.roadName = roadname
                help.drawingName = drawingName
                help.combo = formVar(i).combo
                changeList.Add(help)
            End If
        Next
    End Sub
    Public Sub breakGrid(avar() As String)
        ' Every call appends one row. Duplicate rows are not detected.
        Dim valueBlock As New DATfrmAlignTextSettingsFlex
        valueBlock.breakstring(avar)
        gridVar.Add(valueBlock)
    End Sub

    ''' <summary>
    ''' because the flex combobox text is the key and the full text is not output need to re-fill this or the items will not sort correctly
    ''' this routine should be run when all the items have been imported
    ''' </summary>
    ''' <param name="dwg"></param>
    Public Sub fillPointDisplayForSorting(dwg As clsALLData)
        ' cboPointDisplay is not written to the file, so it is empty after loading. Run this after
        ' the last breakGrid and before sorting gridVar, because CompareTo sorts on that text.
        Dim combo As clsComboOptions = dwg.comboDict.combos(comboSpecial.alignmentPointsGeom24)
        For Each item As DATfrmAlignTextSettingsFlex In gridVar
            item.cboPointDisplay.text = combo.translatedText(item.cboPoint.text)
        Next
    End Sub

    Public Function fid() As Integer
        Return 3028
    End Function

    Public Sub makestring(output As List(Of String))
        If Trim(GUID.text) = "" Then GUID.text = System.Guid.NewGuid.ToString
        Dim firstline As New Text.StringBuilder
        For Each itm As clsDataStorage In formVar
            appendItem(firstline, itm.text)
        Next
        ' The output holds 1 + gridVar.Count lines. For example, a set with 3 grid rows writes 4
        ' lines.
        output.Add(firstline.ToString)
        For Each itm As DATfrmAlignTextSettingsFlex In gridVar
            output.Add(itm.makestring)
        Next
    End Sub

    ''' <summary>
    ''' this has to reset the combo index which can change depending on the current drawings combos hence the currentdrawing param and the call to the stringTranlated routine in the combo dictionary
    ''' this is basically used for the back ground combo but also in the general text settings - the -1 look for combo id is so the actual display on the map is save so as the  
    ''' translation is not in the file currentDrawing contains the current maps combo list
    ''' </summary>
    Public Sub makeStylestring(currentDrawing As clsALLData, output As List(Of String))
        If Trim(GUID.text) = "" Then GUID.text = System.Guid.NewGuid.ToString
        Dim firstline As New System.Text.StringBuilder
        For Each itm As clsDataStorage In formVar
            Select Case itm.controltype
                Case controltype.combo, controltype.flexCombo
                    ' Combo fields are written as the text translated by the current drawing's
                    ' combo list. If no combo is found, the stored text is written unchanged.
                    Dim comboItem As clsComboOptions = currentDrawing.comboDict.findcombo(CInt(itm.combo))
                    If comboItem Is Nothing Then
                        appendItem(firstline, itm.text)
                    Else
                        Dim tempString$ = comboItem.translatedText(itm.text)
                        appendItem(firstline, tempString)
                    End If
                Case Else
                    appendItem(firstline, itm.text)
            End Select

        Next
        output.Add(firstline.ToString)
        For Each itm As DATfrmAlignTextSettingsFlex In gridVar
            output.Add(itm.makeStylestring(currentDrawing))
        Next
    End Sub
    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function

    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
        Dim tempstr As String = GETTEXT(-9999, "Align Annotation Label Set")
        ' This match is case-insensitive under Option Compare Text. A match adds "label|current
        ' item name".
        If GUID.text = testGUID Then
            gather.Add(tempstr + "|" + cboCurrentItem.text)
        End If
    End Sub

    Public cboDefaultLabel As clsDataStorage
    Public cboCurrentItem As clsDataStorage

End Class
