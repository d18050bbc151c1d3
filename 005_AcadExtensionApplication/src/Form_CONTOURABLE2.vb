' Drives a navigation form over three tree views of survey points and breaklines. Selecting a node
' either centres the drawing on a point or zooms to and highlights a 3D polyline. Two picture
' boxes halve or double the zoom height around the last point chosen. The field highlight_object
' carries the highlighted polyline's id between handlers, so it can be unhighlighted on the next
' selection or when the form loses focus. Text comparison makes the node-prefix tests
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports BricscadDb
Partial Public Class Form_CONTOURABLE2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Centre for ZoomCenter; only the point branch of the selection handler sets it, so the zoom
    ''' buttons reuse the last point chosen.
    ''' </summary>
    Dim zoompt(2) As Double
    Dim FilterType(1) As Short
    Dim FilterData(1) As Object
    Dim sNumber As String
    ''' <summary>
    ''' Object id of the highlighted polyline, or 0 when none is highlighted.
    ''' </summary>
    Dim highlight_object As Long = 0
    Dim zoomfACTOR As Integer = 15
    Dim acad_polyline As BricscadDb.Acad3DPolyline

    Private Sub UserForm_Activate()
        zoomfACTOR = 15
    End Sub
    Private Sub Form_CONTOURABLE2_Leave(sender As Object, e As System.EventArgs) Handles Me.Leave
        If highlight_object <> 0 Then
            acad_polyline.Highlight(False)
        End If
    End Sub

    Private Sub form_contourables_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New Drawing.Icon(Me.GetType(), "StringerSurveyS.ico") ' Type the name of ico file here.
    End Sub
    Private Sub TreeView1_CLICK(sender As Object, e As TreeViewEventArgs) Handles breaklines.AfterSelect, Contourable_pts_list.AfterSelect, NonContourable_pts_list.AfterSelect
        Dim point_no As Integer
        Dim point_east As Object
        Dim point_north As Object
        Dim point_array As Object

        Try

            If highlight_object <> 0 Then
                acad_polyline.Highlight(False)
            End If
            If Strings.Left(e.Node.Text, 3) = "PN " Then
                ' Val reads the leading digits after "PN ", so "PN 12" picks index 12 of
                ' all_pointsarray.
                point_no = Val(Mid(e.Node.Text, 4))
                SA_POINTS.newaecpoint = all_pointsarray(point_no)
                zoompt(0) = SA_POINTS.newaecpoint.Easting
                zoompt(1) = SA_POINTS.newaecpoint.Northing
                'Code to zoom in on a point
                App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
            ElseIf Strings.Left(e.Node.Text, 5) = "Code " Then
                ' The object id comes from the node's Name after its 5-character prefix, not from
                ' its text.
                highlight_object = CLng(Mid(e.Node.Name, 6))
                acad_polyline = App.ActiveDocument.ObjectIdToObject(highlight_object)
                acad_polyline.GetBoundingBox(point_east, point_north)
                App.ActiveDocument.Application.ZoomWindow(point_east, point_north)
                acad_polyline.Highlight(True)
            End If
        Catch ex As Exception
            ' Cleared so later handlers do not unhighlight a polyline that failed to load.
            highlight_object = 0
            MsgBox("Could not show the selected item: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub PictureBoxZoomIn_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxZoomIn.Click
        Try

            Dim zoomfACTOR_old As Double
            zoomfACTOR_old = zoomfACTOR
            ' Assigning to the Integer rounds halves to even: 15 gives 8, then 4, 2, 1; from 1 the
            ' half rounds to 0, so 1 is kept.
            zoomfACTOR = zoomfACTOR / 2
            If zoomfACTOR <= 0 Then
                zoomfACTOR = zoomfACTOR_old
            End If
            App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
        Catch ex As Exception
            ' Any zoom failure resets the height to 41 and retries.
            zoomfACTOR = 41
            App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
        End Try
    End Sub
    Private Sub PictureBoxZoomOut_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxZoomOut.Click
        Try
            Dim zoomfACTOR_old As Double
            zoomfACTOR_old = zoomfACTOR
            zoomfACTOR = 2 * zoomfACTOR
            ' Doubling from 15 goes 30, 60, 120, 240, 480; 960 exceeds 600, so 480 is the ceiling.
            If zoomfACTOR > 600 Then
                zoomfACTOR = zoomfACTOR_old
            End If
            App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
        Catch ex As Exception
            zoomfACTOR = 41
            App.ActiveDocument.Application.ZoomCenter(zoompt, zoomfACTOR)
        End Try
    End Sub
    Private Sub Tree_view_Click(sender As Object, e As System.EventArgs) Handles breaklines.Click, Contourable_pts_list.Click, NonContourable_pts_list.Click
        Dim tv As TreeView
        Dim node As TreeNode
        Dim pointsec As String
        Dim codebreak As String
        Dim use_string As Boolean
        Dim num_selected As Integer
        Dim selected As Object
        Dim folder_name1 As Object
        Dim folder_name2 As Object
        Dim point_first As Boolean
        Dim last_node_val As Boolean
        Dim error_found As Boolean
        Dim eex As Exception

    End Sub

End Class
