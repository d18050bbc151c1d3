''' <summary>
''' Adapts a row of chainage with left and right cross-falls to IReturnDataPair. X is the chainage,
''' Y1 is the left fall and Y2 is the right fall. Y3 to Y6 return the default Double, 0.
''' clsSuperEntry1 holds a list of these rows.
''' </summary>
Public Class clsSuperEntry0
    Implements IReturnDataPair

    Public chainage As Double
    Public leftXFall As Double

    Public rightXFall As Double

    Public Function returnX() As Double Implements IReturnDataPair.returnX
        Return Me.chainage
    End Function

    Public Function returnY1() As Double Implements IReturnDataPair.returnY1
        Return leftXFall
    End Function

    Public Function returnY2() As Double Implements IReturnDataPair.returnY2
        Return rightXFall
    End Function

    Public Function returnY3() As Double Implements IReturnDataPair.returnY3
        Dim a As Double
        Return a
    End Function

    Public Function returnY4() As Double Implements IReturnDataPair.returnY4
        Dim a As Double
        Return a
    End Function

    Public Function returnY5() As Double Implements IReturnDataPair.returnY5
        Dim a As Double
        Return a
    End Function

    Public Function returnY6() As Double Implements IReturnDataPair.returnY6
        Dim a As Double
        Return a
    End Function
End Class
''' <summary>
''' The list is created with the instance, so callers can add rows at once without a Nothing check.
''' </summary>
Public Class clsSuperEntry1
    Public superSheet As List(Of clsSuperEntry0) = New List(Of clsSuperEntry0)

End Class
