' Lets the user pick a triangle file and draws each triangle as a 3D face in the active document's
' model space. The file holds a block of point lines (easting, northing, elevation) followed by
' lines of three 1-based point indices. Points go into the shared POINTS array and counter from
' SA_POINTS. That array is cut back to one element when the run ends.
Imports BricscadApp
Imports BricscadDb

Module Mod_readtriangles

    Public Sub readtriangles()

        Dim Filename As String
        Const separators As String = " "
        Dim Values() As String
        Dim line_of_text As String
        Dim polyFace As Acad3DFace
        Dim p1(2) As Double
        Dim p2(2) As Double
        Dim p3(2) As Double

        gettemplatefile.cd_gettemplate.Filter = "Triangle File|*.TRI"
        gettemplatefile.cd_gettemplate.Title = "Select TRIANGLE File"
        gettemplatefile.cd_gettemplate.ShowDialog()
        Filename = gettemplatefile.cd_gettemplate.FileName

        If Len(Filename) = 0 Then Exit Sub
        gettemplatefile.Close()
        FileOpen(1, Filename, OpenMode.Input)
        Try
        counter = -1
        Do Until EOF(1)
            line_of_text = LineInput(1)
            ' A line whose leading number reads as zero, such as a blank line, ends the point
            ' block; that line is consumed and not stored.
            If Val(Trim$(line_of_text)) = 0 Then Exit Do
            Values = Split(Trim$(line_of_text), separators, -1, CompareMethod.Text)
            counter = counter + 1
            ReDim Preserve POINTS(counter)
            POINTS(counter).Easting = Values(0)
            POINTS(counter).Northing = Values(1)
            POINTS(counter).Elevation = Values(2)
        Loop
        Do Until EOF(1)
            line_of_text = LineInput(1)
            If Len(Trim$(line_of_text)) = 0 Then Continue Do
            Values = Split(Trim$(line_of_text), separators, -1, CompareMethod.Text)
            ' The indices in the file are 1-based, so index 1 maps to POINTS(0).
            p1(0) = POINTS(Val(Values(0)) - 1).Easting
            p1(1) = POINTS(Val(Values(0)) - 1).Northing
            p1(2) = POINTS(Val(Values(0)) - 1).Elevation
            p2(0) = POINTS(Val(Values(1)) - 1).Easting
            p2(1) = POINTS(Val(Values(1)) - 1).Northing
            p2(2) = POINTS(Val(Values(1)) - 1).Elevation

            p3(0) = POINTS(Val(Values(2)) - 1).Easting
            p3(1) = POINTS(Val(Values(2)) - 1).Northing
            p3(2) = POINTS(Val(Values(2)) - 1).Elevation

            ' Repeating p1 as the fourth corner makes the face a triangle.
            polyFace = App.ActiveDocument.ModelSpace.Add3DFace(p1, p2, p3, p1)
        Loop
        Finally
        FileClose(1)
        End Try
        ReDim POINTS(0)

    End Sub

End Module
