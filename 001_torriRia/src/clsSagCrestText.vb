Imports Teigha.Geometry
Imports Teigha.DatabaseServices

''' <summary>
''' Supplies the sag and crest labels. They default to "Sag" and "Crest" and are replaced by the
''' trimmed first two lines of vcHighLowText.txt in the common folder.
''' </summary>
Public Class clsSagCrestText
    Public sagtext As String
    Public crestText As String

    Public Sub New()
        Dim fn As String = pbFixed(zdat.filepaths.commonFolder) & "vcHighLowText.txt"
        sagtext = "Sag"
        crestText = "Crest"
        If PBFileExists(fn) = True Then
            Dim headerText() As String
            headerText = System.IO.File.ReadAllLines(fn)
            ' If the file has fewer than two lines, the exception is swallowed. A single line
            ' therefore changes sagtext only.
            Try
                sagtext = Trim(headerText(0))
                crestText = Trim(headerText(1))

            Catch ex As Exception
            End Try
        End If
    End Sub


End Class
