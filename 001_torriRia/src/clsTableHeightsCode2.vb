Option Compare Text
Public Class clsTableHeightsCode2
    Implements IDataStore

    Public txtdTitleSize As New clsDataStorage("txtdTitleSize", "", controltype.textbox)
    Public cboTitleStyle As New clsDataStorage("cboTitleStyle", "", controltype.combo)
    Public txtISettingValue As New clsDataStorage("txtISettingValue", "", controltype.textbox)
    Public cboLayer As New clsDataStorage("cboLayer", "", controltype.combo)
    Public cboTableLayout As New clsDataStorage("cboTableLayout", "", controltype.combo)
    Public cboHeadStyle As New clsDataStorage("cboHeadStyle", "", controltype.combo)
    Public cboBodyStyle As New clsDataStorage("cboBodyStyle", "", controltype.combo)
    Public txtdBodySize As New clsDataStorage("txtdBodySize", "", controltype.textbox)
    Public txtDHeadSize As New clsDataStorage("txtDHeadSize", "", controltype.textbox)
    Public txtSTitlePrefix As New clsDataStorage("txtSTitlePrefix", "", controltype.textbox)
    Public txtSTitleSuffix As New clsDataStorage("txtSTitleSuffix", "", controltype.textbox)
    Public txtSItemPrefix1 As New clsDataStorage("txtSItemPrefix1", "", controltype.textbox)
    Public txtSItemSuffix1 As New clsDataStorage("txtSItemSuffix1", "", controltype.textbox)
    Public cboItem1 As New clsDataStorage("cboItem1", "", controltype.combo)
    Public txtSItemPrefix2 As New clsDataStorage("txtSItemPrefix2", "", controltype.textbox)
    Public txtSItemSuffix2 As New clsDataStorage("txtSItemSuffix2", "", controltype.textbox)
    Public cboItem2 As New clsDataStorage("cboItem2", "", controltype.combo)
    Public txtSItemPrefix3 As New clsDataStorage("txtSItemPrefix3", "", controltype.textbox)
    Public txtSItemSuffix3 As New clsDataStorage("txtSItemSuffix3", "", controltype.textbox)
    Public cboItem3 As New clsDataStorage("cboItem3", "", controltype.combo)
    Public txtSItemPrefix4 As New clsDataStorage("txtSItemPrefix4", "", controltype.textbox)
    Public txtSItemSuffix4 As New clsDataStorage("txtSItemSuffix4", "", controltype.textbox)
    Public cboItem4 As New clsDataStorage("cboItem4", "", controltype.combo)
    Public txtSItemPrefix5 As New clsDataStorage("txtSItemPrefix5", "", controltype.textbox)
    Public txtSItemSuffix5 As New clsDataStorage("txtSItemSuffix5", "", controltype.textbox)
    Public cboItem5 As New clsDataStorage("cboItem5", "", controltype.combo)
    Public txtSItemPrefix6 As New clsDataStorage("txtSItemPrefix6", "", controltype.textbox)
    Public txtSItemSuffix6 As New clsDataStorage("txtSItemSuffix6", "", controltype.textbox)
    Public cboItem6 As New clsDataStorage("cboItem6", "", controltype.combo)
    Public chkDownstreamPitUsed As New clsDataStorage("chkDownstreamPitUsed", "", controltype.check)
    Public chkLineChainageFromZero As New clsDataStorage("chkLineChainageFromZero", "", controltype.check)
    Public optUpstream As New clsDataStorage("optUpstream", "", controltype.radio)
    Public optDownstream As New clsDataStorage("optDownstream", "", controltype.radio)
    ''' <summary>
    ''' Serialization order for all 33 fields, set in the constructor; makeString and breakString
    ''' both index through it.
    ''' </summary>
    Public formVar As List(Of clsDataStorage)

    ''' <summary>
    ''' Builds the title from the title prefix, then each of the six item groups (prefix, combo text
    ''' and suffix, trimmed), then the title suffix, skipping any part that is blank after Trim.
    ''' Parts are joined with no separator and item groups lose their edge spaces: with prefix
    ''' "Table ", group 1 as "Pit "+"P1"+"" and group 2 as ""+"P2"+"", the result is "Table Pit
    ''' P1P2".
    ''' </summary>
    Public Function createTitle(network As clsDrainNetwork1) As String
        Dim sb As New Text.StringBuilder
        ' The prefix is tested after trimming but appended as typed, so its own spaces are kept.
        If Trim(txtSTitlePrefix.text) <> "" Then sb.Append(txtSTitlePrefix.text)
        Dim item1 As String = Trim(combine(txtSItemPrefix1.text, cboItem1.text, txtSItemSuffix1.text))
        If Trim(item1) <> "" Then sb.Append(item1)
        item1 = Trim(combine(txtSItemPrefix2.text, cboItem2.text, txtSItemSuffix2.text))
        If Trim(item1) <> "" Then sb.Append(item1)
        item1 = Trim(combine(txtSItemPrefix3.text, cboItem3.text, txtSItemSuffix3.text))
        If Trim(item1) <> "" Then sb.Append(item1)
        item1 = Trim(combine(txtSItemPrefix4.text, cboItem4.text, txtSItemSuffix4.text))
        If Trim(item1) <> "" Then sb.Append(item1)
        item1 = Trim(combine(txtSItemPrefix5.text, cboItem5.text, txtSItemSuffix5.text))
        If Trim(item1) <> "" Then sb.Append(item1)
        item1 = Trim(combine(txtSItemPrefix6.text, cboItem6.text, txtSItemSuffix6.text))
        If Trim(item1) <> "" Then sb.Append(item1)

        ' The title suffix likewise keeps its own spaces once it passes the blank test.
        If Trim(txtSTitleSuffix.text) <> "" Then sb.Append(txtSTitleSuffix.text)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Plain concatenation. VB's &amp; treats Nothing as an empty string, so a missing part adds
    ''' nothing.
    ''' </summary>
    Public Function combine(prefix As String, item As String, suffix As String) As String
        combine = prefix & item & suffix
    End Function

    ''' <summary>
    ''' Each item group is stored as prefix, suffix, combo, which differs from the prefix, item,
    ''' suffix order createTitle reads them in. These positions are what saved strings depend on:
    ''' appending keeps older strings aligned, while inserting shifts every later field.
    ''' </summary>
    Sub New()
        formVar = New List(Of clsDataStorage)
        formVar.Add(txtdTitleSize)
        formVar.Add(cboTitleStyle)
        formVar.Add(txtISettingValue)
        formVar.Add(cboLayer)
        formVar.Add(cboTableLayout)
        formVar.Add(cboHeadStyle)
        formVar.Add(cboBodyStyle)
        formVar.Add(txtdBodySize)
        formVar.Add(txtDHeadSize)
        formVar.Add(txtSTitlePrefix)
        formVar.Add(txtSTitleSuffix)
        formVar.Add(txtSItemPrefix1)
        formVar.Add(txtSItemSuffix1)
        formVar.Add(cboItem1)
        formVar.Add(txtSItemPrefix2)
        formVar.Add(txtSItemSuffix2)
        formVar.Add(cboItem2)
        formVar.Add(txtSItemPrefix3)
        formVar.Add(txtSItemSuffix3)
        formVar.Add(cboItem3)
        formVar.Add(txtSItemPrefix4)
        formVar.Add(txtSItemSuffix4)
        formVar.Add(cboItem4)
        formVar.Add(txtSItemPrefix5)
        formVar.Add(txtSItemSuffix5)
        formVar.Add(cboItem5)
        formVar.Add(txtSItemPrefix6)
        formVar.Add(txtSItemSuffix6)
        formVar.Add(cboItem6)
        formVar.Add(chkDownstreamPitUsed)
        formVar.Add(chkLineChainageFromZero)
        formVar.Add(optUpstream)
        formVar.Add(optDownstream)

        displaylist = New List(Of clsDataStorage)
        displaylist.Add(cboItem1)
        displaylist.Add(cboItem2)
        displaylist.Add(cboItem3)
        displaylist.Add(cboItem4)
        displaylist.Add(cboItem5)
        displaylist.Add(cboItem6)
    End Sub

    ''' <summary>
    ''' Holds only the six item combos in group order; it is filled by the constructor and read only
    ''' by makeFormString.
    ''' </summary>
    Private displaylist As List(Of clsDataStorage)


    Sub breakString(data As String)
        Dim sArr() As String
        Dim i As Integer
        ' Pieces map to formVar by index; a string with fewer than 33 pieces leaves the remaining
        ' fields unchanged, and extra pieces are ignored.
        sArr = Split(data, "|")
        For i = 0 To formVar.Count - 1
            If i > UBound(sArr) Then Exit For
            formVar(i).text = sArr(i)
            ' computevalue runs right after each text is set, and only for that field.
            formVar(i).computevalue(0)
        Next i

    End Sub
    Function makeString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(2)
        sb.Append("/*\")
        For Each item As clsDataStorage In formVar
            appendItem(sb, item.text)
        Next
        Return sb.ToString
    End Function

    Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages
    End Sub

    Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse
    End Function

    Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed
    End Function

    Sub breakString1(param As String) Implements IDataStore.breakString
        ' Interface calls to breakString are passed straight to the class's own breakString.
        breakString(param)
    End Sub

    Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange
    End Function

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get
        End Get
    End Property

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            ' The Integer 2 is converted to "2", and it must stay equal to the leading number in
            ' makeString.
            Return 2
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString
    End Function

    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' ARD output is exactly the makeString result.
        Return makeString()
    End Function

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim allDrainsList As String
        Dim comboPtr As clsComboOptions

        allDrainsList = GETTEXT(-9999, "Title")
        comboPtr = populateTitleCombo()
        Dim sb As New System.Text.StringBuilder
        ' Each non-blank item is followed by a space. With label "Title" and items "Pit", "" and
        ' "Depth" the result is "Title Pit Depth " with a trailing space; if every item is blank,
        ' the result is the label and one space.
        For Each item As clsDataStorage In displaylist
            If Trim(item.text) <> "" Then
                sb.Append(item.text)
                sb.Append(" ")
            End If
        Next
        allDrainsList = allDrainsList & " " & sb.ToString
        Return allDrainsList
    End Function

    Sub readFromForm(form As Form) Implements IDataStore.readFromForm
    End Sub

    Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel
    End Sub
    Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed
    End Function
    Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
    End Sub
    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get
        End Get
    End Property

    Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse
    End Function
    Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed
    End Function

    Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel
    End Sub
    Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm
    End Sub
End Class
