' Holds the cross-section viewer's display settings as one record of a shared data store and
' converts them to and from a single separator-delimited string. makeARDString writes the fixed ID
' "XsectViewer" followed by the settings in a fixed order. breakString reads them back by
' position, starting at index 1 to skip that ID. Checkbox-style settings are kept as "1"/"0"
' strings. The chainage, alignment, surface and panel members of the store interface return zero,
' empty lists or defaults, or do nothing.
Option Compare Text
Public Class clsXsctViewSettings
    Implements IDataStore
    Implements IComparable

    Public chkLevels As String
    Public chkOffsets As String
    Public chkPercenXFall As String
    Public chkDepth As String
    Public chkLockView As String
    Public txtDEndPadding As Double
    Public chkShowCode As String
    Public chkShowPipes As String
    Public chkSubGradeDetails As String
    Public optOffsetDisplay As Integer

    Public cboByCode As String
    Public txtdfixedOffset As Double

    Public txtdSwitchPercen As Double
    Public hasData As Boolean

    Private _editNumber As Integer
    Public Property editIDNumber() As Integer Implements IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(ByVal value As Integer)
            _editNumber = value
        End Set
    End Property
    Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
        ' Index 0 is the ID written by makeARDString. Indexes 1 to 8 must exist or parsing stops
        ' with an error.
        Dim vals() As String = Split(param, zdat.cSep)
        'data
        '0 ID
        chkLevels = vals(1)
        chkOffsets = vals(2)
        chkPercenXFall = vals(3)
        chkDepth = vals(4)
        chkLockView = vals(5)
        txtDEndPadding = Val(vals(6)) ' readDlineno
        chkShowCode = vals(7)
        chkShowPipes = vals(8)
        ' From here on, a failing statement is skipped and its field keeps its previous value, so
        ' a string with only nine fields still loads.
        On Error Resume Next
        _editNumber = Val(vals(9))
        optOffsetDisplay = Val(vals(10)) 'optOffsetDisplay
        ' A missing or zero offset display option becomes 4.
        If optOffsetDisplay < 1 Then optOffsetDisplay = 4
        cboByCode = vals(11) 'cboByCode
        txtdfixedOffset = Val(vals(12)) 'txtdfixedOffset
        chkSubGradeDetails = vals(13) ' chkSubGradeDetails

        txtdSwitchPercen = myUVal(vals(14)) 'txtdSwitchPercen


        ' The sign is dropped. A value at or below 0.0001 becomes 10; on a new instance a missing
        ' field also does, since it stays 0.
        txtdSwitchPercen = Math.Abs(txtdSwitchPercen)
        If txtdSwitchPercen <= 0.0001 Then
            txtdSwitchPercen = 10 '% fo Xfall
        End If

        ' Reached whenever the first nine fields parse, since later errors are skipped.
        hasData = True
    End Sub
    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim stringIn As String = "Xsect Viewer"
        ' Only end padding is summarised, so 2.5 gives "Xsect Viewer (6)=2.5 ".
        stringIn = stringIn & " " & "(6)" & "=" & Format(txtDEndPadding, "#########0.###") & " "
        Return stringIn
    End Function
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        'stores data for an XsectData entry in the ard_dat moudule
        'data order
        '0 ID

        Dim stringIn As String = fID & zdat.cSep
        ' Field order must match breakString's indexes. A new field has to be appended at the end
        ' and read at the next index.
        stringIn = stringIn & chkLevels & zdat.cSep
        stringIn = stringIn & chkOffsets & zdat.cSep
        stringIn = stringIn & chkPercenXFall & zdat.cSep
        stringIn = stringIn & chkDepth & zdat.cSep
        stringIn = stringIn & chkLockView & zdat.cSep
        ' The invariant culture writes a dot as the decimal point, which Val reads back whatever
        ' the locale.
        stringIn = stringIn & Trim(txtDEndPadding.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        stringIn = stringIn & chkShowCode & zdat.cSep
        stringIn = stringIn & chkShowPipes & zdat.cSep
        stringIn = stringIn & _editNumber.ToString & zdat.cSep
        stringIn = stringIn & optOffsetDisplay.ToString & zdat.cSep
        stringIn = stringIn & cboByCode & zdat.cSep
        stringIn = stringIn & txtdfixedOffset.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        stringIn = stringIn & chkSubGradeDetails & zdat.cSep
        ' G17 keeps round-trip precision for the myUVal read in breakString.
        stringIn = stringIn & txtdSwitchPercen.ToString("G17") & zdat.cSep
        Return stringIn
    End Function
    Private Function readCheckBox(ByVal chkBox As CheckBox) As String
        If chkBox.Checked Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Any value other than "1", including empty, clears the box.
    ''' </summary>
    Private Sub SetCheckBox(ByVal chkBox As CheckBox, ByVal value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Nothing sorts first. Otherwise this record's start chainage of 0 is compared with the
    ''' other's, and obj must implement IDataStore for the cast.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim lineData As IDataStore = obj
        If startChainage < lineData.startChainage Then
            Return -1
        ElseIf startChainage = lineData.startChainage Then
            Return 0
        Else
            Return 1
        End If
    End Function

    Public ReadOnly Property startChainage() As Double Implements IDataStore.startChainage
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property endChainage() As Double Implements IDataStore.endChainage
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property fID() As String Implements IDataStore.fID
        Get
            Return "XsectViewer"
        End Get
    End Property

    Public Property justAdded() As Boolean Implements IDataStore.justAdded
        Get
            Return _justAdded
        End Get
        Set(ByVal Value As Boolean)
            _justAdded = Value
        End Set
    End Property
    Private _justAdded As Boolean
    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
        'these settings don't show their range

    End Sub
    ''' <summary>
    ''' True when code, levels, offsets or depth is "1". Percent crossfall and pipes do not require
    ''' text.
    ''' </summary>
    Public Function textRequired() As Boolean
        If chkShowCode = "1" Then Return True
        If chkLevels = "1" Then Return True
        If chkOffsets = "1" Then Return True
        If chkDepth = "1" Then Return True
        Return False
    End Function
    Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages
    End Sub
    ''' <summary>
    ''' An empty function body returns the type default: False for these Boolean checks and Nothing
    ''' from make3dString.
    ''' </summary>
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
    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed
        ' These return empty lists rather than Nothing, so callers can iterate them without a null
        ' check.
        Return New List(Of String)
    End Function
    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed
        Return New List(Of String)
    End Function
    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed
        Return New List(Of String)
    End Function

    Public Sub readFromForm(ByVal form As Form) Implements IDataStore.readFromForm

    End Sub
    Public Sub writeToForm(ByVal form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub
End Class
