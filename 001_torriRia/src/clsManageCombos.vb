' Builds named option lists (clsComboOptions objects) and caches them in one dictionary keyed by a
' fixed uppercase name. returnCombo is the entry point: it calls the add method that matches the
' key, and then returns the cached list from the dictionary. Each add method fills and stores its
' list only the first time it runs. The "TABLEDRN", "DRAINTABLE" and "DRPLOT" lists are hard-coded
' pairs whose second value comes from getUSText. The pit-label and pipe-label lists are both read
' from pipelabelitems.txt in the common folder, and each takes different marked sections of it.
' Option Compare Text makes the Select Case key match and the InStr marker tests ignore case, but
' the dictionary is still case-sensitive.
Option Compare Text

''' <summary>
''' Caching only works while the same instance is reused: a new instance starts with an empty
''' dictionary and rebuilds each list when it is first asked for.
''' </summary>
Public Class clsManageCombos

    ''' <summary>
    ''' Cache of built lists keyed by "DRPLOT", "DRAINTABLE", "TABLEDRN", "PIPELABELS" or
    ''' "PITLABELS". It is public, so outside code can add or replace entries, and an entry already
    ''' present under one of these keys stops the matching add method from building its own list. It
    ''' is created with the default comparer, so keys are case-sensitive even under Option Compare
    ''' Text.
    ''' </summary>
    Public combos As Dictionary(Of String, clsComboOptions)
    Public Sub New()

        ' Created in the constructor so the add methods can call ContainsKey straight away; if
        ' Nothing is later assigned to the public field, returnCombo and every add method throw
        ' NullReferenceException.
        combos = New Dictionary(Of String, clsComboOptions)

    End Sub


    ''' <summary>
    ''' Returns the list for comboKey, building it first if needed. Example: the first
    ''' returnCombo("PIPELABELS") runs addPipeLabels, which reads the file and stores the list. A
    ''' second call runs addPipeLabels again, but it exits at its ContainsKey check, so both calls
    ''' return the same clsComboOptions instance. The Select Case ignores case but the lookup does
    ''' not: "pipelabels" builds the list under "PIPELABELS", and then the lookup of "pipelabels"
    ''' throws KeyNotFoundException. Callers must pass the key exactly as written in the Case lines.
    ''' </summary>
    Public Function returnCombo(ByVal comboKey As String) As clsComboOptions

        ' Option Compare Text applies here, so these Case strings match the key in any letter
        ' case.
        Select Case comboKey
            Case "DRPLOT"
                addDrainPlotting()
            Case "DRAINTABLE"
                addAutocadTable()
            Case "TABLEDRN"
                addTableDRN()
            Case "PIPELABELS"
                addPipeLabels()
            Case "PITLABELS"
                addpitlabels()

        End Select
        ' A key not named in the Select Case is looked up directly, so the lookup only succeeds if
        ' outside code has already put that key in combos; otherwise the indexer throws
        ' KeyNotFoundException.
        Return combos(comboKey)
    End Function

    ''' <summary>
    ''' Builds the "PITLABELS" list from the lines under #STRUCTURES or #PITS markers in
    ''' pipelabelitems.txt. Unlike addPipeLabels, it scans to the end of the file. It switches
    ''' inclusion off at each #PIPE marker and on again at the next #STRUCTURES or #PITS marker, so
    ''' entries from several such sections are all gathered in file order.
    ''' </summary>
    Public Sub addpitlabels()
        Dim key As String = "PITLABELS"
        ' This guard makes the method run once per key; without it, combos.Add below would throw
        ' ArgumentException on the second call.
        If combos.ContainsKey(key) Then Exit Sub
        Dim combo As New clsComboOptions
        ' The empty list is stored before the file is checked or read. A missing file, or a read
        ' that throws, therefore leaves an empty list cached, and later calls never try to read
        ' the file again.
        combos.Add(key, combo)
        ' The file name is appended directly to whatever pbFixed returns for the common folder;
        ' addPipeLabels reads this same file.
        Dim combolistFile As String = pbFixed(zdat.filePaths.commonFolder) + "pipelabelitems.txt"
        ' If the file does not exist, the cached list stays empty and no exception is raised.
        If Not PBFileExists(combolistFile) Then Exit Sub
        ' An IO error between the existence check and this read is not caught here and propagates
        ' out through returnCombo.
        Dim lines() As String = System.IO.File.ReadAllLines(combolistFile)
        ' Lines before the first marker are ignored because include starts False.
        Dim include As Boolean = False
        Dim line As String
        For Each rawline As String In lines
            ' Trim strips only the ends of the whole line, so spaces around the commas stay in the
            ' pieces passed to addTRX2.
            line = Trim(rawline)

            ' Blank and whitespace-only lines are skipped without changing the include state.
            If line <> "" Then
                ' InStr returns a 1-based position, or 0 when the text is absent. It matches
                ' anywhere in the line and in any case, so "#Pipes" or "x #PIPE y" also counts as
                ' a marker. A marker line is never added itself. #PIPE is tested first, so a line
                ' holding both #PIPE and #PITS turns inclusion off.
                If InStr(line, "#PIPE") > 0 Then
                    include = False
                ElseIf InStr(line, "#STRUCTURES") > 0 Then
                    ' Either #STRUCTURES or #PITS turns inclusion on, so both kinds of section
                    ' feed the same list.
                    include = True
                ElseIf InStr(line, "#PITS") > 0 Then
                    include = True
                Else
                    If include = True Then
                        Try
                            ' A limit of 3 keeps at most three pieces, and any further commas stay
                            ' in the third piece, which is not used. Example: "A1,Grate pit,x,y"
                            ' gives "A1", "Grate pit" and "x,y", so addTRX2 receives "A1" and
                            ' "Grate pit".
                            Dim items() As String = Split(line, ",", 3)
                            ' A line with no comma gives a one-element array, so items(1) throws
                            ' IndexOutOfRangeException. The empty Catch swallows that and any
                            ' exception from addTRX2, dropping only that line.
                            combo.addTRX2(items(0), items(1))
                        Catch ex As Exception

                        End Try

                    End If
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds the "PIPELABELS" list from the lines after a #PIPE marker in pipelabelitems.txt. It
    ''' stops reading at the first #STRUCTURES or #PITS line, so pipe entries placed after any
    ''' structure or pit marker are never read.
    ''' </summary>
    Public Sub addPipeLabels()
        Dim key As String = "PIPELABELS"
        If combos.ContainsKey(key) Then Exit Sub
        Dim combo As New clsComboOptions
        combos.Add(key, combo)
        ' Reads the same pipelabelitems.txt as addpitlabels; only the section filtering differs.
        Dim combolistFile As String = pbFixed(zdat.filePaths.commonFolder) + "pipelabelitems.txt"
        If Not PBFileExists(combolistFile) Then Exit Sub
        Dim lines() As String = System.IO.File.ReadAllLines(combolistFile)
        Dim include As Boolean = False
        Dim line As String
        For Each rawline As String In lines
            line = Trim(rawline)

            If line <> "" Then
                ' As in addpitlabels, markers match in any case and anywhere in the line, and a
                ' line containing #PIPE is not added itself.
                If InStr(line, "#PIPE") > 0 Then
                    include = True
                ElseIf InStr(line, "#STRUCTURES") > 0 Then
                    ' Exit For ends the whole scan, not just the current section.
                    Exit For
                ElseIf InStr(line, "#PITS") > 0 Then
                    Exit For
                Else
                    If include = True Then
                        ' Split sits outside the Try, but it returns an array even for a line
                        ' without commas. The IndexOutOfRangeException from a short array comes
                        ' from items(1) inside the Try, so a malformed line is still skipped.
                        Dim items() As String = Split(line, ",", 3)
                        Try
                            ' Only the first two comma-separated pieces are passed; anything after
                            ' a second comma is ignored.
                            combo.addTRX2(items(0), items(1))
                        Catch ex As Exception

                        End Try

                    End If
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds the fixed "TABLEDRN" list without reading any file, so once called it never ends up
    ''' empty. Each call passes the English text as the first argument and getUSText of that same
    ''' text as the second, leaving out getUSText's first optional argument.
    ''' </summary>
    Public Sub addTableDRN()
        Dim key As String = "TABLEDRN"
        If combos.ContainsKey(key) Then Exit Sub
        Dim combo As New clsComboOptions
        combos.Add(key, combo)
        With combo
            ' A single-space pair is passed first, ahead of the named sort options.
            .addTRX2(" ", " ")
            .addTRX2("Sort Upstream from Outlet", getUSText(, "Sort Upstream from Outlet"))
            .addTRX2("From Upstream Pits Down", getUSText(, "From Upstream Pits Down"))

            .addTRX2("Increasing Pit Depths", getUSText(, "Increasing Pit Depths"))
            .addTRX2("Increasing Pit Heights", getUSText(, "Increasing Pit Heights"))
            .addTRX2("Pit Label", getUSText(, "Pit Label"))
            .addTRX2("Increasing Chainage from Downstream", getUSText(, "Increasing Chainage from Downstream"))
            .addTRX2("Road Name and Chainage", getUSText(, "Road Name and Chainage"))
            .addTRX2("Pit Type", getUSText(, "Pit Type"))
            .addTRX2("Line Number and Pit Number", getUSText(, "Line Number and Pit Number"))
        End With

    End Sub
    ''' <summary>
    ''' Builds the fixed "DRAINTABLE" list the same way as addTableDRN: a single-space pair, then
    ''' six named entries, each paired with getUSText of the identical string.
    ''' </summary>
    Public Sub addAutocadTable()
        Dim key As String = "DRAINTABLE"
        ' Cached after the first call; later calls leave the existing list untouched.
        If combos.ContainsKey(key) Then Exit Sub
        Dim combo As New clsComboOptions
        combos.Add(key, combo)
        With combo
            .addTRX2(" ", " ")
            .addTRX2("Network Name", getUSText(, "Network Name"))
            .addTRX2("Minimum Tc Pits", getUSText(, "Minimum Tc Pits"))
            .addTRX2("Maximum Tc Pits", getUSText(, "Maximum Tc Pits"))
            .addTRX2("Maximum Tc Pipes", getUSText(, "Maximum Tc Pipes"))
            .addTRX2("Rainfall Location", getUSText(, "Rainfall Location"))
            .addTRX2("Frequency", getUSText(, "Frequency"))
        End With

    End Sub


    Public Sub addDrainPlotting()
        Dim key As String = "DRPLOT"

        ' Returning early keeps the list built on first use; running the body again would also
        ' make combos.Add throw ArgumentException.
        If combos.ContainsKey(key) Then Exit Sub
        Dim combo As New clsComboOptions
        combos.Add(key, combo)
        With combo
            ' Every entry here pairs a label with getUSText of the identical string, so changing a
            ' label means changing both arguments together.
            .addTRX2("Pit C Factor Method (P01)", getUSText(, "Pit C Factor Method (P01)"))
            .addTRX2("Pit C Factor (P02)", getUSText(, "Pit C Factor (P02)"))
            .addTRX2("Pit Total Area (P03)", getUSText(, "Pit Total Area (P03)"))
            .addTRX2("Pit Effective Area (P04)", getUSText(, "Pit Effective Area (P04)"))
            .addTRX2("Catchment Impervious Area (C01)", getUSText(, "Catchment Impervious Area (C01)"))
            .addTRX2("Catchment Pervious Area (C02)", getUSText(, "Catchment Pervious Area (C02)"))
            .addTRX2("Catchment Combined Area (C03)", getUSText(, "Catchment Combined Area (C03)"))
            .addTRX2("Catchment Overland Flow Time No Gutter (C04)", getUSText(, "Catchment Overland Flow Time No Gutter (C04)"))
            .addTRX2("Pit Tc (with Gutter) (P05)", getUSText(, "Pit Tc (with Gutter) (P05)"))
            .addTRX2("Catchment Overland Flow Length (C05)", getUSText(, "Catchment Overland Flow Length (C05)"))
            .addTRX2("Catchment Overland Flow Slope % (C06)", getUSText(, "Catchment Overland Flow Slope % (C06)"))
            .addTRX2("Catchment Overland Flow Roughness (C07)", getUSText(, "Catchment Overland Flow Roughness (C07)"))
            .addTRX2("Gutter Length (G01)", getUSText(, "Gutter Length (G01)"))
            .addTRX2("Gutter Slope % (G02)", getUSText(, "Gutter Slope % (G02)"))
            .addTRX2("Gutter Flow Time (G03)", getUSText(, "Gutter Flow Time (G03)"))
            .addTRX2("Pit Computed Flow (P06)", getUSText(, "Pit Computed Flow (P06)"))
            .addTRX2("Pit Specified Inflows (P07)", getUSText(, "Pit Specified Inflows (P07)"))
            .addTRX2("Pit Computed Flow with Bypass and Specified Inflows (P08)", getUSText(, "Pit Computed Flow with Bypass and Specified Inflows (P08)"))
            .addTRX2("Pit Flows Including Bypass (P09)", getUSText(, "Pit Flows Including Bypass (P09)"))
            .addTRX2("Pit Excess Bypass (P10)", getUSText(, "Pit Excess Bypass (P10)"))
            .addTRX2("Pit Inlet Inflow (P11)", getUSText(, "Pit Inlet Inflow (P11)"))
            .addTRX2("Pit Time of Concentration (P12)", getUSText(, "Pit Time of Concentration (P12)"))
            .addTRX2("Pit Sub Area Rainfall Intensity (to check Tc) (P13)", getUSText(, "Pit Sub Area Rainfall Intensity (to check Tc) (P13)"))
            .addTRX2("Pit Rainfall Intensity (P14)", getUSText(, "Pit Rainfall Intensity (P14)"))
            .addTRX2("Pit Sag or On Grade (P15)", getUSText(, "Pit Sag or On Grade (P15)"))
            .addTRX2("Pit Gutter Flow Depth (P16)", getUSText(, "Pit Gutter Flow Depth (P16)"))
            .addTRX2("Pit Gutter Flow Width (P17)", getUSText(, "Pit Gutter Flow Width (P17)"))
            .addTRX2("Pit Family (P18)", getUSText(, "Pit Family (P18)"))
            .addTRX2("Pit Name (P19)", getUSText(, "Pit Name (P19)"))
            .addTRX2("Pit Number (P20)", getUSText(, "Pit Number (P20)"))
            .addTRX2("Catchment Fraction Impervious (C08)", getUSText(, "Catchment Fraction Impervious (C08)"))
            .addTRX2("Pit Pervious Destination (P21)", getUSText(, "Pit Pervious Destination (P21)"))
            .addTRX2("Pit Pervious Area to Pipe (P22)", getUSText(, "Pit Pervious Area to Pipe (P22)"))
            .addTRX2("Pit Pervious Area Flow to PIpe (P23)", getUSText(, "Pit Pervious Area Flow to PIpe (P23)"))
            .addTRX2("Pit Impervious Destination (P24)", getUSText(, "Pit Impervious Destination (P24)"))
            .addTRX2("Pit Impervious Area to Pipe (P25)", getUSText(, "Pit Impervious Area to Pipe (P25)"))
            .addTRX2("Pit Impervious Area Flow to Pipe (P26)", getUSText(, "Pit Impervious Area Flow to Pipe (P26)"))
            .addTRX2("Pit Gutter Pervious Area (P27)", getUSText(, "Pit Gutter Pervious Area (P27)"))
            .addTRX2("Pit Gutter Impervious Area (P28)", getUSText(, "Pit Gutter Impervious Area (P28)"))
            .addTRX2("Total Catchment Flow (Including to Pipe) (T01)", getUSText(, "Total Catchment Flow (Including to Pipe) (T01)"))
            .addTRX2("Total Catchment Flow to Pipe (T02)", getUSText(, "Total Catchment Flow to Pipe (T02)"))
            .addTRX2("Total Catchment Flow to Gutter (T03)", getUSText(, "Total Catchment Flow to Gutter (T03)"))
            .addTRX2("Pit Comment (P29)", getUSText(, "Pit Comment (P29)"))
            .addTRX2("(Bypass) Pit Total Bypass to Pit (B01)", getUSText(, "(Bypass) Pit Total Bypass to Pit (B01)"))
            .addTRX2("(Bypass) Pit Total Bypass From Pit (B02)", getUSText(, "(Bypass) Pit Total Bypass From Pit (B02)"))
            .addTRX2("(Bypass) Pit to Bypass To (B03)", getUSText(, "(Bypass) Pit to Bypass To (B03)"))
            .addTRX2("(Bypass) Flow to Bypass Pit (B04)", getUSText(, "(Bypass) Flow to Bypass Pit (B04)"))
            .addTRX2("(Bypass) Bypass Received From Pit (B05)", getUSText(, "(Bypass) Bypass Received From Pit (B05)"))
            .addTRX2("(Bypass) Flow Received From Pit (B06)", getUSText(, "(Bypass) Flow Received From Pit (B06)"))
            .addTRX2("Pit X Coordinate (P30)", getUSText(, "Pit X Coordinate (P30)"))
            .addTRX2("Pit Y Coordinate (P31)", getUSText(, "Pit Y Coordinate (P31)"))
            .addTRX2("Pit Top of Pit Level (P32)", getUSText(, "Pit Top of Pit Level (P32)"))
            .addTRX2("Pit Design Water Level (P33)", getUSText(, "Pit Design Water Level (P33)"))
            .addTRX2("Pit Sump Level (P34)", getUSText(, "Pit Sump Level (P34)"))
            .addTRX2("Datum Level (M01)", getUSText(, "Datum Level (M01)"))
            .addTRX2("Pit Design Surface Level (P35)", getUSText(, "Pit Design Surface Level (P35)"))
            .addTRX2("Pit Existing Surface Level (P36)", getUSText(, "Pit Existing Surface Level (P36)"))
            .addTRX2("Pit Depth to Invert from Top of Pit (P37)", getUSText(, "Pit Depth to Invert from Top of Pit (P37)"))
            .addTRX2("Pit Depth to Invert from Design Surface (P38)", getUSText(, "Pit Depth to Invert from Design Surface (P38)"))
            .addTRX2("Pit Depth to Invert from Existing Surface (P39)", getUSText(, "Pit Depth to Invert from Existing Surface (P39)"))
            .addTRX2("Pit Depth to Invert from Road Code (P40)", getUSText(, "Pit Depth to Invert from Road Code (P40)"))
            .addTRX2("Pit Depth to Obvert from Top of Pit (P41)", getUSText(, "Pit Depth to Obvert from Top of Pit (P41)"))
            .addTRX2("Pit Depth to Obvert from Design Surface (P42)", getUSText(, "Pit Depth to Obvert from Design Surface (P42)"))
            .addTRX2("Pit Depth to Obvert from Existing Surface (P43)", getUSText(, "Pit Depth to Obvert from Existing Surface (P43)"))
            .addTRX2("Pit Depth to Obvert from Road Code (P44)", getUSText(, "Pit Depth to Obvert from Road Code (P44)"))
            .addTRX2("Pit Road Name (P45)", getUSText(, "Pit Road Name (P45)"))
            .addTRX2("Pit Road Code (P46)", getUSText(, "Pit Road Code (P46)"))
            .addTRX2("Pit Road Offset (P47)", getUSText(, "Pit Road Offset (P47)"))
            .addTRX2("Pit Road Level (P48)", getUSText(, "Pit Road Level (P48)"))
            .addTRX2("Pit Road Chainage (P49)", getUSText(, "Pit Road Chainage (P49)"))
            ' (P70) sits here beside the other road values rather than after (P69), so an entry's
            ' position in this list does not follow its code number.
            .addTRX2("Pit Road Grade % (P70)", getUSText(, "Pit Road Grade % (P70)"))
            .addTRX2("Pit Nearest Road Name (P50)", getUSText(, "Pit Nearest Road Name (P50)"))
            .addTRX2("Pit Nearest Road Offset (P51)", getUSText(, "Pit Nearest Road Offset (P51)"))
            .addTRX2("Pit Nearest Road Level (P52)", getUSText(, "Pit Nearest Road Level (P52)"))
            .addTRX2("Pit Nearest Road Chainage (P53)", getUSText(, "Pit Nearest Road Chainage (P53)"))
            ' These three labels carry their code after an @ without parentheses, unlike the
            ' entries around them.
            .addTRX2("Number of Pipes '2x' @48", getUSText(, "Number of Pipes '2x' @48"))
            .addTRX2("Number of Pipes 'x2' @49", getUSText(, "Number of Pipes 'x2' @49"))
            .addTRX2("Number of Pipes '2' @50", getUSText(, "Number of Pipes '2' @50"))
            .addTRX2("Pipe Diameter (@01)", getUSText(, "Pipe Diameter (@01)"))
            .addTRX2("Pipe Class (@02)", getUSText(, "Pipe Class (@02)"))
            .addTRX2("Pipe ID (@03)", getUSText(, "Pipe ID (@03)"))
            .addTRX2("Pipe Slope % (@04)", getUSText(, "Pipe Slope % (@04)"))
            .addTRX2("Pipe Slope 1: (@05)", getUSText(, "Pipe Slope 1: (@05)"))
            ' The code (@04mm) differs from (@04) on the line above only by its mm suffix.
            .addTRX2("Pipe Slope mm/m (@04mm)", getUSText(, "Pipe Slope mm/m (@04mm)"))
            .addTRX2("Pipe Slope % or 1: (@06)", getUSText(, "Pipe Slope % or 1: (@06)"))
            .addTRX2("Pipe Inverts (@07)", getUSText(, "Pipe Inverts (@07)"))
            .addTRX2("Pipe Obverts (@08)", getUSText(, "Pipe Obverts (@08)"))
            .addTRX2("Pit Chainages (P54)", getUSText(, "Pit Chainages (P54)"))
            .addTRX2("Pit Labels (P55)", getUSText(, "Pit Labels (P55)"))
            .addTRX2("Pipe Labels (@09)", getUSText(, "Pipe Labels (@09)"))
            .addTRX2("Frequency (M02)", getUSText(, "Frequency (M02)"))
            .addTRX2("Pipe Computed Flow (@10)", getUSText(, "Pipe Computed Flow (@10)"))
            .addTRX2("Pipe Adjusted Flow (@11)", getUSText(, "Pipe Adjusted Flow (@11)"))
            .addTRX2("Pipe Flow (@12)", getUSText(, "Pipe Flow (@12)"))
            .addTRX2("Pipe Upstream Pit (@13)", getUSText(, "Pipe Upstream Pit (@13)"))
            .addTRX2("Pipe Total Upstream Area (@14)", getUSText(, "Pipe Total Upstream Area (@14)"))
            .addTRX2("Pipe Total Upstream Effective Area (@15)", getUSText(, "Pipe Total Upstream Effective Area (@15)"))
            .addTRX2("Pipe Upstream Tc (@16)", getUSText(, "Pipe Upstream Tc (@16)"))
            .addTRX2("Pipe Rainfall mm/hr (@17)", getUSText(, "Pipe Rainfall mm/hr (@17)"))
            .addTRX2("Pipe Design Tc (@18)", getUSText(, "Pipe Design Tc (@18)"))
            .addTRX2("Pipe Flow Time (@19)", getUSText(, "Pipe Flow Time (@19)"))
            .addTRX2("Pipe Upstream Critical Pit (@20)", getUSText(, "Pipe Upstream Critical Pit (@20)"))
            .addTRX2("Pipe Manning Part Depth (@21)", getUSText(, "Pipe Manning Part Depth (@21)"))
            .addTRX2("Pipe Manning Part Velocity (@22)", getUSText(, "Pipe Manning Part Velocity (@22)"))
            .addTRX2("Pipe HGL Capacity (@23)", getUSText(, "Pipe HGL Capacity (@23)"))
            .addTRX2("Pipe Manning Capacity (@24)", getUSText(, "Pipe Manning Capacity (@24)"))
            .addTRX2("HGL at Downstream Pit (H01)", getUSText(, "HGL at Downstream Pit (H01)"))
            .addTRX2("HGL at Pipe Intersect (H02)", getUSText(, "HGL at Pipe Intersect (H02)"))
            .addTRX2("HGL Distance to Pipe Intersect (H03)", getUSText(, "HGL Distance to Pipe Intersect (H03)"))
            .addTRX2("HGL Pipe HGL at Pit (H04)", getUSText(, "HGL Pipe HGL at Pit (H04)"))
            .addTRX2("HGL at Upstream Pit (H05)", getUSText(, "HGL at Upstream Pit (H05)"))
            .addTRX2("Pipe Calcs Pit Loss (@25)", getUSText(, "Pipe Calcs Pit Loss (@25)"))
            .addTRX2("Pipe Friction Slope (@26)", getUSText(, "Pipe Friction Slope (@26)"))
            .addTRX2("Pipe Friction Slope % (@47)", getUSText(, "Pipe Friction Slope % (@47)"))
            .addTRX2("Pipe Friction Loss (@27)", getUSText(, "Pipe Friction Loss (@27)"))
            .addTRX2("Pipe Velocity Head (@28)", getUSText(, "Pipe Velocity Head (@28)"))
            .addTRX2("Pipe XSect Area (@29)", getUSText(, "Pipe XSect Area (@29)"))
            .addTRX2("Pipe Velocity (@30)", getUSText(, "Pipe Velocity (@30)"))
            .addTRX2("Pit Width (P56)", getUSText(, "Pit Width (P56)"))
            .addTRX2("Pit Length (P57)", getUSText(, "Pit Length (P57)"))
            .addTRX2("Pit Height (P58)", getUSText(, "Pit Height (P58)"))
            .addTRX2("Pit Outlet Pipe ID (P59)", getUSText(, "Pit Outlet Pipe ID (P59)"))
            .addTRX2("Pit Outlet Pipe Invert (P60)", getUSText(, "Pit Outlet Pipe Invert (P60)"))
            .addTRX2("Pit Outlet Pipe Obvert (P61)", getUSText(, "Pit Outlet Pipe Obvert (P61)"))
            .addTRX2("Pit Outlet Pipe Class (P62)", getUSText(, "Pit Outlet Pipe Class (P62)"))
            .addTRX2("Pit Outlet Pipe Identifier (P63)", getUSText(, "Pit Outlet Pipe Identifier (P63)"))
            .addTRX2("Pit Inlet Pipe ID (P64)", getUSText(, "Pit Inlet Pipe ID (P64)"))
            .addTRX2("Pit Inlet Pipe Invert (P65)", getUSText(, "Pit Inlet Pipe Invert (P65)"))
            .addTRX2("Pit Inlet Pipe Obvert (P66)", getUSText(, "Pit Inlet Pipe Obvert (P66)"))
            .addTRX2("Pit Inlet Pipe Class (P67)", getUSText(, "Pit Inlet Pipe Class (P67)"))
            .addTRX2("Pit Inlet Pipe Identifier (P68)", getUSText(, "Pit Inlet Pipe Identifier (P68)"))
            .addTRX2("Catchment Comment (C09)", getUSText(, "Catchment Comment (C09)"))
            .addTRX2("Pipe Comment (@31)", getUSText(, "Pipe Comment (@31)"))
            .addTRX2("Pipe Length (@32)", getUSText(, "Pipe Length (@32)"))
            .addTRX2("Pipe length 2D with Pit (@57)", getUSText(, "Pipe length 2D with Pit (@57)"))
            .addTRX2("Pipe Mannings n (@33)", getUSText(, "Pipe Mannings n (@33)"))
            .addTRX2("Pipe CW Roughness (@34)", getUSText(, "Pipe CW Roughness (@34)"))
            .addTRX2("Pit Hydraulic Loss Factor (P69)", getUSText(, "Pit Hydraulic Loss Factor (P69)"))
            .addTRX2("Pipe Specified Inflow (@35)", getUSText(, "Pipe Specified Inflow (@35)"))
            .addTRX2("Total Specified Inflow (T04)", getUSText(, "Total Specified Inflow (T04)"))
            .addTRX2("Pipe Calcs Pervious Area at Pit (@36)", getUSText(, "Pipe Calcs Pervious Area at Pit (@36)"))
            .addTRX2("Pipe Calcs IMPervious Area at Pit (@37)", getUSText(, "Pipe Calcs IMPervious Area at Pit (@37)"))
            .addTRX2("Pipe Calcs Combined Area at Pit (@38)", getUSText(, "Pipe Calcs Combined Area at Pit (@38)"))
            .addTRX2("Pipe Calcs Total Pervious Area at Pit (@39)", getUSText(, "Pipe Calcs Total Pervious Area at Pit (@39)"))
            .addTRX2("Pipe Calcs Total IMPervious Area at Pit (@40)", getUSText(, "Pipe Calcs Total IMPervious Area at Pit (@40)"))
            .addTRX2("Pipe Calcs Total Combined Area at Pit (@41)", getUSText(, "Pipe Calcs Total Combined Area at Pit (@41)"))
            .addTRX2("Pipe Upstream Area Impervious (@42)", getUSText(, "Pipe Upstream Area Impervious (@42)"))
            .addTRX2("Pipe Upstream Area Pervious (@43)", getUSText(, "Pipe Upstream Area Pervious (@43)"))
            .addTRX2("Pipe Upstream Area Combined (@44)", getUSText(, "Pipe Upstream Area Combined (@44)"))
            .addTRX2("Pipe HGL DS/US Pipe (@45)", getUSText(, "Pipe HGL DS/US Pipe (@45)"))
            .addTRX2("Pipe HGL DS/US Pit (@46)", getUSText(, "Pipe HGL DS/US Pit (@46)"))
            .addTRX2("Pipe Nominal Diameter (@51)", getUSText(, "Pipe Nominal Diameter (@51)"))
            .addTRX2("Pipe Internal Diameter (@52)", getUSText(, "Pipe Internal Diameter (@52)"))
            .addTRX2("Pipe Outer Diameter (@53)", getUSText(, "Pipe Outer Diameter (@53)"))
            .addTRX2("Pipe Bypass at Pit (@54)", getUSText(, "Pipe Bypass at Pit (@54)"))
            .addTRX2("Pipe Bypass Method (@55)", getUSText(, "Pipe Bypass Method (@55)"))
            .addTRX2("Pipe Radius (@56)", getUSText(, "Pipe Radius (@56)"))

            ' The (R..) entries start here, followed by the (N..) and (S..) groups, all in the
            ' same single list.
            .addTRX2("Report Pit Labels US DS (R01)", getUSText(, "Report Pit Labels US DS (R01)"))
            .addTRX2("Report Pit Labels DS US (R02)", getUSText(, "Report Pit Labels DS US (R02)"))
            .addTRX2("Report Pipe DS Obvert (R03)", getUSText(, "Report Pipe DS Obvert (R03)"))
            .addTRX2("Report Pipe US Obvert (R04)", getUSText(, "Report Pipe US Obvert (R04)"))
            .addTRX2("Report Pipe DS Invert (R05)", getUSText(, "Report Pipe DS Invert (R05)"))
            .addTRX2("Report Pipe US Invert (R06)", getUSText(, "Report Pipe US Invert (R06)"))
            .addTRX2("Report Pipe DS Exist Level (R07)", getUSText(, "Report Pipe DS Exist Level (R07)"))
            .addTRX2("Report Pipe US Exist Level (R08)", getUSText(, "Report Pipe US Exist Level (R08)"))
            .addTRX2("Report Pipe DS Design Level (R09)", getUSText(, "Report Pipe DS Design Level (R09)"))
            .addTRX2("Report Pipe US Design Level (R10)", getUSText(, "Report Pipe US Design Level (R10)"))

            .addTRX2("Pit Min. Drop (N01)", getUSText(, "Pit Min. Drop (N01)"))
            .addTRX2("Pit Max. Drop (N02)", getUSText(, "Pit Max. Drop (N02)"))
            .addTRX2("Pit Design Freeboard (N04)", getUSText(, "Pit Design Freeboard (N04)"))
            .addTRX2("Pit Actual Freeboard (N05)", getUSText(, "Pit Actual Freeboard (N05)"))
            ' Blank Row is an ordinary entry like the others and goes through getUSText the same
            ' way.
            .addTRX2("Blank Row (N06)", getUSText(, "Blank Row (N06)"))


            .addTRX2("Pipe Top of Pipe (N07)", getUSText(, "Pipe Top of Pipe (N07)"))
            .addTRX2("Pipe Bottom of Pipe (N08)", getUSText(, "Pipe Bottom of Pipe (N08)"))
            .addTRX2("Pipe Pipe wall thickness (N09)", getUSText(, "Pipe Pipe wall thickness (N09)"))
            .addTRX2("Pit Dimensions (N17)", getUSText(, "Pit Dimensions (N17)"))

            .addTRX2("Pipe Plan Angles (N23)", getUSText(, "Pipe Plan Angles (N23)"))
            .addTRX2("Pipe Plane Angle (N24)", getUSText(, "Pipe Plane Angle (N24)"))
            .addTRX2("Pipe fitting (N25)", getUSText(, "Pipe fitting (N25)"))


            .addTRX2("Pit Road CL at Pit (N26)", getUSText(, "Pit Road CL at Pit (N26)"))
            .addTRX2("Pit Kerb Water Level at Pit (N27)", getUSText(, "Pit Kerb Water Level at Pit (N27)"))
            .addTRX2("Pit Kerb WL minus Road C.L. at Pit (N28)", getUSText(, "Pit Kerb WL minus Road C.L. at Pit (N28)"))
            .addTRX2("Pit Depth to Invert from Top of Pit @Wall (N29)", getUSText(, "Pit Depth to Invert from Top of Pit @Wall (N29)"))
            .addTRX2("Pit Depth to Invert from Design Surface @Wall (N30)", getUSText(, "Pit Depth to Invert from Design Surface @Wall (N30)"))
            .addTRX2("Pit Depth to Invert from Existing Surface @Wall (N31)", getUSText(, "Pit Depth to Invert from Existing Surface @Wall (N31)"))
            .addTRX2("Pit Depth to Invert from Road Code @Wall (N32)", getUSText(, "Pit Depth to Invert from Road Code @Wall (N32)"))

            .addTRX2("Pipe Inverts @Wall (N33)", getUSText(, "Pipe Inverts @Wall (N33)"))
            .addTRX2("Pit Outlet Pipe Invert @Wall (N34)", getUSText(, "Pit Outlet Pipe Invert @Wall (N34)"))
            .addTRX2("Pit Inlet Pipe Invert @Wall (N35)", getUSText(, "Pit Inlet Pipe Invert @Wall (N35)"))
            .addTRX2("Report Pipe DS Invert @Wall (N36)", getUSText(, "Report Pipe DS Invert @Wall (N36)"))
            .addTRX2("Report Pipe US Invert @Wall (N37)", getUSText(, "Report Pipe US Invert @Wall (N37)"))

            .addTRX2("Pit Depth to Obvert from Top of Pit @Wall (N38)", getUSText(, "Pit Depth to Obvert from Top of Pit @Wall (N38)"))
            .addTRX2("Pit Depth to Obvert from Design Surface @Wall (N39)", getUSText(, "Pit Depth to Obvert from Design Surface @Wall (N39)"))
            .addTRX2("Pit Depth to Obvert from Existing Surface @Wall (N40)", getUSText(, "Pit Depth to Obvert from Existing Surface @Wall (N40)"))
            .addTRX2("Pit Depth to Obvert from Road Code @Wall (N41)", getUSText(, "Pit Depth to Obvert from Road Code @Wall (N41)"))

            .addTRX2("Pipe Obverts @Wall (N42)", getUSText(, "Pipe Obverts @Wall (N42)"))
            .addTRX2("Pit Outlet Pipe Obvert @Wall (N43)", getUSText(, "Pit Outlet Pipe Obvert @Wall (N43)"))
            .addTRX2("Pit Inlet Pipe Obvert @Wall (N44)", getUSText(, "Pit Inlet Pipe Obvert @Wall (N44)"))
            .addTRX2("Report Pipe DS Obvert @Wall (N45)", getUSText(, "Report Pipe DS Obvert @Wall (N45)"))
            .addTRX2("Report Pipe US Obvert @Wall (N46)", getUSText(, "Report Pipe US Obvert @Wall (N46)"))

            .addTRX2("Sewer Drop Label (S1)", getUSText(, "Sewer Drop Label (S1)"))
            .addTRX2("Sewer Drop Type (S2)", getUSText(, "Sewer Drop Type (S2)"))
            .addTRX2("Sewer Depth Label (S3)", getUSText(, "Sewer Depth Label (S3)"))
            .addTRX2("Sewer Depth Lid Type (S4)", getUSText(, "Sewer Depth Lid Type (S4)"))
            .addTRX2("Sewer Angle Change (S5)", getUSText(, "Sewer Angle Change (S5)"))
            .addTRX2("Sewer Angle Label (S6)", getUSText(, "Sewer Angle Label (S6)"))
            .addTRX2("Sewer Angle Type (S7)", getUSText(, "Sewer Angle Type (S7)"))

            ' The bracketed entries come last and, unlike the entries above them, carry no code in
            ' their label.
            .addTRX2("[All]", getUSText(, "[All]"))
            .addTRX2("[Catchments]", getUSText(, "[Catchments]"))
            .addTRX2("[Pipes]", getUSText(, "[Pipes]"))
            .addTRX2("[Pits]", getUSText(, "[Pits]"))
            .addTRX2("[Reports]", getUSText(, "[Reports]"))
            .addTRX2("[Other]", getUSText(, "[Other]"))
        End With
    End Sub

End Class
