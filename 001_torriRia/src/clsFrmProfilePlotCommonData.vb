' Carries the scale, datum and plot-position values shared by a profile plot. passInBasicSettings
' copies the horizontal and vertical scale integers from a clsfrmProfBasics and derives xScale and
' yScale from them, so it must run before the scales are read. clone copies only the scales, the
' datum and a fresh copy of the basic settings. maximumPlottedYValue scans the chainage-position
' dictionary for the highest scaled Y.
Option Strict On

Public Class clsFrmProfilePlotCommonData

    Public drivewayIsOnRoadName As String
    Public chainageOnThisRoad As Double
    Public driveOnRoadSide As String

    Public basicClass As clsfrmProfBasics

    Public txtIHorScale As Integer
    Public txtIVerticalScale As Integer

    Public xScale As Double
    Public yScale As Double
    Public datumLevel As Double
    Public positionOfTopLine As Double
    Public lowestXValueWorld As Double
    Public maximumXValuePlotted As Double
    Public polyLine As clsAutocadPolyLine
    Public vc As clsVCCopy
    Public drivewaySpacing As Double
    Public offsetListPlot As List(Of clsfrmprofilePlotChainagePosition)

    Public plotOffsetsSearchSortedDict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
    Public xOrigin As Double
    Public yOrigin As Double
    Public startChainage As Double
    Public endChainage As Double

    Public Function maximumPlottedYValue() As Double
        'variable costLine.maximumYValue before any cranking
        '     if we have a crank then the maximumPlottedYValue should be the position of the crank 
        '     even if that is less than costLine.maximumYValue
        Dim m As Double
        ' Starts at -1E30, so an empty dictionary returns that value.
        m = -1.0E+30
        For Each ob In plotOffsetsSearchSortedDict
            m = Math.Max(m, ob.Value.maximumScaledYValue)
        Next

        Return m

    End Function

    Public Sub setUpScales()

        ' The scale integers are divided by 1000; for example, 500 gives 0.5.
        xScale = Val(txtIHorScale) / 1000#
        yScale = Val(txtIVerticalScale) / 1000#
    End Sub

    Public Sub passInBasicSettings(theBasicClass As clsfrmProfBasics)
        txtIHorScale = theBasicClass.data.txtIHorScale
        txtIVerticalScale = theBasicClass.data.txtIVerticalScale
        setUpScales()
        basicClass = theBasicClass
    End Sub

    ''' <summary>
    ''' Fields not listed here, such as origins, chainages and the position dictionary, keep
    ''' whatever the target already had.
    ''' </summary>
    Public Sub clone(ByVal newVersion As clsFrmProfilePlotCommonData)
        With newVersion

            .txtIHorScale = Me.txtIHorScale
            .txtIVerticalScale = Me.txtIVerticalScale

            .xScale = Me.xScale
            .yScale = Me.yScale
            .datumLevel = Me.datumLevel
            ' A new clsfrmProfBasics is filled so the copy does not share its settings object with
            ' this one.
            .basicClass = New clsfrmProfBasics
            Me.basicClass.clone(.basicClass)
        End With

    End Sub

End Class
