Option Compare Text
Imports CDS
''' <summary>
''' One grid row of a label set. It is written as a single "|" record in formVar order: TYPE, GUID,
''' cboPoint, cboStyle, txtGeomText.
''' </summary>
Public Class DATfrmAlignTextSettingsFlex
    Implements IGetGUID, IFlexWriter, IComparable
    Public formVar As New List(Of clsDataStorage) 'public variables
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        ' The GUID starts blank and is only assigned when makestring or makeStylestring is first
        ' called.
        formVar.Add(GUID)
        cboPoint = New clsDataStorage("cboPoint", "", controltype.flexCombo, comboSpecial.alignmentPointsGeom24)
        formVar.Add(cboPoint)
        cboStyle = New clsDataStorage("cboStyle", "", controltype.flexCombo, comboSpecial.labelStyleAlignAnnoation26)
        formVar.Add(cboStyle)
        txtGeomText = New clsDataStorage("txtGeomText", "", controltype.flexText)
        formVar.Add(txtGeomText)
        'this display value is the full combo text
        cboPointDisplay = New clsDataStorage("cboPointDisplay", "", controltype.nonformItem)

    End Sub
    Public Function makestring() As String Implements IFlexWriter.makeString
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

    ''' <summary>
    ''' this has to reset the combo index which can change depending on the current drawings combos hence the currentdrawing param and the call to the stringTranlated routine in the combo dictionary
    ''' this is basically used for the back ground combo but also in the general text settings - the -1 look for combo id is so the actual display on the map is save so as the  
    ''' translation is not in the file currentDrawing contains the current maps combo list
    ''' </summary>
    ''' <returns></returns>
    Public Function makeStylestring(currentDrawing As clsALLData) As String
        If Trim(GUID.text) = "" Then GUID.text = System.Guid.NewGuid.ToString
        Dim firstline As New System.Text.StringBuilder
        For Each itm As clsDataStorage In formVar
            Select Case itm.controltype
                Case controltype.combo, controltype.flexCombo
                    ' The translation is the same as the set's header line. If no combo is found
                    ' for the field, the raw text is kept.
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
        Return firstline.ToString
    End Function
    Public Sub breakstring(data$)
        Dim splitString() As String = Split(data, "|")
        breakstring(splitString)
    End Sub
    Public Sub breakstring(avar() As String)
        For i As Integer = 0 To formVar.Count - 1
            ' Short records leave the trailing fields unchanged. Extra entries are ignored.
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next
    End Sub
    Public Sub compare(lastClass As DATfrmAlignTextSettingsFlex, changeList As List(Of clsDataChecker), drawingName$, roadname$)
        Dim help As clsDataChecker
        For i As Integer = 0 To formVar.Count - 1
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

    Public Function fid() As Integer
        Return 3029
    End Function
    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' A row always sorts before Nothing.
        If obj Is Nothing Then Return -1
        ' Passing an object of any other type raises InvalidCastException.
        Dim compare As DATfrmAlignTextSettingsFlex = DirectCast(obj, DATfrmAlignTextSettingsFlex)
        ' The comparison is case-insensitive under Option Compare Text. Equal keys return 0.
        If cboPointDisplay.text < compare.cboPointDisplay.text Then
            Return -1
        ElseIf cboPointDisplay.text = compare.cboPointDisplay.text Then
            Return 0
        Else
            Return 1
        End If

    End Function
    Public Sub guidMatches(GUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches

    End Sub
    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get
            Return Nothing
        End Get
        Set(value As Object)

        End Set
    End Property
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            ' Each read builds a new list from formVar, skipping Nothing entries. Assigning to
            ' this property has no effect.
            Dim rets As New List(Of IDataSource)
            For Each itm In formVar
                If IsNothing(itm) Then
                Else
                    rets.Add(itm)
                End If
            Next
            Return rets
        End Get
        Set(value As List(Of IDataSource))

        End Set
    End Property
    Public cboPoint, cboPointDisplay As clsDataStorage 'links to combobox on form
    Public cboStyle As clsDataStorage
    Public txtGeomText As clsDataStorage


End Class
