' Holds the settings of one multi-object widen entry and moves them between three forms: the panel
' controls (writePanel, readFromPanel), a comma-separated record with a grid section
' (makeARDString, breakString), and a short display label (makeFormString). Grid rows are kept in
' flex059List as clsEd2Class58Grid objects, and each row serializes itself with its own makestring
' and breakstring. In the record the header ends with \G#@, and each grid row after it is followed
' by \#@. The start and end chainage fields back the IDataStore range members used for sorting,
' overlap tests and realignment.
Option Compare Text

Imports BricscadApp

Public Class clsEd2Class58
    Implements IDataStore, IComparable
    Public cbo058Code_x1 As String
    Public txtD058StartChainage_x2 As Double
    Public txtD058EndChainage_x3 As Double
    Public cbo058WidenMethod_x4 As String
    ''' <summary>
    ''' Checkbox fields here and below hold "1" for checked and any other value for unchecked, as
    ''' read and written by readCheckBox and SetCheckBox.
    ''' </summary>
    Public chk058CreateChainageatStart_x6 As String
    Public chk058CreateChainageatEnd_x7 As String
    Public chk058End As String
    Public chk058Start As String
    Public cbo058SelectBy As String
    Public cbo058InsideCode_x9 As String
    ''' <summary>
    ''' Written as header field 12 by makeARDString but never read back by breakString, and
    ''' readFromPanel resets it to "".
    ''' </summary>
    Public flex059 As String
    Public chkAutoZoom As String
    ''' <summary>
    ''' Created in New, so makeARDString and writePanel can loop over it before any data is loaded.
    ''' </summary>
    Public flex059List As List(Of clsEd2Class58Grid)
    Private hasData As Boolean


    Private _editNumber As Integer
    Public Property editIDNumber() As Integer Implements IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(ByVal Value As Integer)
            _editNumber = Value
        End Set
    End Property

    Public layerlistItemFound As Boolean
    Private _justAdded As Boolean
    Public Property justAdded() As Boolean Implements IDataStore.justAdded
        Get
            Return _justAdded
        End Get
        Set(ByVal value As Boolean)
            _justAdded = value
        End Set
    End Property

    Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
        ' Element 0 is the comma header and element 1 is the grid section; the separators are
        ' matched case-insensitively.
        Dim paramlist() As String = Split(param, "\G#@", , vbTextCompare)
        Dim localparam() As String = Split(paramlist(0), ",", , vbTextCompare)
        ' Header element 0 is fID and element 12 is skipped. With a short record the first missing
        ' index throws, so fields before it take the new values and later fields keep their old
        ' values.
        Try
            ' Val reads the leading number with "." as the decimal mark, so "12.5" gives 12.5 and
            ' blank text gives 0.
            _editNumber = Val(localparam(1))
            cbo058Code_x1 = localparam(2)
            txtD058StartChainage_x2 = Val(localparam(3))
            txtD058EndChainage_x3 = Val(localparam(4))
            cbo058WidenMethod_x4 = localparam(5)
            chk058CreateChainageatStart_x6 = localparam(6)
            chk058CreateChainageatEnd_x7 = localparam(7)
            chk058End = localparam(8)
            chk058Start = localparam(9)
            cbo058SelectBy = localparam(10)
            cbo058InsideCode_x9 = localparam(11)
            chkAutoZoom = localparam(13)

        Catch ex As Exception

        End Try

        Dim obj As clsEd2Class58Grid

        flex059List = New List(Of clsEd2Class58Grid)
        ' If the record has no \G#@ part, paramlist(1) throws and the list stays empty. The
        ' trailing \#@ after the last row produces an empty final piece, which the blank test
        ' skips.
        Try
            localparam = Split(paramlist(1), "\#@", , CompareMethod.Text)
            For Each gridLine In localparam
                If Trim(gridLine) <> "" Then
                    obj = New clsEd2Class58Grid
                    obj.breakstring(gridLine)
                    flex059List.Add(obj)
                End If
            Next
        Catch ex As Exception
        End Try
        hasData = True
    End Sub

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim datastring152 As String

        datastring152 = "Multi Object Widen "
        datastring152 = datastring152 & Me.cbo058Code_x1


        makeFormString = datastring152
    End Function

    Public Function makeARDString() As String Implements IDataStore.makeARDString
        Dim datastring153 As New Text.StringBuilder

        ' Field order must match the indices in breakString. Text fields must not contain a comma,
        ' or the fields after them shift on read.
        datastring153.Append(fID)
        datastring153.Append(",")
        datastring153.Append(Me._editNumber.ToString)
        datastring153.Append(",")
        datastring153.Append(cbo058Code_x1)
        datastring153.Append(",")
        ' Invariant culture keeps "." as the decimal mark. A comma decimal such as "12,5" would
        ' split into two fields, and Val would read only the 12.
        datastring153.Append(txtD058StartChainage_x2.ToString(System.Globalization.CultureInfo.InvariantCulture))
        datastring153.Append(",")
        datastring153.Append(txtD058EndChainage_x3.ToString(System.Globalization.CultureInfo.InvariantCulture))
        datastring153.Append(",")
        datastring153.Append(cbo058WidenMethod_x4)
        datastring153.Append(",")
        datastring153.Append(chk058CreateChainageatStart_x6)
        datastring153.Append(",")
        datastring153.Append(chk058CreateChainageatEnd_x7)
        datastring153.Append(",")
        datastring153.Append(chk058End)
        datastring153.Append(",")
        datastring153.Append(chk058Start)
        datastring153.Append(",")


        datastring153.Append(cbo058SelectBy)


        datastring153.Append(",")
        datastring153.Append(cbo058InsideCode_x9)
        datastring153.Append(",")
        datastring153.Append(flex059)
        datastring153.Append(",")
        datastring153.Append(chkAutoZoom)
        ' This trailing comma gives the header one extra empty element after chkAutoZoom, which
        ' breakString ignores.
        datastring153.Append(",")
        datastring153.Append("\G#@")

        ' Each row is followed by its separator; for example, two rows give
        ' "...,\G#@a|b|0\#@c|d|1\#@".
        For Each obj In flex059List
            datastring153.Append(obj.makestring)
            datastring153.Append("\#@")
        Next

        makeARDString = datastring153.ToString
    End Function

    Public Sub writeToForm(ByVal aForm As System.Windows.Forms.Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm
    End Sub
    Public Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel
        Dim f As clsEd2Tab58
        f = CType(aPanel, clsEd2Tab58)
        ' Sets the changed range to very wide bounds that cover any chainage.
        changeStartCh = -1.0E+30
        changeEndCh = 1.0E+30

        With f
            .cbo058Code_x1.Text = cbo058Code_x1
            .txtD058StartChainage_x2.Text = Trim(myUtility.fPbFormat(txtD058StartChainage_x2, 12, 3))
            .txtD058EndChainage_x3.Text = Trim(myUtility.fPbFormat(txtD058EndChainage_x3, 12, 3))
            .cbo058WidenMethod_x4.Text = cbo058WidenMethod_x4
            SetCheckBox(.chk058CreateChainageatStart_x6, chk058CreateChainageatStart_x6)
            SetCheckBox(.chk058CreateChainageatEnd_x7, chk058CreateChainageatEnd_x7)
            SetCheckBox(.chk058End, chk058End)
            SetCheckBox(.chk058Start, chk058Start)


            .cbo058SelectBy.Text = cbo058SelectBy

            .cbo058InsideCode_x9.Text = cbo058InsideCode_x9

            SetCheckBox(.chkAutoZoom, chkAutoZoom)

            Dim row As Integer
            clearFlex(.flex059, False)
            ' row starts at -1 and rises once per loop pass, so it always equals i, and Rows(i)
            ' below addresses the same row as Rows(row).
            row = -1

            For i As Integer = 0 To flex059List.Count - 1

                row = row + 1
                addrowtoflexIfNeeded(row, f.flex059)

                .flex059.Rows(row).Cells(0).Value = flex059List(i).offsetType
                .flex059.Rows(row).Cells(2).Value = flex059List(i).comObjectID

                ' Only "1" ticks the column 4 checkbox; "0", blank or any other text leaves it
                ' clear.
                If flex059List(i).inactive = "1" Then
                    .flex059.Rows(i).Cells(4).Value = True
                Else
                    .flex059.Rows(i).Cells(4).Value = False
                End If

            Next i
        End With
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
    ''' <summary>
    ''' Any value other than "1", including "" or Nothing, clears the box.
    ''' </summary>
    Private Sub SetCheckBox(ByVal chkBox As System.Windows.Forms.CheckBox, ByVal value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Orders by start chainage only. Equal starts return 0. Nothing sorts after this
    ''' entry. A non-IDataStore argument throws from CType.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim other As IDataStore
        If obj Is Nothing Then
            Return -1
        End If
        other = CType(obj, IDataStore)
        If Me.startChainage < other.startChainage Then
            CompareTo = -1
        ElseIf Me.startChainage = other.startChainage Then
            CompareTo = 0

        Else
            CompareTo = 1


        End If
    End Function
    Public ReadOnly Property startChainage() As Double Implements IDataStore.startChainage
        Get
            startChainage = txtD058StartChainage_x2
        End Get
    End Property
    Public ReadOnly Property endChainage() As Double Implements IDataStore.endChainage
        Get
            endChainage = txtD058EndChainage_x3
        End Get
    End Property
    Public ReadOnly Property fID() As String Implements IDataStore.fID
        Get
            fID = "Var058"
        End Get
    End Property
    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
    End Sub


    Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages
        ' Both ends are remapped to the new alignment. If the result has the start above the end,
        ' for example 80 and 70, the swap restores 70 and 80, so start <= end holds.
        newAlign.fixUpDesignChainage(oldAlign, txtD058StartChainage_x2, reversing)
        newAlign.fixUpDesignChainage(oldAlign, txtD058EndChainage_x3, reversing)
        If txtD058StartChainage_x2 > txtD058EndChainage_x3 Then
            swapDouble(txtD058StartChainage_x2, txtD058EndChainage_x3)
        End If
    End Sub

    Public Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements IDataStore.alignmentInUse

    End Function

    Public Function surfaceNameInUse(ByVal surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function


    Public Function chainagesInRange(ByVal startCh As Double, ByVal endCh As Double) As Boolean Implements IDataStore.chainagesInRange
        ' Passes this entry's range and the queried range to overLap and returns its result.
        Return modStandardRoutines.overLap(txtD058StartChainage_x2, txtD058EndChainage_x3, startCh, endCh)

    End Function



    Public Sub readFromPanel(ByVal aPanel As IEditor2) Implements IDataStore.readFromPanel
        hasData = True
        Dim pPanel As clsEd2Tab58
        pPanel = CType(aPanel, clsEd2Tab58)

        With pPanel
            cbo058Code_x1 = .cbo058Code_x1.Text
            ' Val stops at the first character that is not numeric, so "12.5m" gives 12.5 and
            ' "abc" gives 0.
            txtD058StartChainage_x2 = Val(.txtD058StartChainage_x2.Text)
            txtD058EndChainage_x3 = Val(.txtD058EndChainage_x3.Text)
            cbo058WidenMethod_x4 = .cbo058WidenMethod_x4.Text
            chk058CreateChainageatStart_x6 = readCheckBox(.chk058CreateChainageatStart_x6)
            chk058CreateChainageatEnd_x7 = readCheckBox(.chk058CreateChainageatEnd_x7)
            chk058End = readCheckBox(.chk058End)
            chk058Start = readCheckBox(.chk058Start)

            cbo058SelectBy = .cbo058SelectBy.Text

            cbo058InsideCode_x9 = .cbo058InsideCode_x9.Text

            chkAutoZoom = readCheckBox(.chkAutoZoom)

            ' Panel reads always leave flex059 empty; the grid content goes into flex059List
            ' instead.
            flex059 = ""
            flex059List = New List(Of clsEd2Class58Grid)
            Dim obj As clsEd2Class58Grid
            Dim bob As Object

            ' A row whose column 0 is blank or Nothing, since Trim of Nothing gives "", is
            ' skipped, so empty placeholder rows add nothing.
            For i As Integer = 0 To .flex059.Rows.Count - 1

                bob = .flex059.Rows(i).Cells(0).Value
                If Trim(bob) <> "" Then
                    obj = New clsEd2Class58Grid()
                    flex059List.Add(obj)
                    obj.offsetType = .flex059.Rows(i).Cells(0).Value
                    obj.comObjectID = .flex059.Rows(i).Cells(2).Value
                    ' Defaults to active, so a row stays "0" if the column 4 test below throws.
                    obj.inactive = "0"
                    Try
                        If .flex059.Rows(i).Cells(4).Value = True Then
                            obj.inactive = "1"
                        Else
                            obj.inactive = "0"
                        End If
                    Catch ex As Exception

                    End Try


                End If
            Next i
        End With

    End Sub

    Public Sub New()
        flex059List = New List(Of clsEd2Class58Grid)
    End Sub
    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString

    End Function

    ''' <summary>
    ''' Returns an empty list rather than Nothing, so the same holds for roadsUsed and surfacesUsed
    ''' below.
    ''' </summary>
    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed
        Return New List(Of String)
    End Function

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed
        Return New List(Of String)
    End Function

    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed
        Return New List(Of String)
    End Function
End Class
