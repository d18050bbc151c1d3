' Holds one label's text parts: four padding strings, the plotted text, and a prefix and suffix
' that each carry an edited flag. The parts move to and from a DataGridViewRow, and to and from a
' "|"-split string. plottedstring joins them into the text that is drawn. updateprefixAndSuffix
' replaces only a prefix or suffix whose flag is 0, so edits made by hand survive new defaults.
Option Compare Text
Imports System.Windows.Forms

Public Class clsLabelTextEdit

    Public padding1 As String
    Public padding2 As String
    Public padding3 As String
    Public padding4 As String

    Public plottedText As String

    Public prefix As New clsTextEdit
    Public suffix As New clsTextEdit

    Public editID As String
    Public textID As String
    Public rowNumberoNfLEX As Integer
    Public INTERNALItemNo As Integer
    Public GUID As String
    Public cutfillNotUsed As labelsUseMode

    ''' <summary>
    ''' Reads grid columns 1, 2, 3, 5, 6 and 7 only. The textID, plottedText and editID that fillrow
    ''' writes to columns 0, 4 and 8 are not read back, and neither are padding2 or padding3.
    ''' </summary>
    Public Sub readRow(ByVal row As DataGridViewRow)
        With row
            padding1 = .Cells(1).Value

            prefix.text = .Cells(2).Value
            prefix.isedited = 0
            If .Cells(3).Value Then
                prefix.isedited = 1
            End If

            suffix.text = .Cells(5).Value
            suffix.isedited = 0
            If .Cells(6).Value Then
                suffix.isedited = 1
            End If

            padding4 = .Cells(7).Value

        End With
    End Sub

    Public Sub fillrow(ByVal row As DataGridViewRow)
        With row
            .Cells(0).Value = textID
            .Cells(1).Value = padding1
            .Cells(2).Value = prefix.text
            If prefix.isedited = 1 Then
                .Cells(3).Value = True
            Else
                .Cells(3).Value = False
            End If

            .Cells(4).Value = plottedText
            .Cells(5).Value = suffix.text

            If suffix.isedited = 1 Then
                .Cells(6).Value = True
            Else
                .Cells(6).Value = False
            End If

            .Cells(7).Value = padding4
            .Cells(8).Value = editID
        End With
    End Sub
    ''' <summary>
    ''' The field order here must stay in step with the indices 0 to 12 that breakstring reads.
    ''' </summary>
    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder

        appendItem(sb, padding1)
        appendItem(sb, padding2)
        appendItem(sb, padding3)
        appendItem(sb, padding4)

        appendItem(sb, plottedText)

        appendItem(sb, prefix.text)
        appendItem(sb, prefix.isedited)
        appendItem(sb, suffix.text)
        appendItem(sb, suffix.isedited)

        appendItem(sb, textID)
        appendItem(sb, editID)
        appendItem(sb, GUID)

        appendItem(sb, cutfillNotUsed)

        Return sb.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        ' If the string has fewer than 13 fields, the out-of-range reads are skipped, so those
        ' fields keep their previous values. Val turns non-numeric flags into 0.
        On Error Resume Next
        Dim mystring() As String = Strings.Split(data, "|")

        padding1 = mystring(0)
        padding2 = mystring(1)
        padding3 = mystring(2)
        padding4 = mystring(3)

        plottedText = mystring(4)

        prefix.text = mystring(5)
        prefix.isedited = Val(mystring(6))
        suffix.text = mystring(7)
        suffix.isedited = Val(mystring(8))
        textID = mystring(9)
        editID = mystring(10)
        GUID = mystring(11)
        cutfillNotUsed = Val(mystring(12))

    End Sub

    Public Sub updateprefixAndSuffix(ByVal pre As String,
                                     ByVal suf As String)
        If prefix.isedited = 0 Then prefix.text = pre
        If suffix.isedited = 0 Then suffix.text = suf
    End Sub

    ''' <summary>
    ''' Each part is trimmed before joining. For example, "(", "CH ", "100", " m" and ")" give
    ''' "(CH100m)".
    ''' </summary>
    Public Function plottedstring() As String

        Dim sb As New System.Text.StringBuilder
        sb.Append(Strings.Trim(padding1))
        sb.Append(Strings.Trim(prefix.text))

        sb.Append(Strings.Trim(padding2))

        sb.Append(Strings.Trim(plottedText))

        sb.Append(Strings.Trim(padding3))
        sb.Append(Strings.Trim(suffix.text))


        sb.Append(Strings.Trim(padding4))

        Return sb.ToString

    End Function

End Class
