Imports torriRia

Namespace Global.RoadsDrainsCommunicator

    ''' <summary>
    ''' One chainage-ranged item of road data kept in a list, edited through a panel or a form and
    ''' saved as a string.
    ''' </summary>
    Public Interface IDataStore
        Property editIDNumber As Integer
        ReadOnly Property endChainage As Double
        ReadOnly Property fID As String
        Property justAdded As Boolean
        ReadOnly Property startChainage As Double
        ''' <summary>
        ''' Takes the old alignment, the new alignment and a reversing flag.
        ''' </summary>
        Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean)
        Function alignmentInUse(alignmentName As String) As Boolean
        Function alignmentsUsed() As List(Of String)
        Sub breakString(param As String)
        ''' <summary>
        ''' Tested against startChainage and endChainage. Those are ReadOnly here, so only the
        ''' implementer sets them.
        ''' </summary>
        Function chainagesInRange(startCh As Double, endCh As Double) As Boolean
        ''' <summary>
        ''' Returns a list, where makeARDString and makeFormString each return a single string.
        ''' </summary>
        Function make3dString() As List(Of String)
        Function makeARDString() As String
        Function makeFormString() As String
        ''' <summary>
        ''' There are two edit paths: a Form through readFromForm and writeToForm, and an IEditor2
        ''' panel through readFromPanel and writePanel.
        ''' </summary>
        Sub readFromForm(form As Form)
        Sub readFromPanel(aPanel As IEditor2)
        Function roadsUsed() As List(Of String)
        Sub showRangeInDrawing()
        Function surfaceNameInUse(surfaceName As String) As Boolean
        Function surfacesUsed() As List(Of String)
        ''' <summary>
        ''' changeStartCh and changeEndCh are ByRef in both writePanel and writeToForm, so the
        ''' implementer can hand a chainage range back to the caller.
        ''' </summary>
        Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double)
        Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double)
    End Interface

End Namespace
