' Holds five text defaults and turns them into one line and back. makeString appends them through
' appendItem in a fixed order. breakString splits on "|" and reads positions 0 to 4 in that same
' order, so the two lists must change together.
Option Compare Text
Public Class clsNPDefaults
    Public cboLocation As String
    Public cboMinorFreq As String
    Public cboMajorFreq As String
    Public cboDesignSurface As String
    Public cboExistingSUrface As String

    Public Function makeString() As String
        Dim myString As New System.Text.StringBuilder
        appendItem(myString, cboLocation)
        appendItem(myString, cboMinorFreq)
        appendItem(myString, cboMajorFreq)
        appendItem(myString, cboDesignSurface)
        appendItem(myString, cboExistingSUrface)

        makeString = myString.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        Dim bits As String()
        ' Input with fewer than five "|"-separated parts raises an index error at the first
        ' missing position.
        bits = Split(data, "|")
        cboLocation = bits(0)
        cboMinorFreq = bits(1)
        cboMajorFreq = bits(2)
        cboDesignSurface = bits(3)
        cboExistingSUrface = bits(4)
    End Sub
End Class
