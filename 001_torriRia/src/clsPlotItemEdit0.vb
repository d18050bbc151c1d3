' Represents one edited label item: the edited text, the three identifiers that group it, and the
' line it belongs to within its style. keyStringForItems builds the grouping key that
' clsPlotItemEdit2 uses to collect items. makeString and breakString save and restore the six text
' fields as one "|"-separated line, and CompareTo orders items by lineNo and then itemNo.
Option Compare Text

Public Class clsPlotItemEdit0
    Implements IComparable
    Public lineNo As Integer
    Public itemNo As Integer
    Public editItem5 As String
    Public newText As String
    Public LabelTypeIdentifier1 As String
    Public labelGroupID2 As String 'what sort of item it is, channel1 + label section2 , SAMPLE zs
    Public keyLocalIDAndStyleID3 As String 'local to group id + label style
    Public lineIDInStyle4 As String 'which line of the style it is normally "0"


    Public Function keyStringForItems() As String
        Dim sb As New Text.StringBuilder
        sb.Append(LabelTypeIdentifier1)
        sb.Append("|")
        sb.Append(labelGroupID2)
        sb.Append("|")
        sb.Append(keyLocalIDAndStyleID3)
        sb.Append("|")
        Return sb.ToString
    End Function

    Public Function makeString()
        Dim sb As New Text.StringBuilder
        appendItem(sb, editItem5)
        ' Pipes are replaced in the field itself, so a later split in breakString still finds the
        ' fields in their positions.
        newText = Replace(newText, "|", "l")
        appendItem(sb, newText)
        appendItem(sb, LabelTypeIdentifier1)
        appendItem(sb, labelGroupID2)
        appendItem(sb, keyLocalIDAndStyleID3)
        appendItem(sb, lineIDInStyle4)

        Return sb.ToString
    End Function

    ''' <summary>
    ''' lineNo and itemNo are not part of the saved line, so they keep whatever values the object
    ''' already has.
    ''' </summary>
    Public Sub breakString(data As String)

        Dim allBits() As String = Split(data, "|")
        editItem5 = allBits(0)
        newText = allBits(1)
        LabelTypeIdentifier1 = allBits(2)
        labelGroupID2 = allBits(3)
        keyLocalIDAndStyleID3 = allBits(4)
        lineIDInStyle4 = allBits(5)

    End Sub


    ''' <summary>
    ''' Equal lineNo and itemNo return 0.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' Returning -1 for Nothing places a missing item after this one. For example, lineNo 2
        ' with itemNo 5 against lineNo 2 with itemNo 7 gives -1, and lineNo 3 against lineNo 2
        ' gives 1 whatever the item numbers.
        If obj Is Nothing Then Return -1
        Dim otherItem As clsPlotItemEdit0 = obj
        If Me.lineNo < otherItem.lineNo Then
            Return -1
        ElseIf Me.lineNo = otherItem.lineNo Then
            If Me.itemNo < otherItem.itemNo Then
                Return -1
            ElseIf Me.itemNo = otherItem.itemNo Then
                Return 0
            Else
                Return 1
            End If
        Else
            Return 1
        End If
    End Function

End Class
