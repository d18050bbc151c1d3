' Holds summary figures for a surface and presents them either in a two-column grid or as a text
' report written to the temp directory and then opened. Both paths call makeLists first, which
' rebuilds paired label and value lists. Rows whose value is a single space are section headings:
' Heights, Slopes, Extents and Data Values.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms
Public Class clsDTMStatistics
    Public xmin As Double
    Public ymin As Double
    Public xmax As Double
    Public ymax As Double
    Public maxHeight As Double
    Public minHeight As Double
    Public averageHeight As Double
    Public planArea As Double
    Public slopeArea As Double
    Public totalVolume As Double
    Public visibleTriangles As Integer
    Public numberOfPoints As Integer
    Public minSlope As Double
    Public maxSlope As Double
    Public averageSlope As Double
    Dim col1 As List(Of String)
    Dim col2 As List(Of String)

    ''' <summary>
    ''' Clears the grid, then copies in the label and value lists, adding a row whenever the grid
    ''' would otherwise lack one spare row beyond the row being written.
    ''' </summary>
    Public Sub writeToFlex(flex As DataGridView)
        makeLists()
        Call clearFlex(flex, False)
        For count = 0 To col1.Count - 1
            If count + 2 > flex.Rows.Count Then
                flex.Rows.Add()
            End If
            flex.Rows(count).Cells(0).Value = col1(count)
            flex.Rows(count).Cells(1).Value = col2(count)
        Next
    End Sub

    ''' <summary>
    ''' Each label is padded to 20 characters before its value. A heading row, whose value trims to
    ''' blank, gets two blank lines before it and one after.
    ''' </summary>
    Public Sub print(surfaceName As String)
        makeLists()
        Dim matrix As New List(Of String)

        matrix.Add("Surface Statistics for " & surfaceName)
        matrix.Add(" ")
        Dim underlinedAlready As Boolean = False
        Dim data As String
        For count = 0 To col1.Count - 1
            data = myUtility.fPbFormat(col1(count), 20, 2)
            If Trim(col2(count)) = "" Then
                matrix.Add(" ")
                matrix.Add(" ")
                underlinedAlready = True
            End If
            data = data & col2(count)
            matrix.Add(data)
            If underlinedAlready Then
                matrix.Add(" ")
                underlinedAlready = False
            End If
        Next
        Dim fileName As String
        ' The report is named Statistics-<surface>.txt in the temp directory, so running it again
        ' for the same surface replaces the earlier report.
        fileName = pbFixed(zdat.filePaths.tempDirectory) & "Statistics-" & surfaceName & ".txt"
        File.WriteAllLines(fileName, matrix.ToArray)
        displayFile(fileName)
    End Sub

    ''' <summary>
    ''' The lists are rebuilt on every call, so figures changed since the last call are reported.
    ''' </summary>
    Private Sub makeLists()
        col1 = New List(Of String)
        col2 = New List(Of String)
        col1.Add("Heights")
        col2.Add(" ")
        col1.Add("Maximum Height")
        col2.Add(myUtility.fPbFormat(maxHeight, 10, 3))
        col1.Add("Minimum Height")
        col2.Add(myUtility.fPbFormat(minHeight, 10, 3))
        col1.Add("Height Range")
        ' The derived height rows come from the minimum and maximum only. Example: min 10 and max
        ' 40 give a range of 30, a half height of 25, a one-third height of 20 and a two-thirds
        ' height of 30. The weighted average is averageHeight as supplied.
        col2.Add(myUtility.fPbFormat(maxHeight - minHeight, 10, 3))
        col1.Add("1/2 Height (Average)")
        col2.Add(myUtility.fPbFormat((maxHeight + minHeight) / 2, 10, 3))
        Dim useThis As Double = minHeight + (maxHeight - minHeight) / 3
        col1.Add("1/3 Height")
        col2.Add(myUtility.fPbFormat(useThis, 10, 3))
        useThis = minHeight + 2 * (maxHeight - minHeight) / 3
        col1.Add("2/3 Height")
        col2.Add(myUtility.fPbFormat(useThis, 10, 3))
        col1.Add("Weighted Average Height")
        col2.Add(myUtility.fPbFormat(averageHeight, 10, 3))

        '-- slopes
        col1.Add("Slopes")
        col2.Add(" ")
        ' Slopes are multiplied by 100 for display as percentages, so 0.125 becomes 12.5.
        col1.Add("Minimum Slope%")
        col2.Add(myUtility.fPbFormat(minSlope * 100, 10, 2))
        col1.Add("Maximum Slope%")
        col2.Add(myUtility.fPbFormat(maxSlope * 100, 10, 2))
        col1.Add("Average Slope%")
        col2.Add(myUtility.fPbFormat(averageSlope * 100, 10, 2))
        col1.Add("Extents")
        col2.Add(" ")
        col1.Add("Minimum X")
        col2.Add(myUtility.fPbFormat(xmin, 10, 2))
        col1.Add("Minimum Y")
        col2.Add(myUtility.fPbFormat(ymin, 10, 2))
        col1.Add("Maximum X")
        col2.Add(myUtility.fPbFormat(xmax, 10, 2))
        col1.Add("Maximum Y")
        col2.Add(myUtility.fPbFormat(ymax, 10, 2))
        ' Areas are shown as absolute values, so a negative stored area prints as positive.
        col1.Add("Plan Area")
        col2.Add(myUtility.fPbFormat(Math.Abs(planArea), 10, 2))
        col1.Add("Slope Area")
        col2.Add(myUtility.fPbFormat(Math.Abs(slopeArea), 10, 2))

        col1.Add("Data Values")
        col2.Add(" ")
        col1.Add("Visible Triangles")
        col2.Add(myUtility.fPbFormat(visibleTriangles, 10, 2))
        col1.Add("Total Points")
        col2.Add(myUtility.fPbFormat(numberOfPoints, 10, 2))
    End Sub
End Class
