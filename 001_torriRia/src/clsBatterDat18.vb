' Holds one batter-slope record covering a chainage range: start and end chainage, left and right
' cut and fill slopes at each end, a constant-slopes flag, two alignment names and a side setting.
' The record moves between a separator-delimited stored string (makeARDString writes it and
' breakString reads it back), an editor panel (writePanel and readFromPanel) and display strings.
' computeSlopeVals turns the end values into cut and fill slopes at a chainage. The private
' hasData flag is set by breakString and readFromPanel, and it decides whether writePanel fills
' the panel or clears it. With Option Compare Text, string = and Select Case comparisons in this
' file ignore case.
Option Compare Text
Imports System.Windows.Forms
Imports torriRia.misaLio
Imports torriRia.modPublics
Public Class clsBatterDat18
    Implements System.IComparable
    Implements IDataStore
    Implements IRename

    ''' <summary>
    ''' Each alignment name that matches oldName, ignoring case and surrounding spaces, is replaced,
    ''' so the left and right names can both change in one call.
    ''' </summary>
    Public Sub rename(oldName As String, newName As String) Implements IRename.rename
        If Trim(UCase(oldName)) = Trim(UCase(cbo018LeftMaximumOffsetAlignment_x12)) Then
            cbo018LeftMaximumOffsetAlignment_x12 = newName
        End If
        If Trim(UCase(oldName)) = Trim(UCase(cbo018RightMaximumOffsetAlignment_x13)) Then
            cbo018RightMaximumOffsetAlignment_x13 = newName
        End If

    End Sub
    ''' <summary>
    ''' The edit number is also read from field 15 of the stored string and written last by
    ''' makeARDString, but it never goes to or comes from the panel.
    ''' </summary>
    Public Property editIDNumber() As Integer Implements IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(value As Integer)
            _editNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Each _xN suffix is the field's index in the stored string: breakString reads myDat(N) into
    ''' it, and index 0 holds fID.
    ''' </summary>
    Public txtD018StartChainage_x1 As Double
    Public txtD018EndChainage_x2 As Double
    Public txtS018StartLeftCutSlope1_x3 As Double
    Public txtS018StartLeftFillSlope1_x4 As Double
    Public txtS018StartRightCutSlope1_x5 As Double
    Public txtS018StartRightFillSlope1_x6 As Double
    ''' <summary>
    ''' Holds "1" or "0" as text; readCheckBox produces it, and SetCheckBox ticks the box only for
    ''' "1".
    ''' </summary>
    Public chk018ConstantSlopes_x7 As String
    Public txtS018EndLeftCutSlope1_x8 As Double
    Public txtS018EndLeftFillSlope1_x9 As Double
    Public txtS018EndRightCutSlope1_x10 As Double
    Public txtS018EndRightFillSlope1_x11 As Double
    Public cbo018LeftMaximumOffsetAlignment_x12 As String
    Public cbo018RightMaximumOffsetAlignment_x13 As String
    Public cbo018SidetoApply_x14 As String

    ''' <summary>
    ''' False until breakString or readFromPanel runs; while it is false, writePanel blanks the
    ''' panel.
    ''' </summary>
    Private hasData As Boolean

    Private _editNumber As Integer

    Private _justAdded As Boolean

    ''' <summary>
    ''' Index 0 is skipped because makeARDString puts fID there. Under On Error Resume Next, a
    ''' string with too few fields skips the missing indices, those fields keep their earlier
    ''' values, and hasData is still set.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
        Dim myDat() As String = Split(param, zdat.cSep)
        On Error Resume Next
        txtD018StartChainage_x1 = myVal(myDat(1))
        txtD018EndChainage_x2 = myVal(myDat(2))
        txtS018StartLeftCutSlope1_x3 = myVal(myDat(3))
        txtS018StartLeftFillSlope1_x4 = myVal(myDat(4))
        txtS018StartRightCutSlope1_x5 = myVal(myDat(5))
        txtS018StartRightFillSlope1_x6 = myVal(myDat(6))
        chk018ConstantSlopes_x7 = Trim(myDat(7))
        txtS018EndLeftCutSlope1_x8 = myVal(myDat(8))
        txtS018EndLeftFillSlope1_x9 = myVal(myDat(9))
        txtS018EndRightCutSlope1_x10 = myVal(myDat(10))
        txtS018EndRightFillSlope1_x11 = myVal(myDat(11))
        ' Alignment names are stored exactly as split, without the guidstuffCH conversion that the
        ' panel methods apply.
        cbo018LeftMaximumOffsetAlignment_x12 = myDat(12)
        cbo018RightMaximumOffsetAlignment_x13 = myDat(13)
        cbo018SidetoApply_x14 = myDat(14)

        On Error Resume Next
        ' Val reads the leading numeric text, so a non-numeric field gives 0. A missing field
        ' leaves _editNumber unchanged.
        _editNumber = Val(myDat(15))

        hasData = True
    End Sub
    ''' <summary>
    ''' Builds a one-line list label in which (S), (E) and (3) to (14) name the stored-field
    ''' positions. Field 7, the flag, and the edit number are left out, and the alignment names pass
    ''' through guidstuffCH in output mode.
    ''' </summary>
    Public Function makeFormString() As String Implements IDataStore.makeFormString

        Dim a1 As String = "BattersSlope"

        ' Every number in this class goes through fPbFormat with the same arguments and is then
        ' trimmed, so the form, stored and 3D strings render values alike.
        Dim myString = a1 & " (S)=" & Trim(myUtility.fPbFormat(txtD018StartChainage_x1, 10, 3)) & " "
        myString = myString & " (E)=" & Trim(myUtility.fPbFormat(txtD018EndChainage_x2, 10, 3)) & " "
        myString = myString & " (3)=" & Trim(myUtility.fPbFormat(txtS018StartLeftCutSlope1_x3, 10, 3)) & " "
        myString = myString & " (4)=" & Trim(myUtility.fPbFormat(txtS018StartLeftFillSlope1_x4, 10, 3)) & " "
        myString = myString & " (5)=" & Trim(myUtility.fPbFormat(txtS018StartRightCutSlope1_x5, 10, 3)) & " "
        myString = myString & " (6)=" & Trim(myUtility.fPbFormat(txtS018StartRightFillSlope1_x6, 10, 3)) & " "
        myString = myString & " (8)=" & Trim(myUtility.fPbFormat(txtS018EndLeftCutSlope1_x8, 10, 3)) & " "
        myString = myString & " (9)=" & Trim(myUtility.fPbFormat(txtS018EndLeftFillSlope1_x9, 10, 3)) & " "
        myString = myString & " (10)=" & Trim(myUtility.fPbFormat(txtS018EndRightCutSlope1_x10, 10, 3)) & " "
        myString = myString & " (11)=" & Trim(myUtility.fPbFormat(txtS018EndRightFillSlope1_x11, 10, 3)) & " "
        myString = myString & " (12)=" & myalign.guidstuffCH(cbo018LeftMaximumOffsetAlignment_x12, GUIDSTuff.output) & " "
        myString = myString & " (13)=" & myalign.guidstuffCH(cbo018RightMaximumOffsetAlignment_x13, GUIDSTuff.output) & " "
        myString = myString & " (14)=" & cbo018SidetoApply_x14 & " "

        makeFormString = myString
    End Function
    ''' <summary>
    ''' Mirrors breakString. fID goes at index 0, fields 1 to 14 follow in _xN order, and the edit
    ''' number is at 15. Because every field, including the last, ends with a separator, splitting
    ''' the result yields one extra empty element after index 15.
    ''' </summary>
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        Dim myString = Me.fID & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtD018StartChainage_x1, 10, 3)) & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtD018EndChainage_x2, 10, 3)) & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtS018StartLeftCutSlope1_x3, 10, 3)) & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtS018StartLeftFillSlope1_x4, 10, 3)) & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtS018StartRightCutSlope1_x5, 10, 3)) & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtS018StartRightFillSlope1_x6, 10, 3)) & zdat.cSep
        myString = myString & chk018ConstantSlopes_x7 & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtS018EndLeftCutSlope1_x8, 10, 3)) & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtS018EndLeftFillSlope1_x9, 10, 3)) & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtS018EndRightCutSlope1_x10, 10, 3)) & zdat.cSep
        myString = myString & Trim(myUtility.fPbFormat(txtS018EndRightFillSlope1_x11, 10, 3)) & zdat.cSep
        myString = myString & cbo018LeftMaximumOffsetAlignment_x12 & zdat.cSep
        myString = myString & cbo018RightMaximumOffsetAlignment_x13 & zdat.cSep
        myString = myString & cbo018SidetoApply_x14 & zdat.cSep
        myString = myString & _editNumber.ToString & zdat.cSep

        makeARDString = myString
    End Function
    ''' <summary>
    ''' Has no body: the form, changeStartCh and changeEndCh are left untouched.
    ''' </summary>
    Public Sub writeToForm(ByVal aForm As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) _
    Implements IDataStore.writeToForm

    End Sub
    ''' <summary>
    ''' The panel is cast to clsEd2Tab20, so any other IEditor2 causes an InvalidCastException.
    ''' </summary>
    Public Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double,
                          ByRef changeEndCh As Double) _
        Implements IDataStore.writePanel
        Dim apnl As clsEd2Tab20 = aPanel
        ' ^ binds tighter than unary minus, so this is -1E+30. An empty record therefore reports
        ' an unbounded change range, and only a record with data narrows it to its own chainages.
        changeStartCh = -10 ^ 30
        changeEndCh = 10 ^ 30
        With apnl
            If hasData Then
                .txtD018StartChainage_x1.Text = Trim(myUtility.fPbFormat(txtD018StartChainage_x1, 10, 3))
                .txtD018EndChainage_x2.Text = Trim(myUtility.fPbFormat(txtD018EndChainage_x2, 10, 3))
                .txtS018StartLeftCutSlope1_x3.Text = Trim(myUtility.fPbFormat(txtS018StartLeftCutSlope1_x3, 10, 3))
                .txtS018StartLeftFillSlope1_x4.Text = Trim(myUtility.fPbFormat(txtS018StartLeftFillSlope1_x4, 10, 3))
                .txtS018StartRightCutSlope1_x5.Text = Trim(myUtility.fPbFormat(txtS018StartRightCutSlope1_x5, 10, 3))
                .txtS018StartRightFillSlope1_x6.Text = Trim(myUtility.fPbFormat(txtS018StartRightFillSlope1_x6, 10, 3))
                SetCheckBox(.chk018ConstantSlopes_x7, chk018ConstantSlopes_x7)
                .txtS018EndLeftCutSlope1_x8.Text = Trim(myUtility.fPbFormat(txtS018EndLeftCutSlope1_x8, 10, 3))
                .txtS018EndLeftFillSlope1_x9.Text = Trim(myUtility.fPbFormat(txtS018EndLeftFillSlope1_x9, 10, 3))
                .txtS018EndRightCutSlope1_x10.Text = Trim(myUtility.fPbFormat(txtS018EndRightCutSlope1_x10, 10, 3))
                .txtS018EndRightFillSlope1_x11.Text = Trim(myUtility.fPbFormat(txtS018EndRightFillSlope1_x11, 10, 3))
                ' Alignment names are converted by guidstuffCH in write mode for display;
                ' readFromPanel applies read mode to turn them back.
                .cbo018LeftMaximumOffsetAlignment_x12.Text =
                    myalign.guidstuffCH(cbo018LeftMaximumOffsetAlignment_x12, GUIDSTuff.write)
                .cbo018RightMaximumOffsetAlignment_x13.Text _
                = myalign.guidstuffCH(cbo018RightMaximumOffsetAlignment_x13, GUIDSTuff.write)
                .cbo018SidetoApply_x14.Text = cbo018SidetoApply_x14
                changeStartCh = txtD018StartChainage_x1
                changeEndCh = txtD018EndChainage_x2
            Else
                .txtD018StartChainage_x1.Text = ""
                .txtD018EndChainage_x2.Text = ""
                .txtS018StartLeftCutSlope1_x3.Text = ""
                .txtS018StartLeftFillSlope1_x4.Text = ""
                .txtS018StartRightCutSlope1_x5.Text = ""
                .txtS018StartRightFillSlope1_x6.Text = ""
                .txtS018EndLeftCutSlope1_x8.Text = ""
                .txtS018EndLeftFillSlope1_x9.Text = ""
                .txtS018EndRightCutSlope1_x10.Text = ""
                .txtS018EndRightFillSlope1_x11.Text = ""
                .chk018ConstantSlopes_x7.Checked = False
                .cbo018LeftMaximumOffsetAlignment_x12.Text = ""
                .cbo018RightMaximumOffsetAlignment_x13.Text = ""
                .cbo018SidetoApply_x14.Text = ""

            End If
        End With

    End Sub
    ''' <summary>
    ''' hasData becomes true even when the panel is blank, so a later writePanel shows the values
    ''' read here rather than clearing. The edit number is not read.
    ''' </summary>
    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel
        hasData = True
        Dim apn As clsEd2Tab20 = aPanel
        With apn
            txtD018StartChainage_x1 = myVal(.txtD018StartChainage_x1.Text)
            txtD018EndChainage_x2 = myVal(.txtD018EndChainage_x2.Text)
            txtS018StartLeftCutSlope1_x3 = myVal(.txtS018StartLeftCutSlope1_x3.Text)
            txtS018StartLeftFillSlope1_x4 = myVal(.txtS018StartLeftFillSlope1_x4.Text)
            txtS018StartRightCutSlope1_x5 = myVal(.txtS018StartRightCutSlope1_x5.Text)
            txtS018StartRightFillSlope1_x6 = myVal(.txtS018StartRightFillSlope1_x6.Text)
            chk018ConstantSlopes_x7 = readCheckBox(.chk018ConstantSlopes_x7)
            txtS018EndLeftCutSlope1_x8 = myVal(.txtS018EndLeftCutSlope1_x8.Text)
            txtS018EndLeftFillSlope1_x9 = myVal(.txtS018EndLeftFillSlope1_x9.Text)
            txtS018EndRightCutSlope1_x10 = myVal(.txtS018EndRightCutSlope1_x10.Text)
            txtS018EndRightFillSlope1_x11 = myVal(.txtS018EndRightFillSlope1_x11.Text)
            cbo018LeftMaximumOffsetAlignment_x12 =
                myalign.guidstuffCH(.cbo018LeftMaximumOffsetAlignment_x12.Text, GUIDSTuff.read)
            cbo018RightMaximumOffsetAlignment_x13 =
                myalign.guidstuffCH(.cbo018RightMaximumOffsetAlignment_x13.Text, GUIDSTuff.read)
            cbo018SidetoApply_x14 = .cbo018SidetoApply_x14.Text

        End With
    End Sub
    Public Sub readFromForm(ByVal aForm As Form) Implements IDataStore.readFromForm

    End Sub

    ''' <summary>
    ''' Produces the "1"/"0" text kept in chk018ConstantSlopes_x7 and the stored string.
    ''' </summary>
    Private Function readCheckBox(chkBox As CheckBox) As String
        If chkBox.Checked Then Return "1" Else Return "0"
    End Function
    ''' <summary>
    ''' Only "1" ticks the box; "0", an empty string or Nothing leaves it unticked.
    ''' </summary>
    Private Sub SetCheckBox(chkBox As CheckBox, value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Compares start chainage against any IDataStore, so different record types sort together.
    ''' An equal start returns 0.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' A Nothing argument sorts after this record.
        If obj Is Nothing Then
            Return -1
        End If
        ' An object that does not implement IDataStore raises an InvalidCastException here.
        Dim objectUser As IDataStore = CType(obj, IDataStore)
        If startChainage < objectUser.startChainage Then
            Return -1
        ElseIf startChainage = objectUser.startChainage Then
            Return 0
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Sorting and the IDataStore range checks see the record's extent through these two
    ''' properties.
    ''' </summary>
    ReadOnly Property startChainage() As Double Implements IDataStore.startChainage
        Get
            Return txtD018StartChainage_x1
        End Get
    End Property
    ReadOnly Property endChainage() As Double Implements IDataStore.endChainage
        Get
            Return txtD018EndChainage_x2
        End Get
    End Property
    ''' <summary>
    ''' Written as field 0 of the stored string and never read back by breakString.
    ''' </summary>
    ReadOnly Property fID() As String Implements IDataStore.fID
        Get
            Return "BATTERS"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get
            Return _justAdded
        End Get
        Set(value As Boolean)
            _justAdded = value
        End Set
    End Property

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
    End Sub
    ''' <summary>
    ''' Copies the fourteen public fields into an existing dObj. hasData, _editNumber and _justAdded
    ''' in the target keep their own values, and a Nothing target raises a NullReferenceException.
    ''' </summary>
    Public Sub deepCopy(ByRef dObj As clsBatterDat18)
        With dObj
            .txtD018StartChainage_x1 = txtD018StartChainage_x1
            .txtD018EndChainage_x2 = txtD018EndChainage_x2
            .txtS018StartLeftCutSlope1_x3 = txtS018StartLeftCutSlope1_x3
            .txtS018StartLeftFillSlope1_x4 = txtS018StartLeftFillSlope1_x4
            .txtS018StartRightCutSlope1_x5 = txtS018StartRightCutSlope1_x5
            .txtS018StartRightFillSlope1_x6 = txtS018StartRightFillSlope1_x6
            .chk018ConstantSlopes_x7 = chk018ConstantSlopes_x7
            .txtS018EndLeftCutSlope1_x8 = txtS018EndLeftCutSlope1_x8
            .txtS018EndLeftFillSlope1_x9 = txtS018EndLeftFillSlope1_x9
            .txtS018EndRightCutSlope1_x10 = txtS018EndRightCutSlope1_x10
            .txtS018EndRightFillSlope1_x11 = txtS018EndRightFillSlope1_x11
            .cbo018LeftMaximumOffsetAlignment_x12 = cbo018LeftMaximumOffsetAlignment_x12
            .cbo018RightMaximumOffsetAlignment_x13 = cbo018RightMaximumOffsetAlignment_x13
            .cbo018SidetoApply_x14 = cbo018SidetoApply_x14
        End With

    End Sub
    ''' <summary>
    ''' Local copies of the chainages are handed to startEndChainagesDefined. If it returns False,
    ''' the sub exits before touching cutSlope or fillSlope, so they keep whatever the caller passed
    ''' in.
    ''' </summary>
    Public Sub computeSlopeVals(chainage As Double, side As String, ByRef cutSlope As Double,
                                ByRef fillSlope As Double)
        Dim startCH As Double = txtD018StartChainage_x1
        Dim endCH As Double = txtD018EndChainage_x2

        If startEndChainagesDefined(txtD018StartChainage_x1, txtD018EndChainage_x2, startCH, endCH) = False Then Exit _
            Sub
        ' -1E+30 acts as "no slope": it is what a side other than "L" or "R" returns, for example
        ' "X" gives -1E+30 for both values.
        cutSlope = -10 ^ 30
        fillSlope = -10 ^ 30

        ' Under Option Compare Text, "l" and "r" also select these cases.
        Select Case side
            Case "L"
                ' Each slope comes from the start and end values for one side, passed through
                ' convertStr and combined by interpolateValue together with the constant-slopes
                ' flag.
                Dim bat1 = convertStr(txtS018StartLeftCutSlope1_x3)
                Dim bat2 = convertStr(txtS018EndLeftCutSlope1_x8)
                cutSlope = interpolateValue(chainage, startCH, endCH, bat1, bat2, chk018ConstantSlopes_x7)
                bat1 = convertStr(txtS018StartLeftFillSlope1_x4)
                bat2 = convertStr(txtS018EndLeftFillSlope1_x9)
                fillSlope = interpolateValue(chainage, startCH, endCH, bat1, bat2, chk018ConstantSlopes_x7)

            Case "R"
                Dim bat1 = convertStr(txtS018StartRightCutSlope1_x5)
                Dim bat2 = convertStr(txtS018EndRightCutSlope1_x10)
                cutSlope = interpolateValue(chainage, startCH, endCH, bat1, bat2, chk018ConstantSlopes_x7)
                bat1 = convertStr(txtS018StartRightFillSlope1_x6)
                bat2 = convertStr(txtS018EndRightFillSlope1_x11)
                fillSlope = interpolateValue(chainage, startCH, endCH, bat1, bat2, chk018ConstantSlopes_x7)
        End Select
        ' A computed slope of exactly 0 is reported with the same -1E+30 marker as a missing
        ' slope.
        If cutSlope = 0 Then cutSlope = -10 ^ 30
        If fillSlope = 0 Then fillSlope = -10 ^ 30
    End Sub

    ''' <summary>
    ''' Both chainages are remapped from the old alignment to the new one. If the start then exceeds
    ''' the end, for example start 300 and end 200, the pair goes to swapDouble so the record keeps
    ''' start at or below end.
    ''' </summary>
    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages
        newAlign.fixUpDesignChainage(oldAlign, txtD018StartChainage_x1, reversing)
        newAlign.fixUpDesignChainage(oldAlign, txtD018EndChainage_x2, reversing)
        If txtD018StartChainage_x1 > txtD018EndChainage_x2 Then
            swapDouble(txtD018StartChainage_x1, txtD018EndChainage_x2)
        End If
    End Sub

    ''' <summary>
    ''' Matches either alignment name without regard to case. When neither matches, the function
    ''' ends without a Return and yields the default False.
    ''' </summary>
    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse
        If cbo018LeftMaximumOffsetAlignment_x12.ToUpper = alignmentName.ToUpper Then
            Return True
        ElseIf cbo018RightMaximumOffsetAlignment_x13.ToUpper = alignmentName.ToUpper Then
            Return True
        Else

        End If
    End Function
    ''' <summary>
    ''' Has no Return, so it always yields False.
    ''' </summary>
    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function
    ''' <summary>
    ''' Delegates to overLap, passing this record's range and the queried range.
    ''' </summary>
    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements _
        IDataStore.chainagesInRange
        Return overLap(txtD018StartChainage_x1, txtD018EndChainage_x2, startCh, endCh)
    End Function
    ''' <summary>
    ''' Returns fourteen entries: the tag, the ten numbers in the same order as makeFormString and
    ''' the three combo values. The flag and edit number are omitted, and the alignment names are
    ''' raw, not converted by guidstuffCH.
    ''' </summary>
    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString
        Dim ll As New List(Of String)
        ll.Add("BattersSlope")
        ll.Add(Trim(myUtility.fPbFormat(txtD018StartChainage_x1, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtD018EndChainage_x2, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtS018StartLeftCutSlope1_x3, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtS018StartLeftFillSlope1_x4, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtS018StartRightCutSlope1_x5, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtS018StartRightFillSlope1_x6, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtS018EndLeftCutSlope1_x8, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtS018EndLeftFillSlope1_x9, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtS018EndRightCutSlope1_x10, 10, 3)))
        ll.Add(Trim(myUtility.fPbFormat(txtS018EndRightFillSlope1_x11, 10, 3)))
        ll.Add(cbo018LeftMaximumOffsetAlignment_x12)
        ll.Add(cbo018RightMaximumOffsetAlignment_x13)
        ll.Add(cbo018SidetoApply_x14)
        Return ll

    End Function
    ''' <summary>
    ''' Always returns two entries, left then right, even when they are empty or equal.
    ''' </summary>
    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed
        Dim ll As New List(Of String)
        ll.Add(cbo018LeftMaximumOffsetAlignment_x12)
        ll.Add(cbo018RightMaximumOffsetAlignment_x13)
        Return ll
    End Function
    ''' <summary>
    ''' Has no Return, so the result is Nothing rather than an empty list; surfacesUsed behaves the
    ''' same way.
    ''' </summary>
    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed

    End Function
    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function
End Class
