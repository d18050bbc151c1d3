' Holds the results of a point enquiry against surfaces, alignments, road strings, depths and
' pipes, and lays them out as grouped rows in a DataGridView. clsEnquireALLResults keeps one list
' per kind. Each write method adds a light-blue header row, when its list has entries, and then
' white detail rows. All of them advance the shared lineCounter, and checkRows grows the grid just
' ahead of each row. The order in which the caller invokes the write methods sets the vertical
' order of the groups. writesurface and writeRoads also record each level cell in a visibleresults
' list, so the caller can map a grid cell back to the enquired point.
Option Compare Text
Imports RoadsDrainsCommunicator
''' <summary>
''' Links a grid cell (row, column) to the x, y and z of the point whose level it shows; filled by
''' writesurface (column 2) and writeRoads (column 6).
''' </summary>
Public Class visibleresults
    Public row As Integer
    Public column As Integer
    Public x As Double
    Public y As Double
    Public z As Double
End Class
''' <summary>
''' The same shape serves both surfList and depthList; zOfExisting is only read by writeDepths, and
''' lineCounter receives the grid row the entry was written to.
''' </summary>
Public Class clsEnquireSurfaceResult
    Public x As Double
    Public y As Double
    Public depth As Double
    Public z As Double
    Public zOfExisting As Double
    Public surfaceName As String
    Public lineCounter As Integer


