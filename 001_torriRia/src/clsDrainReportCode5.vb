Option Compare Text
Public Class clsDrainReportCode5
    Implements IDataStore
    Public txtSHeading1 As New clsDataStorage("txtSHeading1", "", controltype.textbox)
    Public cboHeadingFont1 As New clsDataStorage("cboHeadingFont1", "", controltype.combo)
    Public txtDHeadingSize1 As New clsDataStorage("txtDHeadingSize1", "", controltype.textbox)
    Public cboHeading1Rotation As New clsDataStorage("cboHeading1Rotation", "", controltype.combo)

    Public txtSHeading2 As New clsDataStorage("txtSHeading2", "", controltype.textbox)
    Public txtDHeadingSize2 As New clsDataStorage("txtDHeadingSize2", "", controltype.textbox)
    Public cboHeadingFont2 As New clsDataStorage("cboHeadingFont2", "", controltype.combo)
    Public cboHeading2Rotation As New clsDataStorage("cboHeading2Rotation", "", controltype.combo)

    Public cboItemFont As New clsDataStorage("cboItemFont", "", controltype.combo)
    Public txtDItemSize As New clsDataStorage("txtDItemSize", "", controltype.textbox)
    Public txtDColumnWidth As New clsDataStorage("txtDColumnWidth", "", controltype.textbox)
    Public cboTextAngle As New clsDataStorage("cboTextAngle", "", controltype.combo)

    Public cboTextJustify As New clsDataStorage("cboTextJustify", "", controltype.combo)
    Public cboNumDec As New clsDataStorage("cboNumDec", "", controltype.combo)
    Public cboFieldWidth As New clsDataStorage("cboFieldWidth", "", controltype.combo)
    Public cboItem As New clsDataStorage("cboItem", "", controltype.combo)
    Public cboReturnPeriod As New clsDataStorage("cboReturnPeriod", "", controltype.combo)

    ''' <summary>
    ''' Serialization order for every field, filled in the constructor; makeString and breakString
    ''' both index through it, so neither works before New has run.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)

    ''' <summary>
    ''' Each Add gives a field its position in the saved string. Appending keeps strings saved
    ''' earlier aligned, but inserting or reordering shifts every later field, so old strings would
    ''' load into the wrong fields.
    ''' </summary>
    Sub New()
        formvar = New List(Of clsDataStorage)
        formvar.Add(txtSHeading1)
        formvar.Add(cboHeadingFont1)
        formvar.Add(txtDHeadingSize1)
        formvar.Add(cboHeading1Rotation)

        formvar.Add(txtSHeading2)
        formvar.Add(txtDHeadingSize2)
        formvar.Add(cboHeadingFont2)
        formvar.Add(cboHeading2Rotation)

        formvar.Add(cboItemFont)
        formvar.Add(txtDItemSize)
        formvar.Add(txtDColumnWidth)
        formvar.Add(cboTextAngle)

        formvar.Add(cboTextJustify)
        formvar.Add(cboNumDec)
        formvar.Add(cboFieldWidth)
        formvar.Add(cboItem)
        formvar.Add(cboReturnPeriod)
    End Sub

    Sub breakString(data As String)
        Dim sArr() As String
        Dim i As Integer
        ' Each "|"-separated piece goes to the field at the same index; for example "A|Arial|2.5"
        ' sets txtSHeading1, cboHeadingFont1 and txtDHeadingSize1 in that order.
        sArr = Split(data, "|")
        For i = 0 To formvar.Count - 1
            ' Stops when the pieces run out, so a short string leaves the later fields with their
            ' current text. Pieces beyond the seventeenth are ignored.
            If i > UBound(sArr) Then Exit For
            formvar(i).text = sArr(i)
            ' computevalue runs right after each text is set, and only for that field.
            formvar(i).computevalue(0)
        Next i
    End Sub

    Function makeString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(5)
        sb.Append("/*\")
        ' Fields are written in formvar order, so their positions line up with the indexes
        ' breakString uses.
        For Each item As clsDataStorage In formvar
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
        ' Interface calls to breakString arrive here and go straight to the class's own
        ' breakString.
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
            ' The Integer 5 is converted to the String "5", and it has to stay equal to the number
            ' makeString writes first.
            Return 5
        End Get
    End Property
    Public Property justAdded As Boolean Implements IDataStore.justAdded
    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString
    End Function

    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' ARD output is exactly the makeString result, including the id and marker.
        Return makeString()
    End Function

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim allDrainsList As String
        ' Gives the GETTEXT result for "Item", a space, then the chosen item; for example, if
        ' GETTEXT returns "Item" and the combo holds "D1", the result is "Item D1".
        allDrainsList = GETTEXT(-9999, "Item")
        allDrainsList = allDrainsList & " " & cboItem.text
        Return allDrainsList
    End Function

    Sub readFromForm(form As Form) Implements IDataStore.readFromForm
    End Sub

    Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel
    End Sub

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed
    End Function

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
    End Sub

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get
        End Get
    End Property

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse
    End Function
    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed
    End Function

    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel
    End Sub
    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm
    End Sub
End Class
