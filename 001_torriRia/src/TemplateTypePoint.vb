''' <summary>
''' One leg of a road template: its width, its slope (or, when the slope is the "not set" value
''' below -1.0E+29, its vertical rise), a flag and a label with the label's ID number.
''' </summary>
Public Structure TemplateTypePoint
    Dim width As Double
    Dim slope As Double
    Dim vertical As Double
    Dim flag As String
    Dim label As String
    Dim labelID As Integer

    ''' <summary>
    ''' The leg as a template line is read: width,slope,vertical,flag,label.
    ''' </summary>
    Function returnString() As String
        Return width & "," & slope & "," & vertical & "," & flag & "," & label
    End Function
End Structure
