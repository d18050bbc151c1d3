''' <summary>
''' A coded point of a subgrade region; only its plan x and y are read.
''' </summary>
Public Structure xyzCodeTYPE
    Dim x As Double
    Dim y As Double
End Structure
