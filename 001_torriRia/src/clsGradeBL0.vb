Option Compare Text
Imports System.Windows.Forms
''' <summary>
''' A fixed breakline, both ends given by chainage and offset on the alignment, saved as
''' fID|chain1|offset1|chain2|offset2|ignore. It sits beside the fixed/float entry
''' (clsGradeBLFixFloat), whose far end floats, and the floating one (clsSpotHeights01). ignore
''' holds "1" when the line is marked IGNORE. Only serialisation and the form text are implemented.
''' </summary>
Public Class clsGradeBL0
    Implements IDataStore

    Public chain1 As Double
    Public offset1 As Double
    Public chain2 As Double
    Public offset2 As Double
    ''' <summary>
    ''' Only "1" adds IGNORE to the form text; any other value, including Nothing, shows no flag.
    ''' </summary>
    Public ignore As String

    ''' <summary>
    ''' The fID goes first, so the saved values start at index 1 and breakString skips aVar(0).
    ''' </summary>
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        Return fID & "|" & chain1.ToString & "|" & offset1.ToString & "|" & chain2.ToString & "|" & offset2.ToString & "|" & ignore
    End Function

    Public Sub breakString(data As String) Implements IDataStore.breakString
        Dim aVar() As String = Split(data, "|")
        ' A failing line is skipped and the next one still runs. For example, "GradeChBL|10|2"
        ' sets chain1 to 10 and offset1 to 2, while chain2, offset2 and ignore keep their values.
        On Error Resume Next
        ' Val reads the leading number and stops at the first character it cannot use, so "12.5m"
        ' gives 12.5 and "" gives 0.
        chain1 = Val(aVar(1))
        offset1 = Val(aVar(2))
        chain2 = Val(aVar(3))
        offset2 = Val(aVar(4))
        ignore = aVar(5)
    End Sub

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            Return "GradeChBL"
        End Get
    End Property

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        ' Each of the four values is formatted by fPbFormat and trimmed, in end-one-then-end-two
        ' order.
        Dim retval As String = "Breakline " & Trim(myUtility.fPbFormat(chain1, 10, 3)) & " " & Trim(myUtility.fPbFormat(offset1, 10, 3)) &
            " " & Trim(myUtility.fPbFormat(chain2, 10, 3)) & " " & Trim(myUtility.fPbFormat(offset2, 10, 3))
        If ignore = "1" Then retval = retval & "  IGNORE"
        Return retval
    End Function

    ''' <summary>
    ''' From here on the members have empty bodies. The Subs do nothing, and the Functions and
    ''' ReadOnly properties return their type's default: False, 0 or Nothing.
    ''' </summary>
    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages
    End Sub
    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse
    End Function
    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange
    End Function
    ''' <summary>
    ''' editIDNumber and justAdded are plain auto-properties that hold whatever a caller sets.
    ''' </summary>
    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get
        End Get
    End Property
    Public Property justAdded As Boolean Implements IDataStore.justAdded
    Public Sub readFromForm(form As Form) Implements IDataStore.readFromForm
    End Sub
    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
    End Sub
    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get
        End Get
    End Property
    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse
    End Function
    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm
    End Sub
    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel
    End Sub
    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel
    End Sub
    ''' <summary>
    ''' make3dString returns Nothing rather than an empty list, as do the three "used" lists below.
    ''' </summary>
    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString
    End Function
    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed
    End Function
    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed
    End Function
    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed
    End Function
End Class
