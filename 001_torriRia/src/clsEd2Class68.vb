' Holds one chainage-ranged section record with two chainages, a side, and five slots each of
' rules, alignments, strings and surfaces. The record moves between a comma-separated line
' (breakString and makeARDString), an editor panel of type clsEd2Tab68 (writePanel and
' readFromPanel), and a one-line summary (makeFormString). Batter calculation hands off to each
' decision table in ruletable, after giving each one the lookup held here. The rename, in-use and
' used-list members let callers find and update the alignment, string and surface names this
' record refers to. Option Compare Text makes the file's plain string comparisons
' case-insensitive.
Option Compare Text
Public Class clsEd2Class68 : Implements IDataStore
    Implements IComparable
    Implements ICalculate
    Implements IRename

    ''' <summary>
    ''' Start and end of the chainage range; adjustChainages keeps start no greater than end, and
    ''' CompareTo sorts records on the start value alone.
    ''' </summary>
    Public txtD068StartChainage_x1 As Double
    Public txtD068EndChainage_x2 As Double
    ''' <summary>
    ''' Rule slot 1; slots 2 to 5 are declared further down, and the stored line places rule 1 at
    ''' field 4 but rules 5 to 2 at fields 21 to 24.
    ''' </summary>
    Public cbo068MultiRule1 As String
    Public cbo068Side_x4 As String
    Public cbo068Alignment1_x5 As String
    Public cbo068Alignment2_x6 As String
    Public cbo068Alignment3_x7 As String
    Public cbo068Alignment4_x8 As String
    Public cbo068Alignment5_x9 As String
    Public cbo068String1_x10 As String
    Public cbo068String2_x11 As String
    Public cbo068String3_x12 As String
    Public cbo068String4_x13 As String
    Public cbo068String5_x14 As String
    ''' <summary>
    ''' The surfaces are declared, serialized and listed in descending order 5 to 1, so field 16 of
    ''' the stored line is surface 5.
    ''' </summary>
    Public cbo068Surface5 As String
    Public cbo068Surface4 As String
    Public cbo068Surface3 As String
    Public cbo068Surface2 As String
    Public cbo068Surface1 As String
    Public cbo068MultiRule5 As String
    Public cbo068MultiRule4 As String
    Public cbo068MultiRule3 As String
    Public cbo068MultiRule2 As String
    Private hasData As Boolean
    Private _editNumber As Integer
    ''' <summary>
    ''' Renames only the alignment and string slots, never the surfaces; every slot matching oldName
    ''' after trimming and upper-casing is replaced, so duplicates are all renamed.
    ''' </summary>
    Sub rename(ByVal oldName As String, ByVal newName As String) Implements IRename.rename
        If Trim(UCase(oldName)) = Trim(UCase(cbo068Alignment1_x5)) Then cbo068Alignment1_x5 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068Alignment2_x6)) Then cbo068Alignment2_x6 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068Alignment3_x7)) Then cbo068Alignment3_x7 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068Alignment4_x8)) Then cbo068Alignment4_x8 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068Alignment5_x9)) Then cbo068Alignment5_x9 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068String1_x10)) Then cbo068String1_x10 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068String2_x11)) Then cbo068String2_x11 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068String3_x12)) Then cbo068String3_x12 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068String4_x13)) Then cbo068String4_x13 = newName
        If Trim(UCase(oldName)) = Trim(UCase(cbo068String5_x14)) Then cbo068String5_x14 = newName
    End Sub
    Property editIDNumber() As Integer Implements IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(ByVal value As Integer)
            _editNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Field 0 holds the record id written by makeARDString and is skipped. Val reads the numbers,
    ''' so empty or non-numeric text gives 0; for example "Var068,3,100,250" yields edit number 3,
    ''' start 100 and end 250.
    ''' </summary>
    Sub breakString(ByVal param As String) Implements IDataStore.breakString
        Dim a As String()
        a = Split(param, ",")
        ' When the line has too few fields, the out-of-range index errors are skipped, so those
        ' fields keep their earlier values and hasData is still set.
        On Error Resume Next
        _editNumber = Val(a(1))
        txtD068StartChainage_x1 = Val(a(2))
        txtD068EndChainage_x2 = Val(a(3))
        cbo068MultiRule1 = a(4)
        cbo068Side_x4 = a(5)
        cbo068Alignment1_x5 = a(6)
        cbo068Alignment2_x6 = a(7)
        cbo068Alignment3_x7 = a(8)
        cbo068Alignment4_x8 = a(9)
        cbo068Alignment5_x9 = a(10)
        cbo068String1_x10 = a(11)
        cbo068String2_x11 = a(12)
        cbo068String3_x12 = a(13)
        cbo068String4_x13 = a(14)
        cbo068String5_x14 = a(15)
        cbo068Surface5 = a(16)
        cbo068Surface4 = a(17)
        cbo068Surface3 = a(18)
        cbo068Surface2 = a(19)
        cbo068Surface1 = a(20)
        cbo068MultiRule5 = a(21)
        cbo068MultiRule4 = a(22)
        cbo068MultiRule3 = a(23)
        cbo068MultiRule2 = a(24)
        hasData = True
    End Sub

    ''' <summary>
    ''' Builds the summary text "Intelligent Section " plus the trimmed, formatted start and end
    ''' chainages joined by a space.
    ''' </summary>
    Function makeFormString() As String Implements IDataStore.makeFormString
        Dim a As String
        Dim firstGuess As String
        Dim finalAnswer As String
        firstGuess = Trim(myUtility.fPbFormat(txtD068StartChainage_x1, 10, 3))
        finalAnswer = "Intelligent Section " & firstGuess & " " & Trim(myUtility.fPbFormat(txtD068EndChainage_x2, 10, 3))
        a = finalAnswer
        makeFormString = a
    End Function
    ''' <summary>
    ''' Writes the id, edit number and then every field in the order breakString reads them. The
    ''' chainages use the invariant culture so the decimal point is always ".", which is what Val
    ''' expects when the line is read back.
    ''' </summary>
    Function makeARDString() As String Implements IDataStore.makeARDString
        Dim finalAnswer As New System.Text.StringBuilder
        finalAnswer.Append(fID)
        finalAnswer.Append(",")
        finalAnswer.Append(_editNumber.ToString)
        finalAnswer.Append(",")
        finalAnswer.Append(txtD068StartChainage_x1.ToString(System.Globalization.CultureInfo.InvariantCulture))
        finalAnswer.Append(",")
        finalAnswer.Append(txtD068EndChainage_x2.ToString(System.Globalization.CultureInfo.InvariantCulture))
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068MultiRule1)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Side_x4)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Alignment1_x5)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Alignment2_x6)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Alignment3_x7)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Alignment4_x8)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Alignment5_x9)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068String1_x10)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068String2_x11)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068String3_x12)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068String4_x13)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068String5_x14)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Surface5)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Surface4)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Surface3)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Surface2)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068Surface1)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068MultiRule5)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068MultiRule4)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068MultiRule3)
        finalAnswer.Append(",")
        finalAnswer.Append(cbo068MultiRule2)
        ' A separator follows the last field too, so the line ends in a comma and splits into one
        ' more, empty, element.
        finalAnswer.Append(",")

        makeARDString = finalAnswer.ToString
    End Function

    Sub writeToForm(ByVal aForm As System.Windows.Forms.Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub
    ''' <summary>
    ''' aPanel must be a clsEd2Tab68, because it is assigned straight into one. The change range is
    ''' set to plus and minus 1.0E+30, which covers every chainage.
    ''' </summary>
    Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel
        Dim tForm As clsEd2Tab68

        tForm = aPanel
        changeStartCh = -1.0E+30
        changeEndCh = 1.0E+30

        With tForm
            .txtD068StartChainage_x1.Text = Trim(myUtility.fPbFormat(txtD068StartChainage_x1, 12, 3))
            .txtD068EndChainage_x2.Text = Trim(myUtility.fPbFormat(txtD068EndChainage_x2, 12, 3))
            .cbo068MultiRule1.Text = cbo068MultiRule1
            .cbo068Side_x4.Text = cbo068Side_x4
            ' Alignment and string names pass through guidstuffCH in write mode before display;
            ' readFromPanel uses read mode for the reverse step.
            .cbo068Alignment1_x5.Text = myalign.guidstuffCH(cbo068Alignment1_x5, GUIDSTuff.write)
            .cbo068Alignment2_x6.Text = myalign.guidstuffCH(cbo068Alignment2_x6, GUIDSTuff.write)
            .cbo068Alignment3_x7.Text = myalign.guidstuffCH(cbo068Alignment3_x7, GUIDSTuff.write)
            .cbo068Alignment4_x8.Text = myalign.guidstuffCH(cbo068Alignment4_x8, GUIDSTuff.write)
            .cbo068Alignment5_x9.Text = myalign.guidstuffCH(cbo068Alignment5_x9, GUIDSTuff.write)
            .cbo068String1_x10.Text = myalign.guidstuffCH(cbo068String1_x10, GUIDSTuff.write)
            .cbo068String2_x11.Text = myalign.guidstuffCH(cbo068String2_x11, GUIDSTuff.write)
            .cbo068String3_x12.Text = myalign.guidstuffCH(cbo068String3_x12, GUIDSTuff.write)
            .cbo068String4_x13.Text = myalign.guidstuffCH(cbo068String4_x13, GUIDSTuff.write)
            .cbo068String5_x14.Text = myalign.guidstuffCH(cbo068String5_x14, GUIDSTuff.write)
            ' Surface names pass through the surface collection's guidstuffSUrface in write mode,
            ' in the same way that alignments use guidstuffCH.
            .cbo068Surface5.Text = zdat.mysurface.guidstuffSUrface(cbo068Surface5, GUIDSTuff.write)
            .cbo068Surface4.Text = zdat.mysurface.guidstuffSUrface(cbo068Surface4, GUIDSTuff.write)
            .cbo068Surface3.Text = zdat.mysurface.guidstuffSUrface(cbo068Surface3, GUIDSTuff.write)
            .cbo068Surface2.Text = zdat.mysurface.guidstuffSUrface(cbo068Surface2, GUIDSTuff.write)
            .cbo068Surface1.Text = zdat.mysurface.guidstuffSUrface(cbo068Surface1, GUIDSTuff.write)
            .cbo068MultiRule5.Text = cbo068MultiRule5
            .cbo068MultiRule4.Text = cbo068MultiRule4
            .cbo068MultiRule3.Text = cbo068MultiRule3
            .cbo068MultiRule2.Text = cbo068MultiRule2

        End With

    End Sub

    Sub readFromForm(ByVal aForm As System.Windows.Forms.Form) Implements IDataStore.readFromForm

    End Sub
    ''' <summary>
    ''' Maps a check box to the text "1" when it is ticked and "0" otherwise.
    ''' </summary>
    Private Function readCheckBox(ByVal chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Only the exact text "1" ticks the box; any other value, empty included, clears it.
    ''' </summary>
    Private Sub SetCheckBox(ByVal chkBox As System.Windows.Forms.CheckBox, ByVal value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Nothing sorts ahead of this record (-1). Otherwise only start chainages are compared, so two
    ''' records with equal starts return 0 whatever their ends are. obj is assigned to IDataStore,
    ''' so it must implement that interface.
    ''' </summary>
    Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim a As IDataStore
        a = obj
        If startChainage < a.startChainage Then
            Return -1
        ElseIf startChainage = a.startChainage Then
            Return 0
        Else : Return 1
        End If
    End Function

    ReadOnly Property startChainage() As Double Implements IDataStore.startChainage
        Get
            startChainage = txtD068StartChainage_x1
        End Get
    End Property

    ReadOnly Property endChainage() As Double Implements IDataStore.endChainage
        Get
            endChainage = txtD068EndChainage_x2
        End Get
    End Property

    ''' <summary>
    ''' Fixed record id, written as field 0 of the stored line.
    ''' </summary>
    ReadOnly Property fID() As String Implements IDataStore.fID
        Get
            fID = "Var068"
        End Get
    End Property

    Private _justAdded As Boolean
    Property justAdded() As Boolean Implements IDataStore.justAdded
        Get
            Return _justAdded
        End Get
        Set(ByVal value As Boolean)
            _justAdded = value
        End Set
    End Property
    Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

    End Sub

    ''' <summary>
    ''' Both chainages go through newAlign.fixUpDesignChainage with the old alignment and the
    ''' reversing flag. If start then exceeds end, the two are swapped; for example 300 and 100
    ''' become 100 and 300.
    ''' </summary>
    Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages
        newAlign.fixUpDesignChainage(oldAlign, txtD068StartChainage_x1, reversing)
        newAlign.fixUpDesignChainage(oldAlign, txtD068EndChainage_x2, reversing)
        If txtD068StartChainage_x1 > txtD068EndChainage_x2 Then
            swapDouble(txtD068StartChainage_x1, txtD068EndChainage_x2)
        End If
    End Sub

    ''' <summary>
    ''' Each alignment slot is trimmed and upper-cased, but alignmentName is only upper-cased, so a
    ''' name with surrounding spaces matches no slot. The first match returns True straight away.
    ''' </summary>
    Public Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements IDataStore.alignmentInUse
        Dim us As Boolean
        Dim uaa, uab, uac As Boolean

        If Trim(UCase(cbo068Alignment1_x5)) = alignmentName.ToUpper Then Return True
        If Trim(UCase(cbo068Alignment2_x6)) = alignmentName.ToUpper Then Return True
        If Trim(UCase(cbo068Alignment3_x7)) = alignmentName.ToUpper Then Return True
        If Trim(UCase(cbo068Alignment4_x8)) = alignmentName.ToUpper Then Return True
        If Trim(UCase(cbo068Alignment5_x9)) = alignmentName.ToUpper Then Return True

        Return False
    End Function
    ''' <summary>
    ''' Checks the five surface slots in the same way as alignmentInUse, trimming the slots but not
    ''' surfaceName.
    ''' </summary>
    Function surfaceNameInUse(ByVal surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse
        Dim us As Boolean
        Dim uaa, uab, uac As Boolean

        If Trim(UCase(cbo068Surface1)) = surfaceName.ToUpper Then Return True
        If Trim(UCase(cbo068Surface2)) = surfaceName.ToUpper Then Return True
        If Trim(UCase(cbo068Surface3)) = surfaceName.ToUpper Then Return True
        If Trim(UCase(cbo068Surface4)) = surfaceName.ToUpper Then Return True
        If Trim(UCase(cbo068Surface5)) = surfaceName.ToUpper Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Overlap between this record's range and startCh to endCh is decided entirely by overLap.
    ''' </summary>
    Public Function chainagesInRange(ByVal startCh As Double, ByVal endCh As Double) As Boolean Implements IDataStore.chainagesInRange
        Return overLap(txtD068StartChainage_x1, txtD068EndChainage_x2, startCh, endCh)
    End Function

    ''' <summary>
    ''' Sets hasData before reading anything. Val turns blank or non-numeric chainage text into 0,
    ''' and names go through guidstuffCH or guidstuffSUrface in read mode before they are stored.
    ''' </summary>
    Sub readFromPanel(ByVal aPanel As IEditor2) Implements IDataStore.readFromPanel
        Dim tForm As clsEd2Tab68
        hasData = True
        tForm = aPanel
        With tForm
            txtD068StartChainage_x1 = Val(.txtD068StartChainage_x1.Text)
            txtD068EndChainage_x2 = Val(.txtD068EndChainage_x2.Text)
            cbo068MultiRule1 = .cbo068MultiRule1.Text
            cbo068Side_x4 = .cbo068Side_x4.Text
            cbo068Alignment1_x5 = myalign.guidstuffCH(.cbo068Alignment1_x5.Text, GUIDSTuff.read)
            cbo068Alignment2_x6 = myalign.guidstuffCH(.cbo068Alignment2_x6.Text, GUIDSTuff.read)
            cbo068Alignment3_x7 = myalign.guidstuffCH(.cbo068Alignment3_x7.Text, GUIDSTuff.read)
            cbo068Alignment4_x8 = myalign.guidstuffCH(.cbo068Alignment4_x8.Text, GUIDSTuff.read)
            cbo068Alignment5_x9 = myalign.guidstuffCH(.cbo068Alignment5_x9.Text, GUIDSTuff.read)
            cbo068String1_x10 = myalign.guidstuffCH(.cbo068String1_x10.Text, GUIDSTuff.read)
            cbo068String2_x11 = myalign.guidstuffCH(.cbo068String2_x11.Text, GUIDSTuff.read)
            cbo068String3_x12 = myalign.guidstuffCH(.cbo068String3_x12.Text, GUIDSTuff.read)
            cbo068String4_x13 = myalign.guidstuffCH(.cbo068String4_x13.Text, GUIDSTuff.read)
            cbo068String5_x14 = myalign.guidstuffCH(.cbo068String5_x14.Text, GUIDSTuff.read)
            cbo068Surface5 = zdat.mysurface.guidstuffSUrface(.cbo068Surface5.Text, GUIDSTuff.read)
            cbo068Surface4 = zdat.mysurface.guidstuffSUrface(.cbo068Surface4.Text, GUIDSTuff.read)
            cbo068Surface3 = zdat.mysurface.guidstuffSUrface(.cbo068Surface3.Text, GUIDSTuff.read)
            cbo068Surface2 = zdat.mysurface.guidstuffSUrface(.cbo068Surface2.Text, GUIDSTuff.read)
            cbo068Surface1 = zdat.mysurface.guidstuffSUrface(.cbo068Surface1.Text, GUIDSTuff.read)
            cbo068MultiRule5 = .cbo068MultiRule5.Text
            cbo068MultiRule4 = .cbo068MultiRule4.Text
            cbo068MultiRule3 = .cbo068MultiRule3.Text
            cbo068MultiRule2 = .cbo068MultiRule2.Text
        End With
    End Sub

    ''' <summary>
    ''' Runs the rules in list order and passes the ByRef counters, side and calcs along to each, so
    ''' every rule sees what earlier rules changed. Each rule's lookup is replaced with this
    ''' record's lookup first. ruletable must be set; For Each over Nothing throws.
    ''' </summary>
    Sub calculateBatter(ByRef calcs() As sectionTYPEQZ, ByRef leftCounter As Integer, ByRef rightCounter As Integer, ByRef side As String, ByRef nssect As clsSection1, ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, ByRef station As Double, ByRef tMode As Integer, ByRef vcLevel As Double, ByVal chdata As clsSection2, Optional ByRef defaultLevel As Double = -1.0E+30) Implements ICalculate.calculateBatter
        For Each cRule As clsDecisionTable0 In ruletable
            cRule.lookup = lookup
            cRule.calculateBatter(calcs, leftCounter, rightCounter, side, nssect, surfaceNo, alignmentNo, station,
                    tMode, vcLevel, chdata, defaultLevel)
        Next

    End Sub
    Sub calculateBatter(ByVal exist() As sectionTYPEQZ, ByVal design() As sectionTYPEQZ, ByVal leftPos As Integer, ByVal rightPos As Integer) Implements ICalculate.calculateBatter

    End Sub
    ''' <summary>
    ''' Copies the chainages and all name and rule slots into an existing instance. The edit number,
    ''' hasData, justAdded, ruletable, lookup and the trailing public fields are not copied.
    ''' </summary>
    Sub CLONE(ByVal NEWVALUE As clsEd2Class68)
        With NEWVALUE

            .txtD068StartChainage_x1 = txtD068StartChainage_x1
            .txtD068EndChainage_x2 = txtD068EndChainage_x2
            .cbo068MultiRule1 = cbo068MultiRule1
            .cbo068Side_x4 = cbo068Side_x4
            .cbo068Alignment1_x5 = cbo068Alignment1_x5
            .cbo068Alignment2_x6 = cbo068Alignment2_x6
            .cbo068Alignment3_x7 = cbo068Alignment3_x7
            .cbo068Alignment4_x8 = cbo068Alignment4_x8
            .cbo068Alignment5_x9 = cbo068Alignment5_x9
            .cbo068String1_x10 = cbo068String1_x10
            .cbo068String2_x11 = cbo068String2_x11
            .cbo068String3_x12 = cbo068String3_x12
            .cbo068String4_x13 = cbo068String4_x13
            .cbo068String5_x14 = cbo068String5_x14
            .cbo068Surface5 = cbo068Surface5
            .cbo068Surface4 = cbo068Surface4
            .cbo068Surface3 = cbo068Surface3
            .cbo068Surface2 = cbo068Surface2
            .cbo068Surface1 = cbo068Surface1
            .cbo068MultiRule5 = cbo068MultiRule5
            .cbo068MultiRule4 = cbo068MultiRule4
            .cbo068MultiRule3 = cbo068MultiRule3
            .cbo068MultiRule2 = cbo068MultiRule2
        End With

    End Sub
    Public Sub New()
    End Sub
    Function make3dString() As List(Of String) Implements IDataStore.make3dString
        Return Nothing

    End Function

    ''' <summary>
    ''' Returns all five alignment slots in slot order, empty or Nothing entries included, without
    ''' removing duplicates.
    ''' </summary>
    Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed
        Dim res As New List(Of String)

        res.Add(cbo068Alignment1_x5)
        res.Add(cbo068Alignment2_x6)
        res.Add(cbo068Alignment3_x7)
        res.Add(cbo068Alignment4_x8)
        res.Add(cbo068Alignment5_x9)

        Return res

    End Function
    ''' <summary>
    ''' Returns all five string slots in order 1 to 5, unfiltered.
    ''' </summary>
    Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed
        Dim res As New List(Of String)

        res.Add(cbo068String1_x10)
        res.Add(cbo068String2_x11)
        res.Add(cbo068String3_x12)
        res.Add(cbo068String4_x13)
        res.Add(cbo068String5_x14)

        Return res

    End Function
    ''' <summary>
    ''' Returns the surface slots in declaration order 5 down to 1, unfiltered.
    ''' </summary>
    Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed
        Dim res As New List(Of String)

        res.Add(cbo068Surface5)
        res.Add(cbo068Surface4)
        res.Add(cbo068Surface3)
        res.Add(cbo068Surface2)
        res.Add(cbo068Surface1)

        Return res


    End Function

    ''' <summary>
    ''' Decision tables that calculateBatter runs in order; each is given the lookup below before it
    ''' runs.
    ''' </summary>
    Public ruletable As List(Of clsDecisionTable0)
    Public lookup As clsDecTableLookups1

    Public chainage As Double
    Public roadName As String
    Public roadnum As Integer
End Class
