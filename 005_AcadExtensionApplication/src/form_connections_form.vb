Option Compare Text

''' <summary>
''' Compares two connections, each measured between two picked points or along a picked line:
''' line 1 fills bearing TextBox2 and distance TextBox1, line 2 bearing TextBox3 and distance
''' TextBox4, and Label3 shows how far the second differs from the first. placetext writes the
''' lines, the note and the heading into the drawing.
''' </summary>
Public Class form_connections_form

    Private Sub form_connections_form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox_heading.Text = previous_values_for_comp.heading1
        TextBox6.Text = previous_values_for_comp.heading2
        TextBox_top.Text = previous_values_for_comp.top_note
        TextBox_bottom.Text = previous_values_for_comp.bottom_note
    End Sub

    Private Sub form_connections_form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        previous_values_for_comp.heading1 = TextBox_heading.Text
        previous_values_for_comp.heading2 = TextBox6.Text
        previous_values_for_comp.top_note = TextBox_top.Text
        previous_values_for_comp.bottom_note = TextBox_bottom.Text
        compare_form_isclosed = True
    End Sub

    ''' <summary>
    ''' Keeps the last measurement as connection 1 or 2; returndistance -1 means none was made.
    ''' </summary>
    Private Sub take_measurement(ByVal connection As Integer)
        If returndistance < 0 Then Exit Sub
        If connection = 1 Then
            DISTANCE1 = returndistance
            ANGLE1 = CALCANGLE
            TextBox2.Text = returnbrg
            TextBox1.Text = Format(returndistance, "0.000")
        Else
            DISTANCE2 = returndistance
            ANGLE2 = CALCANGLE
            TextBox3.Text = returnbrg
            TextBox4.Text = Format(returndistance, "0.000")
        End If
        If TextBox1.Text = "" Or TextBox4.Text = "" Then Exit Sub
        ' CALCANGLE is a bearing in degrees; the difference is brought into -180 to 180.
        Dim brg As Double = ANGLE2 - ANGLE1
        If brg > 180 Then brg -= 360
        If brg <= -180 Then brg += 360
        Mod_comparelines.bearingerror = brg
        Mod_comparelines.distanceerror = DISTANCE2 - DISTANCE1
        Label3.Text = "Difference  " & Actual_DECI_to_DMS(brg) & "   " & Format(Mod_comparelines.distanceerror, "0.000")
    End Sub

    Private Sub Button_pick1_Click(sender As Object, e As EventArgs) Handles Button_pick1.Click
        SELECTPTS()
        take_measurement(1)
    End Sub

    Private Sub Button_line1_Click(sender As Object, e As EventArgs) Handles Button_line1.Click
        selectline()
        take_measurement(1)
    End Sub

    Private Sub Button_pick2_Click(sender As Object, e As EventArgs) Handles Button_pick2.Click
        SELECTPTS()
        take_measurement(2)
    End Sub

    Private Sub Button_line2_Click(sender As Object, e As EventArgs) Handles Button_line2.Click
        selectline()
        take_measurement(2)
    End Sub

    Private Sub Button_place_Click(sender As Object, e As EventArgs) Handles Button_place.Click
        placetext()
    End Sub

    Private Sub Button_close_Click(sender As Object, e As EventArgs) Handles Button_close.Click
        Me.Close()
    End Sub

End Class
