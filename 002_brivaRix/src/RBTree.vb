''' <summary>
''' A tree node. Data can hold several payloads in a single node.
''' </summary>
Public Class clsLeaf
    Public ReadOnly IDNumber As Integer
    Public ChildLeft As clsLeaf
    Public ChildRight As clsLeaf
    Public Parent As clsLeaf
    Public Colour As EColour
    Public Data As ArrayList

    Public Sub New(ByVal ID As Integer)

        Data = New ArrayList
        IDNumber = ID

    End Sub

    ''' <summary>
    ''' The Data list is cleared without calling Dispose on its entries, and any use of Data
    ''' afterwards throws.
    ''' </summary>
    Public Sub Dispose()

        'dispose of the data if stored as an object on the heap
        'clear any references to objects not on the heap

        ChildLeft = Nothing
        ChildRight = Nothing
        Parent = Nothing
        Data.Clear()
        Data = Nothing

    End Sub

End Class

''' <summary>
''' IsEqualTo returns True for equal data. Otherwise AmGreaterThan gives the order between the two
''' leaves.
''' </summary>
Public MustInherit Class clsLeafData

    Public MustOverride Function IsEqualTo(ByVal OtherLeaf As clsLeafData, ByRef AmGreaterThan As Boolean) As Boolean
    Public MustOverride Function DebugDumpText() As String
    Public MustOverride Sub Dispose()
    Public MustOverride Function DataExists() As Boolean

End Class
