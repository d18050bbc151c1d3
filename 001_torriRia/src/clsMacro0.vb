''' <summary>
''' Groups macro entries for display in a grid through the iMacroManager interface. clsMacroCollect0
''' is a composite: it stores child managers in the order they are added and passes writeToFlex down
''' to each one, sharing the ByRef row counter so each child can advance it for the next.
''' clsMacroCollect1 builds three fixed groups in its constructor and writes them in that order,
''' starting the counter at zero and passing each group's own heading and visible flag. clsMacro0
''' meets the interface with empty members, so writing it adds nothing.
''' </summary>
Public Class clsMacro0
    Implements RoadsDrainsCommunicator.iMacroManager
    Sub writeToFlex(flex As DataGridView, ByRef rowCounter As Integer, heading As String, visible As Boolean) Implements RoadsDrainsCommunicator.iMacroManager.writeToFlex

    End Sub
    Sub addEntry(newData As RoadsDrainsCommunicator.iMacroManager) Implements RoadsDrainsCommunicator.iMacroManager.addEntry

    End Sub
    Property rowNumber As Integer Implements RoadsDrainsCommunicator.iMacroManager.rowNumber
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property


End Class
Public Class clsMacroCollect0
    Implements RoadsDrainsCommunicator.iMacroManager
    Public listName As String
    Public heading As String
    Public visible As Boolean
    ''' <summary>
    ''' Children may be any iMacroManager, including other collections.
    ''' </summary>
    Private commandList As New List(Of RoadsDrainsCommunicator.iMacroManager)
    Public Sub addEntry(newData As RoadsDrainsCommunicator.iMacroManager) Implements RoadsDrainsCommunicator.iMacroManager.addEntry
        commandList.Add(newData)
    End Sub

    ''' <summary>
    ''' The heading and visible values passed in go to every child unchanged, and rowCounter is
    ''' shared by reference across the children.
    ''' </summary>
    Sub writeToFlex(flex As DataGridView, ByRef rowCounter As Integer, heading As String, visible As Boolean) Implements RoadsDrainsCommunicator.iMacroManager.writeToFlex
        For Each aitem In commandList
            aitem.writeToFlex(flex, rowCounter, heading, visible)
        Next
    End Sub
    Property rowNumber As Integer Implements RoadsDrainsCommunicator.iMacroManager.rowNumber
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

End Class
Public Class clsMacroCollect1
    Private totalList As New List(Of clsMacroCollect0)
    ''' <summary>
    ''' Groups are kept in the order added, which is also their order in the grid; visible is left
    ''' False for all three.
    ''' </summary>
    Public Sub New()
        Dim aMacroCollect As New clsMacroCollect0
        aMacroCollect.listName = "PLOTXSECT"
        aMacroCollect.heading = "Section Plotting"
        totalList.Add(aMacroCollect)
        aMacroCollect = New clsMacroCollect0
        aMacroCollect.listName = "PLOTPROFILE"
        aMacroCollect.heading = "Profile Plotting"
        totalList.Add(aMacroCollect)
        aMacroCollect = New clsMacroCollect0
        aMacroCollect.listName = "DRIVEWAYS"
        aMacroCollect.heading = "Driveway Calculations"
        totalList.Add(aMacroCollect)
    End Sub

    ''' <summary>
    ''' The counter starts at 0 on each call and carries across all groups, so each group continues
    ''' after the rows of the groups before it.
    ''' </summary>
    Public Sub addToFlex(flex As DataGridView)
        Dim rowCounter As Integer = 0
        For Each aitem In totalList
            aitem.writeToFlex(flex, rowCounter, aitem.heading, aitem.visible)
        Next

    End Sub
    Public Sub addItem()

    End Sub
    Public Sub readData()

    End Sub
    Public Sub writeData()

    End Sub
    Public Sub computeAll()

    End Sub
    Public Sub computeSelected()

    End Sub
    Public Sub computeRange()

    End Sub
    Public Sub updateName()

    End Sub

End Class
