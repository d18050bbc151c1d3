Option Compare Text

''' <summary>
''' The main menu: pages of buttons that each start a command (its name is in the button's Tag).
''' </summary>
Public Class form_menu

    Private Sub command_button_Click(sender As Object, e As EventArgs) Handles Button_mpts.Click, Button_str_create_point.Click, Button_PTLIST.Click, Button_EDP.Click, Button_jac.Click, Button_jbc.Click, Button_js.Click, Button_strnum.Click, Button_STRC.Click, Button_COORDIN.Click, Button_str_import_survey_xml.Click, Button_XDTM.Click
        App.ActiveDocument.SendCommand(CStr(CType(sender, Button).Tag) & " ")
    End Sub

End Class
