' Holds one free-text comment as a data-store record with the fixed id "Dat54". It is saved as the
' id and the text joined by a pipe, read back by breakString, and shown and edited through a
' clsEd2Tab56 panel. Its start and end chainages are always 0, and it reports no alignments, roads
' or surfaces. The remaining interface members are empty.
Option Compare Text


Public Class clsVaryComment54
    Implements RoadsDrainsCommunicator.IDataStore, IComparable

    ''' <summary>
    ''' The comment text, set to empty by the constructor.
    ''' </summary>
    Public txt054Comment01 As String

    Private _justAdded As Boolean
    Private _IdNumber As Integer

    Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements RoadsDrainsCommunicator.IDataStore.adjustChainages

    End Sub

    Public Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements RoadsDrainsCommunicator.IDataStore.alignmentInUse

    End Function

    ''' <summary>
    ''' Takes the text after the first pipe, so "Dat54|check levels" gives "check levels". Split
    ''' cuts at every pipe, so any text after a second pipe is not kept. When there is no pipe, On
    ''' Error Resume Next leaves the previous comment in place.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
        Dim allData() As String

        allData = Split(param, "|")
        On Error Resume Next
        Me.txt054Comment01 = allData(1)

    End Sub

    Public Property editIDNumber() As Integer Implements RoadsDrainsCommunicator.IDataStore.editIDNumber
        Get
            Return _IdNumber
        End Get
        Set(ByVal value As Integer)
            _IdNumber = value
        End Set
    End Property

    Public ReadOnly Property endChainage() As Double Implements RoadsDrainsCommunicator.IDataStore.endChainage
        Get
            Return 0.0
        End Get
    End Property

    Public ReadOnly Property fID() As String Implements RoadsDrainsCommunicator.IDataStore.fID
        Get
            Return "Dat54"
        End Get
    End Property

    Public Property justAdded() As Boolean Implements RoadsDrainsCommunicator.IDataStore.justAdded
        Get
            Return _justAdded
        End Get
        Set(ByVal value As Boolean)
            _justAdded = value
        End Set
    End Property

    ''' <summary>
    ''' Produces the string that breakString reads: "Dat54|" followed by the comment.
    ''' </summary>
    Public Function makeARDString() As String Implements RoadsDrainsCommunicator.IDataStore.makeARDString
        Dim theString As String

        theString = Me.fID
        theString = theString & "|" & Me.txt054Comment01
        Return theString
    End Function

    ''' <summary>
    ''' Display line for lists: an asterisk, the word Comment, then the text.
    ''' </summary>
    Public Function makeFormString() As String Implements RoadsDrainsCommunicator.IDataStore.makeFormString
        Return "*  Comment " & Me.txt054Comment01
    End Function

    Public Sub readFromForm(ByVal form As System.Windows.Forms.Form) Implements RoadsDrainsCommunicator.IDataStore.readFromForm

    End Sub

    ''' <summary>
    ''' Copies the comment into the panel; the ByRef change range is left as the caller passed it.
    ''' </summary>
    Public Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements RoadsDrainsCommunicator.IDataStore.writePanel
        Dim thePanel As clsEd2Tab56
        thePanel = CType(aPanel, clsEd2Tab56)
        thePanel.txt054Comment01.Text = Me.txt054Comment01
    End Sub

    ''' <summary>
    ''' Takes the comment from the panel's text box unchanged.
    ''' </summary>
    Public Sub readFromPanel(ByVal aPanel As IEditor2) Implements RoadsDrainsCommunicator.IDataStore.readFromPanel
        Dim thePanel As clsEd2Tab56
        thePanel = CType(aPanel, clsEd2Tab56)

        Me.txt054Comment01 = thePanel.txt054Comment01.Text
    End Sub

    Public Sub showRangeInDrawing() Implements RoadsDrainsCommunicator.IDataStore.showRangeInDrawing

    End Sub

    ''' <summary>
    ''' A comment covers no chainage, so both bounds report 0.
    ''' </summary>
    Public ReadOnly Property startChainage() As Double Implements RoadsDrainsCommunicator.IDataStore.startChainage
        Get
            Return 0.0
        End Get
    End Property

    Public Function surfaceNameInUse(ByVal surfaceName As String) As Boolean Implements RoadsDrainsCommunicator.IDataStore.surfaceNameInUse

    End Function

    Public Sub writeToForm(ByVal form As System.Windows.Forms.Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements RoadsDrainsCommunicator.IDataStore.writeToForm

    End Sub

    Public Sub New()
        Me.txt054Comment01 = ""
    End Sub

    ''' <summary>
    ''' Every object other than Nothing compares equal, so sorting gives these records no order
    ''' among themselves.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1

        Return 0

    End Function

    ''' <summary>
    ''' Copies only the comment text into dObj.
    ''' </summary>
    Public Sub DeepCopy(ByRef dObj As clsVaryComment54)

        With dObj
            .txt054Comment01 = Me.txt054Comment01
        End With
    End Sub

    Public Function chainagesInRange(ByVal startCh As Double, ByVal endCh As Double) As Boolean Implements RoadsDrainsCommunicator.IDataStore.chainagesInRange

    End Function

    Public Function make3dString() As System.Collections.Generic.List(Of String) Implements RoadsDrainsCommunicator.IDataStore.make3dString

    End Function

    ''' <summary>
    ''' No alignments, roads or surfaces are referenced; each of these returns a new empty list.
    ''' </summary>
    Public Function alignmentsUsed() As System.Collections.Generic.List(Of String) Implements RoadsDrainsCommunicator.IDataStore.alignmentsUsed
        Return New List(Of String)
    End Function

    Public Function roadsUsed() As System.Collections.Generic.List(Of String) Implements RoadsDrainsCommunicator.IDataStore.roadsUsed
        Return New List(Of String)
    End Function

    Public Function surfacesUsed() As System.Collections.Generic.List(Of String) Implements RoadsDrainsCommunicator.IDataStore.surfacesUsed
        Return New List(Of String)
    End Function

End Class
