' Stores an optimise-template record made of three codes, an ignore flag, an edit number and two
' depth-to-template tables, one for cut and one for fill. breakString and makeARDString read and
' write the record as a pipe-separated header followed by the cut and fill grid strings, each
' introduced by "\G#@". makeList parses each grid string into a 1-based depthList array sorted by
' depth, leaves index 0 as a zero-depth floor for the first band, and rewrites the grid string in
' normalised form. findTemplate, checkDepthForTemplate and the item accessors then read those
' arrays: depths at or above zero read fill and depths at or below zero read cut. Option Compare
' Text makes the plain string comparisons here case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.Windows.Forms
Imports torriRia.modStructFromRoads

Public Class clsOptimiseTemplate
    Implements IDataStore, IComparable

    ''' <summary>
    ''' Header fields are kept as raw strings and written back unchanged by makeARDString.
    ''' </summary>
    Public cboInsideCheckCode, cboOutSideCode1, cboOutSideCode2, chkIgnoreOptimisation As String
    ''' <summary>
    ''' Each grid string holds entries of the form "depth|template|" separated by "\#@"; once
    ''' makeList has run, the entries are in descending depth order.
    ''' </summary>
    Public cutGridData, fillGridData As String
    ''' <summary>
    ''' makeList fills these arrays. Entries 1..n hold bands in ascending depth order, and entry 0
    ''' stays at its default, so its depth of 0 is the lower edge of band 1.
    ''' </summary>
    Public cutList(), fillList() As depthList
    ''' <summary>
    ''' The constructor and breakString set this flag; nothing in this class clears it.
    ''' </summary>
    Public hasData As Boolean

    Private _editNumber As Integer

    Public Property editIDNumber() As Integer Implements IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(value As Integer)
            _editNumber = value
        End Set
    End Property

    Private Sub setTestEnd()

    End Sub

    ''' <summary>
    ''' The input must split into at least three parts on "\G#@", and its header into at least six
    ''' parts on "|"; otherwise an IndexOutOfRangeException is raised. Header field 0 holds the fID
    ''' tag and is skipped. Val reads a non-numeric edit number as 0. makeList takes the grid fields
    ''' by reference, so cutGridData and fillGridData end up re-sorted and normalised rather than as
    ''' they arrived.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
        Dim outerParts() As String = Split(param, "\G#@")

        Dim innerParts() As String = Split(outerParts(0), "|")
        cboInsideCheckCode = innerParts(1)
        cboOutSideCode1 = innerParts(2)
        cboOutSideCode2 = innerParts(3)
        chkIgnoreOptimisation = innerParts(4)
        _editNumber = CInt(Val(innerParts(5)))

        cutGridData = outerParts(1)
        fillGridData = outerParts(2)

        makeList(cutGridData, cutList)
        makeList(fillGridData, fillList)

        hasData = True

    End Sub

    ''' <summary>
    ''' Builds a one-line label from the three codes, each after a fixed tag; the flag, the edit
    ''' number and the grids are left out.
    ''' </summary>
    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim temp As String
        temp = "Optimise Template"
        temp = temp & " (S)=" & cboInsideCheckCode & " "
        temp = temp & " (E)=" & cboOutSideCode1 & " "
        temp = temp & " (6)=" & cboOutSideCode2 & " "
        Return temp
    End Function

    ''' <summary>
    ''' Produces the text that breakString reads: fID, the three codes, the ignore flag and the edit
    ''' number, each followed by "|", then each grid string after "\G#@". The trailing "|" gives the
    ''' header a seventh, empty field, which breakString ignores.
    ''' </summary>
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        Dim temp As String
        temp = fID & "|"
        temp = temp & cboInsideCheckCode & "|"
        temp = temp & cboOutSideCode1 & "|"
        temp = temp & cboOutSideCode2 & "|"
        temp = temp & chkIgnoreOptimisation & "|"
        temp = temp & _editNumber.ToString & "|"
        temp = temp & "\G#@" & cutGridData
        temp = temp & "\G#@" & fillGridData
        Return temp
    End Function

    ''' <summary>
    ''' Encodes a check box as "1" when checked and "0" otherwise.
    ''' </summary>
    Private Function readCheckBox(ByVal chkBox As CheckBox) As String
        If chkBox.Checked Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' Any value other than "1" leaves the box unchecked.
    ''' </summary>
    Private Sub SetCheckBox(ByVal chkBox As CheckBox, ByVal value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

''' <summary>
''' A Nothing argument sorts this record first. Any other argument is cast to IDataStore, so an
''' object that does not implement it raises InvalidCastException. Because startChainage here
''' returns 0, the result depends only on the other record's start: 0 when it is also 0, and -1 when
''' it is above zero.
''' </summary>
Public Function CompareTo(ByVal obj As Object) As Integer _
    Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        Else
            Dim otherDv As IDataStore = CType(obj, IDataStore)
            If Me.startChainage < otherDv.startChainage Then
                 Return -1
            ElseIf Me.startChainage = otherDv.startChainage Then
                 Return 0
            Else
                Return 1

       End If
    End If
End Function

''' <summary>
''' The template covers no chainage range, so both ends report 0.
''' </summary>
Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
    Get
        Return 0
    End Get
