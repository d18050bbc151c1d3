''' <summary>
''' Holds side-slope defaults. The public routine only shows a message.
''' </summary>
Public Class clsBasicSideSlope

    '------------------------------------------------------------------
    '***             Private Constant Variable Declarations         ***
    '------------------------------------------------------------------
    Private Const g_iRightLocal As Integer = 0
    Public Const g_iFalseLocal As Integer = 0

    '------------------------------------------------------------------
    '*** Default Values for the subroutine parameters
    '------------------------------------------------------------------
    Private Const c_nSide As Integer = 0 'Stands for g_iLeft or g_iRight
    Private Const c_nOmitDaylightLink As Integer = 0 'Stands for g_iTrue or g_iFalse

    ''' <summary>
    ''' The cut and back-slope grades are positive, while the fill and fore-slope grades are
    ''' negative.
    ''' </summary>
    Private Const c_dCutGradeDefault As Double = 0.5
    Private Const c_dFillGradeDefault As Double = -0.25
    Private Const c_dForeSlopeGradeDefault As Double = -0.25
    Private Const c_dForeslopeWidthDefault As Double = 4
    Private Const c_dBottomWidthDefault As Double = 2
    Private Const c_dBackSlopeGradeDefault As Double = 0.25
    Private Const c_dBackSlopeWidthDefault As Double = 4

    Private Const c_nSumOfPoints As Integer = 5 'Such as applied in the points rule book
    Private Const c_nSumOfLinks As Integer = 4 'Such as applied in the links rule book
    Private Const c_nSumOfShapes As Integer = 0 'Such as applied in the shapes rule book

    ''' <summary>
    ''' These two are instance fields, not constants, so each instance can change them.
    ''' </summary>
    Private c_RoundingOption As Rounding_Option = Rounding_Option.NoneType
    Private c_RoundingBy As Rounding_By = Rounding_By.ByLength
    Private Const c_dRoundingParameter As Double = 1.5
    Private Const c_nRoundingTesselation As Integer = 6

    ''' <summary>
    ''' Three material bands with slope limits 1.0, 0.5 and 0.25, paired with thicknesses 1.0, 0.5
    ''' and 1/3.
    ''' </summary>
    Private Const c_nPlaceMaterial As Integer = 3
    Private Const c_dSlopeLimit1 As Double = 1.0
    Private Const c_dMaterialThickness1 As Double = 1.0
    Private Const c_sMaterialName1 As String = "Rip Rap"
    Private Const c_dSlopeLimit2 As Double = 0.5
    Private Const c_dMaterialThickness2 As Double = 0.5
    Private Const c_sMaterialName2 As String = "Rip Rap"
    Private Const c_dSlopeLimit3 As Double = 0.25
    ''' <summary>
    ''' 1.0 / 3 is folded to about 0.3333 as a Double constant.
    ''' </summary>
    Private Const c_dMaterialThickness3 As Double = 1.0 / 3
    Private Const c_sMaterialName3 As String = "Seeded Grass"

    ''' <summary>
    ''' Shows text 6758 with its default message and leaves all three ByRef arguments untouched.
    ''' </summary>
    Public Sub BasicSideSlopeCutDitch(ByRef oRwyState As myRoadWayState, ByRef mylinks As IMyRoadwayLinks, ByRef myshapes As MyRoadwayShapes)
        Dim customcode As String
        customcode = gettext(6758, "BasicSideSlopeCutDitch not yet implemented")
        MsgBox(customcode)

    End Sub

    ''' <summary>
    ''' Rows start at 1, column 0 holds the main code, and higher columns hold extra codes. Point
    ''' arrays need bounds of at least (6, 2) and link arrays at least (6, 1). sShapeCodeArray is
    ''' not used.
    ''' </summary>
    Private Sub BasicSideSlopeCutDitch_FillCodesFromTable(ByRef sPointCodeArray(,) As String, ByRef sLinkCodeArray(,) As String, Optional ByRef sShapeCodeArray As Object = Nothing)

        'Useful if reviewing the data from a template point of view.

        sPointCodeArray(1, 0) = "Hinge" : sPointCodeArray(1, 1) = "Hinge_Fill"
        sPointCodeArray(2, 0) = "Ditch_In" : sPointCodeArray(2, 1) = "Daylight" : sPointCodeArray(2, 2) = "Daylight_Fill"
        sPointCodeArray(3, 0) = "Ditch_Out" : sPointCodeArray(3, 1) = "Before_Rounding"
        sPointCodeArray(4, 0) = "Hinge_Cut"
        sPointCodeArray(5, 0) = "Daylight" : sPointCodeArray(5, 1) = "Daylight_Cut"
        sPointCodeArray(6, 0) = "Before_Rounding"

        sLinkCodeArray(1, 0) = "top" : sLinkCodeArray(1, 1) = "Datum"
        sLinkCodeArray(2, 0) = "top" : sLinkCodeArray(2, 1) = "Datum"
        sLinkCodeArray(3, 0) = "top" : sLinkCodeArray(3, 1) = "Datum"
        sLinkCodeArray(4, 0) = "top" : sLinkCodeArray(4, 1) = "Datum"
        sLinkCodeArray(5, 0) = "Daylight" : sLinkCodeArray(5, 1) = "Daylight_Cut"
        sLinkCodeArray(6, 0) = "Daylight" : sLinkCodeArray(6, 1) = "Daylight_Fill"
    End Sub
End Class
