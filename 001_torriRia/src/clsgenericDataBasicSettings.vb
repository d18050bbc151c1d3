' Holds a band's basic settings (name, type, layers, text heights and styles, chainage range,
' drawing ID, profile GUID) and writes them to or reads them from one pipe-split string. Doubles
' are written with "G17" so they read back unchanged.
Option Compare Text

Imports System.Text

Public Class clsgenericDataBasicSettings
	Public txtsBandName, cboBandType, cboStandardSelection As String
    ''' <summary>
    ''' surfaceNo is neither written by makestring nor read by breakString, so it does not survive a
    ''' save and restore.
    ''' </summary>
    Public surfaceNo As Integer
	Public cboAdvancedType As String
	Public optDataSource As Integer
	Public cboLineLayer As String
	Public txtDBandHeight As Double
	Public txtsHeadingLine2, txtsHeadingLine1, cboHeadingLayer, cboHeadingTextStyle As String
	Public txtdHeadingHeight As Double
	Public txtSTextprefix, txtSTextSuffix, cboFiguresLayer, cboFiguresStyle, cboFiguresDecimal As String
	Public txtdFiguresHeight, txtdTextDistFromCrank, txtDCrankDistance As Double
	''' <summary>
	''' These "1" defaults hold until breakString overwrites them.
	''' </summary>
	Public chkPlotBand As String = "1"
	Public chkDrawLines As String = "1"
	Public chkSurfaceLabels As String
	Public txtdStartChainage, txtdEndChainage As Double
	Public cboTypeIsFixed As modEnums.plotSectiontype
	Public txtIDrawingID As Integer
	Public profileGUID As String

    ''' <summary>
    ''' The append order here defines the field layout that breakString expects; numbers are written
    ''' as text and parsed back with Val or myUVal.
    ''' </summary>
    Public Function makestring() As String
        Dim dataString As New StringBuilder
        appendItem(dataString, txtsBandName)
        appendItem(dataString, cboBandType)
        appendItem(dataString, cboStandardSelection)
        appendItem(dataString, cboAdvancedType)
        appendItem(dataString, optDataSource)
        appendItem(dataString, cboLineLayer)
        appendItem(dataString, txtDBandHeight.ToString("G17"))
        appendItem(dataString, txtsHeadingLine2)
        appendItem(dataString, txtsHeadingLine1)
        appendItem(dataString, cboHeadingLayer)
        appendItem(dataString, cboHeadingTextStyle)
        appendItem(dataString, txtdHeadingHeight.ToString("G17"))
        appendItem(dataString, cboFiguresLayer)
        appendItem(dataString, cboFiguresStyle)
        appendItem(dataString, cboFiguresDecimal)
        appendItem(dataString, txtdFiguresHeight.ToString("G17"))
        appendItem(dataString, txtdTextDistFromCrank.ToString("G17"))
        appendItem(dataString, txtDCrankDistance.ToString("G17"))
        appendItem(dataString, chkPlotBand)
        appendItem(dataString, chkDrawLines)
        appendItem(dataString, chkSurfaceLabels)
        appendItem(dataString, txtdStartChainage)
        appendItem(dataString, txtdEndChainage.ToString("G17"))
        appendItem(dataString, cboTypeIsFixed)
        appendItem(dataString, txtIDrawingID)
        appendItem(dataString, profileGUID)
        Return dataString.ToString
    End Function

    Public Sub breakString(data As String)
        ' Fields are read from index 1 to 26, so index 0 is skipped and the string needs at least
        ' 27 fields; with fewer, an IndexOutOfRangeException is raised after the earlier fields
        ' have been assigned.
        Dim myitems() As String = Split(data, "|")
        txtsBandName = myitems(1)
        cboBandType = myitems(2)
        cboStandardSelection = myitems(3)
        cboAdvancedType = myitems(4)
        optDataSource = Val(myitems(5))
        cboLineLayer = myitems(6)
        txtDBandHeight = myUVal(myitems(7))
        txtsHeadingLine2 = myitems(8)
        txtsHeadingLine1 = myitems(9)
        cboHeadingLayer = myitems(10)
        cboHeadingTextStyle = myitems(11)
        txtdHeadingHeight = myUVal(myitems(12))
        cboFiguresLayer = myitems(13)
        cboFiguresStyle = myitems(14)
        cboFiguresDecimal = myitems(15)
        txtdFiguresHeight = myUVal(myitems(16))
        txtdTextDistFromCrank = myUVal(myitems(17))
        txtDCrankDistance = myUVal(myitems(18))
        chkPlotBand = myitems(19)
        chkDrawLines = myitems(20)
        chkSurfaceLabels = myitems(21)
        txtdStartChainage = myUVal(myitems(22))
        txtdEndChainage = myUVal(myitems(23))
        ' Val returns a Double, which is converted into the plotSectiontype enum on assignment.
        cboTypeIsFixed = Val(myitems(24))
        txtIDrawingID = Val(myitems(25))
        profileGUID = myitems(26)
    End Sub

  
End Class
