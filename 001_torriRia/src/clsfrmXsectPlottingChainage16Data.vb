' Holds the chainage-label settings of a cross-section plot as public fields: strings for the
' combo and check box choices, doubles for offsets, heights and the chainage range. The
' constructor fills in defaults from zdat.plotFormatSections and zdat.myDefaults.mUnits. Under
' Option Compare Text those string tests ignore case, so "us" matches "US".
Option Compare Text

Public Class clsfrmXsectPlottingChainage16Data

    Public txtSChainagePrefix As String
    Public txtsChainageSuffix As String

    Public cboChainagePosition As String

    Public cboPlotAsKmOrM As String
    Public cboChainageDecimals As String

    Public cboChainageTrailingZero As String
    Public cboChainageTrailingDecimal As String

    Public txtDChainageXOffset As Double
    Public txtDCHainageYOffset As Double
    ''' <summary>
    ''' The constructor never sets the chainage range or txtiDrawingID, so they start at 0.
    ''' </summary>
    Public txtDStartChainage As Double
    Public txtDEndChainage As Double

    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double

    Public txtiDrawingID As Integer
    Public chkBoxAroundLabel As String
    Public txtDBoxOffset As Double
    Public cboBoxOffsetLineLayer As String

    Public Sub New()
        If zdat.plotFormatSections = "US" Then
            Me.cboChainagePosition = "Top Center"
        Else
            Me.cboChainagePosition = "Middle"
        End If
        If zdat.plotFormatSections = "US" Then
            Me.cboPlotAsKmOrM = "m"
        Else
            Me.cboPlotAsKmOrM = "m"
        End If
        Me.cboChainageDecimals = "3"
        Me.cboChainageTrailingZero = "Yes"
        Me.cboChainageTrailingDecimal = "Yes"
        Me.txtDChainageXOffset = 0.0#
        If zdat.myDefaults.mUnits = "Metric" Then
            Me.txtDCHainageYOffset = -10.0  'normally negative
        Else
            Me.txtDCHainageYOffset = 0.25
        End If
        Me.cboHeadingLayer = "0"
        Me.cboHeadingStyle = "Standard"
        ' Only the US format with non-metric units gets 0.1. US with metric units, or any other
        ' format, gets 2.5.
        If zdat.plotFormatSections = "US" And zdat.myDefaults.mUnits <> "Metric" Then
            Me.txtDHeadingHeight = 0.1
        Else
            Me.txtDHeadingHeight = 2.5
        End If
        Me.chkBoxAroundLabel = "0"
        Me.txtDBoxOffset = 0.0#
        Me.cboBoxOffsetLineLayer = "0"
    End Sub


End Class
