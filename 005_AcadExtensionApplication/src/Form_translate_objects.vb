Option Compare Text

''' <summary>
''' Moves selected objects by a shift typed in or taken from two picked points. Survey points
''' among them take their new position into their labels and the point list.
''' </summary>
Public Class Form_translate_objects

    ''' <summary>
    ''' The empty Catch leaves the boxes as they were if either pick is cancelled or fails.
    ''' </summary>
    Private Sub Button_pick_Click(sender As Object, e As EventArgs) Handles Button_pick.Click
        Try
            Dim frompoint As Object = App.ActiveDocument.Utility.GetPoint(, "Select Point to Move From : ")
            Dim topoint As Object = App.ActiveDocument.Utility.GetPoint(frompoint, "Select Point to Move To : ")
            ' Each shift is the to-point minus the from-point. For example, from (100, 200, 0) to
            ' (103.5, 198, 0) gives dx 3.500, dy -2.000 and dz 0.000.
            TextBox_dx.Text = Format(topoint(0) - frompoint(0), "0.000")
            TextBox_dy.Text = Format(topoint(1) - frompoint(1), "0.000")
            TextBox_dz.Text = Format(topoint(2) - frompoint(2), "0.000")
        Catch
        End Try
    End Sub

    Private Sub Button_apply_Click(sender As Object, e As EventArgs) Handles Button_apply.Click
        ' Moving from the origin to the typed shift moves each object by exactly that shift. A
        ' blank box gives 0 through Val.
        Dim frompoint(2) As Double
        Dim topoint() As Double = {Val(TextBox_dx.Text), Val(TextBox_dy.Text), Val(TextBox_dz.Text)}
        ' The point list has to exist before point numbers can be looked up in it.
        If all_pointsarray Is Nothing Then get_all_blockpts()
        For Each entity As Object In getselection("*")
            entity.Move(frompoint, topoint)
            ' Only block references whose name starts with "surveypoint" are treated as survey
            ' points; Option Compare Text makes the test ignore case.
            If entity.ObjectName = "AcDbBlockReference" AndAlso Microsoft.VisualBasic.Left(entity.Name, 11) = "surveypoint" Then
                Dim attributes As Object = entity.GetAttributes
                For J As Integer = 0 To UBound(attributes)
                    ' A survey point whose number is not in the list is still moved, but its list
                    ' entry is not updated.
                    If attributes(J).TagString = "point_number" AndAlso all_pointsarray.ContainsKey(Val(attributes(J).TextString)) Then
                        update_attributes(all_pointsarray(Val(attributes(J).TextString)), True)
                    End If
                Next
            End If
        Next
    End Sub

End Class