End Class
''' <summary>
''' writeALignments shows the name, chainage and offset.
''' </summary>
Public Class clsEnquireALignmentResult
    Public x As Double
    Public y As Double
    Public chainage As Double
    Public offset As Double
    Public alignmentName As String
    Public maxOffset As Double
End Class
''' <summary>
''' When LabelFound is non-empty, writeRoads shows it in front of the converted road name;
''' lineCOunter receives the grid row written.
''' </summary>
Public Class clsEnquireRoadResult
    Public x As Double
    Public y As Double
    Public Level As Double
    Public LabelFound As String
    Public chainage As Double
    Public offset As Double
    Public roadName As String
    Public roadType As String
    Public maxOffset As Double
    Public lineCOunter As Integer
End Class
''' <summary>
''' pipeData carries the pipe's own values (class, ID, end inverts and obverts), while invertLevel,
''' obvertLevel and the distances are taken at the enquiry point; the R-fields are shown only when
''' roadName is non-empty.
''' </summary>
Public Class clsEnquirePipeResult
    Public pipeX As Double
    Public pipeY As Double
    Public distFromUS As Double
    Public distFromDS As Double
    Public invertLevel As Double
    Public obvertLevel As Double
    Public slopepERCEN As Double
    Public pipeLength As Double

    Public Rchainage As Double
    Public Roffset As Double
    Public roadLevel As Double
    Public roadName As String
    Public lineCounter As Integer
    Public pipeData As clsCommonPipe
    ''' <summary>
    ''' pipeData is created up front so writePipes can read its fields without a null check.
    ''' </summary>
    Sub New()
        pipeData = New clsCommonPipe
    End Sub
End Class
''' <summary>
''' lineCounter is the next grid row to fill and is shared by every write method, so successive
''' calls stack their groups one under another starting from wherever the caller set it.
''' </summary>
Public Class clsEnquireALLResults
    Public surfList As List(Of clsEnquireSurfaceResult)
    Public alignList As List(Of clsEnquireALignmentResult)
    Public roadList As List(Of clsEnquireRoadResult)
    Public depthList As List(Of clsEnquireSurfaceResult)

    Public pipeList As List(Of clsEnquirePipeResult)
    Public lineCounter As Integer

    ''' <summary>
    ''' All five lists start empty, so hasData and the write methods can use Count without null
    ''' checks.
    ''' </summary>
    Sub New()
        surfList = New List(Of clsEnquireSurfaceResult)
        alignList = New List(Of clsEnquireALignmentResult)
        roadList = New List(Of clsEnquireRoadResult)
        depthList = New List(Of clsEnquireSurfaceResult)
        pipeList = New List(Of clsEnquirePipeResult)
    End Sub

    ''' <summary>
    ''' True as soon as any one of the five lists has at least one entry.
    ''' </summary>
    Function hasData() As Boolean
        Dim cnt As Integer = surfList.Count + alignList.Count + roadList.Count + depthList.Count + pipeList.Count
        If cnt > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' One header row, then one row per alignment: name, "Ch" button, chainage, "Off" button,
    ''' offset. Cells 1, 3 and 5 are cast to DataGridViewButtonCell, so those grid columns must be
    ''' button columns or the cast throws.
    ''' </summary>
    Sub writeALignments(flex As DataGridView)


        If alignList.Count >= 1 Then
            checkRows(flex)
            flex.Rows(lineCounter).Cells(0).Value = "Alignments"
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.LightBlue
            End With
            lineCounter += 1
        End If
        For Each eicha In alignList
            checkRows(flex)
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            End With
            With flex.Rows(lineCounter)
                .Cells(0).Value = eicha.alignmentName
                Dim btcell As DataGridViewButtonCell

                btcell = flex.Rows(lineCounter).Cells(1)
                btcell.Value = "Ch"
                ' Three decimals with at least one integer digit, e.g. 12.3456 becomes "12.346"
                ' and 0.5 becomes "0.500".
                .Cells(2).Value = Format(eicha.chainage, "######0.000")


                btcell = flex.Rows(lineCounter).Cells(3)
                btcell.Value = "Off"
                .Cells(4).Value = Format(eicha.offset, "######0.000")


            End With
            lineCounter += 1
        Next

    End Sub

    ''' <summary>
    ''' Adds at most one row, keeping one spare row past lineCounter: with 5 rows, lineCounter 3
    ''' gives 5 &gt; 5, no add; lineCounter 4 gives 6 &gt; 5, one row added. It must therefore be
    ''' called before each new row as lineCounter steps by one.
    ''' </summary>
    Sub checkRows(flex As DataGridView)

        If lineCounter + 2 > flex.Rows.Count Then flex.Rows.Add()
    End Sub
    ''' <summary>
    ''' Each pipe takes four rows (pipe, upstream, point, downstream), plus a fifth road row when
    ''' roadName is non-empty.
    ''' </summary>
    Sub writePipes(flex As DataGridView, results As List(Of visibleresults))
        If pipeList.Count >= 1 Then
            checkRows(flex)
            flex.Rows(lineCounter).Cells(0).Value = "Pipes"
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.LightBlue
            End With
            lineCounter += 1
        End If
        For Each eicha In pipeList

            checkRows(flex)
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            End With


            ' Records the grid row of the pipe's first line so the caller can find it later.
            eicha.lineCounter = lineCounter
            flex.Rows(lineCounter).Cells(0).Value = eicha.pipeData.pipeClass
            Dim btcell As DataGridViewButtonCell
            btcell = flex.Rows(lineCounter).Cells(1)
            btcell.Value = ""

            flex.Rows(lineCounter).Cells(2).Value = eicha.pipeData.pipeID

            btcell = flex.Rows(lineCounter).Cells(3)
            btcell.Value = "S%"
            ' Slope gets a literal "%" after the number, e.g. 1.25 becomes "1.250%".
            flex.Rows(lineCounter).Cells(4).Value = Format(eicha.slopepERCEN, "####0.000") & "%"

            'SecondLine
            btcell = flex.Rows(lineCounter).Cells(5)
            btcell.Value = "Lm"
            flex.Rows(lineCounter).Cells(6).Value = Format(eicha.pipeLength, "####0.000")

            lineCounter += 1

            checkRows(flex)
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            End With
            flex.Rows(lineCounter).Cells(0).Value = "Upstream"
            btcell = flex.Rows(lineCounter).Cells(1)
            btcell.Value = "Inv"
            flex.Rows(lineCounter).Cells(2).Value = Format(eicha.pipeData.usInvert1, "####0.000")

            btcell = flex.Rows(lineCounter).Cells(3)
            btcell.Value = "Obv"
            flex.Rows(lineCounter).Cells(4).Value = Format(eicha.pipeData.usObvert1, "####0.000")

            btcell = flex.Rows(lineCounter).Cells(5)
            btcell.Value = "To Pt"
            flex.Rows(lineCounter).Cells(6).Value = Format(eicha.distFromUS, "####0.000")

            lineCounter += 1

            checkRows(flex)
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            End With

            checkRows(flex)
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            End With
            flex.Rows(lineCounter).Cells(0).Value = "Point"
            btcell = flex.Rows(lineCounter).Cells(1)
            btcell.Value = "Inv"
            flex.Rows(lineCounter).Cells(2).Value = Format(eicha.invertLevel, "####0.000")

            btcell = flex.Rows(lineCounter).Cells(3)
            btcell.Value = "Obv"
            flex.Rows(lineCounter).Cells(4).Value = Format(eicha.obvertLevel, "####0.000")

            btcell = flex.Rows(lineCounter).Cells(5)
            btcell.Value = "Diff"
            ' Upstream obvert minus obvert at the enquiry point, e.g. 10.500 - 10.200 gives
            ' "0.300".
            flex.Rows(lineCounter).Cells(6).Value = Format(eicha.pipeData.usObvert1 - eicha.obvertLevel, "####0.000")

            lineCounter += 1

            checkRows(flex)
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            End With

            checkRows(flex)
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            End With
            flex.Rows(lineCounter).Cells(0).Value = "Downstream"
            btcell = flex.Rows(lineCounter).Cells(1)
            btcell.Value = "Inv"
            flex.Rows(lineCounter).Cells(2).Value = Format(eicha.pipeData.dsInvert2, "####0.000")

            btcell = flex.Rows(lineCounter).Cells(3)
            btcell.Value = "Obv"
            flex.Rows(lineCounter).Cells(4).Value = Format(eicha.pipeData.dsObvert2, "####0.000")

            btcell = flex.Rows(lineCounter).Cells(5)
            btcell.Value = "Diff"
            ' Upstream obvert minus downstream obvert, i.e. the obvert drop over the whole pipe,
            ' e.g. 10.500 - 9.800 gives "0.700".
            flex.Rows(lineCounter).Cells(6).Value = Format(eicha.pipeData.usObvert1 - eicha.pipeData.dsObvert2, "####0.000")


            lineCounter += 1
            ' The road row is written only when a road name was found; the name passes through
            ' myalign.guidstuffCH before display and gets an "(R) " prefix. With a road level of
            ' 12.000 and an obvert of 10.200, Diff shows "1.800".
            If eicha.roadName <> "" Then
                checkRows(flex)
                With flex.Rows(lineCounter)
                    .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
                End With
                flex.Rows(lineCounter).Cells(0).Value = "(R) " & myalign.guidstuffCH(eicha.roadName, GUIDSTuff.output)
                btcell = flex.Rows(lineCounter).Cells(1)
                btcell.Value = "Ch"
                flex.Rows(lineCounter).Cells(2).Value = Format(eicha.Rchainage, "####0.000")

                btcell = flex.Rows(lineCounter).Cells(3)
                btcell.Value = "Lev"
                flex.Rows(lineCounter).Cells(4).Value = Format(eicha.roadLevel, "####0.000")

                btcell = flex.Rows(lineCounter).Cells(5)
                btcell.Value = "Diff"
                ' Measured against the obvert at the enquiry point.
                flex.Rows(lineCounter).Cells(6).Value = Format(eicha.roadLevel - eicha.obvertLevel, "####0.000")

                lineCounter += 1

            End If
        Next
    End Sub

    ''' <summary>
    ''' One row per surface with its name and Z in column 2. Each Z cell is registered in results,
    ''' so the caller can tie the cell to the point's x, y and z.
    ''' </summary>
    Sub writesurface(flex As DataGridView, results As List(Of visibleresults), fromVGE As Boolean)

        If surfList.Count >= 1 Then
            checkRows(flex)
            flex.Rows(lineCounter).Cells(0).Value = "Surfaces"
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.LightBlue
            End With
            lineCounter += 1
        End If
        For Each esur In surfList
            checkRows(flex)
            ' Stores the grid row for this surface result.
            esur.lineCounter = lineCounter
            With flex.Rows(lineCounter)
                With flex.Rows(lineCounter)
                    .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
                End With
                .Cells(0).Value = esur.surfaceName
                Dim btcell As DataGridViewButtonCell

                'Z
                btcell = flex.Rows(lineCounter).Cells(1)
                btcell.Value = "Z"
                .Cells(2).Value = Format(esur.z, "#####0.000")
                ' The cell style overrides the row's white default, marking Z values shown while
                ' fromVGE is set.
                If fromVGE = True Then .Cells(2).Style.BackColor = Color.LemonChiffon

                Dim ev As New visibleresults
                ev.column = 2
                ev.row = lineCounter
                ev.x = esur.x
                ev.y = esur.y
                ev.z = esur.z
                results.Add(ev)
            End With

            lineCounter += 1
        Next

    End Sub
    ''' <summary>
    ''' The header row names the existing surface and shows the zOfExisting of the first entry only.
    ''' Each following row shows the surface name, zOfExisting minus the surface Z, and that Z.
    ''' Nothing is added to a results list here.
    ''' </summary>
    Sub writeDepths(flex As DataGridView)

        If depthList.Count >= 1 Then
            checkRows(flex)
            flex.Rows(lineCounter).Cells(0).Value = "Depths from"
            flex.Rows(lineCounter).Cells(2).Value = zdat.mysurface.guidstuffSUrface(zdat.myDefaults.mexistingSUrface, GUIDSTuff.output)
            Dim btcell As DataGridViewButtonCell
            btcell = flex.Rows(lineCounter).Cells(3)
            btcell.Value = "Z"
            flex.Rows(lineCounter).Cells(4).Value = Format(depthList.Item(0).zOfExisting, "#####0.000")


            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.LightBlue
            End With

            lineCounter += 1
        End If
        For Each esur In depthList
            checkRows(flex)
            esur.lineCounter = lineCounter
            With flex.Rows(lineCounter)
                With flex.Rows(lineCounter)
                    .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
                End With

                .Cells(0).Value = esur.surfaceName
                Dim btcell As DataGridViewButtonCell
                btcell = flex.Rows(lineCounter).Cells(1)
                btcell.Value = "+/-"
                ' Positive when the surface lies below the existing level, e.g. 100.250 - 99.800
                ' gives "0.450".
                .Cells(2).Value = Format(esur.zOfExisting - esur.z, "#####0.000")
                'Z
                btcell = flex.Rows(lineCounter).Cells(3)
                btcell.Value = "Z"
                .Cells(4).Value = Format(esur.z, "#####0.000")

            End With

            lineCounter += 1
        Next

    End Sub
    ''' <summary>
    ''' Header "Strings", then one row per road string with chainage, offset and level. The level
    ''' cell in column 6 is registered in results and highlighted when fromGrading is set.
    ''' </summary>
    Sub writeRoads(flex As DataGridView, results As List(Of visibleresults), fromGrading As Boolean)
        If roadList.Count >= 1 Then
            checkRows(flex)
            flex.Rows(lineCounter).Cells(0).Value = "Strings"
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.LightBlue
            End With
            lineCounter += 1
        End If
        For Each erd In roadList
            checkRows(flex)
            With flex.Rows(lineCounter)
                .DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 255)
            End With
            erd.lineCOunter = lineCounter
            With flex.Rows(lineCounter)
                If erd.LabelFound <> "" Then
                    ' Only the labelled form passes roadName through myalign.guidstuffCH; an
                    ' unlabelled row shows roadName unchanged.
                    .Cells(0).Value = erd.LabelFound & "  " & myalign.guidstuffCH(erd.roadName, GUIDSTuff.output)
                Else
                    .Cells(0).Value = erd.roadName
                End If

                Dim btcell As DataGridViewButtonCell
                btcell = flex.Rows(lineCounter).Cells(1)
                btcell.Value = "Ch"
                .Cells(2).Value = Format(erd.chainage, "######0.000")

                btcell = flex.Rows(lineCounter).Cells(3)
                btcell.Value = "Off"
                .Cells(4).Value = Format(erd.offset, "######0.000")

                btcell = flex.Rows(lineCounter).Cells(5)
                btcell.Value = "Lev"
                .Cells(6).Value = Format(erd.Level, "######0.000")
                If fromGrading = True Then .Cells(6).Style.BackColor = Color.LemonChiffon
                Dim ev As New visibleresults
                ev.row = lineCounter
                ev.column = 6
                ev.x = erd.x
                ev.y = erd.y
                ev.z = erd.Level
                results.Add(ev)
            End With
            lineCounter += 1

        Next
    End Sub


End Class
