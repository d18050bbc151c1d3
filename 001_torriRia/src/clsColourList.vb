' Builds a fixed table of 53 colours from clsAutocadIndexColours.IndexRGB once in the constructor
' and returns them by position, wrapping positions above 52.
Option Strict On
Imports ardAssemblyOne.utilities
Imports torriRia.utilitiesLibrary
Imports torriRia.readReportsLibrary
Public Class clsColourList
    Dim col(52) As myColourRec

    Public Sub New()
        Dim aci As New clsAutocadIndexColours
        col(0) = aci.IndexRGB(1)
        col(1) = aci.IndexRGB(2)
        col(2) = aci.IndexRGB(3)
        col(3) = aci.IndexRGB(4)
        col(4) = aci.IndexRGB(5)
        col(5) = aci.IndexRGB(6)
        col(6) = aci.IndexRGB(7)
        col(7) = aci.IndexRGB(8)
        col(8) = aci.IndexRGB(9)
        Dim addOn As Boolean = True
        Dim newPos As Integer = 11
        ' Entries 9 to 52 take indices 11, 23, 31, 43, 51 and so on, alternately adding 12 and 8.
        ' After 251 the next index would be 263, so it restarts at 13 and runs 21, 33, 41 up to
        ' 193 for entry 52.
        For x As Integer = 9 To 52
            col(x) = aci.IndexRGB(newPos)
            If addOn = True Then
                addOn = False
                newPos = newPos + 12
            Else
                addOn = True
                newPos = newPos + 8
            End If
            If newPos >= 255 Then
                newPos = 13
            End If
        Next

    End Sub
    Public Function colourRec(number As Integer) As myColourRec
        Dim c As myColourRec

        ' Wraps by 52, not 53: 53 gives entry 1 and 104 gives entry 0, while 52 itself is used
        ' unchanged.
        If number > 52 Then
            number = number Mod 52
        End If

        c = col(number)

        Return c
    End Function

End Class
