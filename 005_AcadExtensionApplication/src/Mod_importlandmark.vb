Option Compare Text

''' <summary>
''' Imports the points of a Landmark coordinate file: comma separated lines of point number,
''' easting, northing, elevation and description, read and created as COORDIN does.
''' </summary>
Module Mod_importlandmark

    Public Sub IMportlandmark()
        Dim opendialog As New OpenFileDialog
        opendialog.Filter = "Landmark Coordinate File|*.CSV;*.TXT"
        opendialog.Title = "Select Landmark File"
        If opendialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        rw5filename = opendialog.FileName
        POINTS = Nothing
        coordin_reduced_pts = Nothing
        read_new_file("P,E,N,Z,D", "0")
        If coordin_reduced_pts Is Nothing Then
            MsgBox("No points were read from " & rw5filename)
            Exit Sub
        End If
        createnewpoints(rw5filename)
    End Sub

End Module
