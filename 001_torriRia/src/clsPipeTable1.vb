' Keeps a table of pipe types, with their default settings and drawing styles, and moves it
' between a DataGridView, delimited save strings and a list of export definitions. clsDataStorage
' holds one entry as text plus units and derives its number from them. clsPipeTable1 builds
' readorder once in its constructor, and every grid read, grid write and per-pipe value list is
' indexed by that order. Defaults round-trip through defaultString and breakDefaultString, and
' drawing styles through save and breakdrawstring. Option Compare Text makes every string = and <>
' here case-insensitive, including the "asis" and name tests.
Option Compare Text
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports torriRia.modPublics
Imports torriRia.modUtilStandard
Imports torriRia.ytestRoutineMod1

''' <summary>
''' One value as entered: text is the source, units say how to read it, and Value is derived from
''' the two by clsUnitsConvert.
''' </summary>
Public Class clsDataStorage
    Implements IDataSource
    Public text As String = ""
    Public Value As Double = 0
    Public units As String             'only set if variable to store
    ''' <summary>
    ''' When set by setValueOpt, fW and dp replace the width and decimals passed to setValueAndText.
    ''' </summary>
    Public useValue As Boolean
    Public fW As Integer
    Public dp As Integer
    Public pipeDiamLogic As String
    Public drainsXMLTag As String
    Public controlName As String

    Public controltype As controltype
    Public surfaceLookUp As Boolean ' launched from surface
    Public alignmentLookUp As Boolean

    Public colNumber As Integer ' The position on the grid
    Public combo As comboSpecial = comboSpecial.nothing0
    Public noRead As Boolean = False

    Public Sub setValueOpt(dfw As Integer, ddp As Integer)
        useValue = True
        fW = dfw
        dp = ddp
    End Sub

    ''' <summary>
    ''' Text comes first and units second, which is the order breakstring reads back from bits(0)
    ''' and bits(1).
    ''' </summary>
    Public Function makestring() As String
        Dim output As StringBuilder
        output = New StringBuilder

        appendItem(output, text)
        appendItem(output, units)
        Return output.ToString
    End Function


    ''' <summary>
    ''' data needs at least two "|"-separated parts, or bits(1) throws. The shared converter's
    ''' currentunits is set before numericValue, so it is left holding this entry's units
    ''' afterwards.
    ''' </summary>
    Public Sub breakstring(data As String,
            converter As clsUnitsConvert,
            defaultV As Double)
        Dim bits() As String
        bits = Split(data, "|")

        text = bits(0)
        units = bits(1)
        converter.currentunits = units
        Value = converter.numericValue(text, defaultV)
    End Sub
    Public Sub setTextAndCompute(dTxt As String, Optional defaultV As Double = 0)
        text = dTxt
        computeValue(defaultV)
    End Sub
    ''' <summary>
    ''' Example: after setValueOpt(8, 2), setValueAndText(3.14159, 10, 4) formats with width 8 and 2
    ''' decimals, not 10 and 4.
    ''' </summary>
    Public Sub setValueAndText(dvalue As Double, width As Integer, decimals As Integer)
        Value = dvalue
        If useValue Then
            text = Trim(myUtility.fPbFormat(dvalue, fW, dp))
        Else
            text = Trim(myUtility.fPbFormat(dvalue, width, decimals))
        End If

    End Sub
    ''' <summary>
    ''' A fresh converter is made on each call, so nothing carries over from earlier conversions.
    ''' defaultv is handed to numericValue along with the text and units.
    ''' </summary>
    Public Sub computeValue(Optional defaultv As Double = 0)
        Dim a As New clsUnitsConvert
        a.currentunits = units
        Value = a.numericValue(text, defaultv)
    End Sub

    Public Sub New()

    End Sub
    ''' <summary>
    ''' A call with two strings, such as New clsDataStorage("pNom", "asis"), binds here rather than
    ''' to the overload with optional parameters, so the first string lands in text, not
    ''' controlName.
    ''' </summary>
    Public Sub New(sval As String, sunits As String)
        text = sval
        units = sunits
    End Sub
    Public Sub New(pcontrolname As String, Optional punits As String = "",
                    Optional ptype As controltype = controltype.textbox)
        controlName = pcontrolname
        units = punits
        controltype = ptype
    End Sub
    Public Sub New(pcontrolname As String, punits As String,
                    ptype As controltype, setCombo As comboSpecial)
        controlName = pcontrolname
        units = punits
        controltype = ptype
        combo = setCombo
    End Sub
    Public Sub New(pcontrolname As String, punits As String,
                    ptype As controltype, setCombo As comboSpecial,
                    dnoread As Boolean)
        controlName = pcontrolname
        units = punits
        controltype = ptype
        combo = setCombo
        noRead = dnoread

    End Sub
    ' support idatasource
    Public Property textProp As String Implements IDataSource.textProp
        Set(value As String)
            text = value
        End Set
        Get
            Return text
        End Get
    End Property
    Public Sub computeVal(Optional defaultV As Double = 0) Implements IDataSource.computeVal
        computeValue(defaultV)
    End Sub
    Public Property controlProp As String Implements IDataSource.controlProp
        Set(value As String)
            controlName = value
        End Set
        Get
            Return controlName
        End Get
    End Property
    ''' <summary>
    ''' Copies twelve fields. drainsXMLTag, combo and noRead keep their current values.
    ''' </summary>
    Public Sub clone(oldclass As clsDataStorage) _
        Implements IDataSource.clone
        With oldclass
            text = .text
            Value = .Value
            units = .units
            useValue = .useValue
            fW = .fW
            dp = .dp
            pipeDiamLogic = .pipeDiamLogic
            controlName = .controlName
            controltype = .controltype
            surfaceLookUp = .surfaceLookUp
            alignmentLookUp = .alignmentLookUp
            colNumber = .colNumber
        End With

    End Sub
