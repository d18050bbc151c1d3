' Stores one chainage-range entry with inside and outside adjust codes, two codes, an optional
' alignment, start and end grade adjustments and two create-chainage flags, and implements
' IDataStore for it. makeARDString writes the fID followed by twelve fields, each ended by
' zdat.cSep, and breakString reads them back by the same positions, so the two must change
' together. Sorting goes through CompareTo on start chainage. adjustChainages and rename keep the
' range and the alignment name in step when an alignment is remapped or renamed.
Option Compare Text

Imports BrxMgd

Public Class clsVar057LIB
    Implements IDataStore

    Implements IComparable
    Implements IRename
    Public txtD057StartChainage_x1 As Double 'reserved variable =start chainage
    Public txtD057EndChainage_x2 As Double 'reserved variable =end chainage
    Public cbo057AdjustCodeInside As String 'reserved variable = adjust points inside of thes chainage ranges
    Public cbo057Code1 As String 'reserved variable = first code
    Public cbo057Code2 As String 'reserved variable = second code
    Public cbo057OptionalAlign As String 'reserved variable = optional alignment
    Public txtd057StartGradeAdjust As Double 'reserved variable =grade % at start chainage
    Public txtd057EndGradeAdjust As Double 'reserved variable = grade at end chainage
    Public chk057CreateChainageatStart_x5 As String 'reserved variable = create chainage at start
    Public chk057CreateChainageatEnd_x6 As String 'reserved variable = create chainage at end
    ''' <summary>
    ''' Written as field 11 by makeARDString, read back by breakString, and exposed through
    ''' editIDNumber.
    ''' </summary>
    Public _editNumber As Int32  'not readable by all panels
    Public cbo057AdjustCodeOutside As String 'reserved variable = adjust points outside code
    ''' <summary>
    ''' slopeChange and alignOffset are not part of the ARD string, so they are lost when an entry
    ''' is saved and reloaded through makeARDString and breakString.
    ''' </summary>
    Public slopeChange As Double
    Public alignOffset As Double

    Private hasData As Boolean
    ''' <summary>
    ''' Backing field for justAdded; it is not stored in the ARD string.
    ''' </summary>
    Private _justAdded As Boolean

    ''' <summary>
    ''' Matches the old name ignoring case and outer spaces; the new name is stored as given,
    ''' untrimmed.
    ''' </summary>
    Public Sub rename(ByVal oldName As String, ByVal newName As String) Implements IRename.rename
        If Trim(UCase(oldName)) = Trim(UCase(cbo057OptionalAlign)) Then cbo057OptionalAlign = newName
    End Sub

    ''' <summary>
    ''' ipVar(0) holds the fID and is skipped. On Error Resume Next skips any assignment whose index
    ''' is missing, so a shorter record leaves the later fields at their current values; Val turns
    ''' non-numeric text into 0.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
        Dim ipVar() As String = Split(param, zdat.cSep)
        On Error Resume Next
        txtD057StartChainage_x1 = Val(ipVar(1))
        txtD057EndChainage_x2 = Val(ipVar(2))
        cbo057AdjustCodeInside = ipVar(3)
        cbo057Code1 = ipVar(4)
        cbo057Code2 = ipVar(5)
        cbo057OptionalAlign = ipVar(6)
        txtd057StartGradeAdjust = Val(ipVar(7))
        txtd057EndGradeAdjust = Val(ipVar(8))
        chk057CreateChainageatStart_x5 = ipVar(9)
        chk057CreateChainageatEnd_x6 = ipVar(10)
        _editNumber = Val(ipVar(11))
        cbo057AdjustCodeOutside = ipVar(12)
        hasData = True
    End Sub

    ''' <summary>
    ''' Builds a one-line display summary of fields 1 to 8, with numbers shown to at most three
    ''' decimals; the create-chainage flags, edit number and outside code are left out.
    ''' </summary>
    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim aStr As String

        aStr = "Keep Slopes"
        aStr = aStr & " " & "(1)=" & Format$(txtD057StartChainage_x1, "#########0.###") & " "
        aStr = aStr & " " & "(2)=" & Format$(txtD057EndChainage_x2, "#########0.###") & " "
        aStr = aStr & " " & "(3)=" & cbo057AdjustCodeInside & " "
        aStr = aStr & " " & "(4)=" & cbo057Code1 & " "
        aStr = aStr & " " & "(5)=" & cbo057Code2 & " "
        aStr = aStr & " " & "(6)=" & myalign.guidstuffCH(cbo057OptionalAlign, GUIDSTuff.output) & " "
        aStr = aStr & " " & "(7)=" & Format$(txtd057StartGradeAdjust, "#########0.###") & " "
        aStr = aStr & " " & "(8)=" & Format$(txtd057EndGradeAdjust, "#########0.###") & " "

        makeFormString = aStr
    End Function
    ''' <summary>
    ''' For example, a start of 12.3456 is written as 12.346. Every field, the last included, is
    ''' followed by zdat.cSep, so splitting the result gives a trailing empty element that
    ''' breakString never reads.
    ''' </summary>
    Public Function makeARDString() As String Implements IDataStore.makeARDString

        Dim aStr As String = Me.fID & zdat.cSep
        aStr = aStr & Trim$(Format$(txtD057StartChainage_x1, "#######0.###")) & zdat.cSep
        aStr = aStr & Trim$(Format$(txtD057EndChainage_x2, "#######0.###")) & zdat.cSep
        aStr = aStr & cbo057AdjustCodeInside & zdat.cSep
        aStr = aStr & cbo057Code1 & zdat.cSep
        aStr = aStr & cbo057Code2 & zdat.cSep
        aStr = aStr & Me.cbo057OptionalAlign & zdat.cSep
        aStr = aStr & Trim$(Format$(txtd057StartGradeAdjust, "#######0.###")) & zdat.cSep
        aStr = aStr & Trim$(Format$(txtd057EndGradeAdjust, "#######0.###")) & zdat.cSep
        aStr = aStr & chk057CreateChainageatStart_x5 & zdat.cSep
        aStr = aStr & chk057CreateChainageatEnd_x6 & zdat.cSep
        aStr = aStr & _editNumber.ToString & zdat.cSep
        aStr = aStr & cbo057AdjustCodeOutside & zdat.cSep
        Return aStr
    End Function
    Public Sub writeToForm(ByVal aForm As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub
    Public Sub readFromForm(ByVal aForm As Form) Implements IDataStore.readFromForm

    End Sub
    Private Function readCheckBox(ByVal chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    Private Sub SetCheckBox(ByVal chkBox As CheckBox, ByVal value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Orders entries by start chainage only: 100 against 250 gives -1, and equal starts give 0.
    ''' Nothing sorts after this item, and an object that is not an IDataStore makes CType throw.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Int32 Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1

        Dim opts2 As IDataStore = CType(obj, IDataStore)

        If startChainage < opts2.startChainage Then
            Return -1
        Else
            If startChainage = opts2.startChainage Then
                Return 0
            Else
                Return 1
            End If
        End If


    End Function
    Public ReadOnly Property startChainage() As Double Implements IDataStore.startChainage
        Get
            startChainage = txtD057StartChainage_x1
        End Get
    End Property

    Public ReadOnly Property endChainage() As Double Implements IDataStore.endChainage
        Get
            endChainage = txtD057EndChainage_x2
        End Get
    End Property

    ''' <summary>
    ''' Record tag written as the first field of the ARD string.
    ''' </summary>
    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            fID = "Var057"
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

    Public Sub DeepCopy(ByRef dObj As Object)

    End Sub

    ''' <summary>
    ''' Passes both ends to newAlign.fixUpDesignChainage against oldAlign, then swaps them if needed
    ''' so the start never exceeds the end; for example, 900 and 100 become 100 and 900.
    ''' </summary>
    Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages
        newAlign.fixUpDesignChainage(oldAlign, txtD057StartChainage_x1, reversing)
        newAlign.fixUpDesignChainage(oldAlign, txtD057EndChainage_x2, reversing)
        If txtD057StartChainage_x1 > txtD057EndChainage_x2 Then swapDouble(txtD057StartChainage_x1, txtD057EndChainage_x2)

    End Sub

    ''' <summary>
    ''' Compares with the optional alignment ignoring case; a Nothing alignment or a mismatch
    ''' returns the default False.
    ''' </summary>
    Public Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements IDataStore.alignmentInUse
        If cbo057OptionalAlign IsNot Nothing AndAlso cbo057OptionalAlign.ToUpper = alignmentName.ToUpper Then Return True
    End Function

    ''' <summary>
    ''' Delegates to overLap with the stored start and end against the given range.
    ''' </summary>
    Public Function chainagesInRange(ByVal startCh As Double, ByVal endCh As Double) As Boolean Implements IDataStore.chainagesInRange
        Return overLap(txtD057StartChainage_x1, txtD057EndChainage_x2, startCh, endCh)
    End Function

    Public Property editIDNumber() As Integer Implements IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(value As Integer)
            _editNumber = value
        End Set
    End Property

    Public Function surfaceNameInUse(ByVal surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function

    Public Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel

    End Sub

    Public Sub readFromPanel(ByVal aPanel As IEditor2) Implements IDataStore.readFromPanel

    End Sub

    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString

    End Function
    ''' <summary>
    ''' Always returns a one-element list holding the optional alignment name, even when that name
    ''' is empty or Nothing.
    ''' </summary>
    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed
        Dim alignments As New List(Of String)
        alignments.Add(cbo057OptionalAlign)
        Return alignments
    End Function

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed
    End Function

    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed
    End Function
    Public Sub New()

    End Sub

End Class
