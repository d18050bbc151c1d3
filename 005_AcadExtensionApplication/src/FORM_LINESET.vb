' Lets the user add survey points by bearing and distance from a chosen base point, showing each
' shot as a preview line in the drawing before it is kept. Leaving the bearing or distance box
' turns the entry into an angle in radians and a length in metres, and drawtemporaryline erases
' the old preview and draws a new one from the base point on layer temporarylinework, then zooms
' to it. Accepting calls CREATERADIATION, which redraws the line, styles it from the selected tree
' node or the current layer, and records a new point at its far end. The side-shot button keeps
' the old base point, while the traverse button moves the base to the new point. Option Compare
' Text makes string tests such as the unit label and "bylayer" case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports BricscadDb
Imports BricscadApp
Imports BRX = Bricscad.ApplicationServices.Application

Imports Teigha.DatabaseServices

Imports Teigha.Colors
Imports Teigha.Runtime

Imports CSDCommonClass
Imports CSDCommonClass.Units



Friend Class FORM_LINESET
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Mathematical angle in radians, measured counterclockwise from the Easting axis, set when the
  ''' bearing box is left.
  ''' </summary>
  Dim CurrentBearing As Double
  ''' <summary>
  ''' Shot length already converted to metres from the unit shown in Label6.
  ''' </summary>
  Dim CurrentDistance As Double
  Dim temp_line As BricscadDb.AcadLine
  ''' <summary>
  ''' Start and end of the preview line, shared by drawtemporaryline and CREATERADIATION, which uses
  ''' pt2 as the new point's position.
  ''' </summary>
  Dim pt1(2) As Double
  Dim pt2(2) As Double
  ''' <summary>
  ''' Tree node whose child nodes hold the line style; falls back to the third root node when
  ''' nothing has been selected.
  ''' </summary>
  Dim currentnode As TreeNode
  Dim list_item As TreeNode
  Dim oldbaseptnumber As String
  Dim newbaseptnumber As String
  ''' <summary>
  ''' Redraws the preview, styles it, then records a point at its end. Under On Error Resume Next,
  ''' the Err.Clear before drawtemporaryline means any failure while drawing stops the routine
  ''' before a point is added.
  ''' </summary>
  Public Sub CREATERADIATION()
    On Error Resume Next
    deletetemplines()
    Err.Clear()
    drawtemporaryline()
    If Err.Number <> 0 Then Exit Sub
    'THE LAYER IS SET
    If CInt(CheckBox1.CheckState) Then
      temp_line.Layer = sub_registry.App.ActiveDocument.GetVariable("clayer")
    Else
      ' The five child nodes are read in a fixed order, and Mid drops a fixed-length label prefix
      ' from each, e.g. Mid(text, 12) skips the first 11 characters. A node with fewer than five
      ' children fails here.
      If currentnode Is Nothing Then currentnode = TreeView1.Nodes.Item(2)
      list_item = currentnode.FirstNode
      Dim lname As String = Mid(list_item.Text, 12)
      list_item = list_item.NextNode
      Dim ltype As String = Mid(list_item.Text, 9)
      list_item = list_item.NextNode
      Dim lcolor As String = Mid(list_item.Text, 15)
      list_item = list_item.NextNode
      Dim lweign As String = Mid(list_item.Text, 18)
      list_item = list_item.NextNode
      Dim lltcolor As String = Mid(list_item.Text, 16)
      ' If adding the layer raises an error, the layer styling block is skipped, but the line is
      ' still moved onto that layer below.
      Dim templayer As BricscadDb.AcadLayer = sub_registry.App.ActiveDocument.Layers.Add(ltype)
      Dim icolor As Integer
      Dim cnewcolor As BricscadDb.AcadAcCmColor
      If Err.Number = 0 Then
        templayer.Linetype = lweign
        ' Named colours map to ACI numbers 1 to 7. Any other text goes through Val, so "8" gives 8
        ' and non-numeric text gives 0.
        Select Case UCase(lltcolor)
          Case "RED" : icolor = 1
          Case "YELLOW" : icolor = 2
          Case "GREEN" : icolor = 3
          Case "CYAN" : icolor = 4
          Case "BLUE" : icolor = 5
          Case "MAGENTA" : icolor = 6
          Case "WHITE" : icolor = 7
          Case Else
            icolor = Val(lltcolor)
        End Select
        cnewcolor = New BricscadDb.AcadAcCmColor()
        With cnewcolor
          .ColorMethod = AcColorMethod.acColorMethodByACI
          .ColorIndex = CShort(Format$(icolor, ""))
        End With
        templayer.TrueColor = cnewcolor
      End If
      temp_line.Layer = ltype
      ' Clears any layer error so it does not carry into the colour step.
      Err.Clear()
      'THIS SETS COLOR
      If Not lcolor = "bylayer" Then
        ' The entity colour is skipped when the style says bylayer, so the line takes the layer
        ' colour set above.
        Select Case UCase(lcolor)
          Case "RED" : icolor = 1
          Case "YELLOW" : icolor = 2
          Case "GREEN" : icolor = 3
          Case "CYAN" : icolor = 4
          Case "BLUE" : icolor = 5
          Case "MAGENTA" : icolor = 6
          Case "WHITE" : icolor = 7
          Case Else
            icolor = Val(lcolor)
        End Select
        cnewcolor = New BricscadDb.AcadAcCmColor()
        With cnewcolor
          .ColorMethod = AcColorMethod.acColorMethodByACI
          .ColorIndex = CShort(Format$(icolor, ""))
        End With
        temp_line.TrueColor = cnewcolor
      End If
      temp_line.Update()
    End If
    ' The base number is saved before the new point is made, so the from-point box can be restored
    ' afterwards.
    oldbaseptnumber = aecpoint.Number 'COPY CURRENT BASE POINT NUMBER AS OLD BASE POINT NUMBER
    oPoint.Easting = pt2(0)
    oPoint.Northing = pt2(1)
    oPoint.Elevation = pt2(2)
    oPoint.Number = getnextnumber(1)
    oPoint.Rawdescription = ComboBox_descrip.Text
    ' A blank elevation is stored as -999. Either value then overwrites Elevation, so the z from
    ' pt2 is not kept.
    If text_elevation.Text = "" Then
      oPoint.True_elevation = -999
    Else
      oPoint.True_elevation = Val(text_elevation.Text)
    End If
    oPoint.Elevation = oPoint.True_elevation

    stringer_addpoint(oPoint)

    newbaseptnumber = oPoint.Number 'COPY NEW POINT NUMBER AS NEW BASE POINT NUMBER
    ' Refills the list so the new point number can be chosen, then puts back the old base for the
    ' next side shot.
    fill_combo()
    ComboBox_frompt.Text = oldbaseptnumber

  End Sub
  Private Sub cb_accept_side_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_accept_side.Click

    CREATERADIATION()
  End Sub

  Private Sub CB_ACCEPT_trav_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_ACCEPT_trav.Click


    CREATERADIATION()
    ' Traverse moves the base to the point just made, so the next shot starts from there.
    ComboBox_frompt.Text = newbaseptnumber

  End Sub
  Private Sub CheckBox1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox1.CheckStateChanged

    ' When the current layer is used, the style tree is disabled because CREATERADIATION does not
    ' read it.
    If CInt(CheckBox1.CheckState) Then
      TreeView1.Enabled = False
    Else
      TreeView1.Enabled = True
    End If
  End Sub

  Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click

    Dim myresponse As String
    myresponse = "Stringer program to create linework based on" & vbCrLf & _
    "a selection menu of Line Styles. These line styles" & vbCrLf & _
    "can be added to the menu with the STRX (Stringer X) menu." & vbCrLf & _
    vbCrLf & _
    "The lines can be created with distances in" & vbCrLf & _
    "metres, feet, or links."
    MsgBox(myresponse, MsgBoxStyle.OkOnly, "Line Menu")
  End Sub
  Private Sub cb_accept_Click()
    linecancelled = False
    Me.Hide()
  End Sub


  Private Sub cb_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_CANCEL.Click
    deletetemplines()
    linecancelled = True
    Me.Hide()
  End Sub
  ''' <summary>
  ''' Erases every entity on layer temporarylinework using a DXF group 8 (layer name) filter. Any
  ''' existing "SSET" set is deleted first so Add can reuse the name. If Item finds no set, Err is
  ''' set and Delete is skipped.
  ''' </summary>
  Private Sub deletetemplines()
    On Error Resume Next

    Dim fType(0) As Int16
    Dim fData(0) As Object
    fType(0) = 8
    fData(0) = "temporarylinework"
    ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Item("SSET")
    If Err.Number = 0 Then sub_registry.App.ActiveDocument.SelectionSets.Item("SSET").Delete()
    ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Add("SSET")
    ssPLines.Select(AcSelect.acSelectionSetAll, , , fType, fData)
    ssPLines.Erase()

  End Sub


  Private Sub CommandButton2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton2.Click

    Me.Hide()
    'GET POINT
    aecpoint = SELECTPT()
    ComboBox_frompt.Text = aecpoint.Number
    Me.Show()
    NAME_OF_FORM = Me.Text
  End Sub

  Private Sub Label6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label6.Click

    ' Each click cycles M to F to L to M and reinterprets the typed number in the new unit. For
    ' example, 100 becomes 30.48 m as feet, 20.1168 m as links, and 100 m back in metres.
    CurrentDistance = CDbl(Val(tb_distance.Text))
    Select Case Label6.Text
      Case "M"
        Label6.Text = "F"
        CurrentDistance = CurrentDistance * 0.3048
      Case "F"
        Label6.Text = "L"
        CurrentDistance = CurrentDistance * 0.201168
      Case "L"
        Label6.Text = "M"
    End Select
    drawtemporaryline()

  End Sub

  Public Sub drawtemporaryline()
    deletetemplines()
    ' The base point is looked up by the number in the from-point box, so the box must hold a
    ' valid key.
    aecpoint = all_pointsarray.Item(CInt(ComboBox_frompt.Text))
    pt1(0) = aecpoint.Easting
    pt1(1) = aecpoint.Northing
    ' cos and sin of the math angle give the Easting and Northing steps. An angle of 0 with 50 m
    ' puts pt2 50 m east of pt1.
    pt2(0) = pt1(0) + (Math.Cos(CurrentBearing) * CurrentDistance)
    pt2(1) = pt1(1) + (Math.Sin(CurrentBearing) * CurrentDistance)
    createlayer("temporarylinework", 7)
    temp_line = sub_registry.App.ActiveDocument.ModelSpace.AddLine(pt1, pt2)

    Dim tp1, tp2, delt
    Dim tp_less() As Double = {0.0, 0.0, 0.0}
    Dim tp_more() As Double = {0.0, 0.0, 0.0}
    Call temp_line.GetBoundingBox(tp1, tp2)
    ' Pads the zoom window by a fifth of the value distance gives for the box corners. A result of
    ' 50 pads 10 on each side, so corners (0,0) and (30,40) zoom to (-10,-10) and (40,50).
    delt = distance(tp1, tp2) / 5
    tp_less(0) = tp1(0) - delt
    tp_less(1) = tp1(1) - delt
    tp_more(0) = tp2(0) + delt
    tp_more(1) = tp2(1) + delt
    sub_registry.App.ActiveDocument.Application.ZoomWindow(tp_less, tp_more)
    temp_line.Layer = "temporarylinework"
    temp_line.Update()
  End Sub

  Private Sub UserForm_Initialize()

    ' Fills the lists only while empty, so later calls do not add duplicates. SelectedIndex 1
    ' needs at least two codes.
    If ComboBox_frompt.Items.Count < 1 Then
      fill_combo()

      fill_codes()
      ComboBox_descrip.SelectedIndex = 1
      ComboBox_frompt.SelectedIndex = 0
    End If
  End Sub
  Sub fill_combo()
    ComboBox_frompt.Items.Clear()
    For Each pt As surveypoint In all_pointsarray.Values.ToList
      ComboBox_frompt.Items.Add(CStr(pt.Number))
    Next
  End Sub
  Sub fill_codes()
    Dim i
    Dim str_test As String
    Dim isblackcode As Boolean

    For i = 0 To KEYRECORDS.GetLength(0) - 1
      str_test = KEYRECORDS(i).code
      ' A single trailing asterisk is stripped from the code, so "TREE*" is listed as "TREE".
      If Strings.Right(str_test, 1) = "*" Then
        str_test = Strings.Left(str_test, Len(str_test) - 1)
      End If
      isblackcode = False
      If Not isblackcode Then
        ComboBox_descrip.Items.Add(str_test)
      End If
    Next i

  End Sub

  Private Sub FORM_LINESET_Load(sender As Object, e As EventArgs) Handles Me.Load

    NAME_OF_FORM = Me.Text
    ' Preselects the last point number when one is set and above zero.
    If curpointnumber > 0 Then
      ComboBox_frompt.Text = curpointnumber
    End If
    If currentnode Is Nothing Then currentnode = TreeView1.Nodes.Item(2)
    Label7.Text = "Current : " & currentnode.Text


  End Sub
  Private Sub FORM_LINESET_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    ' Same fill-once logic as UserForm_Initialize, so the lists are filled the first time the form
    ' is activated.
    If ComboBox_frompt.Items.Count < 1 Then
      fill_combo()

      fill_codes()
      ComboBox_descrip.SelectedIndex = 1
      ComboBox_frompt.SelectedIndex = 0
    End If
  End Sub
  Private Sub tb_bearing_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_bearing.Enter
    Dim mytext As String
    ' Turns the formatted bearing back into plain editable digits. "'  " is removed before "'" so
    ' its spaces go too. A value like 45°  30'  15" becomes 45.3015.
    mytext = tb_bearing.Text
    mytext = Replace(mytext, ".", "")
    mytext = Replace(mytext, "'  ", "")
    mytext = Replace(mytext, "'", "")
    mytext = Replace(mytext, Chr(34), "")
    mytext = Replace(mytext, Chr(176) & "  ", ".")
    tb_bearing.Text = mytext
    tb_bearing.SelectionStart = 0
    tb_bearing.SelectionLength = Len(tb_bearing.Text)
    tb_bearing.Focus()
  End Sub
  Private Sub tb_bearing_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_bearing.Leave
    tb_bearing.Text = degminsecs(tb_bearing.Text)
    ' Converts a clockwise-from-north bearing to a counterclockwise-from-east angle. If the result
    ' is treated as radians, a bearing of PI/2 gives 0, which points east. A bearing of PI gives
    ' -PI/2, which is wrapped to 3*PI/2, pointing south.
    CurrentBearing = PI / 2 - tdmstodeci(tb_bearing.Text) 'IN RADIANS
    If CurrentBearing < 0 Then CurrentBearing = CurrentBearing + 2 * PI

    CurrentDistance = CDbl(Val(tb_distance.Text))
    ' The preview is drawn only once a positive distance exists.
    If CurrentDistance > 0 Then
      Select Case Label6.Text
        Case "F"
          CurrentDistance = CurrentDistance * 0.3048
        Case "L"
          CurrentDistance = CurrentDistance * 0.201168
      End Select
      drawtemporaryline()
    End If
    tb_distance.Focus()
  End Sub
  Private Sub tb_distance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_distance.KeyPress
    ' Allows only backspace, digits and one decimal point. Chr(0) discards any other key. Enter,
    ' Tab or line feed moves focus to the traverse button.
    Dim KeyAscii As Short = Asc(e.KeyChar)
    If KeyAscii = 8 Then
    ElseIf KeyAscii >= 48 And KeyAscii <= 57 Then
      'do nothing
    ElseIf KeyAscii = 46 Then
      If InStr(tb_distance.Text, ".") Then
        e.KeyChar = Chr(0)
      End If
    ElseIf KeyAscii = 13 Or KeyAscii = 9 Or KeyAscii = 10 Then
      CB_ACCEPT_trav.Focus()
    Else
      e.KeyChar = Chr(0)
    End If
  End Sub
  Private Sub tb_distance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_distance.Leave

    CurrentDistance = CDbl(Val(tb_distance.Text))

    Select Case Label6.Text
      Case "F"
        CurrentDistance = CurrentDistance * 0.3048
      Case "L"
        CurrentDistance = CurrentDistance * 0.201168
    End Select
    If CurrentDistance > 0 Then
      drawtemporaryline()
    End If

  End Sub
  Private Sub tb_bearing_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_bearing.KeyPress
    ' Same filter as the distance box, except Enter moves focus on to the distance.
    Dim KeyAscii As Short = Asc(e.KeyChar)
    If KeyAscii = 8 Then
    ElseIf KeyAscii >= 48 And KeyAscii <= 57 Then
      'do nothing
    ElseIf KeyAscii = 46 Then
      If InStr(tb_bearing.Text, ".") Then
        e.KeyChar = Chr(0)
      End If
    ElseIf KeyAscii = 13 Or KeyAscii = 9 Or KeyAscii = 10 Then
      tb_distance.Focus()
    Else
      e.KeyChar = Chr(0)
    End If
  End Sub

  Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect

    Debug.Print(CStr(TreeView1.SelectedNode.Index))
    ' Only nodes with children are style definitions. The chosen one is looked up under the first
    ' root node by the clicked node's index.
    If e.Node.Nodes.Count <> 0 Then
      currentnode = TreeView1.Nodes.Item(0).Nodes.Item(e.Node.Index)
      Label7.Text = "Current : " & currentnode.Text
    End If

  End Sub

  Private Sub text_elevation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles text_elevation.KeyPress

    ' Minus toggles a leading sign instead of inserting one, and the caret is moved to the end.
    ' Key 18 is let through along with backspace and digits.
    Dim KeyAscii As Short = Asc(e.KeyChar)
    If KeyAscii = 13 Or KeyAscii = 9 Or KeyAscii = 10 Then
      CB_ACCEPT_trav.Focus()
    ElseIf KeyAscii = 8 Or KeyAscii = 18 Or KeyAscii >= 48 And KeyAscii <= 57 Then
      'do nothing
    ElseIf KeyAscii = 46 Then
      If InStr(text_elevation.Text, ".") Then
        e.KeyChar = Chr(0)
      End If
    ElseIf KeyAscii = 45 Then
      'look for a negative sign
      'if it exists then remove it
      If InStr(text_elevation.Text, "-") = 1 Then
        text_elevation.Text = Mid(text_elevation.Text, 2)
      Else
        text_elevation.Text = "-" & text_elevation.Text
      End If
      e.KeyChar = Chr(0)
      text_elevation.Select(text_elevation.Text.Length, 0)
    Else
      e.KeyChar = Chr(0)
    End If

  End Sub

  Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles text_elevation.TextChanged

  End Sub

  Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click

  End Sub

  ''' <summary>
  ''' Event handlers with no body.
  ''' </summary>
  Private Sub tb_distance_TextChanged(sender As Object, e As EventArgs) Handles tb_distance.TextChanged

  End Sub
End Class
