' Text-style definitions are read from a comma-separated data file into a combo box, one style per
' line. Choosing a style shows its fields in the labels and previews its font. The OK button
' applies the chosen style: it creates the style, sets the scaled text size, ensures the layer
' exists and makes it current. STYLE_ARRAY is the shared state: the selection handler sets it and
' Button1 reads it, so a selection must happen before the button is used.
Option Compare Text
Imports System.Runtime.InteropServices
Imports BricscadDb
Imports BricscadApp
Public Class Form_dtxt

    Public STRKEYFILEPATH As String
    Public COUNTER As Short
    Public recordnum As Short
    Public STRLINEFILEPATH As String
    Public STRKEYFILEPATH_pr As String
    Public STRTEXTFILEPATH As String
    Private STRCONTFILEPATH As String
    Dim commandseq(150, 1) As String
    Dim arraylist(100, 7) As String
    Dim TEMPARRAY(7) As String
    Dim arraycount As Integer
    Dim i As Short
    Dim j As Short
    Dim ofont As Drawing.FontFamily
    Dim STYLE_ARRAY As List(Of String)
    Dim STYLE_DICTIONARY As List(Of List(Of String))
    Dim LIST_OF_EXISTING_FONTS As List(Of String)

    Private Sub Form_dtxt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LBTT1.Text = ""
        LBTT2.Text = ""
        LBTT3.Text = ""
        LBTT4.Text = ""
        LBTT5.Text = ""
        LBTT6.Text = ""
        LBTT7.Text = ""
        'OPEN THE TEXT STYLE FILE FOR READING
        STRTEXTFILEPATH = StringerDatalocation + "ADITCAD\TEXTSTYL\textstyl.DAT"
        FileOpen(2, STRTEXTFILEPATH, OpenMode.Input)

        arraycount = 0
        ' This local shadows the TEMPARRAY field, so each Split result is held in a late-bound
        ' Object here.
        Dim TEMPARRAY
        Dim Temp_line
        co_text.Items.Clear()
        STYLE_DICTIONARY = New List(Of List(Of String))
        LIST_OF_EXISTING_FONTS = New List(Of String)
        For Each ofont In System.Drawing.FontFamily.Families
            LIST_OF_EXISTING_FONTS.Add(ofont.Name)
        Next
        Try
        Do While Not EOF(2)
            STYLE_ARRAY = New List(Of String)
            Temp_line = LineInput(2)
            TEMPARRAY = Split(Temp_line, ",")
            For i = 0 To UBound(TEMPARRAY)
                STYLE_ARRAY.Add(TEMPARRAY(i))
            Next i
            ' Each line needs at least six fields; index 5 holds the font name. Fonts not
            ' installed are replaced with Arial so the preview and the style can still use them.
            If Not (LIST_OF_EXISTING_FONTS.Contains(STYLE_ARRAY(5))) Then
                STYLE_ARRAY(5) = "Arial"
            End If
            STYLE_DICTIONARY.Add(STYLE_ARRAY)
            co_text.Items.Add(STYLE_ARRAY(0))
        Loop
        Finally
        ' The Finally closes file 2 even when a short line throws, but that exception still leaves
        ' Load.
        FileClose(2)
        End Try
        ' Setting the index raises SelectedIndexChanged, which fills STYLE_ARRAY with the first
        ' style before any restore of the previous choice.
        co_text.SelectedIndex = 0
        If PREVIOUS_DTXT_STYLE.Length > 0 Then
            If co_text.Items.Contains(PREVIOUS_DTXT_STYLE) Then
                co_text.Text = PREVIOUS_DTXT_STYLE
            End If
        End If
        PREVIOUS_DTXT_STYLE = co_text.Text
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Use current layer 
        PREVIOUS_DTXT_STYLE = Me.co_text.Text
        CREATE_TEXT_STYLE(STYLE_ARRAY)

        'Set the text size
        Dim text_size As Double = Val(STYLE_ARRAY(3)) * currentscale()
        If text_size > 0 Then
            app.ActiveDocument.SetVariable("textsize", text_size)
        End If
        checklayer_exists(STYLE_ARRAY(2), STYLE_ARRAY(4))
        app.ActiveDocument.SetVariable("clayer", STYLE_ARRAY(2))
        Me.DialogResult = DialogResult.OK
        Dim ACTIVETEXTSTYLE As BricscadDb.AcadTextStyle
        ' Item throws when no style has the name in LBTT1, and the Catch then adds one. Its font
        ' comes from LBTT5 and falls back to Arial.
        Try
            ACTIVETEXTSTYLE = app.ActiveDocument.TextStyles.Item(LBTT1.Text)
        Catch EX As Exception
            ACTIVETEXTSTYLE = app.ActiveDocument.TextStyles.Add(LBTT1.Text)
            Try
                ACTIVETEXTSTYLE.SetFont(LBTT5.Text, False, False, 0, 0)
            Catch ex1 As Exception
                ACTIVETEXTSTYLE.SetFont("Arial", False, False, 0, 0)
                MsgBox("Used Arial")
            End Try
        End Try
    End Sub

    Private Sub co_text_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles co_text.SelectedIndexChanged
        ' STYLE_DICTIONARY and the combo items were filled in the same order, so the selected
        ' index finds the matching field list.
        STYLE_ARRAY = STYLE_DICTIONARY(co_text.SelectedIndex)

        Dim font_style As Drawing.FontStyle = FontStyle.Regular
        ' Fields 1 to 7 are shown only when ARRAY_RECORD is above -1, and a line needs eight
        ' fields for this.
        If ARRAY_RECORD > -1 Then
            LBTT1.Text = STYLE_ARRAY(1)
            LBTT2.Text = STYLE_ARRAY(2)
            LBTT3.Text = STYLE_ARRAY(3)
            LBTT4.Text = STYLE_ARRAY(4)
            LBTT5.Text = STYLE_ARRAY(5)
            LBTT6.Text = STYLE_ARRAY(6)
            LBTT7.Text = STYLE_ARRAY(7)
        End If

        Try
            ' A non-zero Val of field 6 selects the italic preview. Any failure building the font
            ' shows the fallback text instead.
            If Val(STYLE_ARRAY(6)) = 0 Then
                Labelsample.Font = New System.Drawing.Font(STYLE_ARRAY(5), 12.0!, FontStyle.Regular)
            Else
                Labelsample.Font = New System.Drawing.Font(STYLE_ARRAY(5), 12.0!, FontStyle.Italic)
            End If
            Labelsample.Text = "SAMPLE"
        Catch ex As Exception
            Labelsample.Text = "No Sample Available"
        End Try

    End Sub
End Class
