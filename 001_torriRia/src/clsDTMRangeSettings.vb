' Turns a value range into banded value strings plus a parallel colour array for shading.
' optIncrements 1 splits the range into a number of equal steps. optIncrements 2 steps by a fixed
' increment and merges in the extra values from listOfValues. Both modes start from mycolour, then
' move through index colours by txtIColourIncrement per band, wrapping with Mod 255. Any other
' optIncrements value returns False and leaves the outputs untouched.
Option Compare Text
Imports System.Windows.Forms
Public Class clsDTMRangeSettings
    Public txtDMinValue As Double
    Public txtDMaxValue As Double
    Public cboEqualIncrements As String
    Public txtDSpecifiedIncrement As Double
    Public chkRoundStart As String
    Public optIncrements As Integer
    Public mycolour As myColourRec
    Public txtIColourIncrement As Integer
    Public listOfValues As New List(Of Double)
    ''' <summary>
    ''' Default colour step of 10 index numbers per band.
    ''' </summary>
    Public Sub New()
        txtIColourIncrement = 10
    End Sub
    Public Function fillDataValues(ByRef dataList As List(Of String), ByRef colourArray() As myColourRec) As Boolean
        Select Case optIncrements
            Case 1
                Dim range As Double = txtDMaxValue - txtDMinValue
                ' Equal minimum and maximum also fail here, since they give a range of 0.
                If range <= 0 Then
                    MsgBox("Minimum Value is greater than Maximum Value", MsgBoxStyle.OkOnly, "DorreTra")
                    Return False
                End If
                ' The increment count comes from combo text through Val, so non-numeric text gives
                ' 0 and is rejected.
                Dim nnumber As Double = Val(cboEqualIncrements)
                If nnumber <= 0 Then
                    MsgBox("Number of increments is <= 0", MsgBoxStyle.OkOnly, "DorreTra")
                    Return False
                End If
                Dim gap As Double = range / nnumber
                dataList = New List(Of String)

                ' Sized with spare slots; the closing white band trims the array to the entries
                ' actually filled.
                ReDim colourArray(nnumber + 5)
                Dim acadIndex As Integer = -1
                acadIndex += 1
                Dim localColourNumber As Integer
                ' Finds the index colour nearest to mycolour, then remaps index numbers 1 to 6 to
                ' 10, 50, 90, 130, 170 and 210 before stepping starts.
                zdat.AutocadIndexColours.findIndex(mycolour.red, mycolour.green, mycolour.blue, localColourNumber, 10)
                If localColourNumber = 1 Then localColourNumber = 10
                If localColourNumber = 2 Then localColourNumber = 50
                If localColourNumber = 3 Then localColourNumber = 90

                If localColourNumber = 4 Then localColourNumber = 130
                If localColourNumber = 5 Then localColourNumber = 170
                If localColourNumber = 6 Then localColourNumber = 210
                Dim aa As New clsDTMColourValue
                aa.value = txtDMinValue
                aa.colour = mycolour
                colourArray(acadIndex) = mycolour
                dataList.Add(aa.makeString)
                Dim nextValue As Double
                nextValue = txtDMinValue
                ' Example: min 0, max 10 and 4 increments give a gap of 2.5 and bands 0, 2.5, 5,
                ' 7.5 and 10, with the colour index rising by 10 per band. The value 10 passes
                ' because of the 0.0001 tolerance. The next value, 12.5, becomes a white closing
                ' band, giving six strings. At most 64 steps are taken.
                For count = 1 To 64
                    nextValue += gap
                    If nextValue < txtDMaxValue + 0.0001 Then
                        localColourNumber += txtIColourIncrement
                        localColourNumber = localColourNumber Mod 255
                        acadIndex += 1
                        aa = New clsDTMColourValue
                        aa.value = nextValue
                        aa.colour = zdat.AutocadIndexColours.IndexRGB(localColourNumber)
                        colourArray(acadIndex) = aa.colour
                        dataList.Add(aa.makeString)
                    Else
                        acadIndex += 1
                        aa = New clsDTMColourValue
                        aa.value = nextValue
                        makeWhite(aa.colour)
                        colourArray(acadIndex) = aa.colour
                        ReDim Preserve colourArray(acadIndex)
                        dataList.Add(aa.makeString)
                        Exit For
                    End If
                Next
                Return True
            Case 2
                Dim range As Double = txtDMaxValue - txtDMinValue
                If range <= 0 Then
                    MsgBox("Minimum Value is greater than Maximum Value", MsgBoxStyle.OkOnly, "DorreTra")
                    Return False
                End If
                ' Returns False through Exit Function, because the Boolean result was never set.
                If txtDSpecifiedIncrement <= 0.0001 Then
                    MsgBox("Specified increment must be > 0", MsgBoxStyle.OkOnly, "DorreTra")
                    Exit Function
                End If
                Dim startValue As Double = txtDMinValue
                ' With rounding on, the start drops to a multiple of the increment at or below the
                ' minimum, and the end rises to a multiple at or above the maximum. Example: min
                ' 3.2, max 17.5 and increment 5 give 0 to 20, so the stepped values are 0, 5, 10,
                ' 15 and 20.
                If chkRoundStart = "1" Then
                    startValue = Math.Floor(txtDMinValue / txtDSpecifiedIncrement) * txtDSpecifiedIncrement
                    If startValue > txtDMinValue Then startValue -= txtDSpecifiedIncrement
                End If

                Dim endValue As Double = txtDMaxValue
                If chkRoundStart = "1" Then
                    endValue = Math.Ceiling(txtDMaxValue / txtDSpecifiedIncrement) * txtDSpecifiedIncrement
                    If endValue < txtDMaxValue Then endValue += txtDSpecifiedIncrement
                End If

                Dim listAll As New List(Of Double)
                listAll.Add(startValue)
                dataList = New List(Of String)
                ' At most 33 stepped values (the start plus 32 steps) are made before listOfValues
                ' is merged in.
                For count = 1 To 32
                    startValue += txtDSpecifiedIncrement
                    If startValue > endValue + 0.0001 Then Exit For
                    listAll.Add(startValue)
                Next
                ' The extra values are merged in and the whole list is sorted. Added values
                ' therefore take their place among the stepped ones and shift the colours of later
                ' bands; duplicates are kept.
                listAll.AddRange(listOfValues)
                listAll.Sort()
                Dim localColourNumber As Integer
                zdat.AutocadIndexColours.findIndex(mycolour.red, mycolour.green, mycolour.blue, localColourNumber, 10)
                If localColourNumber = 1 Then localColourNumber = 10
                If localColourNumber = 2 Then localColourNumber = 50
                If localColourNumber = 3 Then localColourNumber = 90
                If localColourNumber = 4 Then localColourNumber = 130
                If localColourNumber = 5 Then localColourNumber = 170
                If localColourNumber = 6 Then localColourNumber = 210
                ReDim colourArray(listAll.Count - 1)

                For count = 0 To listAll.Count - 1
                    Dim aa As New clsDTMColourValue
                    aa.value = listAll(count)
                    ' Only the lowest value gets mycolour itself; each later value steps the index
                    ' colour.
                    If count = 0 Then
                        aa.colour = mycolour
                    Else
                        localColourNumber += txtIColourIncrement
                        localColourNumber = localColourNumber Mod 255
                        aa.colour = zdat.AutocadIndexColours.IndexRGB(localColourNumber)
                    End If
                    colourArray(count) = aa.colour
                    dataList.Add(aa.makeString)
                Next
                Return True
        End Select
    End Function
End Class
