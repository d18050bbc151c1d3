''' <summary>
''' Holds string keys as Public constants in a Public Module, so code anywhere in the project can
''' name them without qualifying. Each value spells out its constant's name, apart from letter case
''' in one. Because they are Strings, a misspelt constant name fails to compile, while the same text
''' typed as a literal elsewhere is never checked.
''' </summary>
Public Module vgeColourItems

    Public Const vgeDesignText As String = "vgeDesignText"
    Public Const vgeDesignLineTangent As String = "vgeDesignLineTangent"
    Public Const vgeExistingText As String = "vgeExistingText"
    Public Const vgeExistingLine As String = "vgeExistingLine"
    Public Const vgeChainageText As String = "vgeChainageText"
    Public Const vgeShiftChainageText As String = "vgeShiftChainageText"
    Public Const vgeLevelDifference As String = "vgeLevelDifference"
    Public Const vgeVerticalLeader As String = "vgeVerticalLeader"

    Public Const vgeGeometryArc As String = "vgeGeometryArc"
    Public Const vgeGeometryTangent As String = "vgeGeometryTangent"
    Public Const vgeGeometrySpiral As String = "vgeGeometrySpiral"

    Public Const vgeVCLengthText As String = "vgeVCLengthText"
    Public Const vgeVCGradeText As String = "vgeVCGradeText"
    Public Const vgeBackGroundColour As String = "vgeBackGroundColour"

    Public Const vgeVCIPtoIPLine As String = "vgeVCIPtoIPLine"
    Public Const vgeVCGradeLine As String = "vgeVCGradeLine"
    Public Const vgeVCIPVertical As String = "vgeVCIPVertical"

    Public Const vgeDesignLineVC As String = "vgeDesignLineVC"
    Public Const vgeDesignLineIPMarker As String = "vgeDesignLineIPMarker"

    Public Const vgeLowPoint As String = "vgeLowPoint"
    Public Const vgeHighPoint As String = "vgeHighPoint"

    ''' <summary>
    ''' VGEProtected's value differs from its name in case: it is "vgeProtected", so a
    ''' case-sensitive match against "VGEProtected" fails.
    ''' </summary>
    Public Const VGEProtected As String = "vgeProtected"
    Public Const vgeCarFwdClashMarkers As String = "vgeCarFwdClashMarkers"
    Public Const vgeCarRevClashMarkers As String = "vgeCarRevClashMarkers"
    Public Const vgeCarClashVehicleFwd As String = "vgeCarClashVehicleFwd"
    Public Const vgeCarClashVehicleRev As String = "vgeCarClashVehicleRev"
    Public Const vgeCarEnvFwd As String = "vgeCarEnvFwd"
    Public Const vgeCarEnvRev As String = "vgeCarEnvRev"
    Public Const vgeCarMouseVehicleFwd As String = "vgeCarMouseVehicleFwd"
    Public Const vgeCarMouseVehicleRev As String = "vgeCarMouseVehicleRev"
    Public Const vgeCarChainageVehicleFwd As String = "vgeCarChainageVehicleFwd"
    Public Const vgeCarChainageVehicleRev As String = "vgeCarChainageVehicleRev"
    ''' <summary>
    ''' The value keeps the name's odd capitals, "vgeCarTargetSUrface"; text typed by hand must copy
    ''' them exactly wherever case counts.
    ''' </summary>
    Public Const vgeCarTargetSUrface As String = "vgeCarTargetSUrface"
    ''' <summary>
    ''' The six surface keys differ only in the final digit 1 to 6, so "vgeCarSurface" &amp; n
    ''' yields one of them for n in that range and, for any other n, a string none of these
    ''' constants holds.
    ''' </summary>
    Public Const vgeCarSurface1 As String = "vgeCarSurface1"
    Public Const vgeCarSurface2 As String = "vgeCarSurface2"
    Public Const vgeCarSurface3 As String = "vgeCarSurface3"
    Public Const vgeCarSurface4 As String = "vgeCarSurface4"
    Public Const vgeCarSurface5 As String = "vgeCarSurface5"
    Public Const vgeCarSurface6 As String = "vgeCarSurface6"
End Module
