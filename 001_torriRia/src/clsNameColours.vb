' Keeps named drafting-layer assignments in groups, stores them as "namedID|layerName" strings
' inside tagged text lines, and moves them to and from a grid. addToOutput writes a "<GroupName>"
' line and then one "<Item>" line per entry, and addGroup reads that same layout back. deepClone
' copies each entry by passing it through makeString and then breakString. writeToFlex and
' readFromFlex pair list item k with grid row k, so the rows must stay in list order between the
' two calls.
Option Compare Text
Imports System.Windows.Forms

Public Class clsNameAndCount
    Public name As String
    Public count As Integer

End Class
Public Class clsAlignmentDraftingLayers0   'aligns chainages to drafting layers defined in data file for the alignment
    Public namedID As String = ""
    Public layerName As String = ""

    Public Function makeString() As String
        Return namedID & "|" & layerName
    End Function

    ''' <summary>
    ''' A string without "|" makes ds(1) fail; On Error Resume Next skips that line, so layerName
    ''' keeps its current value. Any fields after the second are ignored.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim ds As String() = Split(data, "|")
        On Error Resume Next
        namedID = ds(0)
        layerName = ds(1)
    End Sub

End Class

Public Class clsNameColours1     'groups drafting layers into groups so layers with similar function can be named quickly.
    Public colourGroupName As String = ""
    Public colourList As New List(Of clsAlignmentDraftingLayers0)  'list of pipe specificiations and their drafting layers


    ''' <summary>
    ''' Entries are added to the existing colourList, which is not cleared first.
    ''' </summary>
    Public Sub deepClone(dataToCopy As clsNameColours1)
        colourGroupName = dataToCopy.colourGroupName
        For Each p1 As clsAlignmentDraftingLayers0 In dataToCopy.colourList
            Dim p2 As New clsAlignmentDraftingLayers0
            p2.breakString(p1.makeString)
            colourList.Add(p2)

        Next
    End Sub

    Public Sub addToOutput(output As List(Of String))

        output.Add("<GroupName>" & colourGroupName)
        For Each p1 As clsAlignmentDraftingLayers0 In colourList
            output.Add("<Item>" & p1.makeString)


        Next
    End Sub

    Public Sub addGroup(ByVal data As List(Of String))
        colourGroupName = Replace(data(0), "<GroupName>", "")
        Dim p1 As clsAlignmentDraftingLayers0
        Dim layerName As String

        For k As Integer = 1 To data.Count - 1
            If Trim(data(k)) <> "" Then
                p1 = New clsAlignmentDraftingLayers0
                layerName = Replace(data(k), "<Item>", "")
                p1.breakString(layerName)
                Me.colourList.Add(p1)
            End If

        Next

    End Sub

    Public Function returnRGB(name As String, ByRef layerName As String) As Boolean
        For Each p1 As clsAlignmentDraftingLayers0 In colourList
            ' With Option Compare Text this match ignores case. The first match wins; if nothing
            ' matches, layerName becomes "LINES" and the result is False.
            If name = p1.namedID Then
                layerName = p1.layerName
                Return True
            End If
        Next
        layerName = "LINES"
        Return False
    End Function


    Public Sub readFromFlex(flex As DataGridView)
        Dim k As Integer = 0
        For Each p1 As clsAlignmentDraftingLayers0 In colourList

            p1.layerName = flex.Rows(k).Cells(1).Value
            k = k + 1
        Next

    End Sub

    Public Sub writeToFlex(flex As DataGridView)
        Dim k As Integer = 0
        ' Adds three more rows than there are entries. Column 1 must be a combo box column for the
        ' cast below to work.
        flex.Rows.Add(colourList.Count + 3)

        Dim c1 As DataGridViewColumn = flex.Columns(1)
        Dim c2 As DataGridViewComboBoxColumn = c1
        If c2.Items.Contains("LINES") = False Then c2.Items.Add("LINES")

        For Each p1 As clsAlignmentDraftingLayers0 In colourList
            flex.Rows(k).Cells(0).Value = p1.namedID

            ' Layer names that are not in the combo list are shown as "LINES", because a combo
            ' cell's value has to be one of its items.
            If c2.Items.Contains(p1.layerName) Then
                flex.Rows(k).Cells(1).Value = p1.layerName
            Else
                flex.Rows(k).Cells(1).Value = "LINES"
            End If


            k = k + 1
        Next


    End Sub

End Class
