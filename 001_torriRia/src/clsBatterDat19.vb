' Holds one fixed-batter-width record for a chainage range: start and end chainage, left and right
' widths at the start and at the end, and a constant-width flag. The values move between a
' separator-delimited string (breakString reads it, makeARDString writes it), an editor panel
' (writePanel and readFromPanel), and summary strings. computeFixedWidth turns the stored widths
' into a signed width at a given chainage. hasData links the two directions: breakString or
' readFromPanel sets it, and writePanel then fills the panel instead of clearing it.
' adjustChainages remaps both chainages onto another alignment and keeps start no greater than
' end.
Option Compare Text

Public Class clsBatterDat19 : Implements IDataStore, IComparable
    Private Function cSep() As String ' the separator the other batter records use
        Return zdat.cSep
    End Function
    Public txtD019StartChainage_x1 As Double
    Public txtD019EndChainage_x2 As Double
    Public txtS019LeftWidth_x3 As Double
    Public txtS019RightWidth_x4 As Double
    ''' <summary>
    ''' Stored as the text "1" or "0", as readCheckBox writes it; SetCheckBox shows any value other
    ''' than "1" as unchecked.
    ''' </summary>
    Public chk019ConstantWidths_x5 As String

    Public txtS019EndLeftWidth_x6 As Double
    Public txtS019EndRightWidth_x7 As Double

    ''' <summary>
    ''' False until breakString or readFromPanel runs; while false, writePanel blanks the panel and
    ''' reports an unbounded chainage range.
    ''' </summary>
    Private hasData As Boolean
    Private _editNumber As Integer

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(value As Integer)
            _editNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Field positions match makeARDString: index 0 holds the fID, indexes 1 to 7 hold the values
    ''' in write order with the flag at 5, and index 8 holds the edit number.
    ''' </summary>
    Public Sub breakString(param As String) Implements IDataStore.breakString
        Dim dd As String() = Split(param, cSep, , vbTextCompare)
        ' With errors resumed, a string with too few fields skips the failing assignments, so
        ' those fields keep their previous values instead of raising an error.
        On Error Resume Next
        txtD019StartChainage_x1 = myVal(dd(1))
        txtD019EndChainage_x2 = myVal(dd(2))
        txtS019LeftWidth_x3 = myVal(dd(3))
        txtS019RightWidth_x4 = myVal(dd(4))
        chk019ConstantWidths_x5 = Trim(dd(5))

        txtS019EndLeftWidth_x6 = myVal(dd(6))
        txtS019EndRightWidth_x7 = myVal(dd(7))

        On Error Resume Next
        _editNumber = CInt(Val(dd(8)))
        ' Set even when some fields were missing, so a partial string still counts as data for
        ' writePanel.
        hasData = True
    End Sub

    ''' <summary>
    ''' If startEndChainagesDefined rejects the range, fixedWIdth is returned unchanged; otherwise
    ''' the chosen side's start and end widths go to interpolateValue together with the
    ''' constant-width flag.
    ''' </summary>
    Public Sub computeFixedWidth(chainage As Double, side As String, ByRef fixedWIdth As Double)
        Dim startCh As Double = txtD019StartChainage_x1
        Dim endCh As Double = txtD019EndChainage_x2
        If Not startEndChainagesDefined(txtD019StartChainage_x1, txtD019EndChainage_x2, startCh, endCh) Then Return
        ' This sentinel stays in place when side is neither "L" nor "R"; under Option Compare
        ' Text, "l" and "r" also match.
        fixedWIdth = -1.0E+30
        Select Case side
            Case "L"
                Dim initialWidth As Double = convertStr(txtS019LeftWidth_x3)

                Dim finalWidth As Double = convertStr(txtS019EndLeftWidth_x6)
                fixedWIdth = interpolateValue(chainage, startCh, endCh, initialWidth, finalWidth, chk019ConstantWidths_x5)
                ' The sign depends only on the side and not on the stored value: a stored left
                ' width of 3.5 gives -3.5, and a stored right width of -2 gives 2.
                fixedWIdth = -System.Math.Abs(fixedWIdth)
            Case "R"
                Dim initialWidth As Double = convertStr(txtS019RightWidth_x4)

                Dim finalWidth As Double = convertStr(txtS019EndRightWidth_x7)
                fixedWIdth = interpolateValue(chainage, startCh, endCh, initialWidth, finalWidth, chk019ConstantWidths_x5)
                fixedWIdth = System.Math.Abs(fixedWIdth)
        End Select
    End Sub

    ''' <summary>
    ''' One-line summary with the values tagged (S), (E), (3), (4), (6) and (7); the constant-width
    ''' flag is left out.
    ''' </summary>
    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim s As String = "BattersFixed"
        s = s & " (S)=" & Trim(myUtility.fPbFormat(txtD019StartChainage_x1, 10, 3)) & " "
        s = s & " (E)=" & Trim(myUtility.fPbFormat(txtD019EndChainage_x2, 10, 3)) & " "
        s = s & " (3)=" & Trim(myUtility.fPbFormat(txtS019LeftWidth_x3, 10, 3)) & " "
        s = s & " (4)=" & Trim(myUtility.fPbFormat(txtS019RightWidth_x4, 10, 3)) & " "
        s = s & " (6)=" & Trim(myUtility.fPbFormat(txtS019EndLeftWidth_x6, 10, 3)) & " "
        s = s & " (7)=" & Trim(myUtility.fPbFormat(txtS019EndRightWidth_x7, 10, 3)) & " "
        Return s
    End Function

    ''' <summary>
    ''' Ends with a trailing separator, and breakString reads the fields back by the same indexes,
    ''' so any change to the field order must be made in both methods.
    ''' </summary>
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        Dim s As String = fID & cSep
        s = s & writeDoubleToTextBox(txtD019StartChainage_x1, 10, 3) & cSep
        s = s & writeDoubleToTextBox(txtD019EndChainage_x2, 10, 3) & cSep
        s = s & writeDoubleToTextBox(txtS019LeftWidth_x3, 10, 3) & cSep
        s = s & writeDoubleToTextBox(txtS019RightWidth_x4, 10, 3) & cSep
        s = s & chk019ConstantWidths_x5 & cSep
        s = s & writeDoubleToTextBox(txtS019EndLeftWidth_x6, 10, 3) & cSep
        s = s & writeDoubleToTextBox(txtS019EndRightWidth_x7, 10, 3) & cSep
        s = s & _editNumber.ToString() & cSep
        Return s
    End Function

    Public Sub writeToForm(aForm As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub

    ''' <summary>
    ''' The panel must be a clsEd2Tab21, or CType throws. The ByRef range is ±1e30 when there is no
    ''' data and the record's own chainages otherwise.
    ''' </summary>
    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel
        Dim aaaaa As clsEd2Tab21 = CType(aPanel, clsEd2Tab21)

        changeStartCh = -1.0E+30
        changeEndCh = 1.0E+30
        With aaaaa
            If hasData Then
                .txtD019StartChainage_x1.Text = writeDoubleToTextBox(txtD019StartChainage_x1, 10, 3)
                .txtD019EndChainage_x2.Text = writeDoubleToTextBox(txtD019EndChainage_x2, 10, 3)
                .txtS019LeftWidth_x3.Text = writeDoubleToTextBox(txtS019LeftWidth_x3, 10, 3)
                .txtS019RightWidth_x4.Text = writeDoubleToTextBox(txtS019RightWidth_x4, 10, 3)

                SetCheckBox(.chk019ConstantWidths_x5, chk019ConstantWidths_x5)

                .txtS019EndLeftWidth_x6.Text = writeDoubleToTextBox(txtS019EndLeftWidth_x6, 10, 3)
                .txtS019EndRightWidth_x7.Text = writeDoubleToTextBox(txtS019EndRightWidth_x7, 10, 3)

                changeStartCh = txtD019StartChainage_x1
                changeEndCh = txtD019EndChainage_x2
            Else
                ' The constant-width checkbox is cleared in this branch.
                SetCheckBox(.chk019ConstantWidths_x5, "0")
                .txtD019StartChainage_x1.Text = ""
                .txtD019EndChainage_x2.Text = ""
                .txtS019LeftWidth_x3.Text = ""
                .txtS019RightWidth_x4.Text = ""

                .txtS019EndLeftWidth_x6.Text = ""
                .txtS019EndRightWidth_x7.Text = ""
            End If
        End With
    End Sub

    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel
        ' Set before anything is read, so even an empty panel marks the record as holding data;
        ' the edit number is not taken from the panel.
        hasData = True
        Dim aaaaa As clsEd2Tab21 = CType(aPanel, clsEd2Tab21)

        With aaaaa
            txtD019StartChainage_x1 = myVal(.txtD019StartChainage_x1.Text)
            txtD019EndChainage_x2 = myVal(.txtD019EndChainage_x2.Text)
            txtS019LeftWidth_x3 = myVal(.txtS019LeftWidth_x3.Text)
            txtS019RightWidth_x4 = myVal(.txtS019RightWidth_x4.Text)

            chk019ConstantWidths_x5 = readCheckBox(.chk019ConstantWidths_x5)

            txtS019EndLeftWidth_x6 = myVal(.txtS019EndLeftWidth_x6.Text)
            txtS019EndRightWidth_x7 = myVal(.txtS019EndRightWidth_x7.Text)
        End With
    End Sub

    Public Sub readFromForm(aForm As Form) Implements IDataStore.readFromForm

    End Sub

    Private Function readCheckBox(chkBox As CheckBox) As String
        If chkBox.Checked Then Return "1"
        Return "0"
    End Function

    Private Sub SetCheckBox(chkBox As CheckBox, value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Public Function CompareTo(ByVal obj As Object) As Integer _
        Implements System.IComparable.CompareTo
        ' Compares against any IDataStore by start chainage. Nothing sorts after this record, and
        ' equal starts return 0.
        If obj Is Nothing Then Return -1
        ' Any object that does not implement IDataStore makes this cast throw.
        Dim theOtherObject As IDataStore = CType(obj, IDataStore)
        If Me.startChainage < theOtherObject.startChainage Then
            Return -1
        ElseIf Me.startChainage = theOtherObject.startChainage Then

            Return 0
        Else

            Return 1

        End If
    End Function

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get
            Return txtD019StartChainage_x1
        End Get
    End Property

    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get
            Return txtD019EndChainage_x2
        End Get
    End Property

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            Return "FIXBATTERS"
        End Get
    End Property

    ''' <summary>
    ''' Auto-property; nothing in this class reads or sets it.
    ''' </summary>
    Public Property justAdded As Boolean Implements IDataStore.justAdded

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
    End Sub

    ''' <summary>
    ''' Copies only the seven values; hasData, the edit number and justAdded on dObj stay as they
    ''' were, and dObj must not be Nothing.
    ''' </summary>
    Public Sub deepCopy(ByRef dObj As clsBatterDat19)
        With dObj
            .txtD019StartChainage_x1 = txtD019StartChainage_x1
            .txtD019EndChainage_x2 = txtD019EndChainage_x2
            .txtS019LeftWidth_x3 = txtS019LeftWidth_x3
            .txtS019RightWidth_x4 = txtS019RightWidth_x4
            .chk019ConstantWidths_x5 = chk019ConstantWidths_x5

            .txtS019EndLeftWidth_x6 = txtS019EndLeftWidth_x6
            .txtS019EndRightWidth_x7 = txtS019EndRightWidth_x7
        End With
    End Sub

    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages
        newAlign.fixUpDesignChainage(oldAlign, txtD019StartChainage_x1, reversing)
        newAlign.fixUpDesignChainage(oldAlign, txtD019EndChainage_x2, reversing)
        ' Remapping, above all when reversing, can flip the order; for example, a start of 180 and
        ' an end of 80 are swapped to 80 and 180.
        If txtD019StartChainage_x1 > txtD019EndChainage_x2 Then swapDouble(txtD019StartChainage_x1, txtD019EndChainage_x2)
    End Sub

    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse
        Return False
    End Function

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse
        Return False
    End Function

    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange
        Return False
    End Function

    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString
        Dim list As List(Of String) = New List(Of String)
        list.Add("BattersFixed")
        list.Add(Trim(myUtility.fPbFormat(txtD019StartChainage_x1, 10, 3)))
        list.Add(Trim(myUtility.fPbFormat(txtD019EndChainage_x2, 10, 3)))
        list.Add(Trim(myUtility.fPbFormat(txtS019LeftWidth_x3, 10, 3)))
        list.Add(Trim(myUtility.fPbFormat(txtS019RightWidth_x4, 10, 3)))
        list.Add(Trim(myUtility.fPbFormat(txtS019EndLeftWidth_x6, 10, 3)))
        list.Add(Trim(myUtility.fPbFormat(txtS019EndRightWidth_x7, 10, 3)))
        Return list
    End Function

    ''' <summary>
    ''' These three methods have empty bodies, so callers receive Nothing rather than an empty list.
    ''' </summary>
    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed

    End Function

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed

    End Function

    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function

End Class
