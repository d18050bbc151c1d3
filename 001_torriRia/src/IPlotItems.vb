''' <summary>
''' One drawn part of a label style: text, line, block, border or location.
''' </summary>
Public Interface IPlotItems
    Property insertmarker As String
    Property objectTypeSequenceNo As String
    Property uniqueID As Integer
    ''' <summary>
    ''' Pairs with returnEditClass through clsPlotItemEdited.
    ''' </summary>
    Sub addEdit(editDetails As clsPlotItemEdited)
    Sub breakString(param As String)
    ''' <summary>
    ''' x, y, rotate and extracount are ByRef, so changes the implementer makes reach the caller and
    ''' can carry on to the next item drawn.
    ''' </summary>
    Sub draw(plotting As clsMyObjectCollection, autotext As clsAutoText, parent As clsPlotDrawAllItems, ByRef x As Double, ByRef y As Double, ByRef rotate As Double, scale As Double, editDraw As Boolean, firstLine As clsAutocadPolyLine, firstsymbol As clsAutocadBlock, ByRef extracount As Integer, deleteddraw As Boolean, moresettings As RoadsDrainsCommunicator.clsPlotSettings99, layerprefix As String)
    ''' <summary>
    ''' Receives a clsMaxMinXY to update instead of returning a new one.
    ''' </summary>
    Sub extents(currentext As clsMaxMinXY)
    Function FID() As String
    Function layer() As List(Of String)
    Function makeARDString() As String
    Function makeFormString(combolist As clsComboOptions) As String
    Function returnEditClass() As clsPlotItemEdited
End Interface
