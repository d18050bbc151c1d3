Option Compare Text

'provides option data for export to Epanet

Public Class clsexporttoepanet
    Public folderLocation As String 'where the Epanet file is to be exported to
    Public filename As String 'the filename to be saved
    Public optionsfile As String   'the name of the generic options data file to be used (two files required- pipes:junctions:groundmodels & rainfall  )
    ''' <summary>
    ''' breakString reads the fields back in this same order, split on "|".
    ''' </summary>
    Public Function makestring() As String
        Dim s As New System.Text.StringBuilder

        appendItem(s, folderLocation)
        appendItem(s, filename)
        appendItem(s, optionsfile)

        Return s.ToString
    End Function
    Public Sub breakString(data As String)
        Dim sList() As String = Split(data, "|")
        folderLocation = sList(0)
        filename = sList(1)
        ' Data with fewer than three fields throws here.
        optionsfile = sList(2)
    End Sub
End Class