End Property

Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
    Get
        Return 0
    End Get
End Property

''' <summary>
''' Record tag that makeARDString writes as the first header field.
''' </summary>
Public ReadOnly Property fID As String Implements IDataStore.fID
    Get
        Return "DatOpt"
    End Get
End Property

    Private _justAdded As Boolean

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
''' Copies only the three codes and the two grid strings. The target's cutList and fillList are
''' rebuilt from them.
''' </summary>
Public Sub DeepCopy(ByRef dObj As clsOptimiseTemplate)
    With dObj
        .cboInsideCheckCode = cboInsideCheckCode
        .cboOutSideCode1 = cboOutSideCode1
        .cboOutSideCode2 = cboOutSideCode2
        .cutGridData = cutGridData
        .fillGridData = fillGridData
        ' Rebuilding through makeList also rewrites the target's grid strings in normalised order.
        .makeList(.cutGridData, .cutList)
        .makeList(.fillGridData, .fillList)
    End With

End Sub

''' <summary>
''' The default grid entries have an empty template, which makeList skips. A new object therefore
''' starts with both lists holding only entry 0, and both grid strings are reduced to empty.
''' </summary>
Public sub New()
    setTestEnd()
    cutGridData = "1000.||\#@"
    fillGridData = "1000.||\#@"
    makeList(cutGridData, cutList)
    makeList(fillGridData, fillList)
    hasData = True
End Sub


Public Sub makeList(ByRef params As String, ByRef dataArray() As modStructFromRoads.depthList)
    ReDim dataArray(0)
    Dim n As Integer
    Dim items As String() = Split(params, "\#@")
    ' The array is sized to the item count plus one, so n, which starts at 1, fits even when every
    ' item is kept; ReDim Preserve later trims it to n.
    ReDim dataArray(UBound(items) + 1)
    Dim nStr As String()
    For i As Integer = 0 To UBound(items)
        If Trim(items(i)) <> "" Then
            nStr = Split(items(i), "|")
            Try
                If Trim(nStr(1)) <> "" Then
                    n = n + 1
                    dataArray(n).depth = Val(nStr(0))
                    dataArray(n).template = Trim(nStr(1))
                End If
            Catch ex As Exception

            End Try
        End If
    Next
    ReDim Preserve dataArray(n)
    ' Sorting starts at row 1, so the placeholder entry 0 stays in place.
    sortDepthlist(dataArray, UBound(dataArray), 1)
    params = ""
    ' Walking down from the top writes entries in descending depth; when no band was kept, params
    ' becomes empty.
    For i As Integer = UBound(dataArray) To 1 Step -1
        params = params & dataArray(i).depth.ToString() & "|" & dataArray(i).template & "|" & "\#@"
    Next

End Sub

