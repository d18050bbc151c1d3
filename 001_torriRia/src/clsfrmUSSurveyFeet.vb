Option Compare Text
''' <summary>
''' Asks which foot the file is written in when the setting is to prompt: Yes for US survey feet,
''' No for international feet. selectedOutput and scalefactor then hold the choice and the factor
''' from the setting's unit to it.
''' </summary>
Public Class clsfrmUSSurveyFeet
    Public settings As clsUSFootConversion
    Public selectedOutput As USFUUT
    Public scalefactor As Double = 1.0#

    ''' <summary>False when cancelled.</summary>
    Public Function showform() As Boolean
        Select Case MsgBox("Write the file in US survey feet?" & vbCrLf & "No writes international feet.", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Feet")
            Case MsgBoxResult.Yes : selectedOutput = USFUUT.USSurveyFeet3
            Case MsgBoxResult.No : selectedOutput = USFUUT.Feet2
            Case Else : Return False
        End Select
        settings.computeScale(selectedOutput)
        scalefactor = settings.scaleFactor
        Return True
    End Function
End Class
