''' <summary>
''' Holds the settings for an elevation text band: heading text, layers, styles, heights, decimals,
''' prefix, suffix, row height and line layer, with an empty list for elevation text items. The
''' constructor fills every field except txtIDrawingID, which stays 0.
''' </summary>
Public Class clsProfileElevations41Data

  Public txtsHeading1 As String

  Public txtsHeading2 As String
  Public txtIDrawingID As Integer

  Public cboTextLayer As String
  Public cboTextStyle As String
  Public txtDTextHeight As Double
  Public txtSTextPrefix As String
  Public cboDecimals As String
  Public txtSTextSuffix As String

  Public cboHeadingLayer As String
  Public cboHeadingStyle As String
  Public txtDHeadingHeight As Double


  Public cboVCTextLayerDefault As String
  Public cboVCTextStyleMidBands As String
  Public txtDVCMidBandTextHeight As String

  Public cboLineLayer As String
  Public txtDRowHeight As Double

  Public elevationText As List(Of clsFrmProfLevelsVC0)
  Public Sub New()
    txtsHeading1 = "Elevations"

    txtsHeading2 = " "
    cboTextLayer = "0"
    cboTextStyle = "Standard"
    txtDTextHeight = zdat.myU.Value(2.5, 0.1)
    txtSTextPrefix = ""
    cboDecimals = "3"
    txtSTextSuffix = ""
    txtDRowHeight = 0

    cboHeadingLayer = "0"
    cboHeadingStyle = "Standard"
    txtDHeadingHeight = zdat.myU.Value(2.5, 0.1)

    cboVCTextLayerDefault = "0"
    cboVCTextStyleMidBands = "Standard"
    ' txtDVCMidBandTextHeight is declared String, so the Double from zdat.myU.Value is converted
    ' to text when it is assigned here.
    txtDVCMidBandTextHeight = zdat.myU.Value(2.5, 0.1)

    cboLineLayer = "0"

    elevationText = New List(Of clsFrmProfLevelsVC0)

  End Sub

End Class
