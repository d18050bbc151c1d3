''' <summary>
''' A data-entry form wrapper for the plan objects: takes the drawing, road and data class, shows
''' the form and reads it back.
''' </summary>
Public Interface IFormDataEntry
    WriteOnly Property currentDWGSET As clsALLData
    WriteOnly Property currentRoadSet As clsDummyRoad
    WriteOnly Property dataClassSET As IPlotBandLocation
    Property setObjPlan As ITreeViewData
    Function formResult() As Boolean
    Sub highlightForm(changes As List(Of clsDataChecker))
    Sub readFromForm()
    Sub setUpForm()
    Sub showForm()
    Sub showFormSET()
End Interface
