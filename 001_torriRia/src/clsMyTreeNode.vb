Imports System.Windows.Forms
''' <summary>
''' A node of the profile manager's band tree: the band it shows (dataClass), the kind of band
''' (nodeType, the band's data ID) and the running number it was added under.
''' </summary>
Public Class clsMyTreeNode
    Inherits TreeNode
    Public dataClass As IPlotBandLocation
    Public nodeType As Integer
    Public nodeCOunt As Integer
End Class
