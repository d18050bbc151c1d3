''' <summary>
''' The data of a plan object shown in the tree view: drawn, edited by grips and saved.
''' </summary>
Public Interface ITreeViewData
    ''' <summary>
    ''' FID is an Integer here, while several other interfaces declare FID as a String.
    ''' </summary>
    Property FID As Integer
    Property node As Windows.Forms.TreeNode
    Property objectPlanItemID As String
    Function addThisQuickly() As String
    ''' <summary>
    ''' Takes an already split array, while breakString takes the whole string.
    ''' </summary>
    Sub breakGrid(avar() As String)
    Sub breakString(data As String)
    ''' <summary>
    ''' deleteDrawEntities, deleteUserItems and draw all take the same clsObjectPlanDataCollection
    ''' and report through a Boolean.
    ''' </summary>
    Function deleteDrawEntities(data As clsObjectPlanDataCollection) As Boolean
    Sub deleteOneItemByNumber(itemNum As Integer)
    Function deleteUserItems(data As clsObjectPlanDataCollection) As Boolean
    Function description() As String
    Function draw(data As clsObjectPlanDataCollection) As Boolean
    Function findscale(data As clsObjectPlanDataCollection) As clsLabelsCanoScale
    Function gripEdit(x As Double, y As Double, data As clsDictionaryDraw, myobj As List(Of clsMyObjectCollection), thecache As clsAutocadEntities, vp As clsARDViewport, entity As RoadsDrainsCommunicator.clsAutocadEntityReturn) As Boolean
    ''' <summary>
    ''' Overloaded with the next line: one returns the text and the other takes the caller's list.
    ''' Visual Basic tells them apart by parameter list.
    ''' </summary>
    Function makeString() As String
    Sub makeString(output As List(Of String))
    Function returnDefaultLabelStyle() As String
    Function returnDeleted(vp As List(Of clsARDViewport)) As clsLabelUndelete
    Function writeToForm() As String
    Function zCalculatedFromXY() As Boolean
End Interface
