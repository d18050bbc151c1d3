''' <summary>
''' Groups the state of one profile edit: the road and layout, the entities found or moved, the
''' flip, reset and coordinate flags, and the plotting inputs. Only editxd is created along with the
''' object, and every other object field starts as Nothing.
''' </summary>
Public Class clsProfileEditingUS

    Public roadNum As Integer
    Public roadName As String
    Public roaddata As clsProfileRoadDataVC

    Public layoutname As String
    Public roadguidname As String
    Public acadEnt As clsAutocadEntities
    Public editxd As New clsXDATAProfilePlot
    Public entitystuff As RoadsDrainsCommunicator.clsRandomMoveEntity
    Public isFlipped As Boolean
    Public isReset As Boolean
    Public polylinecoordsFudged As Boolean
    Public entityXYFound As RoadsDrainsCommunicator.clsAutocadEntityReturn
    Public movedObjectType As String
    Public plottingInformation As clsPlottingInformation0
    Public insertSymbolPos As clsXYPoint
    Public plotItems As clsMultiPlottingInputData
    Public updateEditedInsertLocation As Boolean

End Class
