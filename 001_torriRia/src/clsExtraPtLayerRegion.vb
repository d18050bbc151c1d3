' Reads and writes one region entry as a comma-separated string. Field 0 is a tag, so breakString
' needs at least five fields. makeARDString writes the ts(201) tag, then the two integers, then
' offset and slope formatted to three decimals.
Option Compare Text
Option Explicit On

Public Class clsExtraPtLayerRegion
    Public regionID As Integer
    Public regionPn As Integer
    Public offset As Double
    Public slope As Double

    Public Sub New()
    End Sub

    Public Sub breakString(ByRef parString As String)
        Dim bits() As String
        bits = Split(parString, ",")
        regionID = Val(bits(1))
        regionPn = Val(bits(2))
        offset = Val(bits(3))
        slope = Val(bits(4))

    End Sub

    Public Sub makeARDString(ByRef parString As String)
        parString = ts(201).t & ","
        parString = parString & Trim(Str(regionID)) & "," & Trim(Str(regionPn)) & "," & Trim(myUtility.fPbFormat(offset, 10, 3)) & "," & Trim(myUtility.fPbFormat(slope, 10, 3))
    End Sub


End Class
