' Carries the colours and switches used when drawing the vertical profile. In
' clsVGELines.drawText, the plot flags choose which label rows are stacked down from controlHeight
' and plotTextHeight sets the label size in pixels. levelSource supplies the design level at a
' chainage.
Imports System.Drawing

Public Class clsVGEDrawingParam
    Public gradeFontHeight As Double
    Public cVgeDesignText As Color
    Public cVgeDesignLineTangent As Color
    Public cVgeExistingText As Color
    Public cVgeExistingLine As Color
    Public cVgeChainageText As Color
    Public cVgeShiftChainageText As Color
    Public cVgeLevelDifference As Color
    Public cVgeVerticalLeader As Color
    Public cVgeGeometryArc As Color
    Public cVgeGeometryTangent As Color
    Public cVgeGeometrySpiral As Color
    Public cVgeVCLengthText As Color
    Public cVgeVCGradeText As Color
    Public cVgeBackGroundColour As Color
    Public cVgeVCIPtoIPLine As Color
    Public cVgeVCGradeLine As Color
    Public cVgeVCIPVertical As Color
    Public cVgeDesignLineVC As Color
    Public cVgeDesignLineIPMarker As Color
    Public cVgeLowPoint As Color
    Public cVgeHighPoint As Color
    Public cVGEProtected As Color

    Public vcShowHighLow As Double
    Public plothighlow As Boolean
    ''' <summary>
    ''' drawText falls back to 12 when this is below 7 or above 30.
    ''' </summary>
    Public plotTextHeight As Double 'overall text height, same for all text types
    Public plotDesignLevel As Boolean
    Public plotLevelDifference As Boolean
    Public plotNSLevel As Boolean
    Public plotPeggedChain As Boolean
    Public plotShiftChain As Boolean
    Public levelSource As IVGEDisplay
    Public controlHeight As Double

End Class
