''' <summary>
''' Edits a profile plot's title settings: a few single values plus two grids, with one row per text
''' item in flexItems and one row per text line in flexLines. Load fills the heading location list,
''' locks the item name and line number columns, and calls writeToForm itself. readFromForm rebuilds
''' both lists from the grid rows, so the grid order becomes the stored order.
''' </summary>
Public Class frmProfTitleInformation
    Public passedInClass As clsFrmProfTitleInformation
    ''' <summary>The items the title plotting knows; a new title starts with one row for each.</summary>
    Private ReadOnly itemNames() As String = {"Heading", "Spacing", "Hor Scale", "Vert Scale", "Road Name", "Road Chainage", "Side L/R"}

    Private Sub frmProfTitleInformation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        cboHeadingLocation.Items.AddRange(New String() {"Centre", "Left", "Right"})
        flexItems.Columns(1).ReadOnly = True
        flexLines.Columns(0).ReadOnly = True
        writeToForm()
    End Sub

    Public Sub writeToForm()
        With passedInClass.data
            Me.cboHeadingLocation.Text = .cboHeadingLocation
            Me.txtDDefaultLineSpacing.Text = Trim(Str(.txtDDefaultLineSpacing))
            Me.txtDDistanceBelowPlot.Text = Trim(Str(.txtDDistanceBelowPlot))
            Me.txtDXOffset.Text = Trim(Str(.txtDXOffset))
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
        With passedInClass.data
            If .plotTextItems.Count = 0 Then
                For Each name As String In itemNames
                    .plotTextItems.Add(New clsPlotTextItems With {.lineNo = 1, .itemName = name})
                Next
            End If
            ' The plotting reads seven line settings.
            For i As Integer = .plotLineSettings.Count + 1 To 7
                ' Tops the list up from the next number to seven: with three settings stored it
                ' adds 4 to 7, and with seven or more the loop does not run.
                .plotLineSettings.Add(New clsTextLineNoSpecification With {.lineNumber = i})
            Next
            flexItems.Rows.Clear()
            For Each item As clsPlotTextItems In .plotTextItems
                ' The sixth column shows an item as included, so any omit value other than "1"
                ' shows as checked.
                flexItems.Rows.Add(item.lineNo, item.itemName, item.prefix, item.suffix, item.decimals, item.omit <> "1")
            Next
            flexLines.Rows.Clear()
            For Each line As clsTextLineNoSpecification In .plotLineSettings
                flexLines.Rows.Add(line.lineNumber, line.layerName, line.textStyle, line.textHeight)
            Next
        End With
    End Sub

    Public Sub readFromForm()
        With passedInClass.data
            .cboHeadingLocation = Me.cboHeadingLocation.Text
            .txtDDefaultLineSpacing = Val(Me.txtDDefaultLineSpacing.Text)
            .txtDDistanceBelowPlot = Val(Me.txtDDistanceBelowPlot.Text)
            .txtDXOffset = Val(Me.txtDXOffset.Text)
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
        With passedInClass.data
            .plotTextItems = New List(Of clsPlotTextItems)
            For Each row As DataGridViewRow In flexItems.Rows
                ' Skips the grid's new-row placeholder, which holds no item.
                If row.IsNewRow Then Continue For
                ' Cells are read in the column order writeToForm used; a checked box stores omit
                ' "0", and an unchecked or empty one stores "1".
                .plotTextItems.Add(New clsPlotTextItems With {.lineNo = Val(CStr(row.Cells(0).Value)), .itemName = CStr(row.Cells(1).Value),
                    .prefix = CStr(row.Cells(2).Value), .suffix = CStr(row.Cells(3).Value), .decimals = Val(CStr(row.Cells(4).Value)),
                    .omit = If(CBool(row.Cells(5).Value), "0", "1")})
            Next
            ' Line numbers come from column 0, not from the row position.
            .plotLineSettings = New List(Of clsTextLineNoSpecification)
            For Each row As DataGridViewRow In flexLines.Rows
                If row.IsNewRow Then Continue For
                .plotLineSettings.Add(New clsTextLineNoSpecification With {.lineNumber = Val(CStr(row.Cells(0).Value)), .layerName = CStr(row.Cells(1).Value),
                    .textStyle = CStr(row.Cells(2).Value), .textHeight = Val(CStr(row.Cells(3).Value))})
            Next
        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
