''' <summary>
''' A row of plotted values: x and up to six y values.
''' </summary>
Public Interface IReturnDataPair
    Function returnX() As Double
    Function returnY1() As Double
    Function returnY2() As Double
    Function returnY3() As Double
    Function returnY4() As Double
    Function returnY5() As Double
    Function returnY6() As Double
End Interface
