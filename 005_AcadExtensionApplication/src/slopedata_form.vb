' Shows the horizontal, vertical and slope distance, bearing and grade between two surveyed points
' held in the shared variables point and oPoint. Each button hides the form while SELECTPT picks a
' point, updates one or both variables, then recomputes through process_slope_pts and shows the
' form again. Loading the form computes the figures from whatever points are already set.
Option Strict Off
Option Explicit On
Friend Class slopedata_form

	Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
		Me.Hide()

		aecpoint = SELECTPT
		' When curpointnumber is positive, the old second point becomes the first and the new pick
		' becomes the second, so the pair walks forward.
		If curpointnumber > 0 Then
			point = oPoint
			oPoint = aecpoint
		End If
		process_slope_pts()
		Me.Show()
	End Sub

	Private Sub CommandButton2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton2.Click
		Me.Hide()

		If curpointnumber > 0 Then
			oPoint = SELECTPT
		End If
		process_slope_pts()
		Me.Show()
	End Sub

	Private Sub CommandButton3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton3.Click
		Me.Hide()

		If curpointnumber > 0 Then
			point = SELECTPT
		End If
		process_slope_pts()
		Me.Show()
	End Sub
	Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click
		Me.Hide()
		' The first pick sets the first point and the second pick sets the second.
		point = SELECTPT
		oPoint = SELECTPT
		process_slope_pts()
		Me.Show()
	End Sub
	Private Sub UserForm_Activate()

	End Sub

	Private Sub process_slope_pts()
		Dim deltaElev, ydist, xdist, hordist1 As Double

		' Deltas run from point to oPoint. For example, (0,0,0) to (3,4,2) gives horizontal 5,
		' slope 5.3852, "1: 2.50000" and 40.0%.
		xdist = oPoint.Easting - point.Easting
		ydist = oPoint.Northing - point.Northing
		deltaElev = oPoint.Elevation - point.Elevation

		' The angle is rounded to eight decimals before conversion to degrees, minutes and
		' seconds.
		Label6.Text = DECI_to_DMS(CDbl(Format(calcptangle(ydist, xdist), "0.00000000")), 1)
		hordist1 = Math.Sqrt((xdist ^ 2) + (ydist ^ 2))
		p1_number.Text = CStr(point.Number)
		p1_east.Text = Format(point.Easting, "0.0000")
		p1_north.Text = Format(point.Northing, "0.0000")
		p1_elev.Text = Format(point.Elevation, "0.0000")
		p1_descr.Text = point.Rawdescription
		p2_number.Text = CStr(oPoint.Number)
		p2_east.Text = Format(oPoint.Easting, "0.0000")
		p2_north.Text = Format(oPoint.Northing, "0.0000")
		p2_elev.Text = Format(oPoint.Elevation, "0.0000")
		p2_descr.Text = oPoint.Rawdescription
		hordist.Text = Format(hordist1, "0.0000")
		slopedist.Text = Format(Math.Sqrt((xdist ^ 2) + (ydist ^ 2) + (deltaElev ^ 2)), "0.0000")
		vertdist.Text = Format(deltaElev, "0.0000")
		' A zero rise shows Flat. A rise with no horizontal run shows Vertical.
		If deltaElev <> 0 Then
			slope1.Text = "1: " & Format(hordist1 / deltaElev, "0.00000")
			If hordist1 > 0 Then
				slopepercent.Text = Format(100 * deltaElev / hordist1, "0.0") & "%"
			Else
				slopepercent.Text = "Vertical"
			End If
		Else
			slope1.Text = "Flat"
			slopepercent.Text = "0%"
		End If
	End Sub

	Private Sub slopedata_form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		NAME_OF_FORM = Me.Text
		SubClass()
		process_slope_pts()

	End Sub
End Class
