''' <summary>
''' Stacks plot sections upward in one column and tracks the column's current top, highestYValue.
''' Each added section is placed at that top. The top then grows by the section's height
''' (onTopHighValue minus lowYValuePlot) plus the row clearance, and the new top is stored as the
''' section's nextYOffset. doesItFitVertically lets a caller test a height before adding a section:
''' an empty column always accepts it, and otherwise the new top must stay strictly below the title
''' block's high Y.
''' </summary>
Public Class clsXsectColumn3
    Public columnNumber As Integer
    Public xlocation As Double
    Public ylocation As Double
    Public startYValue As Double
    Public highestYValue As Double
    Public offsetsProcessed As Boolean
    Public assignedToSheet As Boolean
    Public leftextentsPlot As Double
    Public rightextentsPlot As Double
    Public leftLinePlot As Double
    Public rightLinePlot As Double

    Private basicSetting As clsfrmProfBasics
    Private globalSettings As clsXsectGlobals1

    Public xsectlist As List(Of clsxsectplotNewSection0)

    Public Function doesItFitVertically(ByVal newmaxheight As Double) As Boolean
        If xsectlist.Count = 0 Then Return True
        Dim topHigh As Double = highestYValue + newmaxheight
        If topHigh < globalSettings.highYFromTitleBlock Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub New(ByVal myBasics As clsfrmProfBasics,
                   ByVal myglobal As clsXsectGlobals1)
        basicSetting = myBasics
        globalSettings = myglobal
        xsectlist = New List(Of clsxsectplotNewSection0)

        startYValue = basicSetting.data.txtDBottomMargin + globalSettings.yofffsetFromTitleBlock
        startYValue = globalSettings.yofffsetFromTitleBlock
        highestYValue = startYValue
        offsetsProcessed = False


    End Sub

    Public Sub addsection(ByVal section As clsxsectplotNewSection0)
        section.column = Me
        xsectlist.Add(section)
        ' Example: with the top at 100, a section spanning 20 to 50 and a clearance of 5, yoffset
        ' is 100 and the new top is 135.
        section.localSettings.yoffset = highestYValue
        highestYValue += section.localSettings.onTopHighValue -
            section.localSettings.lowYValuePlot + basicSetting.data.txtDRowClearance
        section.localSettings.nextYOffset = highestYValue
    End Sub

End Class
