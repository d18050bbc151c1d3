' Lists each distinct code from KEYRECORDS in TreeView2 and lets the user make a new code, picked
' in TreeView1, by copying an existing record. Load fills KEYRECORDS if it is empty, then builds
' TreeView2. Picking a "code" node in TreeView1 shows Button2, and Button2 widens the form and
' enables TreeView2. Picking a template there prepares a renamed copy in currentrecord, and
' Button1 appends that copy. The zoom handlers and "PN" node selection centre the drawing view,
' sharing zoomfACTOR and zoompt. Option Compare Text makes every Left(...) = "..." prefix test
' here case-insensitive.
Option Compare Text
Friend Class form_listview

    ''' <summary>
    ''' Integer, so Double results assigned here are rounded, e.g. 20.5 becomes 20.
    ''' </summary>
    Private zoomfACTOR As Integer
    ''' <summary>
    ''' Only indices 0 and 1 (easting, northing) are ever set, so the z element stays 0.
    ''' </summary>
    Private zoompt(2) As Double
    ''' <summary>
    ''' Rebuilt by populate_treeview2 and keyed by code, holding the first record seen for each
    ''' code. It is used to reject codes that already exist and to look up the template to copy.
    ''' </summary>
    Private temporary_keydictionary As Dictionary(Of String, mod_main.keyrecord_structure)
    Dim current_code As String
    Dim current_record As String
    ''' <summary>
    ''' Used both as scratch in the populate_treeview2 loop and as the pending copy, so a rebuild
    ''' replaces any pending copy with the last record scanned.
    ''' </summary>
    Dim currentrecord As mod_main.keyrecord_structure
    ''' <summary>
    ''' Button2 switches to the fat width, and Button1 and Button3 return to the skinny width.
    ''' </summary>
    Private form_skinny_width = 261
    Private form_fat_width = 548
    ''' <summary>
    ''' The long height is used while a "code" node in TreeView1 is selected.
    ''' </summary>
    Private form_long_height = 620
    Private form_short_height = 532
    Private Sub UserForm_Activate()
        NAME_OF_FORM = Me.Text
        SubClass()
        Me.Height = form_short_height
        Me.Width = form_skinny_width

    End Sub
    Private Sub PictureBoxZoomIn_Click(sender As System.Object, e As System.EventArgs)
        Try
            Dim FACTOR As Double = zoomfACTOR
            ' Integer halving rounds, e.g. 41 gives 20.5, stored as 20. A result of 0 (from 1) is
            ' undone so the zoom size never reaches zero.
            zoomfACTOR /= 2
            If zoomfACTOR <= 0 Then zoomfACTOR = FACTOR
            App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)

        Catch ex As Exception
            zoomfACTOR = 41
            App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
        End Try
    End Sub

    Private Sub PictureBoxZoomOut_Click(sender As System.Object, e As System.EventArgs)
        Try
            Dim FACTOR As Double = zoomfACTOR
            zoomfACTOR *= 2
            ' Caps growth, e.g. 320 doubles to 640, which exceeds 600, so it is restored to 320.
            If zoomfACTOR > 600 Then zoomfACTOR = FACTOR
            App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
        Catch ex As Exception
            zoomfACTOR = 41
            App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
        End Try
    End Sub


    Private Sub form_listview_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = New System.Drawing.Icon(Me.GetType, "StringerSurveyS.ico")
        NAME_OF_FORM = Me.Text
        SubClass()
        zoomfACTOR = 40
        ' The four loaders run only while KEYRECORDS is empty, so records already in memory are
        ' reused.
        If KEYRECORDS.GetLength(0) = 0 Then
            getbasefolder()
            getbaseinfo()
            get_xdata_sdb("")
            get_kdfrecords()
        End If
        populate_treeview2()

        Me.Width = form_skinny_width
        Me.Height = form_short_height

    End Sub
    Public Sub populate_treeview2()

        ' add all the keyrecords
        Dim keyrecordctr As Long
        Dim nodeint As Integer

        Dim keyrecordnode As New System.Windows.Forms.TreeNode
        TreeView2.Nodes.Clear()

        keyrecordnode.Name = "Base001"
        keyrecordnode.Text = "Existing Codes"
        TreeView2.Nodes.Add(keyrecordnode)


        ' Recreated on each rebuild, so any entry added outside KEYRECORDS does not survive a
        ' rebuild.
        temporary_keydictionary = New Dictionary(Of String, mod_main.keyrecord_structure)

        For keyrecordctr = 0 To KEYRECORDS.GetLength(0) - 1
            currentrecord = KEYRECORDS(keyrecordctr)
            ' Duplicate codes are skipped: the first record with a given code is the one listed
            ' and used as a template.
            If temporary_keydictionary.ContainsKey(currentrecord.code) Then

            Else
                ' add record to temporary dictionary if it doesn't exist
                temporary_keydictionary.Add(currentrecord.code, currentrecord)

                ' add record to treeview
                TreeView2.SelectedNode = keyrecordnode
                Dim keynode As New System.Windows.Forms.TreeNode
                ' The "xxxcode" prefix is what TreeView2_AfterSelect tests to recognise code
                ' nodes, e.g. code "FENCE" gives the name "xxxcodeFENCE".
                Dim KeycodeNodetext = "xxxcode" & currentrecord.code
                keynode.Name = KeycodeNodetext
                keynode.Text = currentrecord.code
                ' The node goes under SelectedNode, which was just set to the root. That
                ' assignment raises TreeView2_AfterSelect for the root, whose non-code branch
                ' disables Button1.
                nodeint = TreeView2.SelectedNode.Nodes.Add(keynode)

            End If


        Next

        TreeView2.ExpandAll()
    End Sub

    Private Sub Button_ZOOMIN_Click(sender As System.Object, e As System.EventArgs)
        Try

            ' VIEWSIZE is halved as a Double for the zoom; the Integer field keeps a rounded copy.
            Dim halfsize As Double = App.ActiveDocument.GetVariable("VIEWSIZE") / 2
            zoomfACTOR = halfsize
            ' Reusing VIEWCTR keeps the current centre, so only the magnification changes.
            Dim viewpoint = App.ActiveDocument.GetVariable("VIEWCTR")

            App.ActiveDocument.Application.ZoomCenter(viewpoint, halfsize)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_ZOOMOUT_Click(sender As System.Object, e As System.EventArgs)
        Try
            ' Because zoomfACTOR is an Integer, the doubled size is rounded before use, e.g. 40.3
            ' × 2 = 80.6 becomes 81.
            zoomfACTOR = App.ActiveDocument.GetVariable("VIEWSIZE") * 2
            Dim viewpoint = App.ActiveDocument.GetVariable("VIEWCTR")
            App.ActiveDocument.Application.ZoomCenter(viewpoint, zoomfACTOR)
        Catch ex As Exception
        End Try

    End Sub


    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim blockn As Integer
        Try
            If Microsoft.VisualBasic.Left(e.Node.Text, 3) = "PN " Then
                Try
                    zoomfACTOR = App.ActiveDocument.GetVariable("viewsize")
                Catch ex As Exception
                    zoomfACTOR = 25
                End Try
                ' Val reads the number after "PN ", e.g. "PN 12" gives 12. Text with no number
                ' gives 0.
                blockn = Val(Mid(e.Node.Text, 4))
                newaecpoint = all_pointsarray(blockn)
                zoompt(0) = newaecpoint.Easting
                zoompt(1) = newaecpoint.Northing
                App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
            End If
        Catch ex As Exception

        End Try

        Try


            ' Runs independently of the zoom block. A "code" node locks TreeView2 and shows
            ' Button2 until the copy flow starts.
            If Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Name, 4) = "code" Then
                current_code = TreeView1.SelectedNode.Text
                Button2.Visible = True
                Me.Height = form_long_height
                TreeView2.Enabled = False
                Label3.Text = current_code
            Else
                Button2.Visible = False
                Me.Height = form_short_height
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim keyrecctr As Integer = KEYRECORDS.GetLength(0)

        ' Grows the array by one, e.g. a length of 5 becomes 6 with the copy at index 5.
        ReDim Preserve KEYRECORDS(keyrecctr)
        KEYRECORDS(keyrecctr) = currentrecord

        ' Registers the new code before the rebuild. The rebuild then recreates the dictionary
        ' from KEYRECORDS, so the new code appears in TreeView2.
        temporary_keydictionary.Add(current_code, currentrecord)
        populate_treeview2()
        MsgBox("Added")
        Button1.Enabled = False
        Me.Width = form_skinny_width
        Me.Height = form_short_height
        TreeView1.Enabled = True
    End Sub

    Private Sub TreeView1_MouseClick(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseClick


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Width = form_fat_width
        TreeView2.Enabled = True
        TreeView1.Enabled = False
        Button1.Visible = True
        ' Button1 stays disabled until a template is picked in TreeView2.
        Button1.Enabled = False

        Button3.Visible = True
        current_record = Nothing
        MsgBox("Select Existing Record to Emulate, then press Accept.")

    End Sub

    Private Sub TreeView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseDoubleClick
        Try


            If Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Name, 4) = "code" Then
                Dim selected_code As String = TreeView1.SelectedNode.Text
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        TreeView1.Enabled = True
        Me.Width = form_skinny_width
    End Sub

    Private Sub TreeView2_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView2.AfterSelect
        If Microsoft.VisualBasic.Left(TreeView2.SelectedNode.Name, 7) = "xxxcode" Then
            ' Tests the new code taken from TreeView1, not the selected template, so a code that
            ' already exists cannot be added twice.
            If temporary_keydictionary.ContainsKey(current_code) Then
                MsgBox("You have already added that Code")
            Else
                Button1.Enabled = True
                current_record = TreeView2.SelectedNode.Text

                currentrecord = temporary_keydictionary(current_record)
                ' Turns the template into the new record, e.g. template descr "Fence line" becomes
                ' "Copy of Fence line" under current_code.
                currentrecord.code = current_code
                currentrecord.descr = "Copy of " & currentrecord.descr

            End If
        Else
            Button1.Enabled = False
            current_record = Nothing
        End If
    End Sub

End Class
