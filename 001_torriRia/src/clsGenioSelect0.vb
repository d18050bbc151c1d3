Option Compare Text
''' <summary>
''' Which strings of a road go to a GENIO file, under which names, and over which chainages. Each
''' selected code is a pair: ARDString the string's code, MXString the name written for it (blank
''' keeps the code).
''' </summary>
Public Class clsGenioSelect0
    Public codes As New List(Of modStructFromRoads.GenioTableTYPE_Roads)
    Public startChainage As Double
    Public endChainage As Double
    Public actualStart As Double
    Public actualEnd As Double

    ''' <summary>
    ''' The range in increasing chainage, whichever way round it was given.
    ''' </summary>
    Public Sub createActualChainages()
        actualStart = Math.Min(startChainage, endChainage)
        actualEnd = Math.Max(startChainage, endChainage)
    End Sub

    ''' <summary>
    ''' found is True when the code is selected (compared trimmed, in any case); name is then the
    ''' name to write.
    ''' </summary>
    Public Sub findcode(ByVal code As String, ByRef name As String, ByRef found As Boolean)
        found = False
        name = ""
        For Each c As modStructFromRoads.GenioTableTYPE_Roads In codes
            If Trim(c.ARDString) = Trim(code) Then
                name = c.MXString
                found = True
                Exit Sub
            End If
        Next
    End Sub
End Class
