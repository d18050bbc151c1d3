' Stores default annotation settings for a cross-section plot; the constructor sets the layers to
' "0" and the style to "Standard".
Option Compare Text
Public Class clsFrmXsectPlotAnnotate19Data
    Public cboSelPlotSectionAnnotate As String
    Public cboSelPlotAnnotatePosition As String
    Public cboLineLayer As String
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double
    Public txtIDrawingID As Integer
    Public Sub New()
        cboSelPlotSectionAnnotate = ""
        cboSelPlotAnnotatePosition = "Highest"
        cboLineLayer = "0"
        cboHeadingLayer = "0"
        cboHeadingStyle = "Standard"
        ' Under Option Compare Text, "us" also matches. Every other format gets 2.5.
        If zdat.plotFormatSections = "US" Then
            txtDHeadingHeight = 0.1
        Else
            txtDHeadingHeight = 2.5
        End If

    End Sub
End Class
