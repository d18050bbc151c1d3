''' <summary>
''' Width record for the right side; reuses the slope/width fields, writing
''' subgradeWidthSpecRight4007 as its ID.
''' </summary>
Public Class clsBelrezaSubgradeWidthRight
    Inherits clsBelrezaSubgradeExtendBoth0
    Public Overrides Function fid() As String
        fid = modUtilStandard.DataID.subgradeWidthSpecRight4007
    End Function
End Class
