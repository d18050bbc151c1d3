' Holds the settings for a labelled table of tangent, arc and spiral elements: headings, layers,
' text styles, text heights, decimal places, prefix, suffix and how station and element text is
' arranged. The public fields start at the defaults shown. Three lists carry the text rows for
' each element type.
Imports torriRia.clsFrmProfLevelsVC0

Public Class clsfrmprofHGeom27Data

    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer
    Public cboTextLayer As String = "0"
    Public cboTextStyle As String = "Standard"
    Public txtDTextHeight As Double = 3.5
    Public txtSTextPrefix As String = ""
    Public cboDecimals As String = "3"
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double = 0
    Public cboHeadingLayer As String = "0"
    Public cboHeadingStyle As String = "Standard"
    Public txtDHeadingHeight As Double = 3.5
    Public cboLineLayer As String = "0"
    Public cboTextLayerDefault As String = "0"
    Public cboTextStyleDefault As String = "Standard"
    Public txtDDefaultTextHeight As String = 2.5
    Public cboStationTextLocation As String = "Top"
    Public cboTangentTextArrangement As String = "Stack Above"
    Public cboArcTextArrangement As String = "Stack"
    Public cboSpiralTextArrangement As String = "Stack Above"
    ''' <summary>
    ''' Each of these three lists is created with the object, so it starts empty rather than Nothing
    ''' and callers can Add to it at once.
    ''' </summary>
    Public tangenttext As New List(Of clsFrmProfLevelsVC0)
    Public arcText As New List(Of clsFrmProfLevelsVC0)
    Public spiralText As New List(Of clsFrmProfLevelsVC0)


End Class
