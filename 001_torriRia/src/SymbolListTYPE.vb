''' <summary>
''' One symbol rule of a cross-section plot: between startChain and endChain, points with this code
''' get Symbol, scaled by scalebyX/scalebyY and moved by xoffset/yoffset, labelled in labelStyle.
''' </summary>
Public Structure SymbolListTYPE
    Dim startChain As Double
    Dim endChain As Double
    Dim code As String
    Dim Symbol As String
    Dim scalebyX As Double
    Dim scalebyY As Double
    Dim xoffset As Double
    Dim yoffset As Double
    Dim labelStyle As String
End Structure