End Class


''' <summary>
''' Owns the default cover, clearances and roughness settings, three drawing styles and the pipe
''' types read from the grid.
''' </summary>
Public Class clsPipeTable1
    ' store the variables
    Public pipelist As Dictionary(Of String, IPipeType)
    Public txtDPipeCoverMM As clsDataStorage
    Public txtDPipeTopClearanceMM As clsDataStorage
    Public txtDPipeBottomClearanceMM As clsDataStorage
    Public txtDPipeSideClearanceMM As clsDataStorage '(in mm)
    Public txtDPipeMannings As clsDataStorage
    Public txtDPipeColeWhiteRoughness As clsDataStorage '(in m)


    Public className As String
    Public group As String
    Public mainDraw As clsPipeDraw
    Public insideDraw As clsPipeDraw
    Public outsideDraw As clsPipeDraw
    ''' <summary>
    ''' Each entry's text is a grid column name and its units are that column's units. The
    ''' constructor and per-pipe variableData rely on its fixed positions.
    ''' </summary>
    Public readorder As List(Of clsDataStorage)

    ''' <summary>
    ''' Linear scan for the smallest gap to internalDiameter3. Example: pipes of 100 and 150 and a
    ''' target of 130 give gaps 30 and 20, so 150 wins. Ties keep the earlier pipe, and an empty
    ''' list returns Nothing.
    ''' </summary>
    Public Function searchbyactual(newdiam As Double) As IPipeType
        ' search by actual diameter
        Dim bestDiam As Double = 1.0E+30
        Dim bestPipe As IPipeType
        Dim diam As Double
        For Each apipe In pipelist
            diam = Math.Abs(apipe.Value.internalDiameter3 - newdiam)
            If diam < bestDiam Then
                bestDiam = diam
                bestPipe = apipe.Value
            End If
        Next
        Return bestPipe
    End Function
    Public ReadOnly Property txtdpipecover As Double
        Get
            Return txtDPipeCoverMM.Value
        End Get
    End Property
    ''' <summary>
    ''' Writes the defaults line, then a 6004 line with the three drawing strings joined by "\#@" in
    ''' the order breakdrawstring splits them, then each pipe's own lines.
    ''' </summary>
    Public Sub save(output As List(Of String))
        output.Add(defaultString)
        output.Add(6004 & "/*\" & mainDraw.makeString &
                   "\#@" & insideDraw.makeString &
                   "\#@" & outsideDraw.makeString)
        ' add pipes
        For Each thePipe In pipelist
            thePipe.Value.save(output)
        Next
    End Sub
    Public Sub saveDrafting(output As List(Of String))
        output.Add(defaultString)
        output.Add(6004 & "/*\" & mainDraw.makeString &
                  "\#@" & insideDraw.makeString &
                  "\#@" & outsideDraw.makeString)
    End Sub
    ''' <summary>
    ''' Returns the first pipe, in enumeration order, whose full-bore Manning flow exceeds
    ''' targetFlow. If none does, the last pipe visited is returned, and an empty list gives
    ''' Nothing.
    ''' </summary>
    Public Function manningPipeFull(slope As Double, targetFlow As Double) As IPipeType
        Dim discharge As Double
        manningPipeFull = Nothing
        For Each apipe In pipelist
            discharge = apipe.Value.manningsflow(slope)
            manningPipeFull = apipe.Value
            If discharge > targetFlow Then Return apipe.Value
        Next
        ' should not get here
    End Function

    Public Function defaultString() As String
        Dim output As StringBuilder
        output = New StringBuilder
        output.Append(6003)
        output.Append("/*\")
        appendItem(output, className)
        appendItem(output, group)
        output.Append("\G#@")
        output.Append(txtDPipeCoverMM.makestring())
        output.Append("\#@")
        output.Append(txtDPipeTopClearanceMM.makestring())
        output.Append("\#@")
        output.Append(txtDPipeBottomClearanceMM.makestring())
        output.Append("\#@")
        output.Append(txtDPipeSideClearanceMM.makestring())
        output.Append("\#@")
        output.Append(txtDPipeMannings.makestring())
        output.Append("\#@")
        output.Append(txtDPipeColeWhiteRoughness.makestring())
        output.Append("\#@")

        Return output.ToString
    End Function

    ''' <summary>
    ''' Recomputes each default from its text. Manning and roughness pass 0.013 and 0.000001 as
    ''' their fallbacks, and the others pass 0.
    ''' </summary>
    Public Sub computedefaults()
        txtDPipeCoverMM.computeValue(0)
        txtDPipeTopClearanceMM.computeValue(0)
        txtDPipeBottomClearanceMM.computeValue(0)
        txtDPipeSideClearanceMM.computeValue(0)
        txtDPipeMannings.computeValue(0.013)
        txtDPipeColeWhiteRoughness.computeValue(0.000001)
    End Sub
    ''' <summary>
    ''' Expects three "\#@"-separated parts, or bits(2) throws.
    ''' </summary>
    Public Sub breakdrawstring(data As String)

        Dim bits() As String
        bits = Split(data, "\#@")
        mainDraw.breakString(bits(0))
        insideDraw.breakString(bits(1))
        outsideDraw.breakString(bits(2))
    End Sub

    ''' <summary>
    ''' The name part is split on "|" for className and group. The rest must hold six "\#@" parts in
    ''' defaultString's order. One converter is shared, and each breakstring sets its units before
    ''' converting.
    ''' </summary>
    Public Sub breakDefaultString(data As String)
        Dim convetions As clsUnitsConvert
        Dim bits() As String
        bits = Split(data, "\G#@")
        Dim name() = Split(bits(0), "|")
        className = name(0)
        group = name(1)
        convetions = New clsUnitsConvert
        bits = Split(bits(1), "\#@")

        txtDPipeCoverMM.breakstring(bits(0), convetions, 0)
        txtDPipeTopClearanceMM.breakstring(bits(1), convetions, 0)
        txtDPipeBottomClearanceMM.breakstring(bits(2), convetions, 0)
        txtDPipeSideClearanceMM.breakstring(bits(3), convetions, 0)
        txtDPipeMannings.breakstring(bits(4), convetions, 0.013)
        txtDPipeColeWhiteRoughness.breakstring(bits(5), convetions, 0.000001)
    End Sub

    ''' <summary>
    ''' Returns the first entry's nominalDiameter2, or Nothing when pipelist is empty.
    ''' </summary>
    Public Function firstPipe() As String
        For Each pitem In pipelist
            Return pitem.Value.nominalDiameter2
        Next
        Return Nothing
    End Function
    Public Function firstPipe(lookup As Boolean) As IPipeType
        For Each pitem In pipelist
            Return pitem.Value
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' First adds "(units)" to each column header that lacks it, checked case-insensitively so
    ''' repeated calls do not stack it; "asis" columns are left alone. Example: with mm units,
    ''' "Internal" becomes "Internal (mm)". Then one row per pipe is filled.
    ''' </summary>
    Public Sub writetoflex(flex As DataGridView)
        Dim row As Integer = -1
        Dim acolumn As DataGridViewColumn
        ' add units to headings
        flex.Rows.Clear()
        For Each item In readorder
            If item.units <> "asis" Then
                acolumn = flex.Columns(item.text)
                Dim isMissing As String = "(" & item.units & ")"
                If InStr(acolumn.HeaderText, isMissing, vbTextCompare) = 0 Then
                    acolumn.HeaderText = acolumn.HeaderText & _
                    " " & isMissing
                End If
            End If
        Next
        For Each onePipe In pipelist
            row += 1
            addrowtoflexIfNeeded(row, flex)
            For i As Integer = 0 To readorder.Count - 1
                Dim ds As clsPipeTable0
                Dim variableValue As String
                ' Every pipe must be a clsPipeTable0, or CType throws. variableData(i) lines up
                ' with readorder(i) because readFromFlex built it in that order.
                ds = CType(onePipe.Value, clsPipeTable0)
                ' Text made only of spaces is written as an empty cell.
                If Trim(ds.variableData(i).text) = "" Then
                    variableValue = ""
                Else
                    variableValue = ds.variableData(i).text
                End If
                flex.Rows(row).Cells(readorder(i).text).Value = variableValue
            Next
        Next

    End Sub

    ''' <summary>
    ''' pipelist is emptied before any check, so it is empty after this call whether or not the
    ''' checks pass. The first failing check returns False, after numberIsNoGood is given its
    ''' message.
    ''' </summary>
    Public Function checkRead(flex As DataGridView) As Boolean
        pipelist = New Dictionary(Of String, IPipeType)
        If numberIsNoGood(txtDPipeCoverMM.text,
                "Default cover is not numeric") Then Return False
        If numberIsNoGood(txtDPipeTopClearanceMM.text,
                "Default pipe top clearance is not numeric") Then _
                            Return False
        If numberIsNoGood(txtDPipeBottomClearanceMM.text,
                "Default pipe bottom clearance is not numeric") Then _
                            Return False
        If numberIsNoGood(txtDPipeSideClearanceMM.text,
                "Default pipe side clearance is not numeric") Then _
                            Return False
        If numberIsNoGood(txtDPipeMannings.text,
                "Default pipe mannings is not numeric") Then _
                            Return False
        If numberIsNoGood(txtDPipeColeWhiteRoughness.text,
                "Default pipe roughness is not numeric") Then _
                            Return False


        ' Rows with a blank first cell are skipped. Columns 0 and 1 are not tested. Messages count
        ' columns from 1, so index 2 is reported as "Column 3".
        For Each row As DataGridViewRow In flex.Rows
            If Trim(row.Cells(0).Value) <> "" Then
                For i As Integer = 2 To 14
                    Dim errorEntry As String = "Numeric error " & row.Cells(0).Value & " " &
                        "Column " & i + 1
                    If numberIsNoGood(CType(row.Cells(i).Value, String), errorEntry) Then
                        Return False
                    End If
                Next
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Rebuilds pipelist from the grid with one clsPipeTable0 per row that has a non-blank first
    ''' cell.
    ''' </summary>
    Public Sub readFromFlex(flex As DataGridView)
        Dim p0 As clsPipeTable0
        Dim dvalue2 As String
        Dim mydata As clsDataStorage

        pipelist = New Dictionary(Of String, IPipeType)
        ' new pipe type
        For Each row As DataGridViewRow In flex.Rows
            If Trim(row.Cells(0).Value) <> "" Then
                p0 = New clsPipeTable0
                p0.parentClass = Me
                With row.Cells(0)
                    dvalue2 = Trim(UCase(.Value))
                End With
                ' With a duplicate name only the first row is kept in pipelist. Later rows are
                ' still built and stored but are not reachable from it.
                If Not pipelist.ContainsKey(dvalue2) Then
                    pipelist.Add(dvalue2, p0)
                End If

                ' Each cell is read by column name from readorder and given that column's units,
                ' keeping variableData in readorder's order.
                For Each dataItem In readorder
                    mydata = New clsDataStorage()
                    mydata.units = dataItem.units
                    mydata.text = row.Cells(dataItem.text).Value
                    p0.variableData.Add(mydata)
                Next
                p0.storeValues()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Length units follow the metric setting: "mm" or "in". Entries are appended, so a second call
    ''' would duplicate them; only the constructor calls it.
    ''' </summary>
    Public Sub fillreadorder()
        Dim units As String
        If zdat.myDefaults.isMetric Then
            units = "mm"
        Else
            units = "in"
        End If
        readorder.Add(New clsDataStorage("pNom", "asis"))
        readorder.Add(New clsDataStorage("pDesc", "asis"))
        readorder.Add(New clsDataStorage("pInternal", units))
        readorder.Add(New clsDataStorage("pOuter", units))
        readorder.Add(New clsDataStorage("pCover", units))
        readorder.Add(New clsDataStorage("pTopClear", units))
        readorder.Add(New clsDataStorage("pBottomClear", units))
        readorder.Add(New clsDataStorage("pSideClear", units))
        readorder.Add(New clsDataStorage("proughness", "asis"))
        readorder.Add(New clsDataStorage("pmanning", "asis"))
        readorder.Add(New clsDataStorage("pminslope", "%"))
        readorder.Add(New clsDataStorage("pVolsSide", units))
        readorder.Add(New clsDataStorage("pBottomVols", units))
        readorder.Add(New clsDataStorage("pSpacing", units))
        readorder.Add(New clsDataStorage("pReduce", "%"))

    End Sub
    ''' <summary>
    ''' readorder must be filled before the defaults copy units from it by index.
    ''' </summary>
    Sub New()
        ' count nr of variables
        ' define a heap of variables
        pipelist = New Dictionary(Of String, IPipeType)

        mainDraw = New clsPipeDraw
        insideDraw = New clsPipeDraw
        outsideDraw = New clsPipeDraw

        txtDPipeCoverMM = New clsDataStorage
        txtDPipeTopClearanceMM = New clsDataStorage
        txtDPipeBottomClearanceMM = New clsDataStorage
        txtDPipeSideClearanceMM = New clsDataStorage
        txtDPipeMannings = New clsDataStorage
        txtDPipeColeWhiteRoughness = New clsDataStorage


        readorder = New List(Of clsDataStorage)
        fillreadorder()

        ' Indexes 4 to 7 are pCover through pSideClear. Mannings takes index 9 (pmanning) and
        ' roughness index 8 (proughness), both "asis".
        txtDPipeCoverMM.units = readorder(4).units
        txtDPipeTopClearanceMM.units = readorder(5).units
        txtDPipeBottomClearanceMM.units = readorder(6).units
        txtDPipeSideClearanceMM.units = readorder(7).units
        txtDPipeMannings.units = readorder(9).units
        txtDPipeColeWhiteRoughness.units = readorder(8).units

    End Sub

End Class

''' <summary>
''' One export column as "columnNo|item|heading|".
''' </summary>
Public Class clsExportDrainage0
    Public columnNo As Integer
    Public item As String
    Public heading As String

    Public Sub New()

    End Sub
    Public Function makestring() As String
        Dim holder As New StringBuilder
        holder.Append(columnNo)
        holder.Append("|")
        holder.Append(item)
        holder.Append("|")
        holder.Append(heading)
        holder.Append("|")
        Return holder.ToString
    End Function
    ''' <summary>
    ''' Val gives 0 when bits(0) is not numeric. The empty part after the trailing "|" is ignored.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim bits() As String
        bits = Split(data, "|")
        columnNo = Val(bits(0))
        item = bits(1)
        heading = bits(2)
    End Sub
End Class
''' <summary>
''' The export definitions found as *.pipecsv files in one folder, which isGlobal selects.
''' </summary>
Public Class clsExportDrainage2
    Public exportList As List(Of clsExportDrainage1)
    Public isGlobal As Boolean ' else in datafolder

    Public Sub New()
        exportList = New List(Of clsExportDrainage1)
    End Sub
    ''' <summary>
    ''' Replaces the list on each call and searches only the folder's top level, reading each file's
    ''' data as it is found.
    ''' </summary>
    Public Sub readData()
        exportList = New List(Of clsExportDrainage1)
        Dim fname As String = pbFixed(fileName)
        Dim fileInfo = My.Computer.FileSystem.GetFiles(
                fname,
                FileIO.SearchOption.SearchTopLevelOnly,
                "*.pipecsv")
        For Each aName In fileInfo
            Dim item As New clsExportDrainage1
            item.name = breakFileNameQQQ(aName)
            item.readData()
            exportList.Add(item)
        Next
    End Sub
    Public Function fileName() As String

        If isGlobal Then
            Return zdat.filePaths.commonFolder
        Else
            Return zdat.filePaths.datafolder
        End If

    End Function
    ''' <summary>
    ''' Trimmed names are compared without regard to case.
    ''' </summary>
    Public Function contains(name As String) As Boolean
        Dim ucaseName As String
        ucaseName = Trim(UCase(name))

        For Each item In exportList
            If Trim(UCase(item.name)) = ucaseName Then Return True
        Next
        Return False
    End Function
    Public Sub fillCombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each adrainage In exportList
            cbo.Items.Add(adrainage.name)
        Next

    End Sub
    ''' <summary>
    ''' Returns the first definition whose trimmed name matches without regard to case, or Nothing
    ''' when none does.
    ''' </summary>
    Public Function returnclass(name As String) As clsExportDrainage1
        Dim ucaseName As String = Trim(UCase(name))
        ucaseName = Trim(UCase(name))
        For Each item In exportList
            If Trim(UCase(item.name)) = ucaseName Then Return item
        Next
        Return Nothing
    End Function
End Class
