' Holds one road's setup values: spacings, left and right widths, surface, type and template
' names, plus its auto-split defaults and clsRoadRange plotting range.
Imports System.Windows.Forms
Public Class clsRoadSetUpParams
    'Set fundamental values for each road
    Public templateName As String

    Public tangentSpacing As Double
    Public arcSpacing As Double
    Public spiralSpacing As Double
    Public leftWidth As Double
    Public rightWidth As Double
    Public cboSurfaceName As String
    Public roadType_Renamed As String
    Public autoDefaults As clsAutoRoadSplitLine
    Public stationRange As clsRoadRange
    Public templateforbatterCheck As String


End Class
