Option Compare Text
Public Class clsXDataBreakUp
    Public prefix As String 'generally a guid determined by the object to which the
    'xdata is attached
    Public plotUniqueLineIDfromPlotData As Integer 'the lineID generated as the plot data
    'is analysed and built into clsalinecollections. ie it is the index of the line as it
    'was harvested from the plot data before lines :were distributed into groups with one
    'alignmentData per group.  It is the basis used for determining which if the xdata lines
    ' have been changed / added or deleted
    Public dataKey As String 'Line data from datacards remains constant but its
    'linecollections can be redistributed, hence three ID's:

    '    1)  An xdata itemID which remains when the xdata line is edited, deleted or added to
    '    until it is completely deleted.
    '    2)  An IDinStyle which can change as lines are added or subtracted
    '    from the cogo collection. The IDinStyle is used as a identifier ; an ID pinpointing
    '    a specific spot in the cogo display Collections.
    '    3)  Line data from datacards which remains consistant for identical
    '    datacard Data Text. (ie on a data replot)
    Public lineIDInstyle As Integer
    Public editing As clsPlotItemEdited
    Public xdataKey As String 'prefix | topID| dataKey | lineIDInstyle | someoverrides.

    ''' <summary>
    ''' Layout is "prefix|lineID|dataKey|lineIDInstyle|", then "\G#@", then the editing text. Errors
    ''' are swallowed. Fields before the failing one take new values and later ones keep their old
    ''' values, so editing may stay Nothing. Val turns non-numeric text into 0.
    ''' </summary>
    Public Sub breakString(ByVal xdata As String)
        Dim parts() As String = Split(xdata, "\G#@") 'just 2
        Try
            xdataKey = parts(0)
            Dim vals() As String = Split(parts(0), "|")
            prefix = vals(0)
            plotUniqueLineIDfromPlotData = Val(vals(1))
            dataKey = vals(2)
            lineIDInstyle = Val(vals(3))
            editing = New clsPlotItemEdited
            editing.breakstring(parts(1))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The trailing "|" leaves an empty fifth field when the text is split.
    ''' </summary>
    Public Function makeString() As String
        Return CStr(prefix & "|" & _
        plotUniqueLineIDfromPlotData & "|" & _
        dataKey & "|" & _
        lineIDInstyle & "|")
    End Function
    Public Function makefullstring() As String
        Dim stBuilder As New System.Text.StringBuilder
        stBuilder.Append(makeString)
        stBuilder.Append("\G#@")
        ' editing must not be Nothing here, or this call throws.
        stBuilder.Append(editing.makestring)
        Return stBuilder.ToString
    End Function
End Class
