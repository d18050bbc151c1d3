''' <summary>
''' Holds one edit instruction tied to an alignment: its name, a chainage range from start to end, a
''' trimType choice, an optional list of codes and an optional source alignment. Every value sits
''' behind a plain read/write property with no checks, so reversed or equal chainages and an empty
''' code list are accepted as given.
''' </summary>
Public Class BELVETECModelEdit
    Private _alignmentName As String
    Private _startChainage As Double
    Private _endChainage As Double
    Private _type As trimType
    ''' <summary>
    ''' Starts as an empty list, so Codes is not Nothing after the first constructor. The second
    ''' constructor replaces it with the caller's own list object.
    ''' </summary>
    Private _codes As New List(Of String)
    ''' <summary>
    ''' Set only through FromAlignment. Neither constructor fills it, so it stays Nothing until a
    ''' caller assigns it.
    ''' </summary>
    Private _fromAlignment As String

    Enum trimType
        removeAll
        clOnly
        allRight
        allLeft
        clEBOnly
        removeRightFromEB
        removeLeftFromEB
        removeCL
        useCodesList
    End Enum
    ''' <summary>
    ''' The parameters share the private field names and shadow them here, so the right-hand sides
    ''' are the arguments, and each value is stored through its property.
    ''' </summary>
    Public Sub New(ByVal _alignmentName As String, ByVal _startChainage As Double, ByVal _endChainage As Double, ByVal _type As trimType)
        Me.AlignmentName = _alignmentName
        Me.StartChainage = _startChainage
        Me.EndChainage = _endChainage
        Me.Type = _type
    End Sub

    Public Sub New(ByVal _alignmentName As String, ByVal _startChainage As Double, ByVal _endChainage As Double, ByVal _type As trimType, ByVal _codeList As List(Of String))
        Me.AlignmentName = _alignmentName
        Me.StartChainage = _startChainage
        Me.EndChainage = _endChainage
        Me.Type = _type
        Me.Codes = _codeList
    End Sub


    Public Property StartChainage As Double
        Get
            Return _startChainage
        End Get
        Set(ByVal value As Double)
            _startChainage = value
        End Set
    End Property

    Public Property EndChainage As Double
        Get
            Return _endChainage
        End Get
        Set(ByVal value As Double)
            _endChainage = value
        End Set
    End Property

    Public Property Type As trimType
        Get
            Return _type
        End Get
        Set(ByVal value As trimType)
            _type = value
        End Set
    End Property

    Public Property AlignmentName As String
        Get
            Return _alignmentName
        End Get
        Set(ByVal value As String)
            _alignmentName = value
        End Set
    End Property

    Public Property Codes As List(Of String)
        Get
            Return _codes
        End Get
        Set(ByVal value As List(Of String))
            _codes = value
        End Set
    End Property

    Public Property FromAlignment As String
        Get
            Return _fromAlignment
        End Get
        Set(ByVal value As String)
            _fromAlignment = value
        End Set
    End Property

End Class
