' Manages the national-chainage points of one road, stored in a ".NatCh" file named after the road
' in the data folder. The file's first line holds the external file path, the chainage-list choice
' and the first-point option, separated by pipes; each later line is one point. A DataGridView
' edits the points in chainages. createPlotList merges the external comma-separated points with
' chainages into plottinglist, projects each point onto the road's alignment and sorts the list;
' fixplottinglist drops points that failed to project. findNationalChainage and reportData read
' plottinglist, so createPlotList must run before them.
Option Compare Text

Public Class clsNationalCh1
    Public cboFirstOption As String
    Public externalFile As String
    Public cbochainageList As String
    Public chainages As List(Of clsNationalCh0)
    Dim _roadName As String
    Public plottinglist As List(Of clsNationalCh0)
    Public Function returnRoadName() As String
        Return _roadName
    End Function

    ''' <summary>
    ''' Reads plottinglist, so createPlotList has to have run first; the columns are 15, 12, 12 and
    ''' 12 characters wide with three decimals.
    ''' </summary>
    Public Sub reportData(output As List(Of String))
        output.Add(" ")
        output.Add("National Chainage Report for " & myalign.guidstuffCH(_roadName, modEnums.GUIDSTuff.output))
        output.Add(" ")
        output.Add(" ")
        output.Add("National Chainage      X           Y       Alignment Chainage")
        For Each dp As clsNationalCh0 In plottinglist
            Dim s As String
            s = myUtility.fPbFormat(dp.natChainage, 15, 3)
            s = s & myUtility.fPbFormat(dp.x, 12, 3)
            s = s & myUtility.fPbFormat(dp.y, 12, 3)
            s = s & myUtility.fPbFormat(dp.AlignmentChainage, 12, 3)
            output.Add(s)
        Next
        output.Add(" ")
        output.Add(" ")
    End Sub

    Public Sub New(ByVal roadname As String)
        Me._roadName = roadname
        readData()
    End Sub

    Function fileName()
        Dim s As String
        s = zdat.filePaths.datafolder & _roadName & ".NatCh"
        Return s
    End Function

    ''' <summary>
    ''' If the file is missing, chainages ends up empty and the three header strings keep their
    ''' previous values.
    ''' </summary>
    Public Sub readData()
        chainages = New List(Of clsNationalCh0)
        Dim s As String = fileName()
        If Not PBFileExists(s) Then Return
        Dim dd As String() = IO.File.ReadAllLines(s)
        Dim dd1 As String() = Split(dd(0), "|", , vbTextCompare)
        ' A header with fewer than three fields keeps the values parsed before the failing index.
        Try
            externalFile = Trim(dd1(0))
            cbochainageList = Trim(dd1(1))
            cboFirstOption = Trim(dd1(2))
        Catch ex As Exception
        End Try

        For lp As Integer = 1 To UBound(dd)
            Dim aaa As clsNationalCh0 = New clsNationalCh0
            aaa.breakString(dd(lp))
            chainages.Add(aaa)
        Next
    End Sub

    ''' <summary>
    ''' Writes the layout that readData expects; AlignmentChainage is not stored and is recomputed
    ''' by the sort methods.
    ''' </summary>
    Public Sub writeData()
        Dim qlst As List(Of String) = New List(Of String)
        qlst.Add(externalFile & "|" & cbochainageList & "|" & cboFirstOption)
        For Each d0 As clsNationalCh0 In chainages
            qlst.Add(d0.makeString)
        Next
        Dim s As String = fileName()
        IO.File.WriteAllLines(s, qlst.ToArray)
    End Sub

    ''' <summary>
    ''' Fills the x, y and national-chainage columns with four decimals, adding grid rows as needed.
    ''' </summary>
    Public Sub writeToFlex(flex As DataGridView)
        Dim rowCount As Integer = -1
        clearFlex(flex, False)
        For Each chainage As clsNationalCh0 In chainages
            rowCount = rowCount + 1
            addrowtoflexIfNeeded(rowCount, flex)

            flex.Rows(rowCount).Cells(0).Value = myUtility.fPbFormat(chainage.x, 15, 4)
            flex.Rows(rowCount).Cells(1).Value = myUtility.fPbFormat(chainage.y, 15, 4)
            flex.Rows(rowCount).Cells(2).Value = myUtility.fPbFormat(chainage.natChainage, 15, 4)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds chainages from the grid and skips any row whose x or y cell is blank; the third
    ''' cell is assigned to natChainage by implicit conversion.
    ''' </summary>
    Public Sub readFromFlex(flex As DataGridView)
        chainages = New List(Of clsNationalCh0)
        For Each row As DataGridViewRow In flex.Rows
            If Trim(row.Cells(0).Value) = "" Then Continue For
            If Trim(row.Cells(1).Value) = "" Then Continue For
            Dim aa As clsNationalCh0 = New clsNationalCh0
            chainages.Add(aa)
            aa.x = Val(row.Cells(0).Value)
            aa.y = Val(row.Cells(1).Value)
            aa.natChainage = row.Cells(2).Value
        Next
    End Sub

    Public Sub sortCh()
        ' Projection and sorting happen only when findAlignment returns a value above zero;
        ' otherwise the list keeps its order and its old alignment chainages.
        Dim index As Integer = myalign.findAlignment(_roadName)
        If index > 0 Then
            For Each bob As clsNationalCh0 In chainages
                Dim startCh As Double
                Dim offset, slope As Double
                Try
                    myalign.stationOffset(index, bob.x, bob.y, startCh, offset, slope)
                    bob.AlignmentChainage = startCh
                Catch ex As Exception
                    ' A point that fails to project gets -100, so it sorts among real chainages
                    ' near -100.
                    bob.AlignmentChainage = -100
                End Try
            Next
            chainages.Sort()
        End If
    End Sub

    Public Sub createPlotList()

        plottinglist = New List(Of clsNationalCh0)
        If PBFileExists(externalFile) Then
            Dim dd As String() = IO.File.ReadAllLines(externalFile)
            For Each aline As String In dd
                If Trim(aline) = "" Then Continue For
                Dim aa As clsNationalCh0 = New clsNationalCh0
                aa.breakStringComma(aline)
                plottinglist.Add(aa)
            Next
        End If
        plottinglist.AddRange(chainages)
        sortPlotCh()

    End Sub

    ''' <summary>
    ''' Does the same as sortCh but on plottinglist, with the failure value -999999, so failed
    ''' points sort to the front, where fixplottinglist expects them.
    ''' </summary>
    Public Sub sortPlotCh()
        Dim index As Integer = myalign.findAlignment(_roadName)
        If index > 0 Then
            For Each bob As clsNationalCh0 In plottinglist
                Dim startCh As Double
                Dim offset, slope As Double
                Try
                    myalign.stationOffset(index, bob.x, bob.y, startCh, offset, slope)
                    bob.AlignmentChainage = startCh
                Catch ex As Exception
                    bob.AlignmentChainage = -999999
                End Try
            Next
            plottinglist.Sort()
        End If

    End Sub

    Public Sub fixplottinglist()
        ' Checks only the first entry because sorting puts failed points first; the -999990
        ' threshold separates the -999999 marker from real chainages. plottinglist must not be
        ' empty here.
        If plottinglist(0).AlignmentChainage < -999990 Then
            Dim qlist As List(Of clsNationalCh0) = New List(Of clsNationalCh0)
            For Each d0 As clsNationalCh0 In plottinglist
                If d0.AlignmentChainage > -999990 Then qlist.Add(d0)
            Next
            plottinglist = qlist
        End If
    End Sub

    ''' <summary>
    ''' Finds the control point at or below the design chainage and adds the offset from it. With
    ''' points at alignment chainage 100 (national 5000) and 300 (national 5250), 180 gives
    ''' 5000+80=5080, and 350 uses the last point to give 5300. Below the first point, 50 returns 50
    ''' when the option is "Print Design Chainage" and otherwise extrapolates from the first point
    ''' to give 4950.
    ''' </summary>
    Public Function findNationalChainage(designChainage As Double) As Double
        Dim objIsNull As clsNationalCh0 = Nothing
        Dim count As Integer = plottinglist.Count
        If count = 1 Then
            ' A single point covers everything from its own chainage upward; a design chainage
            ' below it falls back to the first-point option.
            If inBetweenWithTolerance(designChainage, plottinglist(0).AlignmentChainage, plottinglist(0).AlignmentChainage + 99999999.0, 0.001) Then
                objIsNull = plottinglist(0)
            Else
                objIsNull = Nothing
            End If
        Else
            If designChainage > plottinglist(0).AlignmentChainage - 0.001 Then
                If designChainage > plottinglist(plottinglist.Count - 1).AlignmentChainage - 0.001 Then
                    objIsNull = plottinglist(plottinglist.Count - 1)
                Else
                    ' Scans consecutive point pairs and stops at the first pair that brackets the
                    ' design chainage within 0.001.
                    For lp As Integer = 0 To plottinglist.Count - 2
                        With plottinglist(lp)
                            If inBetweenWithTolerance(designChainage, .AlignmentChainage, plottinglist(lp + 1).AlignmentChainage, 0.001) Then
                                objIsNull = plottinglist(lp)
                                Exit For
                            End If
                        End With
                    Next
                End If
            Else
                objIsNull = Nothing
            End If
        End If

        If objIsNull Is Nothing Then
            If cboFirstOption = "Print Design Chainage" Then Return designChainage
            objIsNull = plottinglist(0)
        End If

        Dim diff As Double
        diff = designChainage - objIsNull.AlignmentChainage
        Return (objIsNull.natChainage + diff)
    End Function

End Class
