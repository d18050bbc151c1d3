' Pairs one extracted profile with its surface, alignment and shift-alignment names. returnKey
' joins the three trimmed, upper-cased names with nothing between them.
Option Explicit On

Public Class clsExtractedProfiles0
    Public surfacename As String
    Public alignmentname As String
    Public shiftalignmentname As String
    Public theprofile As clsProfilePlotOnePt1

    Function returnKey() As String

        Return UCase(Trim(surfacename)) & UCase(Trim(alignmentname)) & UCase(Trim(shiftalignmentname))
    End Function
End Class
