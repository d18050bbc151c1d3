' Works out the datum level and holds the extents, page placement and scale values for a section
' plot. The fields are public and set by the caller. createDatum reads rawDatumLevel, so that
' field must be set before the call; the call then writes yScale and datUmLevel.
Option Compare Text
Option Explicit On
Imports rendaRo.Utility_Section_Points_W
Public Class clsSectionPlotExtents

    Public rawDatumLevel As Double
    Public linePlotLimitLeft As Double
    Public linePlotLimitRight As Double
    Public widestPointLeft As Double
    Public widestPointRight As Double

    Public levelLowest As Double
    Public levelHighest As Double

    Public plottingRow As Integer
    Public plottingColumn As Integer
    Public scaledLeft As Double
    Public scaledRight As Double

    Public pageLeft As Double
    Public pageCentre As Double
    Public pageRight As Double

    Public pageRow As Integer
    Public pagecolumn As Integer
    Public pageNumber As Integer

    Public datUmLevel As Double
    Public yLocation As Double
    Public yScale As Double

    Public leftLineLimit As Double
    Public rightLineLimit As Double
    Public leftTextLimit As Double
    Public rightTextLimit As Double

    Private Sub Class_Initialize_Renamed()
        pageRow = 0
        pagecolumn = 0
        pageNumber = 0
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' The fixed datum is used only when datumUse is YES and datumSetDatum is above the -1E+29
    ''' unset marker. Otherwise the datum drops from rawDatumLevel by datumMinimumDistance times
    ''' yScale/1000, then rounds down to a DatumRounding step. Example: raw 52.3, distance 20 and
    ''' yScale 100 give 52.3 - 20*0.1 = 50.3, and rounding 5 gives Int(10.06)*5 = 50.
    ''' </summary>
    Public Sub createDatum(ByRef plotparam As modStructFromRoads.drawParamTYPE_Road)
        yScale = plotparam.yScale / 1000
        If UCase(plotparam.datumUse) = "YES" And plotparam.datumSetDatum > -1E+29 Then
            datUmLevel = plotparam.datumSetDatum
        Else
            datUmLevel = rawDatumLevel - plotparam.datumMinimumDistance * yScale
            If plotparam.DatumRounding <> 0 Then
                Dim temp As Double = datUmLevel
                datUmLevel = Int(datUmLevel / plotparam.DatumRounding) * plotparam.DatumRounding
                If datUmLevel > temp Then datUmLevel = datUmLevel - plotparam.DatumRounding
            End If
        End If
    End Sub
End Class
