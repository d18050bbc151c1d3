''' <summary>
''' One end marker of a vertical curve; plotSettings is the owning clsProfilePlotEdit, set in its
''' constructor along with startEndFlag.
''' </summary>
Public Class clsProfilePlotDetailsVertical
    Public vcChainage, vcLevel As Double
    Public startEndFlag As profileStartEndTag
    Public rangeTest As profileRangeCheck

    Public plottedChainage As Double
    Public notPlotted As Boolean
    Public line As New List(Of clsXYPoint)
    Public isCommon As Boolean


    'plot settings - SEP 10, 2014
    'Contains a few references
    '& should be shared with the 100% shared verticalpoly & horizdetailspoly
    Public plotSettings As clsProfilePlotEdit

    'used for drawing - should be unique
    Public groupID2, lineID4 As Integer
    Public plotStyle As clsPlotDrawAllItems

    'temporary store for labelkey
    'this is made after plotstyle is assigned
    Public itemKeyMaker As New clsXDATAProfilePlot

    Public txtdmindistToDetailsHor, txtdDetailsYAdjustment As Double

    ''' <summary>
    ''' Needs plotSettings and plotStyle assigned first. Chainage and offset are always zero in this
    ''' key.
    ''' </summary>
    Sub setUpKey()
        With itemKeyMaker

            .labelID1 = "PN-1"

            .groupID2 = groupID2
            .styleLineID4 = Me.lineID4
            .groupORlineID = groupID2
            ' Any flag other than startPosition is keyed as the end of the curve.
            If startEndFlag = profileStartEndTag.startPosition Then
                .source = "BVC"
            Else
                .source = "EVC"
            End If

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
