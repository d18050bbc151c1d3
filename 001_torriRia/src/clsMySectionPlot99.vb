' Plots a cross-section's design and existing profiles between xleftPlot and xRightPlot, with
' bands stacked below them. The calls must run in order: measureYMaxMin finds the level range and
' sets canPlot, and computeDatumValue rounds ymin to a datum. After that, highestYValue and
' testDraw use that datum with param.scales to map levels to plot coordinates. testDraw draws only
' the profiles that reported levels in the range, then one horizontal line per band, starting at
' yOrigin and stepping down by each band's height.
Option Strict Off
Option Explicit On

Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class clsMySectionPlot99

    Public sections As clsSection2

    Public bands As List(Of IXsectPlot)

    Public param As clsMySectionParamaters

    Public xleftPlot, xRightPlot, ymax, ymin As Double

    Public canPlot As Boolean
    Private thereIsDesign, thereIsExisting As Boolean

    Private xPlotOffset As Double

    Private datumValue As Double

    Public xOrigin, yOrigin As Double

    '---------------------------------------------------------------------------
    Public Sub measureYMaxMin()
        '---------------------------------------------------------------------------

        ymax = -1.0E+30#
        ' Start both bounds from extreme values so the first profile that reports levels replaces
        ' them.
        ymin = 1.0E+30#

        Dim sht1, shb1 As Double

        thereIsDesign = sections.design.maxminlevels(xleftPlot, xRightPlot, sht1, shb1)
        If thereIsDesign Then
            ymax = Math.Max(sht1, ymax)
            ymin = Math.Min(shb1, ymin)
        End If

        thereIsExisting = sections.existing.maxminlevels(xleftPlot, xRightPlot, sht1, shb1)
        If thereIsExisting Then
            ymax = Math.Max(sht1, ymax)
            ymin = Math.Min(shb1, ymin)
        End If

        ' When neither profile reports levels in the range, canPlot is False and the later methods
        ' do nothing.
        canPlot = thereIsDesign Or thereIsExisting

    End Sub
    '---------------------------------------------------------------------------
    Public Sub computeDatumValue()
        '---------------------------------------------------------------------------

        If Not canPlot Then Exit Sub

        ' Rounds ymin down to a multiple of datumRounding; for example, ymin 12.3 with rounding 5
        ' gives 10.
        datumValue = Math.Floor(ymin / param.datum.datumRounding) * param.datum.datumRounding
        ' When ymin lies within 0.0001 of the next multiple, that multiple is used instead; for
        ' example, ymin 14.99995 gives 15 rather than 10.
        If datumValue + param.datum.datumRounding < ymin + 0.0001 Then datumValue = datumValue + param.datum.datumRounding

    End Sub
    '---------------------------------------------------------------------------
    Public Function highestYValue() As Double
        '---------------------------------------------------------------------------

        highestYValue = param.scales.yplot(ymax, datumValue, yOrigin)

    End Function
    '----------------------------------------------------------------------------------
    Public Sub testDraw(ByVal wd As Teigha.GraphicsInterface.WorldDraw, ByVal br As Teigha.DatabaseServices.Mline)
        '----------------------------------------------------------------------------------

        If Not canPlot Then Exit Sub

        If thereIsDesign Then Call sections.design.draw(param.scales, xPlotOffset, datumValue, xOrigin, yOrigin, wd, br)
        If thereIsExisting Then Call sections.existing.draw(param.scales, xPlotOffset, datumValue, xOrigin, yOrigin, wd, br)

        Dim cp1, cp2 As Teigha.Geometry.Point3d

        Dim xx1p As Double = param.scales.xplot(xleftPlot, xPlotOffset, xOrigin)
        Dim xx2p As Double = param.scales.xplot(xRightPlot, xPlotOffset, xOrigin)
        Dim yy1p As Double = yOrigin

        For Each abnd As IXsectPlot In bands
            cp1 = New Point3d(xx1p, yy1p, 0)
            cp2 = New Point3d(xx2p, yy1p, 0)
            wd.Geometry.WorldLine(cp1, cp2)
            ' Each band's top line is drawn before stepping down by its height, so the first line
            ' sits at yOrigin.
            yy1p = yy1p - abnd.bandHeight
        Next

    End Sub
    '---------------------------------------------------------------------------
    Public Sub New()
        '---------------------------------------------------------------------------

    End Sub

End Class
