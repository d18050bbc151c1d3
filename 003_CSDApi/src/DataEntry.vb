''' <summary>
''' Holds an ID, a start and end chainage, a string name, a list of property names and a data kind
''' as one process-wide set of values, since every field and property is Shared. Any instance sees
''' the same values, and each assignment replaces them for all callers.
''' </summary>
<Serializable()> Public Class DataEntry
    Private Shared _ID As Integer
    Public Shared Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    Private Shared _startChainage As Double
    Public Shared Property StartChainage() As Double
        Get
            Return _startChainage
        End Get
        Set(ByVal value As Double)
            _startChainage = value
        End Set
    End Property
    Private Shared _endChainage As Double
    Public Shared Property EndChainage() As Double
        Get
            Return _endChainage
        End Get
        Set(ByVal value As Double)
            _endChainage = value
        End Set
    End Property
    Private Shared _stringName As String
    Public Shared Property StringName() As String
        Get
            Return _stringName
        End Get
        Set(ByVal value As String)
            _stringName = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until assigned, and the getter returns the stored list itself, so a caller's
    ''' edits change the shared contents.
    ''' </summary>
    Private Shared _propertyList As List(Of String)
    Public Shared Property PropertyList() As List(Of String)
        Get
            Return _propertyList
        End Get
        Set(ByVal value As List(Of String))
            _propertyList = value
        End Set
    End Property

    Private Shared _DataType As DataType
    Public Shared Property DataType() As DataType
        Get
            Return _DataType
        End Get
        Set(ByVal Value As DataType)
            _DataType = Value
        End Set
    End Property
End Class

''' <summary>
''' With no explicit values, designData is 0, which DataType also holds before any assignment.
''' </summary>
Public Enum DataType
    designData
    autoProfile
End Enum
