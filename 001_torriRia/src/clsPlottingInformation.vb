' Keeps plotting information for each group: scales, bands, chainage ranges, a settings file name
' and tag-to-label-style pairs. All groups are stored in one text file in the data folder.
' clsPlottingInformation1 keys the groups by integer ID and loads the file on its first
' addPlotItem call. Each group's save writes a header line and then bracketed sections, and
' readdata sends each line back to the matching object. Option Compare Text makes the tag and
' section comparisons case-insensitive.
Option Compare Text
Public Class clsPlottingRanges1
    Public ranges As List(Of clsPlottingRanges0)
    Public Sub New()
        ranges = New List(Of clsPlottingRanges0)
    End Sub
    Public Sub save(ByVal output As List(Of String))
        output.Add("<Ranges>")
        For Each rng In ranges
            output.Add(rng.makestring)
        Next
        output.Add("</Ranges>")
    End Sub
    Public Sub addRange(startch As Double, endch As Double, positionOfTopLine As Double, datumLevelWorld As Double, xoffset As Double)
        Dim item As clsPlottingRanges0 = New clsPlottingRanges0
        With item
            .startCh = startch
            .endCh = endch
            .positionOfTopLine = positionOfTopLine
            .datumlevelWorld = datumLevelWorld
            .xoffset = xoffset
        End With
        ranges.Add(item)
    End Sub
    ''' <summary>
    ''' Parses a saved range line using fields 0 to 3 and field 5; field 4 is not read, so a line
    ''' with fewer than six fields throws.
    ''' </summary>
    Public Sub addRange(data As String)
        Dim item As clsPlottingRanges0 = New clsPlottingRanges0
        Dim parts() As String = Split(data, "|")
        With item
            .startCh = myUVal(parts(0))
            .endCh = myUVal(parts(1))
            .positionOfTopLine = myUVal(parts(2))
            .datumlevelWorld = myUVal(parts(3))
            .xoffset = myUVal(parts(5))
        End With
        ranges.Add(item)
    End Sub
    ''' <summary>
    ''' Returns the 1-based position of the first range for which inBetweenWithTolerance accepts the
    ''' chainage with tolerance 0.001, or -1 if no range does. For example, with three ranges and a
    ''' chainage inside only the second, it returns 2 on the second pass.
    ''' </summary>
    Public Function findRange(chainage As Double) As Integer
        findRange = 0
        For Each rng In ranges
            findRange = findRange + 1
            If inBetweenWithTolerance(chainage, rng.startCh, rng.endCh, 0.001) Then Return findRange
        Next
        findRange = -1
    End Function
End Class
Public Class clsProfileLabelStyles0
    Public tag As String
    Public labelStyle As String
    Public Function makeString() As String
        Return tag + "|" + labelStyle
    End Function
    ''' <summary>
    ''' Expects at least two fields; a tag or style that contains "|" would shift them.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim parts() As String = Split(data, "|")
        tag = parts(0)
        labelStyle = parts(1)
    End Sub
End Class
Public Class clsProfileLabelStyles1
    Public styles As List(Of clsProfileLabelStyles0)
    Public Sub New()
        styles = New List(Of clsProfileLabelStyles0)
    End Sub
    Public Sub save(ByVal output As List(Of String))
        output.Add("<VCStyles>")
        For Each style In styles
            output.Add(style.makeString)
        Next
        output.Add("</VCStyles>")
    End Sub
    Public Sub addItem(ByVal itemstring As String)
        Dim style As New clsProfileLabelStyles0
        style.breakString(itemstring)
        styles.Add(style)
    End Sub
    Public Sub addItem(ByVal tag As String, ByVal stylename As String)
        Dim style As New clsProfileLabelStyles0
        With style
            .tag = tag
            .labelStyle = stylename
        End With
        styles.Add(style)
    End Sub
End Class
Public Class clsPlottingInformation0
    Public scales As New clsPlottingScales
    Public bands As New clsBandRange1
    Public ranges As New clsPlottingRanges1 'index is ths same as the bands info index
    Public plotsettingsfile As String
    Public vcprofilelabelstyles As New clsProfileLabelStyles1
    Public groupPlottingID As Int32
    ''' <summary>
    ''' Returns the style of the first entry whose tag matches, ignoring case, or an empty string
    ''' when no entry matches.
    ''' </summary>
    Public Function findstyle(tag As String) As String
        For Each style In vcprofilelabelstyles.styles
            If style.tag = tag Then Return style.labelStyle
        Next
        Return ""
    End Function
    Public Sub save(ByVal output As List(Of String))
        Dim stxt As New System.Text.StringBuilder
        appendItem(stxt, "<Group>")
        appendItem(stxt, groupPlottingID)
        output.Add(stxt.ToString)

        scales.save(output)
        bands.save(output)
        ranges.save(output)
        addFileName(output)
        vcprofilelabelstyles.save(output)
        output.Add("</Group>")
    End Sub
    Public Sub addFileName(ByVal output As List(Of String))
        output.Add("<FileName>")
        output.Add(plotsettingsfile)
        output.Add("</FileName>")
    End Sub
End Class
Public Class clsPlottingInformation1
    ''' <summary>
    ''' Groups keyed by groupPlottingID, filled from the file at most once per instance, with
    ''' dataRead as the guard.
    ''' </summary>
    Private plotinformation As New Dictionary(Of Int32, clsPlottingInformation0)
    Private dataRead As Boolean = False
    ''' <summary>
    ''' Reads the file line by line. A line starting "&lt;/" closes the current section, a line
    ''' inside an open section goes to that section's parser, and a header line opens a section or,
    ''' for a group line, starts an item. dataRead is set before reading, so the addPlotItem call
    ''' made for each group line returns without reading again.
    ''' </summary>
    Private Sub readdata()
        If dataRead = True Then Return
        dataRead = True
        Dim alldata() As String
        Dim itemdata() As String
        Dim thisitem As clsPlottingInformation0
        Dim iname As Integer

        Dim currentSection As String
        ' A missing file leaves the dictionary empty, and because dataRead is already True the
        ' read is not retried.
        If PBFileExists(filename) = False Then Exit Sub
        itemdata = IO.File.ReadAllLines(filename)
        For Each datum In itemdata
            If Mid(datum, 1, 2) = "</" Then
                currentSection = ""
            Else
                ' The data check runs before the header tests, so a header met while
                ' currentSection is empty only opens its section and is never parsed as data.
                If currentSection <> "" Then
                    Select Case currentSection
                        Case "<Ranges>"
                            thisitem.ranges.addRange(datum)
                        Case "<Bands>"
                            thisitem.bands.addBand(datum)
                        Case "<Scales>"
                            thisitem.scales.breakstring(datum)
                        Case "<FileName>"
                            thisitem.plotsettingsfile = datum
                        Case "<VCStyles>"
                            thisitem.vcprofilelabelstyles.addItem(datum)
                    End Select
                End If
                ' The group ID is the second "|" field. An ID seen before reuses its item, so the
                ' sections of a repeated group append to the same lists.
                If InStr(datum, "<Group>", CompareMethod.Text) > 0 Then
                    alldata = Split(datum, "|")
                    iname = Val(alldata(1))
                    thisitem = addPlotItem(iname)
                    currentSection = ""
                ElseIf datum = "<Ranges>" Then
                    currentSection = datum
                ElseIf datum = "<Bands>" Then
                    currentSection = datum
                ElseIf datum = "<Scales>" Then
                    currentSection = datum
                ElseIf datum = "<FileName>" Then
                    currentSection = datum
                ElseIf datum = "<VCStyles>" Then
                    currentSection = datum
                End If
            End If
        Next
    End Sub

    Private Function filename()
        Dim thisfilename As String = pbFixed(zdat.filePaths.datafolder) + "plotinformation.info"
        Return thisfilename
    End Function
    ''' <summary>
    ''' Replaces the whole file with the groups now in memory. It does not call readdata, so the
    ''' file holds only groups loaded or added through addPlotItem.
    ''' </summary>
    Public Sub saveData()
        Dim output As New List(Of String)
        For Each item In plotinformation
            item.Value.save(output)
        Next
        IO.File.WriteAllLines(filename, output.ToArray)
    End Sub
    ''' <summary>
    ''' Returns the group with this ID, creating and registering an empty one if it is absent; the
    ''' first call also loads the file.
    ''' </summary>
    Public Function addPlotItem(ByVal itemNo As Int32) As clsPlottingInformation0
        Dim finf As clsPlottingInformation0
        readdata()
        If plotinformation.ContainsKey(itemNo) = True Then
            finf = plotinformation(itemNo)  'get the existing
        Else
            finf = New clsPlottingInformation0
            finf.groupPlottingID = itemNo
            plotinformation.Add(itemNo, finf)
        End If
        Return finf
    End Function
End Class
