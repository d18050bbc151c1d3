''' <summary>
''' Reports slope and offset data between numbered survey points, either through a modeless form or
''' at the command line. subslopedata picks two points with SELECTPT into the shared Stringer.point
''' and oPoint, stopping when curpointnumber is 0, then shows slopedata_form. The command-line
''' routines call get_all_blockpts first and then look up typed numbers in all_pointsarray; a failed
''' prompt or lookup shows "No Point" and ends the command. slopedata_to_commandline prints the
''' bearing in DMS and the horizontal distance, so east and north deltas of 3 and 4 give 5.000.
''' chos_to_commandline takes the from/to points as a baseline, then loops over offset points,
''' reporting the distance along and the offset from Closest_pt's results, until 0 is entered.
''' </summary>
Friend Module Mod_slopedata
    Friend Sub subslopedata()
        Stringer.point = SELECTPT()
        If curpointnumber = 0 Then Exit Sub
        oPoint = SELECTPT()
        If curpointnumber = 0 Then Exit Sub
        Dim slopeform = New slopedata_form
        Bricscad.ApplicationServices.Application.ShowModelessDialog(slopeform)
    End Sub
    Friend Sub slopedata_to_commandline()
        get_all_blockpts()
        Try
            nextpoint = App.ActiveDocument.Utility.GetInteger("From Point Number : ")
            Stringer.point = all_pointsarray.Item(nextpoint)

        Catch
            MsgBox("No Point")
            Exit Sub
        End Try
        Try
            nextpoint = App.ActiveDocument.Utility.GetInteger("To Point Number : ")
            oPoint = all_pointsarray.Item(nextpoint)

        Catch
            MsgBox("No Point")
            Exit Sub
        End Try
        Dim ptdeltaeast As Double = oPoint.EASTING - Stringer.point.EASTING
        Dim ptdeltanorth As Double = oPoint.NORTHING - Stringer.point.NORTHING
        Dim deltaele As Double = oPoint.ELEVATION - Stringer.point.ELEVATION
        Dim pangle, disp As Double
        Dim dmsangle As String
        pangle = calcptangle(ptdeltanorth, ptdeltaeast)
        pangle = Format((pangle), "0.00000000")
        dmsangle = DECI_to_DMS(pangle, 1)
        disp = Math.Sqrt(Math.Pow(ptdeltaeast, 2.0) + Math.Pow(ptdeltanorth, 2.0))
        App.ActiveDocument.Utility.Prompt(" --> Bearing of  " & dmsangle & "  for  " & Format((disp), "0.000"))
    End Sub
    Friend Sub chos_to_commandline()
        ' get offset from selection order
        Dim offset_azimuth, offset_ch As Double
        Dim hor_azimuth, hor_ch, az_from_offset, ch_along_hor, hor_off_dist As Double
        Dim start_pt(1), end_pt(1), offset_pt(1), along_pt(1) As Double

        get_all_blockpts()
        Try
            nextpoint = App.ActiveDocument.Utility.GetInteger("From Point Number : ")
            Stringer.point = all_pointsarray.Item(nextpoint)
        Catch
            MsgBox("No Point")
            Exit Sub
        End Try
        Try
            nextpoint = App.ActiveDocument.Utility.GetInteger("To Point Number : ")
            oPoint = all_pointsarray.Item(nextpoint)

        Catch
            MsgBox("No Point")
            Exit Sub
        End Try
        start_pt(0) = Stringer.point.EASTING
        start_pt(1) = Stringer.point.NORTHING
        end_pt(0) = oPoint.EASTING
        end_pt(1) = oPoint.NORTHING
        Try
            nextpoint = App.ActiveDocument.Utility.GetInteger("Offset Point Number : ")
            Try
                oPoint = all_pointsarray.Item(nextpoint)

            Catch
                MsgBox("No Point")
                Exit Sub
            End Try
        Catch
            Exit Sub
        End Try

        While nextpoint > 0
            offset_pt(0) = oPoint.EASTING
            offset_pt(1) = oPoint.NORTHING
            Closest_pt(offset_pt(0), offset_pt(1), start_pt(0), start_pt(1), end_pt(0), end_pt(1), along_pt(0), along_pt(1), offset_azimuth, offset_ch)
            ch_along_hor = fig3d.distance(start_pt, along_pt) * offset_ch
            hor_off_dist = fig3d.distance(offset_pt, along_pt) * offset_azimuth
            App.ActiveDocument.Utility.Prompt(vbCrLf & "Distance along : " & Format((ch_along_hor), "0.000") & "       Distance Offset : " & Format((hor_off_dist), "0.000"))
            Try
                nextpoint = App.ActiveDocument.Utility.GetInteger("Offset Point Number : ")
                If nextpoint = 0 Then Exit Sub
                Try
                    oPoint = all_pointsarray.Item(nextpoint)

                Catch
                    ' After this message the command ends, as it does for the first offset point.
                    MsgBox("No Point")
                    Exit Sub
                End Try
            Catch
                Exit Sub
            End Try
        End While
    End Sub
End Module
