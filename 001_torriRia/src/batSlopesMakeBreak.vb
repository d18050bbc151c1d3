' Holds one slope record parsed from a comma-separated string and gives, for any chainage, the
' left and right cut and fill values, either as a new comma-separated record or as numbers.
' breakString must run first, because every other method reads only the fields it fills. A blank
' cut or fill field becomes the -1.0E+30 marker; the other methods pass it through unchanged, and
' createStr writes it as a single space. When constant is 1 the start values apply at every
' chainage; otherwise myUtility.RoadPtsInterpolate works each value out between startChain and
' endChain.
Option Compare Text
Option Strict Off
Option Explicit On

Public Class batSlopesMakeBreak

    Public startChain As Double
    Public endChain As Double
    Public LEFTstartCut As Double
    Public LEFTstartFill As Double
    Public LEFTendCut As Double
    Public LEFTendFill As Double
    Public RIGHTstartCut As Double
    Public RIGHTstartFill As Double
    Public RIGHTendCut As Double
    Public RIGHTendFill As Double
    ''' <summary>
    ''' Read from field 7. A value of 0 makes breakString read separate end values, and 1 makes the
    ''' output methods skip interpolation.
    ''' </summary>
    Public constant As Integer
    Public leftAlign As String
    Public rightAlign As String
    Public selectedSide As String
    Public parString As String

    ''' <summary>
    ''' Fields are read by position 1 to 14, and field 0 is never read. For example,
    ''' "tag,0,100,1.5,2,1.5,2,1,,,,,L,R,Left" gives startChain 0, endChain 100 and constant 1, and
    ''' the end values are copied from the start values.
    ''' </summary>
    Public Sub breakString(ByRef parameters As String)
        parString = parameters
        Dim b() As String
        b = Split(parString, ",")
        ' If the record is short, each missing index raises and that assignment is skipped. The
        ' field then keeps the value it held before, so a reused object can carry values over from
        ' an earlier record.
        On Error Resume Next
        startChain = Val(b(1))
        endChain = Val(b(2))
        LEFTstartCut = convert(b(3))
        LEFTstartFill = convert(b(4))
        RIGHTstartCut = convert(b(5))
        RIGHTstartFill = convert(b(6))
        constant = Val(b(7))
        leftAlign = Trim(b(12))
        rightAlign = Trim(b(13))
        selectedSide = Trim(b(14))
        ' Only an exact 0 reads end values of their own; any other value copies the start values,
        ' so the slope stays the same along the range.
        If constant = 0 Then
            LEFTendCut = convert(b(8))
            LEFTendFill = convert(b(9))
            RIGHTendCut = convert(b(10))
            RIGHTendFill = convert(b(11))
        Else
            LEFTendCut = LEFTstartCut
            LEFTendFill = LEFTstartFill
            RIGHTendCut = RIGHTstartCut
            RIGHTendFill = RIGHTstartFill
        End If
    End Sub
    ''' <summary>
    ''' The cut and fill go in the fourth and fifth comma-separated places, after three fixed
    ''' fields, and leftAlign comes last.
    ''' </summary>
    Public Function makeLeftString(ByRef chainage As Double) As String
        Dim x1, x2 As Double
        If constant = 1 Then
            makeLeftString = ts(153).t & ",-10000,1000000," & createStr(LEFTstartCut) & "," & createStr(LEFTstartFill) & ",0,0,0," & leftAlign
        Else
            ' If either end is blank there is nothing to interpolate, so the result stays blank.
            ' Cut and fill are checked on their own, so one can be blank while the other is
            ' interpolated.
            If LEFTstartCut < -1.0E+29 Or LEFTendCut < -1.0E+29 Then
                x1 = -1.0E+30
            Else
                myUtility.RoadPtsInterpolate(startChain, LEFTstartCut, endChain, LEFTendCut, chainage, x1)
            End If
            If LEFTstartFill < -1.0E+29 Or LEFTendFill < -1.0E+29 Then
                x2 = -1.0E+30
            Else
                myUtility.RoadPtsInterpolate(startChain, LEFTstartFill, endChain, LEFTendFill, chainage, x2)
            End If
            makeLeftString = ts(153).t & ",-10000,1000000," & createStr(x1) & "," & createStr(x2) & ",0,0,0," & leftAlign
        End If
    End Function
    ''' <summary>
    ''' Same steps as makeLeftString, using the RIGHT fields and rightAlign.
    ''' </summary>
    Public Function makeRightString(ByRef chainage As Double) As String
        Dim x1, x2 As Double
        If constant = 1 Then
            makeRightString = ts(153).t & ",-10000,1000000," & createStr(RIGHTstartCut) & "," & createStr(RIGHTstartFill) & ",0,0,0," & rightAlign
        Else
            If RIGHTstartCut < -1.0E+29 Or RIGHTendCut < -1.0E+29 Then
                x1 = -1.0E+30
            Else
                myUtility.RoadPtsInterpolate(startChain, RIGHTstartCut, endChain, RIGHTendCut, chainage, x1)
            End If
            If RIGHTstartFill < -1.0E+29 Or RIGHTendFill < -1.0E+29 Then
                x2 = -1.0E+30
            Else
                myUtility.RoadPtsInterpolate(startChain, RIGHTstartFill, endChain, RIGHTendFill, chainage, x2)
            End If
            makeRightString = ts(153).t & ",-10000,1000000," & createStr(x1) & "," & createStr(x2) & ",0,0,0," & rightAlign
        End If
    End Function
    ''' <summary>
    ''' Blank or all-space text gives the marker; anything else goes through Val, so non-numeric
    ''' text gives 0, not blank.
    ''' </summary>
    Private Function convert(ByRef aStr As String) As Double
        If Trim(aStr) = "" Then
            convert = -1.0E+30
        Else
            convert = Val(aStr)
        End If
    End Function

    ''' <summary>
    ''' The single space keeps the output record's field count fixed. Other values are formatted by
    ''' myUtility.fPbFormat with 10 and 4, then trimmed.
    ''' </summary>
    Public Function createStr(ByRef value As Double) As String
        If value < -1.0E+29 Then
            createStr = " "
        Else
            createStr = Trim(myUtility.fPbFormat(value, 10, 4))
        End If
    End Function

    ''' <summary>
    ''' Numeric form of makeLeftString. It writes the results into cutbat and fillbat and leaves the
    ''' -1.0E+30 marker for blank values, for the caller to test.
    ''' </summary>
    Public Sub returnleft(ByRef chainage As Double, ByRef cutbat As Double, ByRef fillbat As Double)
        If constant = 1 Then
            cutbat = LEFTstartCut
            fillbat = LEFTstartFill
        Else
            If LEFTstartCut < -1.0E+29 Or LEFTendCut < -1.0E+29 Then
                cutbat = -1.0E+30
            Else
                myUtility.RoadPtsInterpolate(startChain, LEFTstartCut, endChain, LEFTendCut, chainage, cutbat)
            End If
            If LEFTstartFill < -1.0E+29 Or LEFTendFill < -1.0E+29 Then
                fillbat = -1.0E+30
            Else
                myUtility.RoadPtsInterpolate(startChain, LEFTstartFill, endChain, LEFTendFill, chainage, fillbat)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Right-side form of returnleft, reading the RIGHT fields.
    ''' </summary>
    Public Sub returnRight(ByRef chainage As Double, ByRef cutbat As Double, ByRef fillbat As Double)
        If constant = 1 Then
            cutbat = RIGHTstartCut
            fillbat = RIGHTstartFill
        Else
            If RIGHTstartCut < -1.0E+29 Or RIGHTendCut < -1.0E+29 Then
                cutbat = -1.0E+30
            Else
                myUtility.RoadPtsInterpolate(startChain, RIGHTstartCut, endChain, RIGHTendCut, chainage, cutbat)
            End If
            If RIGHTstartFill < -1.0E+29 Or RIGHTendFill < -1.0E+29 Then
                fillbat = -1.0E+30
            Else
                myUtility.RoadPtsInterpolate(startChain, RIGHTstartFill, endChain, RIGHTendFill, chainage, fillbat)
            End If
        End If
    End Sub

End Class
