''' <summary>
''' Holds the horizontal-detail line and style for one profile curve. setUpKey builds its label key
''' from the shared plot settings' whole-curve key, so plotSettings and plotStyle must be set before
''' it is called.
''' </summary>
Public Class clsProfilePlotDetailsHorizontal
    Public line As New List(Of clsXYPoint)

    'plot settings - SEP 10, 2014
    Public plotSettings As clsProfilePlotEdit

    'horizontal detail specifics
    Public groupID2, lineID4 As Integer
    Public plotStyle As clsPlotDrawAllItems

    'temporary store for labelkey
    'this is made after plotstyle is assigned
    Public itemKeyMaker As New clsXDATAProfilePlot
    ''' <summary>
    ''' Copied from the settings in checkPlottedChainages; plotHorizontal stores the saved edit
    ''' string under this chainage.
    ''' </summary>
    Public ipChainage As Double

    Sub setUpKey()
        With itemKeyMaker
            .labelID1 = "PN-1"

            .groupID2 = groupID2
            .styleLineID4 = Me.lineID4
            .groupORlineID = groupID2
            ' measurePlot and initialPlot look for the "D99" source to recognise an edit of this
            ' horizontal item.
            .source = "D99"

            .curveNumber = plotSettings.plotkeyEntireCurve.curveNumber
            .plotStyle = plotStyle.comboName
            .plotStyleID = plotStyle.internalID
            .pageNumber = plotSettings.plotkeyEntireCurve.pageNumber
            .profileNumber = plotSettings.plotkeyEntireCurve.profileNumber
            .roadID = plotSettings.plotkeyEntireCurve.roadID
            .chainage = 0
            .offset = 0
            .curveType = plottingCurveType.vertical
        End With

    End Sub

End Class
