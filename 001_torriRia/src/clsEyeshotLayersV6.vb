''' <summary>
''' The layer indexes the viewport entities are added on. The bars use the viewport's first layer,
''' as clsVerticalBar does.
''' </summary>
Public Class clsEyeshotLayersV6
    Public Enum entityLayers
        horizontalBar = 0
    End Enum
End Class
