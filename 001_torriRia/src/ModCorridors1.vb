''' <summary>
''' Shared constants and enums for corridor design, plus one routine that finds ground level at an
''' alignment station and offset. CalcElevationOnSurface turns the station and offset into easting
''' and northing with myalign.pointLocation, then reads the height at that point from
''' zdat.mysurface.
''' </summary>
Public Module ModCorridors1
    Public Const g_AeccXModVersion As String = "13.2"
    Public Const g_UiRoadwayApp As String = "AeccXUiRoadway.AeccRoadwayApplication.13.2"
    Public Const g_UiLandApp As String = "AeccXUiLand.AeccApplication.13.2"
    Public Const g_sR2007 As String = "R2007"
    Public Const g_sR2006 As String = "R2006"
    Public Const g_sR2005 As String = "R2005"
    Public Const g_sSide As String = "Side"
    Public Const g_iLeft As Integer = 1
    Public Const g_iRight As Integer = 0
    Public Const g_iTrue As Integer = 1
    Public Const g_iFalse As Integer = 0
    Public Const g_Pi As Double = 3.14159265

    Public Enum Fill_Or_Cut
        FillSituation = 0
        CutSituation = 1
        UndefinedSituation = 2
    End Enum
    Public Enum Rounding_By
        ByLength = 0
        ByRadius = 1
    End Enum
    Public Enum Rounding_Option
        NoneType = 0
        CircularType = 1
        ParabolicType = 2
    End Enum
    Public Enum Shoulder_Subbase
        ShoulderType = 0
        SubbaseType = 1
    End Enum

    Public Sub CalcElevationOnSurface(ByRef oSurface As IMySurface, ByRef oAlignment As myAlignment, ByRef dStationOnAlignment As Double, ByRef dOffsetToAlignment As Double, ByRef dElevationOnSurface As Double)
        Dim dNorthing As Double
        Dim dEasting As Double
        Dim dDirection As Double
        ' Or evaluates both operands, so oAlignment must not be Nothing even when oSurface is; a
        ' missing surface or alignment number 0 yields the batter default height.
        If oSurface Is Nothing Or oAlignment.alignmentNumber = 0 Then
            dElevationOnSurface = zdat.defaultHeightForBatters
        Else
            myalign.pointLocation(oAlignment.alignmentNumber, dStationOnAlignment, dOffsetToAlignment, dEasting, dNorthing, dDirection)
            ' Errors from getHeight are ignored, so a failed lookup leaves dElevationOnSurface
            ' holding whatever the caller passed in.
            On Error Resume Next
            dElevationOnSurface = zdat.mysurface.getHeight(oSurface.surfaceNumber, dEasting, dNorthing)
        End If
    End Sub
End Module
