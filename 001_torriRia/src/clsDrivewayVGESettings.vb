''' <summary>
''' Two field-only classes with no methods; other code sets and reads their values.
''' </summary>
Public Class clsDrivewayVGESettings
    Public vehicleName As String
    Public spacing As Double
    Public numVCSegments As Integer
    Public chkForward As String
    Public chkBackwards As String
    ''' <summary>
    ''' Starts as Nothing until other code assigns a vehicle shape.
    ''' </summary>
    Public VehicleCheckingvehicle As clsVehicleShape1 = Nothing

End Class

Public Class clsDriveWayVGEDisplay
    Public cboVehicle As String
    Public chkForward As String
    Public chkBackWards As String

    Public txtDChainageIncrement As Double
    Public cboVCSegments As String

    Public optSetting As Integer
    Public txtDisplayChainage As Double
    Public txtDisplayIncrement As Double
    Public cboClashPosition As Integer

    Public mouseMoving As Boolean
    Public mouseChainagePosition As Double
    Public showVehiclePosition As Boolean

    ''' <summary>
    ''' In this class only firstTime starts True; the other fields start at their type defaults.
    ''' </summary>
    Public firstTime As Boolean = True

End Class
