' Holds a fixed batter width range between two chainages, copied from a clsBatterDat19, and
' returns the left or right width at a given chainage. A value below -1.0E+29 marks missing data,
' and the interpolation returns -1.0E+30 when a value it needs is missing. Left widths come back
' negative and right widths positive, so the sign gives the side.
Option Compare Text

Public Class clsAddFixedBatters

    Public dataString As String

    Public startChainage As Double
    Public endChainage As Double
    Public startLeftWidth As Double
    Public startRightWidth As Double
    Public endLeftWidth As Double
    Public endRightWidth As Double
    Public constantWidth As Boolean

    Public Sub splitString(ByRef dataObj As clsBatterDat19)

        startChainage = dataObj.startChainage
        endChainage = dataObj.endChainage

        startLeftWidth = dataObj.txtS019LeftWidth_x3

        startRightWidth = dataObj.txtS019RightWidth_x4
        ' Only "1" counts as constant width.
        If dataObj.chk019ConstantWidths_x5 = "1" Then
            constantWidth = True
        Else
            constantWidth = False
        End If

        endLeftWidth = dataObj.txtS019EndLeftWidth_x6
        endRightWidth = dataObj.txtS019EndRightWidth_x7


    End Sub
    ''' <summary>
    ''' Blank text becomes the -1.0E+30 missing marker that the interpolation checks test for.
    ''' </summary>
    Private Function convert(ByRef aStr As String) As Double
        If Trim(aStr) = "" Then convert = -1.0E+30 : Exit Function

        convert = Val(aStr)

    End Function

    Public Function createInterpolatedStringLeft(ByRef chainage As Double) As String


    End Function


    Public Function createInterpolatedStringRight(ByRef chainage As Double) As String

    End Function
    ''' <summary>
    ''' With constant widths, the start width is returned for every chainage. Otherwise
    ''' myUtility.RoadPtsInterpolate fills value from the start and end points, and the result is
    ''' negated, so 2.5 and -2.5 both give -2.5.
    ''' </summary>
    Public Function interpolateLeft(ByRef chainage As Double) As Double

        If constantWidth = True Then interpolateLeft = -Math.Abs(startLeftWidth) : Exit Function

        If startChainage < -1.0E+29 Or startLeftWidth < -1.0E+29 Or endChainage < -1.0E+29 Or endLeftWidth < -1.0E+29 Then
            interpolateLeft = -1.0E+30 : Exit Function
        End If

        Dim value As Double

        myUtility.RoadPtsInterpolate(startChainage, startLeftWidth, endChainage, endLeftWidth, chainage, value)

        interpolateLeft = (-Math.Abs(value))

    End Function
    Public Function interpolateRight(ByRef chainage As Double) As Double

        ' A constant right width is used only when the start width is not the missing marker;
        ' otherwise the range check below decides. The result is made positive, so -2.5 gives 2.5.
        If constantWidth = True AndAlso startRightWidth >= -1.0E+29 Then interpolateRight = Math.Abs(startRightWidth) : Exit Function

        If startChainage < -1.0E+29 Or startRightWidth < -1.0E+29 Or endChainage < -1.0E+29 Or endRightWidth < -1.0E+29 Then
            interpolateRight = -1.0E+30 : Exit Function
        End If

        Dim value As Double

        myUtility.RoadPtsInterpolate(startChainage, startRightWidth, endChainage, endRightWidth, chainage, value)

        interpolateRight = (Math.Abs(value))

    End Function
End Class
