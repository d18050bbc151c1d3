' Reads the "stringer_plan_stretch" XData of a line and branches on the tag in its second entry,
' "base_line" or "adjusted_line". A line without that XData returns at once.
Option Compare Text

Imports BricscadDb
Imports BricscadApp

Module Module_plan_stretch

    Public Sub check_if_stretched(current_line As AcadLine)


        Dim get_xdata As Object = VariantType.Null, get_xdatainfo As Object = VariantType.Null

        current_line.GetXData("stringer_plan_stretch", get_xdata, get_xdatainfo)

        If get_xdata Is Nothing Then
            Exit Sub
        End If
        Select Case get_xdatainfo(1)
            Case "base_line"

            Case "adjusted_line"

        End Select

    End Sub

End Module
