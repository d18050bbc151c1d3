''' <summary>
''' Builds a colour scale sorted by value and finds the colour band a number falls in.
''' breakColourTable parses each string through clsDTMColourValue into a clsColour0 holding a
''' threshold and an EntityColor, then sorts them with clsColour0.CompareTo. Neighbouring thresholds
''' bound each band, so N entries give N-1 bands, each coloured by its lower entry. findColour and
''' returnRangeStrings both walk these pairs, and clsEntityLayerColour holds one band's label with
''' its colour.
''' </summary>
Public Class clsColourCollectionTable
    Private cList As List(Of clsColour0)

    Sub New()

    End Sub
    Sub breakColourTable(table As List(Of String))
        ' One parser object is reused for every line, but each entry copies the value and builds a
        ' fresh EntityColor, so later lines do not change earlier entries.
        Dim acolourValue As New clsDTMColourValue
        cList = New List(Of clsColour0)
        For Each itm In table
            acolourValue.breakString(itm)
            Dim b As New clsColour0
            b.value = acolourValue.value
            b.colour = New Teigha.Colors.EntityColor(CByte(acolourValue.colour.red), CByte(acolourValue.colour.green), CByte(acolourValue.colour.blue))
            cList.Add(b)
        Next
        cList.Sort()

    End Sub

    Function findColour(value As Double, ByRef colour As Teigha.Colors.EntityColor, ByRef rangeString As String) As Boolean
        Dim I As Integer
        Dim tolerance As Double = 0.0001

        If cList.Count = 0 Then
            Return False
        End If

        ' Values more than the tolerance below the first threshold, or at or above the last
        ' threshold plus the tolerance, give False. Otherwise the first pair that
        ' inBetweenWithTolerance accepts supplies the colour; if no pair does, the function ends
        ' and returns the Boolean default False.
        If value < cList(0).value - tolerance Then
            Return False
        End If
        If value >= cList(cList.Count - 1).value + tolerance Then
            Return False
        End If

        For I = 0 To cList.Count - 2
            If inBetweenWithTolerance(value, cList(I).value,
                                  cList(I + 1).value,
                                  tolerance) Then
                colour = cList(I).colour
                rangeString = range(cList(I).value, cList(I + 1).value)
                Return True
            End If

        Next


    End Function

    Function returnRangeStrings() As List(Of clsEntityLayerColour)

        Dim atable As New List(Of clsEntityLayerColour)
        Dim anew As clsEntityLayerColour
        Dim aColor As Teigha.Colors.EntityColor

        For I = 0 To cList.Count - 2

            aColor = cList(I).colour
            anew = New clsEntityLayerColour
            anew.layerString = range(cList(I).value, cList(I + 1).value)
            anew.colour = cList(I).colour
            atable.Add(anew)

        Next

        Return atable

    End Function


    ''' <summary>
    ''' Thresholds 10 and 20 give 10-20, and -5 and 0 give -5-0.
    ''' </summary>
    Function range(v1 As Double, v2 As Double) As String
        Return v1.ToString & "-" & v2.ToString
    End Function


End Class
Public Class clsEntityLayerColour
    Public layerString As String
    Public colour As Teigha.Colors.EntityColor


End Class
Public Class clsColour0
    Implements IComparable

    Public value As Double
    Public colour As Teigha.Colors.EntityColor

    Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim otherColour = CType(obj, clsColour0)

        If Me.value < otherColour.value Then Return -1
        If Me.value = otherColour.value Then Return 0
        Return 1

    End Function


End Class
