' Holds one range of basic slope settings and converts it to and from a single separator-delimited
' record line. The range is a start and end chainage plus twenty-two text fields. makeARDString
' writes the fields in a fixed order behind a "BasicSlope" tag, and breakString reads them back by
' position, so both methods must keep the same field order.
Option Compare Text

Public Class clsBasicSlopeData

    'Fields
    Public startChain As Double
    Public endChain As Double

    Public Adddaylightlink As String
    Public CutSlope1in As String
    Public FillSlope1in As String
    Public ForeSlope1in As String
    Public FORESLOPEwidth As String
    Public Bottomwidth As String
    Public Backslope1 As String
    Public Backslopewidth As String
    Public RoundingOption As String
    Public roundBY As String
    Public Roundingparameter As String
    Public RoundingTesselation As String

    Public PlaceLinedMaterials As String
    Public SlopeLimit1_1in As String
    Public Material1Thickness As String
    Public Material1Type As String
    Public SlopeLimit2_1in As String
    Public Material2Thickness As String
    Public Material2Type As String
    Public SlopeLimit3_1in As String
    Public Material3Thickness As String
    Public Material3Type As String

    ''' <summary>
    ''' Produces 25 fields joined by zdat.cSep: the tag at index 0, the two chainages at 1 and 2,
    ''' and the text fields at 3 to 24, with no separator after the last one.
    ''' </summary>
    Public Function makeARDString() As String
        'Create a string to write to ard file
        Dim myStr As String
        myStr = "BasicSlope" & zdat.cSep
        ' Chainages go through myUtility.fPbFormat with arguments 10 and 3, and Trim strips any
        ' surrounding spaces so the field holds only the number text.
        myStr = myStr & Trim(myUtility.fPbFormat(startChain, 10, 3)) & zdat.cSep
        myStr = myStr & Trim(myUtility.fPbFormat(endChain, 10, 3)) & zdat.cSep

        ' Text fields are written unchanged, so a value that itself contains zdat.cSep would split
        ' into extra fields and shift every later position when read back.
        myStr = myStr & Adddaylightlink & zdat.cSep
        myStr = myStr & CutSlope1in & zdat.cSep
        myStr = myStr & FillSlope1in & zdat.cSep
        myStr = myStr & ForeSlope1in & zdat.cSep
        myStr = myStr & FORESLOPEwidth & zdat.cSep
        myStr = myStr & Bottomwidth & zdat.cSep
        myStr = myStr & Backslope1 & zdat.cSep
        myStr = myStr & Backslopewidth & zdat.cSep
        myStr = myStr & RoundingOption & zdat.cSep
        myStr = myStr & roundBY & zdat.cSep
        myStr = myStr & Roundingparameter & zdat.cSep
        myStr = myStr & RoundingTesselation & zdat.cSep
        myStr = myStr & PlaceLinedMaterials & zdat.cSep
        myStr = myStr & SlopeLimit1_1in & zdat.cSep
        myStr = myStr & Material1Thickness & zdat.cSep
        myStr = myStr & Material1Type & zdat.cSep
        myStr = myStr & SlopeLimit2_1in & zdat.cSep
        myStr = myStr & Material2Thickness & zdat.cSep
        myStr = myStr & Material2Type & zdat.cSep
        myStr = myStr & SlopeLimit3_1in & zdat.cSep
        myStr = myStr & Material3Thickness & zdat.cSep
        myStr = myStr & Material3Type

        makeARDString = myStr
    End Function

    ''' <summary>
    ''' Index 0, the tag, is skipped; a line with fewer than 25 fields raises an index-out-of-range
    ''' error because nothing here handles it.
    ''' </summary>
    Public Sub breakString(ByVal param As String)
        Dim values() As String
        values = Split(param, zdat.cSep)
        ' Val reads the leading number with a period as decimal point and yields 0 for text that
        ' does not start with a number.
        startChain = Val(values(1))
        endChain = Val(values(2))
        Adddaylightlink = Trim(values(3))
        CutSlope1in = Trim(values(4))
        FillSlope1in = Trim(values(5))
        ForeSlope1in = Trim(values(6))
        FORESLOPEwidth = Trim(values(7))
        Bottomwidth = Trim(values(8))
        Backslope1 = Trim(values(9))
        Backslopewidth = Trim(values(10))
        RoundingOption = Trim(values(11))
        roundBY = Trim(values(12))
        Roundingparameter = Trim(values(13))
        RoundingTesselation = Trim(values(14))
        PlaceLinedMaterials = Trim(values(15))
        SlopeLimit1_1in = Trim(values(16))
        Material1Thickness = Trim(values(17))
        Material1Type = Trim(values(18))
        SlopeLimit2_1in = Trim(values(19))
        Material2Thickness = Trim(values(20))
        Material2Type = Trim(values(21))
        SlopeLimit3_1in = Trim(values(22))
        Material3Thickness = Trim(values(23))
        Material3Type = Trim(values(24))

    End Sub


End Class
