''' <summary>
''' A chainage and level pair that copies itself into an existing object through deepClone.
''' </summary>
Public Class clsVCChainages
    Public chainage As Double
    Public level As Double
    ''' <summary>
    ''' newPt must already exist; its two fields are overwritten.
    ''' </summary>
    Public Sub deepClone(ByVal newPt As clsVCChainages)
        newPt.chainage = chainage
        newPt.level = level
    End Sub
End Class
''' <summary>
''' Each New initialiser gives every instance its own objects, so new positions do not share wheels,
''' vehicle or clash list.
''' </summary>
Public Class clsVehiclePositioning0

    Public backWheel As New clsVCChainages
    Public frontWheelFirstPass As New clsVCChainages
    Public frontWheel As New clsVCChainages
    Public rotation As Double
    Public rotatedVehicle As New clsVehicleShape1
    Public clashPoints As New List(Of clsDriveClash)
End Class

Public Class clsVehiclePositioning1

    'output from position chainage
    Public vehicle As New clsVehicleShape1
    Public clashChainageList As New List(Of clsVehiclePositioning0)
    Public drawingShapes As New List(Of clsVehiclePositioning0)
    'output vehicle checking
    Public minLevels As New List(Of clsVCChainages)
    Public rawChainageList As New List(Of Double)
End Class
