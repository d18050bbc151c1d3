' Fills combo boxes and grid combo columns with Left, Right and Both, and converts between those
' labels and sItems values by indexing one shared five-entry text array, which also holds Yes and
' No. Option Compare Text makes the Select Case label matching case-insensitive, so "left" reads
' as Left.
Option Compare Text
Option Explicit On
Public Class clsSTandardItems
    Dim text() As String
    Sub New()
        ReDim text(4)
        text(0) = "Left"
        text(1) = "Right"
        text(2) = "Both"
        text(3) = "Yes"
        text(4) = "No"
    End Sub
    Public Sub fillComboLeftRightBoth(cbo As ComboBox)
        cbo.DropDownStyle = ComboBoxStyle.DropDownList
        cbo.Items.Clear()
        cbo.Items.Add(text(0))
        cbo.Items.Add(text(1))
        cbo.Items.Add(text(2))
    End Sub
    ''' <summary>
    ''' Unlike the first overload, this leaves DropDownStyle as it is. An sItems value beyond the
    ''' array bounds is swallowed by the empty Catch, which leaves the combo text unchanged.
    ''' </summary>
    Public Sub fillComboLeftRightBoth(cbo As ComboBox, startUpValue As sItems)
        cbo.Items.Clear()
        cbo.Items.Add(text(0))
        cbo.Items.Add(text(1))
        cbo.Items.Add(text(2))
        Try
            cbo.Text = text(startUpValue)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub fillComboLeftRightBoth(cbo As DataGridViewComboBoxColumn)
        cbo.Items.Clear()
        cbo.Items.Add(text(0))
        cbo.Items.Add(text(1))
        cbo.Items.Add(text(2))
    End Sub
    Public Function readComboLeftRightBoth(value As String) As sItems
        Select Case value
            Case text(0)
                Return sItems.Left
            Case text(1)
                Return sItems.Right
            Case text(2)
                Return sItems.Both
            ' Unmatched or empty text falls back to Both.
            Case Else
                Return sItems.Both
        End Select
    End Function
    ''' <summary>
    ''' Indexes the array by the enum's numeric value, so textValue(readComboLeftRightBoth(x))
    ''' returns x only when Left, Right and Both equal 0, 1 and 2.
    ''' </summary>
    Public Function textValue(item As sItems) As String
        Return text(item)
    End Function
End Class
