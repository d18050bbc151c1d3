''' <summary>
''' Computes drawing offsets that line a plan up with a profile. It works from the world left and
''' right of the plot in model space and of its drawn extents, each multiplied by the caller's
''' scale. The overhangs are the scaled gaps between the drawn extents and the model-space plot. The
''' line-up functions measure from the left edge of the drawn extents.
''' </summary>
Public Class clsVPHProfile
    Public leftPlotInModelSpaceW As Double
    Public rightPlotInModelSpaceW As Double

    Public leftPlotDrawExtentsW As Double
    Public rightPlotDrawExtentsW As Double

    Public Function leftOverHang(ByVal scale As Double) As Double
        Return (leftPlotInModelSpaceW - leftPlotDrawExtentsW) * scale
    End Function
    Public Function rightOverHang(ByVal scale As Double) As Double
        Return (rightPlotDrawExtentsW - rightPlotInModelSpaceW) * scale
    End Function

    ''' <summary>
    ''' Example: model left 100, extents left 90, scale 0.5 and plan width 40 give 20 + (100 - 90) *
    ''' 0.5 = 25.
    ''' </summary>
    Public Function LineUpLeftPlan(ByVal scale As Double, ByVal planDrawWidth As Double) As Double
        Return planDrawWidth * 0.5 + leftOverHang(scale)
    End Function

    ''' <summary>
    ''' Example: extents 90 to 210, model 100 to 200, scale 0.5 and width 40 give 120 * 0.5 - (210 -
    ''' 200) * 0.5 - 20 = 35.
    ''' </summary>
    Public Function lineUpRightPlan(ByVal scale As Double, ByVal planDrawWidth As Double) As Double
        Dim halfWidth As Double = planDrawWidth * 0.5
        Dim endPlan As Double = fullLength() * scale - rightOverHang(scale) - halfWidth

        Return endPlan
    End Function

    Public Function getPlanDrawWidth(ByVal planworldwidth As Double, ByVal scale As Double) As Double
        Return planworldwidth * scale
    End Function

    Public Function fullLength() As Double
        Return rightPlotDrawExtentsW - leftPlotDrawExtentsW
    End Function
    ''' <summary>
    ''' Example: with the values above, 5 + (200 - 100) * 0.5 * 0.5 = 30, the scaled midpoint of the
    ''' model-space plot.
    ''' </summary>
    Public Function lineUpCentrePlan(ByVal scale As Double, ByVal planWorldWidth As Double) As Double
        Return leftOverHang(scale) + (rightPlotInModelSpaceW - leftPlotInModelSpaceW) * 0.5 * scale

    End Function

    Public Function ProfileOffsetFromLeft(ByVal scale As Double) As Double
        Return fullLength() * 0.5 * scale
    End Function
End Class
