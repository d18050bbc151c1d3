''' <summary>
''' Holds flags choosing which drainage data groups are saved.
''' </summary>
Public Class clsDrainageSave
    Public savePipes As Boolean
    Public savePits As Boolean
    Public saveNetworks As Boolean
    Public saveBypass As Boolean
    Public saveSpecifiedFlows As Boolean
    Public saveCatchments As Boolean
    Public SAVEhgl As Boolean

End Class
