' Keeps a case-insensitive set of strings in an array whose slot 0 is unused, so UBound(list)
' equals the entry count and entries live at 1 upward. Entries are added one at a time with a
' duplicate check, or replaced wholesale from a List. The fill methods sort the array in place
' before copying it into a list or combo control, so positions returned by entryInList change
' after any fill.
Option Compare Text
Public Class clsListChecker
    Private list() As String
    Private Sub Class_Initialize_Renamed()
        ReDim list(0)

    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Returns at once if the item matches any entry ignoring case; otherwise grows the array by
    ''' one and appends, keeping insertion order until a sort.
    ''' </summary>
    Public Sub addEntry(ByRef iTem As String)
        Dim ii As Integer
        Dim jj As Integer

        For ii = 1 To UBound(list)
            If UCase(iTem) = UCase(list(ii)) Then Exit Sub 'ok its already in the list
        Next
        jj = UBound(list) + 1
        ReDim Preserve list(jj)
        list(jj) = iTem
    End Sub
    ''' <summary>
    ''' Returns the position, from 1, of the first match ignoring case.
    ''' </summary>
    Public Function entryInList(ByRef iTem As String) As Integer 'returns 0 if its not in list
        Dim ii As Integer

        For ii = 1 To UBound(list)
            If UCase(iTem) = UCase(list(ii)) Then Return ii
        Next
        Return 0
    End Function


    ''' <summary>
    ''' Shell-style sort with a halving gap. For each gap, passes repeat until one makes no swap,
    ''' and each new pass stops at the last swap position minus the gap. The comparison follows
    ''' Option Compare Text, so order ignores case. With 4 entries the gap runs 2 then 1; with 0 or
    ''' 1 entry the gap starts at 0 and nothing is done.
    ''' </summary>
    Public Sub sortList()
        Dim size As Integer
        Dim gap As Integer
        Dim lastPosn As Integer
        Dim bottom As Integer
        Dim top As Integer
        Dim i As Integer
        Dim t As String

        size = UBound(list)
        bottom = 1
        gap = (size - bottom + 1) \ 2
        While gap > 0
            lastPosn = size - gap
            Do
                i = 0
                For top = bottom To lastPosn
                    If list(top) > list(top + gap) Then
                        t = list(top)
                        list(top) = list(top + gap)
                        list(top + gap) = t
                        i = top
                    End If
                Next
                lastPosn = i - gap
            Loop Until i = 0
            gap = gap \ 2
        End While


    End Sub
    Public Sub returnList(ByRef data As List(Of String))
        data = New List(Of String)
        For ii = 1 To UBound(list)
            data.Add(list(ii))
        Next
    End Sub
    Public Sub returnList(ByRef data() As String)

        ReDim data(UBound(list))
        data = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(list)
    End Sub
    ''' <summary>
    ''' Each entry is followed by a pipe and two spaces end the text, so an empty list yields just
    ''' the two spaces.
    ''' </summary>
    Public Function returnPipeList() As String
        Dim rr As Integer
        returnPipeList = ""
        For rr = 1 To UBound(list)
            returnPipeList = returnPipeList + list(rr) + "|"
        Next
        returnPipeList = returnPipeList + "  "

    End Function
  
    Public Sub clear()
        ReDim list(0)
    End Sub
    Public Function count() As Integer
        count = UBound(list)


    End Function
    Public Sub FillListBox(ByRef listBox As ListBox)
        Dim ii As Integer
        listBox.Items.Clear()
        ' Sorting here reorders the stored list itself, not only the control.
        sortList()
        For ii = 1 To UBound(list)
            listBox.Items.Add(list(ii))
        Next

    End Sub
    Public Sub fillComboBox(ByRef combo As DataGridViewComboBoxColumn)
        Dim ii As Integer
        combo.Items.Clear()
        sortList()

        For ii = 1 To UBound(list)
            combo.Items.Add(list(ii))
        Next

    End Sub
    Public Sub fillComboBox(ByRef combo As DataGridViewComboBoxCell)
        Dim ii As Integer
        combo.Items.Clear()
        sortList()

        For ii = 1 To UBound(list)
            combo.Items.Add(list(ii))
        Next

    End Sub
    Public Sub fillComboBox(ByRef combo As ComboBox)
        Dim ii As Integer
        combo.Items.Clear()
        sortList()

        For ii = 1 To UBound(list)
            combo.Items.Add(list(ii))
        Next

    End Sub
    ''' <summary>
    ''' Replaces the whole list with aList in its order, without removing duplicates; slot 0 stays
    ''' unused.
    ''' </summary>
    Public Sub addEntry(aList As List(Of String))
        ReDim list(aList.Count)
        Dim kountr As Integer = 0
        For Each var In aList
            kountr = kountr + 1
            list(kountr) = var

        Next

    End Sub
End Class
