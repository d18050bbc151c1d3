' Turns per-interval material volumes into running totals and reports them at a list of chainages.
' readMaterials must run first, because readInFile sizes each interval's materials array from
' materialsList and stores material rows by their index in it. accumulate then puts a zero-length
' entry at the front and builds running totals, leaving out the volume of intervals whose end lies
' in a section that bridges excludes. interpolate samples those totals at each chainageList entry,
' filled by readChainageList or addChainages, into interpolated. Both createoutput overloads write
' interpolated to the same temp file, and writenewcsv writes the raw per-interval volumes from
' chList.
Option Compare Text

Imports rendaRo.Driver

Public Class clsInterpolateVolumes2
    ''' <summary>
    ''' Each entry is one chainage interval. Its materials slots match materialsList positions, and
    ''' slot 0 is not read by the accumulating or output loops.
    ''' </summary>
    Public chList As New List(Of clsInterpolateVolumes1)
    Public bridges As clsBridges
    Public materialsList As clsListChecker
    Public roadName As String
    Public chainageList As List(Of clsChAndName)
    Public interpolated As List(Of clsInterpolateVolumes1)
    ''' <summary>
    ''' When True, interpolate samples midway to the next chainage instead of at the chainage
    ''' itself.
    ''' </summary>
    Public chkUseHalf As Boolean
    ''' <summary>
    ''' When False, excluded chainages are left out of every output instead of being flagged.
    ''' </summary>
    Public chkAddExclude As Boolean
    Public chkOneLineOutput As Boolean
    Public chkByMaterials As Boolean
    Public numMats As Integer


    ''' <summary>
    ''' Only lines with at least five comma fields count as material rows, and their first field is
    ''' the name. As a side effect chList is emptied, so call this before readInFile.
    ''' </summary>
    Public Sub readMaterials(fileName As String)
        materialsList = New clsListChecker
        Dim arecs() As String = IO.File.ReadAllLines(fileName)
        Dim ch As clsInterpolateVolumes0
        chList = New List(Of clsInterpolateVolumes1)
        For Each rec In arecs
            Dim crec As String = Trim(rec)
            If crec = "," Then Continue For
            Dim as1() As String = Split(crec, ",")
            If UBound(as1) > 3 Then
                ch = New clsInterpolateVolumes0
                With ch
                    .Material = Trim(as1(0))
                    materialsList.addEntry(.Material)
                End With
            End If
        Next
        Me.numMats = materialsList.count
    End Sub
    Public Sub readInBridgeFile(fbridges As String)
        bridges = New clsBridges
        If Trim(fbridges) <> "" Then
            bridges.readInData()
        End If
    End Sub
    ''' <summary>
    ''' Two record shapes are read in file order. A line with two to four fields starts a new
    ''' interval (ch1, ch2). A line with five or more fields is a material row (name, two areas,
    ''' volume) attached to the latest interval. For example, "100,120" followed by
    ''' "Topsoil,2.5,3.0,55" gives an interval 100 to 120 whose Topsoil slot holds volume 55.
    ''' </summary>
    Public Sub readInFile(filename As String, fbridges As String)
        bridges = New clsBridges
        ' Relies on readMaterials having filled materialsList; if it has not, this line fails on
        ' Nothing.
        numMats = materialsList.count
        If Trim(fbridges) <> "" Then
            bridges.readInData()
        End If
        Dim arecs() As String = IO.File.ReadAllLines(filename)
        chList = New List(Of clsInterpolateVolumes1)
        Dim ch As clsInterpolateVolumes0
        Dim chlis As clsInterpolateVolumes1 = Nothing
        For Each rec In arecs
            Dim crec As String = Trim(rec)
            If crec = "," Then Continue For
            Dim as1() As String = Split(crec, ",")
            If UBound(as1) > 3 Then
                ch = New clsInterpolateVolumes0
                Dim inx As Integer
                With ch
                    .Material = Trim(as1(0))
                    .ch1Area = Val(as1(1))
                    .ch2Area = Val(as1(2))
                    .volume = Val(as1(3))
                End With
                ' Rows whose index is not above 0 are dropped. The Try also swallows a material
                ' row that comes before any interval line, while chlis is still Nothing.
                inx = materialsList.entryInList(ch.Material)
                Try
                    If inx > 0 Then
                        chlis.materials(inx) = ch
                    End If
                Catch ex As Exception

                End Try
            ElseIf UBound(as1) > 0 Then
                chlis = New clsInterpolateVolumes1
                With chlis
                    .ch1 = Val(as1(0))
                    .ch2 = Val(as1(1))
                    ' Slots 0 to numMats all get objects, so a material with no row for this
                    ' interval still has an entry to read.
                    ReDim .materials(numMats)
                    For i = 0 To numMats
                        .materials(i) = New clsInterpolateVolumes0

                    Next
                    chList.Add(chlis)
                End With
            End If
        Next
    End Sub
    ''' <summary>
    ''' Needs at least one interval in chList. Each later cumulativeVolume for material j is the sum
    ''' of the volumes of all non-excluded intervals up to that entry. Example: volumes 10, 20 and
    ''' 5, with the second interval's end excluded, give totals 0, 10, 10 and 15.
    ''' </summary>
    Public Sub accumulate()
        'have data for "volume" for each material
        'need to cumulate the volumes
        'alos need to make sure the materila boundaries are sorted out for each chainage
        Dim maxMats As Integer = 0
        For i = 1 To chList.Count - 1
            If UBound(chList(i).materials) > maxMats Then maxMats = UBound(chList(i).materials)
        Next
        ' Pads shorter materials arrays to the largest size found, so the index-by-j loops below
        ' can read every slot.
        For i = 1 To chList.Count - 1
            If UBound(chList(i).materials) < maxMats Then
                ReDim Preserve chList(i).materials(maxMats)
                For j = 1 To maxMats
                    If chList(i).materials(j) Is Nothing Then chList(i).materials(j) = New clsInterpolateVolumes0
                Next
            End If
        Next
        ' The prepended entry starts and ends at the first interval's start, and its cumulative
        ' volumes are never assigned. It is the base the running totals grow from.
        Dim chl As New clsInterpolateVolumes1
        ReDim chl.materials(materialsList.count)
        For i = 1 To UBound(chl.materials)
            chl.materials(i) = New clsInterpolateVolumes0
        Next
        chl.ch1 = chList(0).ch1
        chl.ch2 = chList(0).ch1
        If bridges IsNot Nothing Then
            If bridges.excludesection(roadName, chl.ch1) Then
                chl.excluded = True
            End If
        End If
        chList.Insert(0, chl)
        For i = 1 To chList.Count - 1
            If bridges.excludesection(roadName, chList(i).ch2) Then
                chList(i).excluded = True
                For j = 1 To UBound(chList(i).materials)
                    chList(i).materials(j).cumulativeVolume = chList(i - 1).materials(j).cumulativeVolume
                Next
            Else
                For j = 1 To UBound(chList(i).materials)
                    chList(i).materials(j).cumulativeVolume = chList(i - 1).materials(j).cumulativeVolume + chList(i).materials(j).volume
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Element 0 of the array is skipped. Only chainages are copied, so names stay unset and the
    ''' list is not sorted.
    ''' </summary>
    Public Sub addChainages(chlist() As makeChainageListTYPE)
        chainageList = New List(Of clsChAndName)
        Dim chan As clsChAndName
        For i = 1 To UBound(chlist)
            chan = New clsChAndName
            chan.chain = chlist(i).chainage
            chainageList.Add(chan)
        Next
    End Sub
    ''' <summary>
    ''' Each line is uppercased. Field 0 is the chainage and field 3 is the name. A line with fewer
    ''' than four fields raises an index error, which the Try swallows, so that line is skipped. The
    ''' sort uses clsChAndName's default comparer.
    ''' </summary>
    Public Sub readChainageList(filename As String)
        Dim arecs() As String = IO.File.ReadAllLines(filename)
        chainageList = New List(Of clsChAndName)
        For Each rec In arecs
            Dim crec As String = UCase(rec)
            If StringHasData(crec) = False Then Continue For
            Dim as1() As String = Split(crec, ",")
            Dim chan As New clsChAndName
            Try
                chan.chain = Val(as1(0))
                chan.name = Trim(as1(3))
                Me.chainageList.Add(chan)
            Catch ex As Exception

            End Try
        Next
        Me.chainageList.Sort()
    End Sub
    ''' <summary>
    ''' Needs accumulate to have run first. With chkUseHalf, chainages 100 and 120 make the first
    ''' entry sample at 110, and the last chainage samples at itself. Each entry is still labelled
    ''' with its own chainage, but exclusion is tested at the sampled chainage.
    ''' </summary>
    Public Sub interpolate()
        interpolated = New List(Of clsInterpolateVolumes1)
        For j = 0 To chainageList.Count - 1
            Dim ch As Double
            If chkUseHalf = True Then
                If j = chainageList.Count - 1 Then
                    ch = chainageList(j).chain
                Else
                    ch = (chainageList(j).chain + chainageList(j + 1).chain) / 2
                End If
            Else
                ch = chainageList(j).chain
            End If
            Dim vals() As Double
            interpolateVals(ch, vals)
            Dim chl As New clsInterpolateVolumes1
            With chl
                .ch1 = chainageList(j).chain
                .ch2 = chainageList(j).chain
                .chainageName = chainageList(j).name
                ReDim .materials(UBound(vals))
                For i = 1 To UBound(vals)
                    .materials(i) = New clsInterpolateVolumes0
                    .materials(i).cumulativeVolume = vals(i)
                Next
                If bridges.excludesection(roadName, ch) Then .excluded = True
            End With
            interpolated.Add(chl)
        Next
    End Sub
    ''' <summary>
    ''' vals is sized to materialsList.count and starts at zero. For each consecutive pair of chList
    ''' entries where inBetweenWithTolerance places the chainage between their ch2 values,
    ''' myUtility.RoadPtsInterpolate derives each material's value from the pair's cumulative
    ''' volumes. A chainage that matches no pair keeps zeros, and if several pairs match, the last
    ''' one wins.
    ''' </summary>
    Public Sub interpolateVals(chainage As Double, ByRef vals() As Double)
        ReDim vals(materialsList.count)
        Dim retVal As Double
        For i = 0 To chList.Count - 2
            If inBetweenWithTolerance(chainage, chList(i).ch2, chList(i + 1).ch2, 0.001) Then
                For j = 1 To UBound(chList(i).materials)
                    myUtility.RoadPtsInterpolate(chList(i).ch2, chList(i).materials(j).cumulativeVolume, chList(i + 1).ch2, chList(i + 1).materials(j).cumulativeVolume, chainage, retVal)
                    vals(j) = retVal
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Column j-1 of combineList is paired with material j, so combineList needs at least numMats
    ''' entries. listOfStuff comes first, then a mode line and two heading rows.
    ''' </summary>
    Public Sub createoutput(combined As clsCombineReports1, listOfStuff As List(Of String))
        Dim retlist As New List(Of String)
        retlist.AddRange(listOfStuff)

        retlist.Add("  ")
        Dim theAt As String
        If chkUseHalf = True Then
            theAt = "Values AT the Chainages"
        Else
            theAt = "Values BETWEEN the chainages"
        End If
        retlist.Add(theAt)
        retlist.Add("  ")
        ' A heading with two flag characters gets an extra empty cell so that it spans both
        ' sub-columns. For example, heading Fill with flags AV gives "Fill,," here and
        ' "Total,Value," in the next row.
        Dim str As String = ","
        For Each rr As clsCombineReports0 In combined.combineList
            str &= rr.heading & ","
            Dim var As String = Trim(rr.flags)
            If Len(var) = 2 Then str &= ","
        Next
        retlist.Add(str)
        str = ","
        For Each rr As clsCombineReports0 In combined.combineList
            Dim var As String = Trim(rr.flags)
            ' Blank flags become Z, which falls to Case Else and gives one empty column.
            If var = "" Then var = "Z"
            Dim nchar As Integer = Len(var)
            For ivr = 1 To nchar
                Dim cvar As String = Mid(var, ivr, 1)
                Select Case cvar
                    Case "A"
                        str &= "Total,"
                    Case "V"
                        str &= "Value,"
                    Case Else
                        str &= ","
                End Select
            Next
        Next
        retlist.Add(str)

        For i = 0 To interpolated.Count - 1
            Dim ch1 As clsInterpolateVolumes1 = interpolated(i)
            ' ch0 is the previous interpolated entry even when that entry was skipped as excluded,
            ' so a V value spans back to it.
            Dim ch0 As clsInterpolateVolumes1
            If i < 1 Then
                ch0 = Nothing
            Else
                ch0 = interpolated(i - 1)
            End If
            Dim rec As String = ""
            Dim exc As String
            If ch1.excluded = True Then
                If chkAddExclude = False Then
                    Continue For
                End If
                exc = " Excluded,"
            Else
                exc = " , "
            End If
            rec &= exc
            For j = 1 To numMats
                ' Under Option Compare Text these command matches, and the flag letters below,
                ' ignore case.
                If combined.combineList(j - 1).command = "<CH>" Then
                    rec &= Trim(myUtility.fPbFormat(ch1.ch2, 10, 3)) & ","
                ElseIf combined.combineList(j - 1).command = "<CN>" Then
                    rec &= ch1.chainageName & ","
                Else
                    Dim var As String = Trim(combined.combineList(j - 1).flags)
                    If var = "" Then var = "Z"
                    Dim nchar As Integer = Len(var)
                    For ivr = 1 To nchar
                        Dim cvar As String = Mid(var, ivr, 1)
                        Select Case cvar
                            Case "A"
                                rec &= myUtility.fPbFormat(ch1.materials(j).cumulativeVolume, 12, 3) & ","
                            Case "V"
                                ' V is the rise in cumulative volume since the previous entry. The
                                ' first entry has no previous entry, so it shows 0.
                                If ch0 Is Nothing Then
                                    rec &= myUtility.fPbFormat(0, 12, 3) & ","
                                Else
                                    rec &= myUtility.fPbFormat(ch1.materials(j).cumulativeVolume - ch0.materials(j).cumulativeVolume, 12, 3) & ","
                                End If
                            Case Else
                                rec &= ","
                        End Select
                    Next
                End If
            Next
            retlist.Add(rec)
        Next
        Dim foutput1 As String
        ' This is the same file name the other overload uses, so whichever runs later replaces the
        ' file.
        foutput1 = zdat.filePaths.tempDirectory & roadName & "-InterpVols" & ".txt"
        IO.File.WriteAllLines(foutput1, retlist.ToArray)
        displayFile(foutput1)

    End Sub
    ''' <summary>
    ''' chkByMaterials groups rows material by material; otherwise they are grouped chainage by
    ''' chainage. chkOneLineOutput puts chainage, material and total on one line; otherwise the
    ''' chainage gets its own line. amat supplies names for indexes 1 to numMats.
    ''' </summary>
    Public Sub createoutput()
        Dim retlist As New List(Of String)
        Dim exc As String
        Dim aAdd As String
        Dim amat() As String
        materialsList.returnList(amat)
        If chkUseHalf = True Then
            retlist.Add("Volumes Centred on Chainage")
        Else
            retlist.Add("Volumes up to Chainage")
        End If
        If chkByMaterials Then
            For i = 1 To numMats
                For Each chItem As clsInterpolateVolumes1 In interpolated
                    aAdd = myUtility.fPbFormat(chItem.ch2, 10, 3) & " , "
                    If chItem.excluded = True Then
                        If chkAddExclude = False Then
                            ' This moves on to the next chainage only, so an excluded chainage is
                            ' skipped again for every material.
                            Continue For
                        End If
                        exc = ", Excluded"
                    Else
                        exc = " , "
                    End If
                    If chkOneLineOutput = True Then
                        aAdd &= amat(i) & " , " & myUtility.fPbFormat(chItem.materials(i).cumulativeVolume, 12, 3) & exc
                        retlist.Add(aAdd)
                    Else
                        retlist.Add(aAdd)
                        aAdd = " ,  , " & amat(i) & " , " & myUtility.fPbFormat(chItem.materials(i).cumulativeVolume, 12, 3) & exc
                        retlist.Add(aAdd)
                    End If
                Next
            Next
        Else
            For Each chItem As clsInterpolateVolumes1 In interpolated
                For i = 1 To numMats
                    aAdd = myUtility.fPbFormat(chItem.ch2, 10, 3) & " , " & chItem.chainageName & " , "
                    If chItem.excluded = True Then
                        If chkAddExclude = False Then
                            ' Exit For leaves the material loop, so every material of an excluded
                            ' chainage is dropped at once.
                            Exit For
                        End If
                        exc = ", Excluded"
                    Else
                        exc = " , "
                    End If
                    If chkOneLineOutput = True Then
                        aAdd &= amat(i) & " , " & myUtility.fPbFormat(chItem.materials(i).cumulativeVolume, 12, 3) & exc
                        retlist.Add(aAdd)
                    Else
                        ' Only the first material writes the chainage line, so each chainage heads
                        ' its group once.
                        If i = 1 Then
                            retlist.Add(aAdd)
                        End If
                        aAdd = " , , " & amat(i) & " , " & myUtility.fPbFormat(chItem.materials(i).cumulativeVolume, 12, 3) & exc
                        retlist.Add(aAdd)
                    End If
                Next
            Next
        End If
        Dim foutput1 As String
        foutput1 = zdat.filePaths.tempDirectory & roadName & "-InterpVols" & ".txt"
        IO.File.WriteAllLines(foutput1, retlist.ToArray)
        displayFile(foutput1)
    End Sub
    ''' <summary>
    ''' Writes per-interval volumes, not running totals, grouped by material. Each group opens with
    ''' a zero row at chList(0).ch1 and then has one row per entry at its ch2. A slot whose Material
    ''' is blank, which happens when readInFile saw no row for it, is written as zero under the name
    ''' from amat.
    ''' </summary>
    Public Sub writenewcsv()
        Dim aadd As String
        Dim retlist As New List(Of String)
        Dim miss As Boolean
        Dim amat() As String
        materialsList.returnList(amat)
        For j = 1 To UBound(amat)
            aadd = myUtility.fPbFormat(chList(0).ch1, 10, 3) & " , "
            aadd &= " " & amat(j) & " , " & myUtility.fPbFormat(0, 12, 3)
            retlist.Add(aadd)
            For Each clist In chList
                miss = False
                If Trim(clist.materials(j).Material) = "" Then
                    miss = True
                End If
                If j > UBound(clist.materials) Then
                    miss = True
                End If
                If clist.materials(j) Is Nothing Then miss = True
                If miss Then
                    aadd = myUtility.fPbFormat(clist.ch2, 10, 3) & " , "
                    aadd &= amat(j) & " , " & myUtility.fPbFormat(0, 12, 3)
                    retlist.Add(aadd)
                Else
                    aadd = myUtility.fPbFormat(clist.ch2, 10, 3) & " , "
                    aadd &= clist.materials(j).Material & " , " & myUtility.fPbFormat(clist.materials(j).volume, 12, 3)
                    retlist.Add(aadd)
                End If
            Next
        Next
        Dim foutput1 As String
        foutput1 = zdat.filePaths.tempDirectory & roadName & "-newcsv" & ".csv"
        IO.File.WriteAllLines(foutput1, retlist.ToArray)
        displayFile(foutput1)
    End Sub
End Class
