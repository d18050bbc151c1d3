Option Compare Text

''' <summary>
''' Label settings for the bearing and distance commands. mod_brd fills the layer and style lists
''' before showing it; the choices are kept in brd_dictionary, which is saved to accuracy.txt.
''' </summary>
Public Class Form_brd

    Private Sub Form_brd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox_brglayer.Text = brd_dictionary("Brg_layer")
        ComboBox_distlayer.Text = brd_dictionary("Dist_layer")
        ComboBox_brgtextstyle.Text = brd_dictionary("BRG_TextStyle")
        ComboBox_diststyle.Text = brd_dictionary("Dist_TextStyle")
        CheckBox_usefileroundings.Checked = brd_dictionary("File_rounding") = "1"
    End Sub

    ''' <summary>
    ''' Copies the choices into brd_dictionary, where the labelling reads them.
    ''' </summary>
    Public Sub ReadForm()
        brd_dictionary("Brg_layer") = ComboBox_brglayer.Text
        brd_dictionary("Dist_layer") = ComboBox_distlayer.Text
        brd_dictionary("BRG_TextStyle") = ComboBox_brgtextstyle.Text
        brd_dictionary("Dist_TextStyle") = ComboBox_diststyle.Text
        brd_dictionary("File_rounding") = If(CheckBox_usefileroundings.Checked, "1", "0")
    End Sub

    ''' <summary>
    ''' Shown only for labelling a selection: keeps the choices and closes, so the selection starts.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ReadForm()
        Me.Close()
    End Sub

End Class
