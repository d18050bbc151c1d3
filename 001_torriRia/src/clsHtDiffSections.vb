''' <summary>
''' Holds three public clsSection1 fields, htdiff, firstsurf and secondsurf, with no behaviour.
''' </summary>
Public Class clsHtDiffSections
    Public htdiff As clsSection1
    Public firstsurf As clsSection1
    Public secondsurf As clsSection1
End Class
