' Shows point data in a ListView (Listbox1) and lets the user export it, zoom to it, mark rows and
' delete them from the drawing. A single click zooms the drawing to the coordinates in columns 1
' and 2 of the selected row. A double click toggles a row's Aquamarine highlight, and the delete
' button removes the drawing entity behind each highlighted row before refreshing the point data.
' Clicking a column header sorts the rows with the nested ListViewItemComparer. A separate button
' redraws circles on the error_circles layer from group_of_comparisons.
Imports System.Collections.Generic
Imports System.Data
Imports System.Windows.Forms


Friend Class form_listdata_cols


    Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
    End Sub
    Private Sub UserForm_Activate()
    End Sub

    Private Sub form_listdata_form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NAME_OF_FORM = Me.Text

    End Sub

    Private Sub savetocsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles savetocsv.Click
        Dim a, s As Integer
        SaveFileDialog_csv.Title = Me.Text
        SaveFileDialog_csv.FileName = ""
        SaveFileDialog_csv.Filter = "CSV File(*.csv)|*.csv"

        ' Cancelling the dialog returns before the shared AccessFileName is changed or the form is
        ' hidden.
        If SaveFileDialog_csv.ShowDialog = DialogResult.OK Then
        Else
            Return
        End If

        AccessFileName = SaveFileDialog_csv.FileName
        Me.Hide()
        Dim s_list As String = ""

        Try
            ' Uses legacy file number 3, so it must be free. If opening fails, the form stays
            ' hidden after the message.
            FileOpen(3, AccessFileName, OpenMode.Output)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try
        ' The output is the caption line, then a header row, then one comma-joined line per item.
        ' For example, columns Id, E and N give the header "Id,E,N".
        PrintLine(3, Me.Text)
        s_list = Listbox1.Columns(0).Text
        For s = 1 To Listbox1.Columns.Count - 1
            s_list = s_list & "," & Listbox1.Columns(s).Text
        Next
        PrintLine(3, s_list)

        For a = 0 To Listbox1.Items.Count - 1
            Try
                ' An item with fewer subitems than columns throws here and is written as a blank
                ' line, so it still takes one line in the file.
                s_list = Listbox1.Items(a).SubItems(0).Text
                For s = 1 To Listbox1.Columns.Count - 1
                    s_list = s_list & "," & Listbox1.Items(a).SubItems(s).Text
                Next
                PrintLine(3, s_list)
            Catch ex As Exception
                PrintLine(3, "")
            End Try
        Next

        FileClose(3)
    End Sub

    Private Sub pt_tolerance_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pt_tolerance_button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button_deletehighlighted_Click(sender As Object, e As EventArgs) Handles Button_deletehighlighted.Click
        Dim ststr As String = ""
        Dim s As Integer
        ' Only rows highlighted by a double click match the Aquamarine test.
        For s = 0 To Listbox1.Items.Count - 1
            If Listbox1.Items(s).BackColor = System.Drawing.Color.Aquamarine Then

                Try
                    ststr = Listbox1.Items(s).SubItems(0).Text
                    ' The first column holds the row's index into all_pointsarray. Text that CLng
                    ' can't convert throws, and that row is skipped.
                    Stringer.point = all_pointsarray(CLng(Listbox1.Items(s).SubItems(0).Text))
                    DELETE_X_SYMBOL(Stringer.point)

                    Stringer.point.blockref.Delete()
                Catch ex As Exception
                    Continue For
                End Try

            End If
        Next
        Me.Hide()
        ' Runs after every deletion so the point data is rebuilt from the drawing.
        get_all_blockpts()
    End Sub

    Private Sub Listbox1_DoubleClick(sender As Object, e As EventArgs) Handles Listbox1.DoubleClick
        ' Toggles the first selected row between Aquamarine, which marks it for deletion, and
        ' White.
        If Listbox1.Items(Listbox1.SelectedIndices.Item(0)).BackColor = Color.Aquamarine Then
            Listbox1.Items(Listbox1.SelectedIndices.Item(0)).BackColor = Color.White

        Else
            Listbox1.Items(Listbox1.SelectedIndices.Item(0)).BackColor = Color.Aquamarine
        End If
    End Sub

    Private Sub Listbox1_MouseClick(sender As Object, e As MouseEventArgs) Handles Listbox1.MouseClick
        Dim mydblarray(2) As Double
        Try
            ' Columns 1 and 2 convert implicitly to Double as X and Y, and Z stays 0. Any
            ' conversion or zoom error is silently ignored.
            mydblarray(0) = Listbox1.Items(Listbox1.SelectedIndices.Item(0)).SubItems(1).Text
            mydblarray(1) = Listbox1.Items(Listbox1.SelectedIndices.Item(0)).SubItems(2).Text
            ' Passing the current VIEWSIZE keeps the zoom height, so only the view centre moves.
            App.ActiveDocument.Application.ZoomCenter(mydblarray, App.ActiveDocument.GetVariable("VIEWSIZE"))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Listbox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Listbox1.SelectedIndexChanged

    End Sub

    Private Sub Button_place_error_circles_Click(sender As Object, e As EventArgs) Handles Button_place_error_circles.Click
        Dim mydata_types(0) As Int16
        Dim mydata_values(0) As Object
        Dim sset As BricscadApp.AcadSelectionSet
        os3d.CreateLayer("error_circles", 1)
        ' DXF group code 8 filters by layer name, so only entities on error_circles are selected
        ' and erased.
        mydata_types(0) = 8
        mydata_values(0) = "error_circles"
        Try
            ' Any existing set named SSET is removed first, because adding a selection set under a
            ' name that already exists fails.
            sset = App.ActiveDocument.SelectionSets.Item("SSET")
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch ex As Exception
        End Try
        sset = App.ActiveDocument.SelectionSets.Add("SSET")
        sset.Select(BricscadDb.AcSelect.acSelectionSetAll, , , mydata_types, mydata_values)
        sset.Erase()
        sset.Delete()


        Dim cbc As BasicPoint
        Dim cbc_array(2) As Double
        Dim cbcircle As BricscadDb.AcadCircle
        For Each cbc In group_of_comparisons.Values
            cbc_array(0) = cbc.e : cbc_array(1) = cbc.n
            ' The radius is 100 times the numeric value of code. A code of "0.05" gives a radius
            ' of 5, and non-numeric text gives 0.
            cbcircle = App.ActiveDocument.ModelSpace.AddCircle(cbc_array, 100 * Val(cbc.code))
            cbcircle.Layer = "error_circles"
        Next
    End Sub
    Private Sub ListView_ColumnClick1(sender As Object, e As ColumnClickEventArgs) Handles Listbox1.ColumnClick
        ' Sorting is disabled whenever the error-circle button is visible.
        If Button_place_error_circles.Visible Then Return
        ' Each click installs a new comparer for that column, and rows always sort ascending.
        Me.Listbox1.ListViewItemSorter = New ListViewItemComparer(e.Column)
        Me.Listbox1.Sort()
    End Sub

    ' Implements the manual sorting of items by columns.

    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer
        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim returnVal As Integer = -1
            Select Case col
                Case 0, 1, 2, 3, 4
                    ' Columns 0 to 4 compare as numbers through Val, so text that isn't numeric
                    ' sorts as 0. Equal values return 0.
                    returnVal = Val(DirectCast(x, ListViewItem).SubItems(col).Text).CompareTo(Val(DirectCast(y, ListViewItem).SubItems(col).Text))
                    Return returnVal

                ' Columns from 5 upward compare as culture-aware text, so "10" sorts before "9".
                Case Else
                    returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
                    Return returnVal
            End Select
        End Function
    End Class


End Class
