' Holds the settings for one piece of boxed text, including its optional border and leader, its
' layers, position, angles and chainage. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text

Public Class clsBoxedTextSettings
    Public textEdited As Boolean
    Public centred As Boolean
    Public editArmBottom As Double
    Public editArmSide As Double
    Public text As String = ""
    Public textSyle As String = ""
    Public textSize As Double
    Public margin As Double
    Public leaderX1 As Double
    Public leaderY1 As Double
    Public leaderX2 As Double
    Public leaderY2 As Double
    Public editTextANgle As Double
    Public textLayer As String = ""
    Public boxLayer As String = ""
    Public leaderLayer As String = ""
    Public chkAddBorder As String = ""
    Public chkAddLeader As String = ""
    Public mathAnglesquare As Double
    Public mathAnglestraight As Double
    Public x As Double
    Public y As Double
    Public aboveBelow As String = ""
    Public chainage As Double
    Public additionalData As String = ""
    Public cboPosition As String = ""
    Public textRotationAngle As Double

    ''' <summary>
    ''' Sends any empty layer name to layer "0", which every drawing has, so later entity creation
    ''' always gets a layer name that exists.
    ''' </summary>
    Public Sub checkLayers()
        If textLayer = "" Then textLayer = "0"
        If boxLayer = "" Then boxLayer = "0"
        If leaderLayer = "" Then leaderLayer = "0"
    End Sub
End Class
