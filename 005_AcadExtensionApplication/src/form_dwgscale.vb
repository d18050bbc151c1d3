' Lets the user pick a drawing scale and writes it to the active document's dimscale variable. On
' load, the current scale is shown as 1:N, where N is currentscale() times 1000 rounded to a whole
' number. The combo box is filled from scalelist.dat, one entry per line, or from a built-in list
' when that file is absent. Button1 sends the chosen value divided by 1000 to dimscale, while the
' key filter keeps typed entries to whole numbers.
Partial Friend Class form_dwgscale
    Dim temp_currentscale As String

    Private Sub form_dwgscale_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = New System.Drawing.Icon(Me.[GetType](), "StringerSurveyS.ico")
        ' For example, a currentscale() of 0.5 gives "500", which also drives the preselection
        ' below.
        temp_currentscale = Format(1000 * currentscale(), "0")
        Label_currentscale.Text = "Current Scale 1: " & temp_currentscale
        ComboBox_scales.Items.Clear()
        If FILEEXISTS(StringerData & "scalelist.dat") Then
            ' File number 1 is fixed, and each line of the file becomes one entry as read, with no
            ' check or sorting.
            FileOpen(1, StringerData & "scalelist.dat", OpenMode.Input)
            While Not EOF(1)
                ComboBox_scales.Items.Add(LineInput(1))
            End While
            FileClose(1)
        Else
            ComboBox_scales.Items.Add("10")
            ComboBox_scales.Items.Add("20")
            ComboBox_scales.Items.Add("25")
            ComboBox_scales.Items.Add("50")
            ComboBox_scales.Items.Add("75")
            ComboBox_scales.Items.Add("100")
            ComboBox_scales.Items.Add("150")
            ComboBox_scales.Items.Add("200")
            ComboBox_scales.Items.Add("250")
            ComboBox_scales.Items.Add("300")
            ComboBox_scales.Items.Add("400")
            ComboBox_scales.Items.Add("500")
            ComboBox_scales.Items.Add("750")
            ComboBox_scales.Items.Add("1000")
            ComboBox_scales.Items.Add("1250")
            ComboBox_scales.Items.Add("1500")
            ComboBox_scales.Items.Add("2000")
            ComboBox_scales.Items.Add("2500")
            ComboBox_scales.Items.Add("3000")
            ComboBox_scales.Items.Add("4000")
            ComboBox_scales.Items.Add("5000")
            ComboBox_scales.Items.Add("7500")
            ComboBox_scales.Items.Add("10000")
            ComboBox_scales.Items.Add("15000")
            ComboBox_scales.Items.Add("20000")
            ComboBox_scales.Items.Add("25000")
            ComboBox_scales.Items.Add("50000")
            ComboBox_scales.Items.Add("100000")
        End If

        ' An entry is preselected only when one matches this text exactly.
        ComboBox_scales.SelectedItem = temp_currentscale

    End Sub

    Private Sub Button1_Click(
       ByVal eventSender As System.Object,
       ByVal eventArgs As System.EventArgs) Handles Button1.Click
        temp_currentscale = ComboBox_scales.Text
        ' Val yields 0 for empty or non-numeric text, so such input changes nothing. For example,
        ' "250" becomes a dimscale of 0.25, written only if it differs from currentscale().
        If Val(temp_currentscale) > 0 Then
            If Val(temp_currentscale) / 1000 <> currentscale() Then
                App.ActiveDocument.SetVariable("dimscale", Val(temp_currentscale) / 1000)

            End If
        End If

    End Sub


    Private Sub ComboBox_scales_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox_scales.KeyPress
        ' Only digits, code 8 and code 18 pass through. Other keys are replaced with ChrW(0) and
        ' dropped, so a decimal point can't be typed.
        Select Case Asc(e.KeyChar)
            Case 13, 9, 10 'TAB and RETURN
                Button1.Focus()
                Exit Sub
            Case 8, 18
            Case 48 To 57
            Case Else
                e.KeyChar = ChrW(0)
        End Select

    End Sub

    Private Sub ComboBox_scales_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_scales.SelectedIndexChanged

    End Sub


End Class
