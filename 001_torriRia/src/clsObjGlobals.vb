' Holds the settings that one instance shares with the pages and columns it is passed to. These
' include layout limits, spacing, title-sheet size, scales and links to other settings objects.
' Option Compare Text makes the string comparisons here ignore case, so the units check matches
' Imperial in any letter case.
Option Compare Text

Public Class clsObjGlobals
    Public roadName As String
    Public existingSurfaceName As String
    Public alignmentNo As Integer 'NOT currently used
    Public pipeNetwork As clsDrainNetwork1

    Public xScale As Double
    Public yScale As Double

    ''' <summary>
    ''' Height cap for a column of plot items; maximumWidth2 is the width cap for a page of columns.
    ''' </summary>
    Public maximumColumnHeight1 As Double
    Public maximumWidth2 As Double
    '  to keep plots of consistent size
    Public titleSheetXOffset4 As Double
    Public titleSheetYOffset5 As Double
    Public titlesheetWidthx6 As Double
    Public titlesheetHeighty7 As Double
    Public spacingBetweenColumns8 As Double
    Public spacingBetweenRows9 As Double
    Public maximumProfileLengthWOrld As Double
    Public cboChainageList As String

    Public mycurrentCache As clsAutocadEntities

    Public profileSettings As clsObjProfileSettings5
    Public scaleSettings As clsObjProfileScales4
    Public chainageRanges As clsObjProfilesChainages200

    Public maximumHeadingTextWidth As Double

    Public viewports As List(Of clsAssignProfileLayout10)
    Public tempGrid As clsObjProfileGrid3
    Public titleBlock As TitleTYPE

    Public vc As clsVCCopy

    Public Sub createScales()
        Dim horScale As String
        Dim vertScale As String
        If zdat.myDefaults.mUnits = "Imperial" Then
            horScale = scaleSettings.cboHorScale.text
            vertScale = scaleSettings.cboVertScale.text
            ' Blank imperial entries fall back to 1/8 before workoutscale converts them.
            If Trim(horScale) = "" Then horScale = "1/8"
            If Trim(vertScale) = "" Then vertScale = "1/8"
            xScale = workoutscale(horScale)
            yScale = workoutscale(vertScale)
        Else
            horScale = scaleSettings.txtIHorScale.text
            vertScale = scaleSettings.txtIVerticalScale.text
            If Trim(horScale) = "" Then horScale = "500"
            If Trim(vertScale) = "" Then vertScale = "250"
            ' Metric text is divided by 1000. Blank boxes default to 500 and 250, which give
            ' xScale 0.5 and yScale 0.25. Non-numeric text makes CDbl throw.
            xScale = CDbl(horScale) / 1000
            yScale = CDbl(vertScale) / 1000
        End If
    End Sub
    Sub New()
        Debug.Print("new globals")
    End Sub
End Class
