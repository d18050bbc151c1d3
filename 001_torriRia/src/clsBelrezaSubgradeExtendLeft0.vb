''' <summary>
''' Slope record for the left side, differing only by its ID subgradeSlopeSpecLeft4002.
''' </summary>
Public Class clsBelrezaSubgradeExtendLeft0
    Inherits clsBelrezaSubgradeExtendBoth0
    Public Overrides Function fid() As String
        fid = modUtilStandard.DataID.subgradeSlopeSpecLeft4002
    End Function
End Class
