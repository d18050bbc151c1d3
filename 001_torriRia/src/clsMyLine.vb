''' <summary>
''' Holds a line segment and tests a point against it using qDistAlong, which yields an along-line
''' value and an offset. The general check passes whenever that along-line value is within tolerance
''' either way, while the START and END variants also demand that it be non-positive or non-negative
''' respectively. Offsets under 0.0001 are snapped to zero.
''' </summary>
Public Class clsMyLine
    Dim x1 As Double
    Dim y1 As Double
    Dim x2 As Double
    Dim y2 As Double
    Dim lineLength As Double
    Sub New(tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double)
        x1 = tx1
        y1 = ty1
        x2 = tx2
        y2 = ty2
        lineLength = myUtility.distance(x1, y1, x2, y2)
    End Sub
    Sub New(tx1 As Double, ty1 As Double, bear As Double)
        x1 = tx1
        y1 = ty1
        ' 0.1F is a Single literal widened to Double, so the length is close to, but not exactly,
        ' 0.1; sPBBandD fills x2 and y2 from the start point, bearing and this length.
        lineLength = 0.1F
        myUtility.sPBBandD(x1, y1, bear, lineLength, x2, y2)
    End Sub
    Public Function stationOffsetCHeck(testX As Double, testY As Double, tolerance As Double, ByRef offset As Double, ByRef backOrForwardDistance As Double) As Boolean
        Dim tanDis As Double
        qDistAlong(x1, y1, x2, y2, testX, testY, lineLength, tanDis, offset)
        ' The test uses the along-line value only; the offset is reported but never limits a
        ' match.
        If Math.Abs(tanDis) < tolerance Then
            stationOffsetCHeck = True
            If Math.Abs(offset) < 0.0001 Then offset = 0.0#
            backOrForwardDistance = tanDis
        Else
            stationOffsetCHeck = False
            backOrForwardDistance = 0.0#
        End If
    End Function
    Public Function STARTstationOffsetCHeck(testX As Double, testY As Double, tolerance As Double, ByRef offset As Double, ByRef backOrForwardDistance As Double) As Boolean
        Dim tanDis As Double
        qDistAlong(x1, y1, x2, y2, testX, testY, lineLength, tanDis, offset)
        ' Example: tanDis 0.5 fails here regardless of tolerance, while tanDis -0.3 with tolerance
        ' 1 passes and is returned as backOrForwardDistance -0.3.
        If tanDis > 0 Then
            backOrForwardDistance = 0.0#
            Return False
        End If

        If Math.Abs(tanDis) < tolerance Then
            If Math.Abs(offset) < 0.0001 Then offset = 0.0#
            backOrForwardDistance = tanDis
            STARTstationOffsetCHeck = True
        Else
            backOrForwardDistance = 0.0#
            STARTstationOffsetCHeck = False
        End If
    End Function
    Public Function ENDstationOffsetCHeck(testX As Double, testY As Double, tolerance As Double, ByRef offset As Double, ByRef backOrForwardDistance As Double) As Boolean
        Dim tanDis As Double
        qDistAlong(x1, y1, x2, y2, testX, testY, lineLength, tanDis, offset)
        If tanDis < 0 Then 'check the endpoint is greater than the starting point
            backOrForwardDistance = 0.0#
            Return False
        End If

        If Math.Abs(tanDis) < tolerance Then
            If Math.Abs(offset) < 0.0001 Then offset = 0.0#
            backOrForwardDistance = tanDis
            ENDstationOffsetCHeck = True
        Else
            backOrForwardDistance = 0.0#
            ENDstationOffsetCHeck = False
        End If
    End Function

End Class
