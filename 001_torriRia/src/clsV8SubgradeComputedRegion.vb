Imports torriRia.modStructures
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' One computed subgrade region with its boundary points.
''' </summary>
Public Class clsV8SubgradeComputedRegion
    Public name As String ' description already exists
    Public Label1 As String 'code to be applied at max depth
    Public Label2 As String 'code to be applied if ignored
    Public subType As SubgradeTYPE
    Public description As String 'includes Subgrade # in long form!
    Public depth As Double
    Public layerNumber As Int32 'used in Framework
    Public maxLayers As Int32
    Public material As String 'may not need for optimal layer boundaries, but will be useful when drawing subgrades as computers, etc
    Public regionType As subgradeTYPE
    Public ignoreThisLayer As Boolean

    ''' <summary>
    ''' Only reached through passInCoords and ReturnCoords, which both copy the array, so the caller
    ''' and this object never hold the same array.
    ''' </summary>
    Private regionPts() As xyzCodeTYPE

    Private Sub Class_Initialize_Renamed()
        ' Starts as a one-element array, never Nothing.
        ReDim regionPts(0)
        name = ""
        Label1 = ""
        Label2 = ""
        material = ""
        depth = 0
        subType = SubgradeTYPE.unDefined
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub passInCoords(ByRef xyzArray() As xyzCodeTYPE)
        regionPts = VB6.CopyArray(xyzArray)
    End Sub

    Public Sub ReturnCoords(ByRef outArray() As xyzCodeTYPE)
        outArray = VB6.CopyArray(regionPts)
    End Sub

End Class
