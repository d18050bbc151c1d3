' Shared helpers for the drawing and form code. They fill combo boxes and option lists, build a
' pipe table's heading rows and column settings before passing them to drawTable, and validate
' input by showing a message box. They also keep running counters in text files in the data
' folder, copy clsDataStorage values to and from form controls and DataGridView cells, and split
' or join file paths. Option Compare Text makes every "=" and "<>" string test in the module
' ignore case.
Option Compare Text
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports ardGeometry1

Partial Public Module modStandardRoutines
    Private bigTrans As clsTranslate1 = Nothing
    ' kernel32 is not there under Mono; Environment.TickCount is the same count.
    Private Function GetTickCount() As Int32
        Return Environment.TickCount
    End Function
    Public Sub fillImperialScales(ByVal cbo As ComboBox)
        Dim scalestrings As New List(Of String)
        scalestrings.Add("1"" = 1'")
        scalestrings.Add("1"" = 4'")
        scalestrings.Add("1"" = 8'")
        scalestrings.Add("1"" = 10'")
        scalestrings.Add("1"" = 20'")
        scalestrings.Add("1"" = 30'")
        scalestrings.Add("1"" = 40'")
        scalestrings.Add("1"" = 50'")
        scalestrings.Add("1"" = 60'")
        scalestrings.Add("1"" = 100'")
        scalestrings.Add("1"" = 200'")
        scalestrings.Add("1"" = 300'")
        scalestrings.Add("1"" = 400'")
        scalestrings.Add("1"" = 500'")
        scalestrings.Add("1"" = 600'")
        scalestrings.Add("1"" = 1000'")
        scalestrings.Add("1"" = 2000'")
        scalestrings.Add("1"" = 3000'")
        scalestrings.Add("1"" = 5000'")
        scalestrings.Add("1"" = 6000'")
        scalestrings.Add("1"" = 10000'")


        ' The items are cleared first, so calling this again on the same combo does not duplicate
        ' the scales. No item is selected afterwards.
        cbo.Items.Clear()
        For Each strng In scalestrings
            cbo.Items.Add(strng)
        Next
    End Sub
    ''' <summary>
    ''' Builds the table from a list of rows. The list holds an empty holder, then an H1 title row,
    ''' an H2 row and an H3 row, each heading row only when it has text, and then the caller's
    ''' dataRows. Each column's settings fall back to the table body settings when the column leaves
    ''' a value at zero or blank. The result goes to drawTable on a fixed layer.
    ''' </summary>
    Public Sub DataViewtoTable(ByVal userTitle As String, ByVal currentReport As clsDrainReportLists1, ByVal dataRows As List(Of stringHolder), ByVal sequenceNo As Integer, ByVal GUID As String, ByVal tableCollection As zclsAutocadTableCollectionCLASS, ByVal MYFORM As Form)

        Dim mystyles() As String
        Dim columnsettings() As zclsTableColumnSettings


        Dim tableData2 As stringHolder()
        Dim newAutocadHeading As New clsAutoCADTableWATERSUPPLY

        Dim myTitleSTring As String = userTitle
        ' Because a blank title is replaced here, the title test further down always passes and
        ' the H1 row is always added.
        If Trim(myTitleSTring) = "" Then
            myTitleSTring = "Pipe Table"
        End If

        ' Without table body settings nothing can size the table, so the routine shows a message
        ' and draws nothing.
        Dim body As clsTableHeightsCode2 = currentReport.tabletitlestuff()
        If body Is Nothing Then
            gettext(-9999, "Error. Please create Table Settings")
            'COMPLETE A TABLE GROUPN PROPERLY BEFORE TRYING TO DRAW A TABLE
            Exit Sub
        End If

        Dim bordersTYLE As String = body.cboTableLayout.text

        If Trim(bordersTYLE) = "" Then
            bordersTYLE = "Standard"
        End If

        Dim bodyStYle As String
        If Not body Is Nothing Then
            bodyStyle = body.cboBodyStyle.text
        Else
            bodyStyle = "Standard"
        End If

        Dim datacolumns As List(Of IDataStore) = currentReport.returnActualItems
        ' The array is sized to Count, giving indexes 0 to Count. The loop fills 1 to Count, so
        ' column n sits at the same index as its cell in each row's text array, where slot 0 holds
        ' the row tag.
        ReDim columnsettings(datacolumns.Count) 'index goes from 0 to upperbound
        For n As Integer = 1 To datacolumns.Count
            Dim datastoreobject As New zclsTableColumnSettings
            columnsettings(n) = datastoreobject

            ' The IDataStore item is converted implicitly, so every returned item must be a
            ' clsDrainReportCode5 or this line throws.
            Dim tableobject As clsDrainReportCode5 = datacolumns(n - 1)

            columnsettings(n).txtDColumnWidth = tableobject.txtDColumnWidth.Value
            ' A zero item size falls back to the body head size. For example, an item size of 0
            ' and a head size of 3.5 give a row height of 3.5.
            columnsettings(n).txtDDataRowHeight = If(tableobject.txtDItemSize.Value <> 0, tableobject.txtDItemSize.Value, body.txtDHeadSize.Value)
            columnsettings(n).txtSHeading2 = tableobject.txtSHeading1.text
            ' The heading text size, and below it the heading row height, both use the column's
            ' heading size and fall back to the body size.
            columnsettings(n).txtDHeadingTextSize2 = If(tableobject.txtDHeadingSize2.Value <> 0, tableobject.txtDHeadingSize2.Value, body.txtdBodySize.Value)

            ' A blank column font uses bodyStyle, while a blank heading font below uses the body
            ' style combo's text directly.
            columnsettings(n).cboDataFont = If(Trim(tableobject.cboItemFont.text) <> "", tableobject.cboItemFont.text, bodyStyle)
            columnsettings(n).txtDDataTextSize = If(tableobject.txtDItemSize.Value <> 0, tableobject.txtDItemSize.Value, body.txtdBodySize.Value)

            columnsettings(n).cboHeadingFont2 = If(Trim(tableobject.cboHeadingFont2.text) <> "", tableobject.cboHeadingFont2.text, body.cboBodyStyle.text)
            columnsettings(n).txtDHeadingRowHeight2 = If(tableobject.txtDHeadingSize2.Value <> 0, tableobject.txtDHeadingSize2.Value, body.txtdBodySize.Value)
        Next

        ' Element 0 of the row list is an empty holder with no text array, so the title row lands
        ' at index 1.
        Dim datats As New List(Of stringHolder)
        Dim datat As New stringHolder
        datats.Add(datat)

        'AND IF NOT number row yet, do number row
        datat = New stringHolder
        ' With 4 columns the title row becomes "H1", the title, " ", " ", " ". The title sits in
        ' the first column and the rest hold a single space.
        ReDim datat.text(datacolumns.Count)
        datat.text(0) = "H1"
        datat.text(1) = myTitleSTring
        For i = 2 To UBound(datat.text)
            datat.text(i) = " "
        Next
        If Trim(myTitleSTring) <> "" Then
            datats.Add(datat)
        End If


        ' The H2 row takes each column's first heading and is kept only when at least one of them
        ' is non-blank after trimming.
        datat = New stringHolder
        ReDim datat.text(datacolumns.Count)
        datat.text(0) = "H2"
        Dim hassomething As Boolean = False
        For i = 1 To datacolumns.Count
            Dim tableobject As clsDrainReportCode5 = datacolumns(i - 1)
            If Trim(tableobject.txtSHeading1.text) <> "" Then
                hassomething = True
            End If
            datat.text(i) = tableobject.txtSHeading1.text
        Next
        If hassomething = True Then
            datats.Add(datat)
        End If

        ' The H3 row follows the same rule, using each column's second heading.
        datat = New stringHolder
        ReDim datat.text(datacolumns.Count)
        datat.text(0) = "H3"
        hassomething = False
        For i = 1 To datacolumns.Count
            Dim tableobject As clsDrainReportCode5 = datacolumns(i - 1)
            If Trim(tableobject.txtSHeading2.text) <> "" Then
                hassomething = True
            End If
            datat.text(i) = tableobject.txtSHeading2.text
        Next
        If hassomething = True Then
            datats.Add(datat)
        End If

        ' The caller's rows are appended unchanged and in order after the heading rows.
        datats.AddRange(dataRows)
        tableData2 = datats.ToArray

        ' After this line and the ReDim Preserve below, mystyles holds two entries: slot 0 is
        ' Nothing and slot 1 is the table style string built from the border style.
        ReDim mystyles(0)

        Dim tableStyle2 As New zclsTableStyle
        tableStyle2.cboTableStyle = bordersTYLE
        Dim pos As Integer = UBound(mystyles) + 1
        ReDim Preserve mystyles(pos)
        mystyles(pos) = tableStyle2.makeString
        newAutocadHeading.titleused = myTitleSTring
        newAutocadHeading.sequenceNo = sequenceNo
        newAutocadHeading.GUID = GUID

        newAutocadHeading.used = "1"

        Dim layername As String = "CSD-Dr-Rep"
        Dim layercolour As myColourRec
        ' The layer colour is set by makeWhite before the layer is created, and the layer is
        ' created before drawTable is asked to place anything on it.
        makeWhite(layercolour)
        zdat.myLayers.createLayer(layername, layercolour, "BYLAYER", 0, True)

        ' The prompt text comes from gettext and is passed to drawTable as the message shown while
        ' the user locates the table.
        Dim story As String = gettext(8199, "Locate volume table position for ")

        drawTable(mystyles, tableData2, columnsettings, tableCollection, newAutocadHeading, story, layername, 0, 0, False, False, MYFORM, Nothing)


    End Sub
    ''' <summary>
    ''' Builds a layer name prefix from the dictionary's layer ID text. For example, an ID of "12"
    ''' gives "VZ-12-".
    ''' </summary>
    Public Function layerPrefixKey(ByVal dataClass As clsDictionaryDraw) As String
        Return "VZ-" & dataClass._VPLayerID22.text & "-"
    End Function
    ''' <summary>
    ''' Registers five application names in turn. An exception from any call is caught with no
    ''' action, and names after the failing one are not registered.
    ''' </summary>
    Public Sub addAppNames()
        Try
            clsACW.addAppName("_A_O_R_")
            clsACW.addAppName("_A_A")
            clsACW.addAppName("_A_T")
            clsACW.addAppName("_D_D")
            clsACW.addAppName("_X_X")
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The first entry is an empty string, followed by the periods in ascending order as text.
    ''' </summary>
    Public Function getreturnperiods() As List(Of String)
        Dim lst As New List(Of String)
        lst.Add("")
        lst.Add("1")
        lst.Add("2")
        lst.Add("3")
        lst.Add("4")
        lst.Add("5")
        lst.Add("10")
        lst.Add("20")
        lst.Add("25")
        lst.Add("40")
        lst.Add("50")
        lst.Add("100")
        Return lst
    End Function
    ''' <summary>
    ''' Each option uses the same string as key and display text, and the list opens with an empty
    ''' option.
    ''' </summary>
    Public Function populateTitleCombo() As clsComboOptions
        Dim options As New clsComboOptions
        options.addTRX2("", "")
        options.addTRX2("Network Name", "Network Name")
        options.addTRX2("Minimum Tc Pits", "Minimum Tc Pits")
        options.addTRX2("Maximum Tc Pits", "Maximum Tc Pits")
        options.addTRX2("Maximum Tc Pipes", "Maximum Tc Pipes")
        options.addTRX2("Rainfall Location", "Rainfall Location")
        options.addTRX2("Frequency", "Frequency")

        Return options
    End Function
    ''' <summary>
    ''' Keys are PipeDia values converted to strings, with key "0" paired with a blank display
    ''' entry. The order of the addTRX2 calls sets the order of the list.
    ''' </summary>
    Public Function pipesplusDataItems() As clsComboOptions
        Dim options As New clsComboOptions
        options.addTRX2(CStr(0), "")
        options.addTRX2(CStr(PipeDia.PipeUSNo), "US Node No")
        options.addTRX2(CStr(PipeDia.PipeDSNo), "DS Node No")
        options.addTRX2(CStr(PipeDia.PipeName), "Node Name")
        options.addTRX2(CStr(PipeDia.PipeUSX), "US Node X")
        options.addTRX2(CStr(PipeDia.PipeUSY), "US Node Y")
        options.addTRX2(CStr(PipeDia.PipeDSX), "DS Node X")
        options.addTRX2(CStr(PipeDia.PipeDSY), "DS Node Y")


        options.addTRX2(CStr(PipeDia.PipeFLEN), "Flow Length")
        options.addTRX2(CStr(PipeDia.PipeFSlope), "Flow Slope %")
        options.addTRX2(CStr(PipeDia.PipeTime), "Time")
        options.addTRX2(CStr(PipeDia.PipeArea), "Area")
        options.addTRX2(CStr(PipeDia.PipeCFactor), "C Factor")
        options.addTRX2(CStr(PipeDia.PipeCatRoughness), "Cat Roughness")
        options.addTRX2(CStr(PipeDia.PipeRF), "RF")
        options.addTRX2(CStr(PipeDia.PipeStructures), "Pipe Structures")
        options.addTRX2(CStr(PipeDia.PipeLength), "Pipe Length")
        options.addTRX2(CStr(PipeDia.PipeSlope), "Pipe Slope %")
        options.addTRX2(CStr(PipeDia.PipeNomDia), "Pipe Nom Diameter")
        options.addTRX2(CStr(PipeDia.PipeDia), "Pipe Actual Diameter")
        options.addTRX2(CStr(PipeDia.PipeClass), "Pipe Class")
        options.addTRX2(CStr(PipeDia.PipeID), "Pipe ID")
        options.addTRX2(CStr(PipeDia.PipeFlow), "Pipe Flow")
        options.addTRX2(CStr(PipeDia.PipeDSInvert), "Pipe DS Invert Level")
        options.addTRX2(CStr(PipeDia.PipeUSInvert), "Pipe US Invert Level")
        options.addTRX2(CStr(PipeDia.PipeVelocity), "Pipe Velocity")
        options.addTRX2(CStr(PipeDia.PipeHGL), "Pipe HGL (from DS 4 Values)")
        
        Return options
    End Function
    ''' <summary>
    ''' X and Y are compared separately with a tolerance of 0.0001, and Z is not looked at.
    ''' (1.00005, 2) matches (1, 2), but points exactly 0.0001 apart do not, because the test is
    ''' strict.
    ''' </summary>
    Public Function pointTheSame(ByVal p1 As clsXyzPoint, ByVal p2 As clsXyzPoint) As Boolean
        If Math.Abs(p1.x - p2.x) < 0.0001 Then
            If Math.Abs(p1.y - p2.y) < 0.0001 Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Uses the same 0.0001 rule as the point overload, applied to raw coordinates.
    ''' </summary>
    Public Function pointTheSame(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Boolean
        If Math.Abs(x1 - x2) < 0.0001 Then
            If Math.Abs(y1 - y2) < 0.0001 Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Drops empty entries and keeps the order of the rest. Nothing compares equal to "" in VB, so
    ''' Nothing entries are dropped as well. Entries holding only spaces are kept.
    ''' </summary>
    Public Function getvaluesFromStringWithBlanks(ByVal data() As String) As List(Of String)
        Dim lst As New List(Of String)
        For Each val As String In data
            If val <> "" Then
                lst.Add(val)
            End If
        Next
        Return lst
    End Function
    Public Sub addAppNames(ByVal doc As Bricscad.ApplicationServices.Document)

        ' With no document, nothing is registered.
        If doc Is Nothing Then
            Exit Sub
        End If

        Try

            clsACW.addAppName("_A_O_R_", doc)
            clsACW.addAppName("_A_O_R_", doc)
            clsACW.addAppName("_A_A", doc)
            clsACW.addAppName("_A_T", doc)
            clsACW.addAppName("_D_D", doc)
            clsACW.addAppName("_X_X", doc)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every piece is followed by a pipe character, so appending "a" and then "b" gives "a|b|",
    ''' with a trailing separator.
    ''' </summary>
    Public Sub addToSB(ByVal someText As String, ByVal sb As StringBuilder)
        sb.Append(someText)
        sb.Append("|")
    End Sub

    ''' <summary>
    ''' Val reads only a leading number, so text such as "abc" counts as 0 and triggers the message.
    ''' The absolute value is tested, so -0.00005 also counts as zero.
    ''' </summary>
    Public Function textValueIsZero(ByVal text As TextBox, ByVal message As String) As Boolean
        If Math.Abs(Val(text.Text)) < 0.0001 Then
            MsgBox(message, , "Civil Site Design")
            Return True
        End If
        Return False
    End Function
    Public Function textValueIsZeroOrLess(ByVal text As TextBox, ByVal message As String) As Boolean
        ' Any negative value is flagged, as is any value below 0.0001, such as 0.00005.
        If Val(text.Text) < 0.0001 Then
            MsgBox(message, , "Civil Site Design")
            Return True
        End If
        Return False
    End Function

    Public Function numberIsNoGood(ByVal text As String, ByVal message As String) As Boolean
        ' A blank entry is allowed (the shipped pipe tables leave columns blank).
        If Trim(text) = "" Then Return False
        Try
            ' Parsing uses the invariant culture, so "." is the decimal point whatever the user's
            ' locale. The parsed value serves only as a test and is not returned.
            Dim value As Double = Double.Parse(Trim(text), Globalization.CultureInfo.InvariantCulture)
            Return False
        Catch ex As Exception
            MsgBox(message, , "Civil Site Design")
            Return True

        End Try
    End Function


    ''' <summary>
    ''' Text holding only spaces counts as blank.
    ''' </summary>
    Public Function textIsBlank(ByVal cbo As TextBox, ByVal message As String) As Boolean
        If Trim(cbo.Text) = "" Then
            MsgBox(message, , "Civil Site Design")
            Return True
        End If
        Return False

    End Function
    Public Function comboIsBlank(ByVal cbo As ComboBox, ByVal message As String) As Boolean
        If Trim(cbo.Text) = "" Then
            MsgBox(message, , "Civil Site Design")
            Return True
        End If
        Return False

    End Function
    Public Sub showmessage(ByVal message As String)
        MsgBox(message, , "Civil Site Design")
    End Sub


    
    ''' <summary>
    ''' Raises the stored plot counter to value, but never lowers it. If the file is missing, the
    ''' current value is 0, so any positive value is written. A stored 40 with value 35 changes
    ''' nothing; value 60 writes "60". getNextPlotItemID shares this file.
    ''' </summary>
    Public Sub setNextItemID(ByVal value As Integer)
        Dim path As String = pbFixed(zdat.filePaths.datafolder) & "txtIDrawingID.txt"
        Dim currentValue As Integer
        If PBFileExists(path) Then
            Dim lines As String() = File.ReadAllLines(path)
            If lines.Length > 0 Then
                currentValue = CInt(Val(lines(0)))
            End If
        End If
        If value > currentValue Then
            currentValue = value
            Dim array(0) As String
            array(0) = currentValue.ToString
            File.WriteAllLines(path, array)
        End If
    End Sub

    ''' <summary>
    ''' Integer keys 1 to 3 are stored, and the texts are what the combo displays.
    ''' </summary>
    Public Function USFUUTOptions() As clsComboOptions
        Dim options As New clsComboOptions
        options.addTRX2(1, "Not specified")
        options.addTRX2(2, "Feet")
        options.addTRX2(3, "US Survey Feet")
        Return options
    End Function
    Public Function feetCOnvert() As clsComboOptions
        Dim options As New clsComboOptions
        options.addTRX2(1, "Use settings")
        options.addTRX2(2, "Always prompt")
        Return options
    End Function
    Public Function getUSText(Optional ByVal location As Integer = 0, Optional ByVal OldText As String = "") As String
        ' Text goes through zdat.ustext only while legacy translation is on; otherwise OldText is
        ' returned unchanged.
        If belvetecTrans.TranslationSettings.LegacyTranslationON Then
            Return zdat.ustext(OldText)
        End If
        Return OldText

    End Function

    ''' <summary>
    ''' Reads the counter from the first line, adds 20, writes the new number back and returns it. A
    ''' file holding 41 gives 61. A missing file gives 1, and an empty file gives 1 through the
    ''' catch. Non-numeric text reads as 0 through Val and gives 20.
    ''' </summary>
    Public Function getNextPlotItemID() As Integer
        Dim path As String = pbFixed(zdat.filePaths.datafolder) & "txtIDrawingID.txt"


        Dim number As Integer
        Dim array As String()

        If PBFileExists(path) = False Then
            number = 1
        Else
            array = File.ReadAllLines(path)
            Try
                number = CInt(Val(array(0)) + 20)
            Catch ex As Exception
                number = 1
            End Try
        End If
        ReDim array(0)
        array(0) = number.ToString
        File.WriteAllLines(path, array)

        Return number
    End Function
    ''' <summary>
    ''' Works like getNextPlotItemID but uses its own file and steps by 1. A missing or empty file
    ''' gives 1.
    ''' </summary>
    Public Function getNextGUIDtemID() As Integer
        Dim path As String = pbFixed(zdat.filePaths.datafolder) & "txtGUIDID.txt"


        Dim number As Integer
        Dim array As String()

        If PBFileExists(path) = False Then
            number = 1
        Else
            array = File.ReadAllLines(path)
            Try
                number = CInt(Val(array(0)) + 1)
            Catch ex As Exception
                number = 1
            End Try
        End If
        ReDim array(0)
        array(0) = number.ToString
        File.WriteAllLines(path, array)

        Return number

    End Function



    ''' <summary>
    ''' Makes a deep copy by binary serialising the object graph into memory and reading it back.
    ''' Every object in the graph must be serialisable, or Serialize throws. The 1000-byte capacity
    ''' is only a starting size, and the stream grows as needed.
    ''' </summary>
    Public Function cloneObject(ByVal obj As Object) As Object
        Dim stream As New MemoryStream(1000)
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
        formatter.Serialize(stream, obj)
        stream.Seek(0, SeekOrigin.Begin)
        Dim newObj As Object = formatter.Deserialize(stream)
        stream.Close()
        Return newObj

    End Function

    ''' <summary>
    ''' The caller seeds minimum and maximum before the first call, for example with the first
    ''' value. With minimum 5, maximum 5 and value 7, maximum becomes 7 and minimum stays 5.
    ''' </summary>
    Public Sub findMaxMin(ByVal value As Double, ByRef minimum As Double, ByRef maximum As Double)
        If value < minimum Then
            minimum = value
        End If
        If value > maximum Then
            maximum = value
        End If
    End Sub
    Public Function convertBooleanToString(ByVal boolValue As Boolean) As String
        If boolValue = True Then
            Return "1"
        End If
        Return "0"
    End Function
    ''' <summary>
    ''' Only "1" gives True. "0", "" and " 1" all give False, so this is the inverse of
    ''' convertBooleanToString.
    ''' </summary>
    Public Function convertStringToBoolean(ByVal stringVal As String) As Boolean
        If stringVal = "1" Then
            Return True
        End If
        Return False
    End Function
    Public Sub addglobalerror(ByVal errorStr As clsErrorReport)
        ' The reporter is created on first use, so errors can be added before any other code sets
        ' it up.
        createGlobalError()
        globalErrorReporting.adderror(errorStr)
    End Sub

    Public Function controlBlank(ByVal control As Control) As Boolean
        If Trim(control.Text) = "" Then
            Return True
        End If
        Return False
    End Function
    Public Function controlBlank(ByVal control As clsDataStorage) As Boolean
        If Trim(control.text) = "" Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Control names are upper-cased before lookup, so controldict must be keyed by upper-case
    ''' names unless its comparer ignores case. A variable with no matching control is skipped and
    ''' keeps its old text.
    ''' </summary>
    Public Sub genericreadfromform(ByVal variables As List(Of clsDataStorage), ByVal controldict As Dictionary(Of String, System.Windows.Forms.Control), ByVal combos As clsComboList)
        'ABOUT=================================================================================
        'reads text in from form to strings
        '===================
        'COMBOS CAN BE SURFACE, ALIGNMENT
        'OR GENERIC MENU BASED COMBO WITH LIST OF FIXED ITEMS
        '========================================================================================
        Dim controltext As String
        Dim actualCombo As clsComboOptions
        For Each thisvar As clsDataStorage In variables
            controltext = UCase(thisvar.controlName)
            If controldict.ContainsKey(controltext) = False Then
                Continue For
            End If
            Select Case thisvar.controltype
                Case controltype.textbox
                    thisvar.text = controldict(controltext).Text
                    ' computeVal refreshes the numeric value from the text just read, so both stay
                    ' in step.
                    thisvar.computeVal(0)

                Case controltype.combo

                    actualCombo = Nothing
                    If Not combos Is Nothing Then
                        actualCombo = combos.find(thisvar.controlName)
                    End If
                    If Not actualCombo Is Nothing Then
                        ' A combo with fixed options stores the key that matches the shown text,
                        ' not the shown text itself. computeVal is not called on this branch.
                        thisvar.text = actualCombo.readText(controldict(controltext).Text)
                    Else
                        thisvar.text = controldict(controltext).Text
                        thisvar.computeVal(0)
                    End If
                    ' A surface or alignment lookup runs after the combo step and replaces its
                    ' text with the result of guidstuffSUrface or guidstuffCH in read mode.
                    If thisvar.surfaceLookUp = True Then
                        thisvar.text = zdat.mysurface.guidstuffSUrface(controldict(controltext).Text, GUIDSTuff.read)
                        thisvar.computeVal(0)


                    End If
                    If thisvar.alignmentLookUp = True Then
                        thisvar.text = myalign.guidstuffCH(controldict(controltext).Text, GUIDSTuff.read)

                        thisvar.computeVal(0)

                    End If

                Case controltype.check
                    ' The control is converted implicitly, so the entry registered under this name
                    ' must be a CheckBox. A radio entry below must be a RadioButton.
                    Dim cb As CheckBox = controldict(controltext)

                    If cb.Checked = True Then
                        thisvar.text = "1"
                    Else
                        thisvar.text = "0"
                    End If

                Case controltype.radio
                    Dim radio As RadioButton = controldict(controltext)

                    If radio.Checked = True Then
                        thisvar.text = "1"
                    Else
                        thisvar.text = "0"
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' The reverse of genericreadfromform. It uses the same upper-case name lookup and combo rules,
    ''' but shows text instead of reading it.
    ''' </summary>
    Public Sub genericWriteToform(ByVal variables As List(Of clsDataStorage), ByVal controldict As Dictionary(Of String, System.Windows.Forms.Control), ByVal combos As clsComboList)

        Dim controltext As String
        Dim actualCombo As clsComboOptions
        For Each thisvar As clsDataStorage In variables
            controltext = UCase(thisvar.controlName)
            If controldict.ContainsKey(controltext) = False Then
                Continue For
            End If
            Select Case thisvar.controltype
                Case controltype.textbox
                    controldict(controltext).Text = thisvar.text
                Case controltype.combo

                    actualCombo = Nothing
                    If Not combos Is Nothing Then
                        actualCombo = combos.find(thisvar.controlName)
                    End If
                    If Not actualCombo Is Nothing Then
                        ' translatedText turns a stored key back into the text the combo shows.
                        controldict(controltext).Text = actualCombo.translatedText(thisvar.text)
                    Else
                        controldict(controltext).Text = thisvar.text
                    End If
                    ' As in the read routine, a surface or alignment lookup overwrites the combo
                    ' text, here in output mode.
                    If thisvar.surfaceLookUp = True Then
                        controldict(controltext).Text = zdat.mysurface.guidstuffSUrface(thisvar.text, GUIDSTuff.output)
                    End If
                    If thisvar.alignmentLookUp = True Then
                        controldict(controltext).Text = myalign.guidstuffCH(thisvar.text, GUIDSTuff.output)
                    End If
                Case controltype.check
                    Dim cb As CheckBox = controldict(controltext)
                    If Trim(thisvar.text) = "1" Then
                        cb.Checked = True
                    Else
                        cb.Checked = False
                    End If
                Case controltype.radio
                    Dim radio As RadioButton = controldict(controltext)

                    ' A value other than "1" leaves the radio button as it is rather than clearing
                    ' it.
                    If Trim(thisvar.text) = "1" Then
                        radio.Checked = True
                    End If

            End Select
        Next
    End Sub
    ''' <summary>
    ''' Fills one grid row per IFlexWriter, writing each property into the column named by its
    ''' controlProp. The grid is hidden while rows are written and shown again at the end.
    ''' </summary>
    Public Sub genericWriteToFlex(ByVal flex As DataGridView, ByVal combolist As clsComboList, ByVal list As List(Of IFlexWriter))
        'remember that combolist is only for variables4 stored at 4dp inside a drop down list
        Try
            ' If clearing rows throws, clearFlex is used instead, so the grid starts empty either
            ' way.
            flex.Rows.Clear()
        Catch e As Exception
            clearFlex(flex, False)
        End Try

        Dim rwcount As Integer = -1
        If combolist Is Nothing Then
            combolist = New clsComboList
        End If
        flex.Visible = False

        For rws As Integer = 0 To list.Count - 1
            rwcount += 1
            ' rwcount always equals rws, and addrowtoflexIfNeeded makes sure the row exists before
            ' its cells are written.
            addrowtoflexIfNeeded(rwcount, flex)

            For Each propName As IDataSource In list(rws).list
                ' Each item is converted implicitly, so every entry in the list must be a
                ' clsDataStorage.
                Dim val As clsDataStorage = propName
                Try
                    Dim combo As clsComboOptions = combolist.find(propName.controlProp)
                    '========================================================
                    'IF NO CMOBO, ASSUME A VALUE AND NOT A DROP DOWN LIST
                    '========================================================
                    If combo Is Nothing Then
                        If val.useValue Then 'use data storage function. dont care about combos
                            flex.Rows(rws).Cells(propName.controlProp).Value = Trim(myUtility.fPbFormat(val.Value, val.fW, val.dp))
                        Else
                            flex.Rows(rws).Cells(propName.controlProp).Value = propName.textProp
                        End If
                    Else
                        flex.Rows(rws).Cells(propName.controlProp).Value = combo.translatedText(propName.textProp)
                    End If
                Catch ex As Exception
                    Dim stopme = propName.controlProp
                End Try
            Next
        Next

        flex.Visible = True


    End Sub
    ''' <summary>
    ''' Column names are compared trimmed and upper-cased, and the first match wins. -1 means no
    ''' column has that name.
    ''' </summary>
    Public Function FINDCOLUMN(ByVal flex As DataGridView, ByVal name As String) As Integer
        name = Trim(UCase(name))
        For icolm = 0 To flex.Columns.Count - 1
            If Trim(UCase(flex.Columns(icolm).Name)) = name Then
                Return icolm
            End If
        Next
        Return -1
    End Function
    Public Sub createGlobalError()
        If globalErrorReporting Is Nothing Then
            globalErrorReporting = New clsGlobalErrorReporting
        End If
    End Sub

    Public Function fixtext(ByVal sometext As String) As String
        Return UCase(Trim(sometext))
    End Function
    Public Function pbFixed(ByVal aPath As String) As String
        ' "C:\data" becomes "C:\data\", and a path already ending in "/" is left alone. An empty
        ' string becomes "\".
        If Right(aPath, 1) = "\" Or Right(aPath, 1) = "/" Then
            Return aPath
        End If
        Return aPath & "\"
    End Function
    ''' <summary>
    ''' The last write time is compared as text. On a change, the stored text is updated and True is
    ''' returned, so a first call with an empty stored value returns True. Changes smaller than the
    ''' text format shows are not detected.
    ''' </summary>
    Public Function timehaschanged(ByVal fname As String, ByRef storeddatetime As String) As Boolean
        Dim newDATETIME As String = IO.File.GetLastWriteTime(fname).ToString
        If storeddatetime = newDATETIME Then
            Return False
        Else
            storeddatetime = newDATETIME
            Return True
        End If
    End Function
    ''' <summary>
    ''' Inserts newBit before the last ".", so "a\b.dwg" with "_x" gives "a\b_x.dwg". A path with no
    ''' dot makes the length -1, and Mid raises an exception.
    ''' </summary>
    Public Function createNewPath(ByVal oldPath As String, ByVal newBit As String) As String
        Dim pos As Integer = InStrRev(oldPath, ".")
        Dim s1 As String = Mid(oldPath, 1, pos - 1)
        Dim s2 As String = Mid(oldPath, pos)
        Return s1 & newBit & s2
    End Function
    Public Function stripFileName(ByVal fullName As String) As String
        ' Only a backslash is treated as a separator, so a path using "/" is returned whole.
        Dim pos As Integer = InStrRev(fullName, "\")
        If pos > 0 Then
            Return Mid(fullName, pos + 1)
        End If
        Return fullName
    End Function
    Public Function findExtension(ByVal fullName As String) As String
        ' Returns the lower-cased text after the last dot, or "" when there is none. A dot in a
        ' folder name with none in the file name returns the rest of the path.
        Dim pos As Integer = InStrRev(fullName, ".")
        If pos <= 0 Then
            Return ""
        End If
        Return LCase(Mid(fullName, pos + 1))

    End Function
    End Module
