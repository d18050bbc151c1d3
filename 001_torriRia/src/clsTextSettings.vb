' Holds one text item's position, layer, style, alignment, angle and size, ready to be copied into
' a plot text object.
Imports Teigha.DatabaseServices

Public Class clsTextSettings
    Public x, y As Double
    Public textLayer As String
    Public text As String
    Public textStyle As String
    Public horizontalMode As Teigha.DatabaseServices.TextHorizontalMode
    Public verticalMode As Teigha.DatabaseServices.TextVerticalMode
    Public textAngle As Double
    Public textSize As Double

    ''' <summary>
    ''' Each call adds a new clsAutocadText to plotobjects.text. Calling it twice adds two texts,
    ''' and later changes to these fields don't alter texts already added.
    ''' </summary>
    Public Sub addText(ByVal plotobjects As clsMyObjectCollection)
        Dim myText1 As New clsAutocadText
        With myText1
            .x = Me.x
            .y = Me.y
            .textLayer = Me.textLayer
            .text = Me.text
            .textStyle = Me.textStyle
            .horizontalMode = Me.horizontalMode
            .verticalMode = Me.verticalMode
            .textAngle = Me.textAngle
            .textSize = Me.textSize
        End With
        plotobjects.text.Add(myText1)
    End Sub
End Class
