''' <summary>
''' Remembers, for the life of the instance, every surface name it has been given, trimmed and
''' upper-cased. After each call it shows a modal BricsCAD dialog listing, in their original
''' spelling, the names that were new in that call. If none were new, nothing is shown.
''' </summary>
Public Class clsDuplicateSurfaceNames
    Dim duplicatesurfacenames As New List(Of String)
    Sub addDuplicateNames(ByVal names As List(Of String))
        Dim propername As String
        Dim duplicates As New List(Of String)
        For Each item In names
            ' " ground" and "GROUND" count as the same name, so only the first spelling seen is
            ' listed.
            propername = Trim(UCase(item))
            If duplicatesurfacenames.Contains(propername) = False Then
                duplicatesurfacenames.Add(propername)
                duplicates.Add(item)
            End If
        Next

        If duplicates.Count > 0 Then
            Dim testfrmDuplicateSUrface As New frmDuplicateSUrface
            For Each item In duplicates
                testfrmDuplicateSUrface.lstDuplicateNames.Items.Add(item)
            Next
            Bricscad.ApplicationServices.Application.ShowModalDialog(testfrmDuplicateSUrface)
        End If

    End Sub
End Class
