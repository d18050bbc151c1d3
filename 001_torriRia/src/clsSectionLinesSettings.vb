' Holds the section-line options and writes or reads them as one "|"-separated line tagged
' SECTSETTINGS, with each value in a fixed position.
Option Compare Text
Public Class clsSectionLinesSettings
    Public chkXExisting As String = "0"
    Public chkXDesign As String = "1"
    Public txtDXsectDesignExtension As Double = 15
    Public chkBuildAllSUrfacesAsC3D As String = "0"
    Public chkAddOuterBoundary As String = "0"
    Public chkAddHideBoundary As String = "0"

    Public Function makeSTring() As String
        Dim astring As String = "SECTSETTINGS|" & chkXExisting & "|" & chkXDesign & "|" & txtDXsectDesignExtension.ToString & "|"
        astring = astring & chkBuildAllSUrfacesAsC3D & "|" & chkAddOuterBoundary & "|" & chkAddHideBoundary & "|"
        Return astring
    End Function
    Public Sub breakString(ByVal data As String)
        Try
            Dim parts() As String = Split(data, "|")
            chkXExisting = parts(1)
            chkXDesign = parts(2)
            ' The string is converted to Double here. A non-numeric value throws, the error is
            ' swallowed, and this field and the three after it keep their previous values.
            txtDXsectDesignExtension = parts(3)
            chkBuildAllSUrfacesAsC3D = parts(4)
            chkAddOuterBoundary = parts(5)
            chkAddHideBoundary = parts(6)
        Catch ex As Exception

        End Try
    End Sub
End Class
