' Holds the settings for a band of level text and its heading, along with a list of label
' specifications. The constructor gives every field except txtIDrawingID a starting value, such as
' layer "0", style "Standard", three decimals and the heading "Elevations", and it creates an
' empty label list. A new object can therefore be used without loading saved settings.
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports HostMgd.ApplicationServices
Imports HostMgd.EditorInput
Imports Teigha.Runtime

Imports Microsoft.VisualBasic.Compatibility

Imports ardDialogs
Imports ctl_UserSelProfile_Extend
Public Class clsProfSections42Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String

    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String

    Public txtSTextSuffix As String
    Public txtDRowHeight As Double
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double

    Public cboVCTextLayerDefault As String
    Public cboVCTextStyleMidBands As String
    ''' <summary>
    ''' This holds a height but is typed as String, so the result of zdat.myU.Value is stored as
    ''' text and any user of the field must convert it back to a number.
    ''' </summary>
    Public txtDVCMidBandTextHeight As String

    Public cboLineLayer As String
    Public cboSelectionMethod As String

    Public sampleLineText As List(Of clsFrmProfLevelsVC0)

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
        txtDVCMidBandTextHeight = zdat.myU.Value(2.5, 0.1)

        cboLineLayer = "0"
        cboSelectionMethod = "All"

        sampleLineText = New List(Of clsFrmProfLevelsVC0)

    End Sub

End Class