''' <summary>
''' Shell-type sort, ascending by depth over rows minRow..MaxRow. The gap r starts at half the range
''' and halves each round. Within a round, passes repeat until one makes no swap, and each pass
''' stops at the last swap position less the gap. Equal depths are never swapped, and with fewer
''' than two rows r starts at 0, so nothing moves.
''' </summary>
Private Sub sortDepthlist(ByRef SortArray() As depthList, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
    Dim r As Integer, c As Integer, hold As Integer, limit As Integer
    Dim temp As depthList
    r = ((MaxRow - minRow) + 1) \ 2
    Do While r > 0
        limit = MaxRow - r
        Do
            hold = 0
            For c = minRow To limit Step 1
                If SortArray(c).depth > SortArray(c + r).depth Then
                    temp = SortArray(c)
                    SortArray(c) = SortArray(c + r)
                    SortArray(c + r) = temp
                    hold = c
                End If
            Next c
            limit = hold - r
        Loop While hold <> 0
        r = r \ 2
    Loop
End Sub

''' <summary>
''' The band count equals the upper bound, because entry 0 is the floor and not a band.
''' </summary>
Public Function fillCount() As Integer
    Return UBound(fillList)
End Function

Public Function cutCount() As Integer
    Return UBound(cutList)
End Function

''' <summary>
''' pos runs from 1 to fillCount. A band spans from the previous entry's depth up to its own, so
''' band 1 starts at 0. With depths 0.5 and 2, pos 2 gives low 0.5 and high 2.
''' </summary>
Public Sub fillItem(ByVal pos As Integer, ByRef template As String, ByRef depthLow As Double, ByRef depthHigh As Double)
    template = fillList(pos).template
    depthHigh = fillList(pos).depth
    depthLow = fillList(pos - 1).depth
End Sub

''' <summary>
''' Works like fillItem but reads cutList; findTemplate compares these depths against the magnitude
''' of a negative depth.
''' </summary>
Public Sub cutItem(ByVal pos As Integer, ByRef template As String, ByRef depthLow As Double, ByRef depthHigh As Double)
    template = cutList(pos).template
    depthHigh = cutList(pos).depth
    depthLow = cutList(pos - 1).depth
End Sub

''' <summary>
''' Zero and positive depths search fillList, and negative depths search cutList by magnitude. False
''' is returned only when the chosen list is empty. A match against entries jj and jj+1 gives the
''' template of entry jj+1, whose band that is. Example with depths 0.5(A), 2(B), 5(C): depth 0.2
''' gives A, depth 1 gives B and depth 3 gives C. Depth 7 matches no band and falls through to C.
''' </summary>
Public Function findTemplate(ByVal depth As Double, ByRef template As String) As Boolean

    Dim toll As Double

    findTemplate = False
    If depth >= 0 Then
        If UBound(fillList) = 0 Then
            Return False
        End If
        ' Each adjacent pair is passed lower depth first, since the list is ascending.
        For jj As Integer = 0 To UBound(fillList) - 1
            toll = 0.0002
            If inBetweenWithTolerance(depth, fillList(jj).depth, fillList(jj + 1).depth, toll) Then
                template = fillList(jj + 1).template
                Return True
            End If
        Next
        template = fillList(UBound(fillList)).template
        findTemplate = True
        Exit Function
    Else
        If UBound(cutList) = 0 Then
            Return False
        End If
        depth = Math.Abs(depth)
        For jj As Integer = 0 To UBound(cutList) - 1
            toll = 0.0002
            If inBetweenWithTolerance(depth, cutList(jj).depth, cutList(jj + 1).depth, toll) Then
                template = cutList(jj + 1).template
                Return True
            End If

        Next

        template = cutList(UBound(cutList)).template
        findTemplate = True
    End If
End Function

''' <summary>
''' Looks for a band whose template matches, ignoring case, and whose range holds the actual depth
''' within 0.001. templateOK becomes True once any band has the template, even if no range fits, and
''' the search continues through later bands with the same template. A depth of exactly 0 is checked
''' against fill first and then against cut. The result is True only when a matching band contains
''' the depth.
''' </summary>
Public Function checkDepthForTemplate(ByVal template As String, ByVal actualDepth As Double, ByRef templateOK As Boolean, ByVal depthOK As Boolean) As Boolean
    Dim lowDepth As Double
    Dim highDepth As Double

    templateOK = False
    depthOK = False

    If actualDepth >= 0 Then
        For jj As Integer = 1 To UBound(fillList)
            If UCase(fillList(jj).template) = template.ToUpper() Then
                templateOK = True
                lowDepth = fillList(jj - 1).depth
                highDepth = fillList(jj).depth
                If inBetweenWithTolerance(actualDepth, lowDepth, highDepth, 0.001) Then
                    depthOK = True
                    Return True
                End If
            End If
        Next
    End If

    If actualDepth <= 0 Then
        For jj As Integer = 1 To UBound(cutList)
            If UCase(cutList(jj).template) = template.ToUpper() Then
                templateOK = True
                lowDepth = cutList(jj - 1).depth
                highDepth = cutList(jj).depth
                ' Cut bands are compared with the magnitude of the negative depth.
                If inBetweenWithTolerance(Math.Abs(actualDepth), lowDepth, highDepth, 0.001) Then
                    depthOK = True
                    Return True
                End If
            End If
        Next
    End If

    Return False


End Function

Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages


End Sub

Public Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements IDataStore.alignmentInUse


End Function

Public Function surfaceNameInUse(ByVal surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse


End Function

Public Function chainagesInRange(ByVal startCh As Double, ByVal endCh As Double) As Boolean Implements IDataStore.chainagesInRange


End Function

Public Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel


End Sub

Public Sub readFromPanel(ByVal aPanel As IEditor2) Implements IDataStore.readFromPanel


End Sub

Public Function make3dString() As List(Of String) Implements IDataStore.make3dString


End Function

''' <summary>
''' Returns an empty list rather than Nothing; roadsUsed and surfacesUsed do the same.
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

Public Sub readFromForm(ByVal form As System.Windows.Forms.Form) Implements IDataStore.readFromForm


End Sub

Public Sub writeToForm(ByVal form As System.Windows.Forms.Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm


End Sub

End Class
