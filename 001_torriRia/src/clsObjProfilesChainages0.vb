Option Compare Text

Public Class clsObjProfilesChainages0
    Implements IComparable
    Public setting As String
    'or START, KEY1 to KEY2,END
    'or a range of ZERO START to END represented as 0 to END
    Public active As String
    Public chainageRangeID As Integer
    Public savedID As Integer

    Public startCh As Double
    Public endCh As Double

    'low and high values in the chainage for a specific vector that gives
    'the maximum and minimum values
    Public lowGrid As Double
    Public highGrid As Double

    'pet the handle where graph would be drawn
    Public layoutHandle As Integer

    'used for vector(1) or VC(2)
    Public valueMethod As Integer

    Public Sub New()
        'needs to be created in some situations
    End Sub

    ''' <summary>
    ''' Writes eight fields in the fixed order that breakstring expects. G17 keeps the doubles exact
    ''' through a save and reload. savedID and layoutHandle are not saved.
    ''' </summary>
    Function makestring() As String
        Dim words As New System.Text.StringBuilder

        appendItem(words, setting)
        appendItem(words, active)
        appendItem(words, startCh.ToString("G17"))
        appendItem(words, endCh.ToString("G17"))
        appendItem(words, lowGrid.ToString("G17"))
        appendItem(words, highGrid.ToString("G17"))
        appendItem(words, chainageRangeID)
        appendItem(words, valueMethod)


        makestring = words.ToString

    End Function


    ''' <summary>
    ''' Reads fixed positions 0 to 7. Fewer than eight fields throws IndexOutOfRangeException.
    ''' </summary>
    Sub breakstring(ByVal data As String)
        Dim splitdata As String()

        splitdata = Split(data, "|")

        setting = splitdata(0)
        active = splitdata(1)
        startCh = myUVal(splitdata(2))
        endCh = myUVal(splitdata(3))
        lowGrid = myUVal(splitdata(4))
        highGrid = myUVal(splitdata(5))
        chainageRangeID = Val(splitdata(6))
        valueMethod = Val(splitdata(7))
    End Sub


    ''' <summary>
    ''' Sorts by startCh only. Equal starts return 0, and an object of another type throws
    ''' InvalidCastException.
    ''' </summary>
    Function CompareTo(ByVal obj As Object) As Integer _
        Implements IComparable.CompareTo

        Dim pt2 As clsObjProfilesChainages0

        ' Nothing is ordered after this instance.
        If obj Is Nothing Then Return -1

        pt2 = CType(obj, clsObjProfilesChainages0)

        If pt2.startCh > startCh Then
            Return -1
        ElseIf pt2.startCh = startCh Then
            Return 0
        Else
            Return 1
        End If

    End Function

End Class
