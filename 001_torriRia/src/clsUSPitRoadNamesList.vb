' Keeps a list of pit records, each with its road entries, plus one row of form settings, and
' reads and writes them all as one text file of "|" separated lines. The first field of each line
' is a tag: 2015 starts a pit, 2016 adds a road to the pit above it, and 2017 is the settings row.
' The order in which New fills formvar is the column order of the settings row. pitDict indexes
' pits by pitNo and is rebuilt after read and revert. createClone must run before revert, which
' swaps the snapshot back in.
Option Compare Text

Imports BrxMgd
Imports RDDrains

Public Class clsUSPitRoadNamesList
    ''' <summary>
    ''' First formvar entry; New sets its text to 2017, so the settings line from makestring begins
    ''' with the tag that read uses to recognise it.
    ''' </summary>
    Public dataType As clsDataStorage 'reserved variable = data type
    Public cboOtherOptions As clsDataStorage 'reserved variable =
    Public cboKerbReturnOptions As clsDataStorage 'reserved variable =
    Public cboRoadKerbOptions As clsDataStorage 'reserved variable =
    Public cboRoadCLOptions As clsDataStorage 'reserved variable =
    Public txtOther As clsDataStorage 'reserved variable =
    Public txtCurbReturn As clsDataStorage 'reserved variable =
    Public txtRoadCurb As clsDataStorage 'reserved variable =
    Public txtRoadCL As clsDataStorage 'reserved variable =
    Public chkApplyOther As clsDataStorage 'reserved variable =
    Public chkApplyCurb As clsDataStorage 'reserved variable =
    Public chkApplyRoadKerb As clsDataStorage 'reserved variable =
    Public chkApplyRoadCL As clsDataStorage 'reserved variable =
    Public chkAutoZoom As clsDataStorage 'reserved variable =
    Public txtDWindowSize As clsDataStorage 'reserved variable =
    Public txtMaxDist As clsDataStorage 'reserved variable =

    ''' <summary>
    ''' Holds every setting in the order New adds it. makestring writes fields by this position and
    ''' breakstring reads them by it, so moving or inserting an entry shifts the columns of existing
    ''' files.
    ''' </summary>
    Public formvar As New List(Of clsDataStorage)

    Public pits As New List(Of clsUSPitRoadNames)
    ''' <summary>
    ''' Index of pits by pitNo. It holds only the first pit for each number, and read, revert and
    ''' addPit keep it in step with pits.
    ''' </summary>
    Public pitDict As New Dictionary(Of Int32, clsUSPitRoadNames)


    ''' <summary>
    ''' Snapshot built by createClone and handed back by revert.
    ''' </summary>
    Private clone As List(Of clsUSPitRoadNames)

    ''' <summary>
    ''' Copies each pit by writing it to lines with its own makestring and parsing those lines into
    ''' a new object, so the snapshot holds its own pit and road objects.
    ''' </summary>
    Public Sub createClone()
        clone = New List(Of clsUSPitRoadNames)
        Dim newdata As clsUSPitRoadNames = Nothing
        For Each anitem In pits
            Dim lines As New List(Of String)
            anitem.makestring(lines)
            newdata = New clsUSPitRoadNames
            For Each adata In lines
                ' Blank lines are skipped so Split never works on an empty record.
                If Trim(adata) = "" Then Continue For
                Dim bvar() As String = Split(adata, "|")
                ' Tag 2015 is the pit header; clearing roads afterwards leaves the copy with only
                ' the 2016 lines that follow it.
                If bvar(0) = 2015 Then
                    newdata.breakString(adata)
                    newdata.roads.Clear()
                ElseIf bvar(0) = 2016 Then
                    ' Each 2016 line becomes a road entry on the pit being copied.
                    Dim roaddata As New clsUSPitRoadNames0
                    roaddata.breakstring(adata)
                    newdata.roads.Add(roaddata)
                End If
            Next
            clone.Add(newdata)
        Next
    End Sub

    ''' <summary>
    ''' Needs createClone to have run first. Afterwards pits and clone refer to the same list
    ''' object, and pitDict is rebuilt from it.
    ''' </summary>
    Public Sub revert()
        pits = clone
        pitDict.Clear()
        For Each pit In pits
            ' For a repeated pit number the first pit in the list stays in the dictionary.
            If Not pitDict.ContainsKey(pit.pitNo) Then pitDict.Add(pit.pitNo, pit)
        Next
    End Sub

    ''' <summary>
    ''' Builds every setting with its default in a fixed order, and that order is the field order of
    ''' the settings line.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("hello", "", modEnums.controltype.nonformItem)
        dataType.setTextAndCompute(CStr(2017), 0.0#)
        formvar.Add(dataType)

        cboOtherOptions = New clsDataStorage("cboOtherOptions", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.roadPitItemList55) 'reserved variable = item type,?????
        formvar.Add(cboOtherOptions)
        cboKerbReturnOptions = New clsDataStorage("cboKerbReturnOptions", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.roadPitItemList55) 'reserved variable =
        formvar.Add(cboKerbReturnOptions)
        cboRoadKerbOptions = New clsDataStorage("cboRoadKerbOptions", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.roadPitItemList55) 'reserved variable =
        formvar.Add(cboRoadKerbOptions)
        cboRoadCLOptions = New clsDataStorage("cboRoadCLOptions", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.roadPitItemList55) 'reserved variable =
        formvar.Add(cboRoadCLOptions)
        txtOther = New clsDataStorage("txtOther", "", modEnums.controltype.textbox) 'reserved variable =
        txtOther.setValueOpt(10, 1)
        txtOther.setValueAndText(zdat.myDefaults.defaultDub(50, 150), 10, 1)
        formvar.Add(txtOther)
        txtCurbReturn = New clsDataStorage("txtCurbReturn", "", modEnums.controltype.textbox) 'reserved variable =
        txtCurbReturn.setValueOpt(10, 1)
        txtCurbReturn.setValueAndText(zdat.myDefaults.defaultDub(1, 3), 10, 1)
        formvar.Add(txtCurbReturn)
        txtRoadCurb = New clsDataStorage("txtRoadCurb", "", modEnums.controltype.textbox) 'reserved variable =
        txtRoadCurb.setValueOpt(10, 1)
        txtRoadCurb.setValueAndText(zdat.myDefaults.defaultDub(12, 35), 10, 1)
        formvar.Add(txtRoadCurb)
        txtRoadCL = New clsDataStorage("txtRoadCL", "", modEnums.controltype.textbox) 'reserved variable =
        txtRoadCL.setValueOpt(10, 1)
        txtRoadCL.setValueAndText(zdat.myDefaults.defaultDub(1, 20), 10, 1)
        formvar.Add(txtRoadCL)

        chkApplyOther = New clsDataStorage("chkApplyOther", "", modEnums.controltype.check) 'reserved variable =
        ' Check settings start ticked, stored as the text "1".
        chkApplyOther.text = "1"
        formvar.Add(chkApplyOther)
        chkApplyCurb = New clsDataStorage("chkApplyCurb", "", modEnums.controltype.check) 'reserved variable =
        chkApplyCurb.text = "1"
        formvar.Add(chkApplyCurb)
        chkApplyRoadKerb = New clsDataStorage("chkApplyRoadKerb", "", modEnums.controltype.check) 'reserved variable =
        chkApplyRoadKerb.text = "1"
        formvar.Add(chkApplyRoadKerb)
        chkApplyRoadCL = New clsDataStorage("chkApplyRoadCL", "", modEnums.controltype.check) 'reserved variable =
        chkApplyRoadCL.text = "1"
        formvar.Add(chkApplyRoadCL)
        chkAutoZoom = New clsDataStorage("chkAutoZoom", "", modEnums.controltype.check) 'reserved variable =
        chkAutoZoom.text = "1"
        formvar.Add(chkAutoZoom)
        txtDWindowSize = New clsDataStorage("txtDWindowSize", "", modEnums.controltype.textbox) 'reserved variable =
        ' txtDWindowSize gets setValueOpt 20 under metric defaults and 50 otherwise; unlike the
        ' other text boxes, it and txtMaxDist get no setValueAndText call here.
        If zdat.myDefaults.isMetric Then
            txtDWindowSize.setValueOpt(20, 1)
        Else
            txtDWindowSize.setValueOpt(50, 1)
        End If
        formvar.Add(txtDWindowSize)
        txtMaxDist = New clsDataStorage("txtMaxDist", "", modEnums.controltype.textbox) 'reserved variable =
        txtMaxDist.setValueOpt(10, 1)
        formvar.Add(txtMaxDist)

    End Sub


    ''' <summary>
    ''' Joins the text of each formvar entry, in list order, through appendItem; the first field is
    ''' dataType's 2017.
    ''' </summary>
    Public Function makestring() As String
        Dim builder As New System.Text.StringBuilder
        For Each item As clsDataStorage In formvar
            appendItem(builder, item.text)
        Next
        Return builder.ToString
    End Function

    ''' <summary>
    ''' Splits a stored settings line on "|" and passes the fields to the array overload.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim respsvar() As String = Split(data, "|")
        breakstring(respsvar)
    End Sub
    ''' <summary>
    ''' Assigns field i to formvar entry i and recomputes its value; element 0 goes back into
    ''' dataType.
    ''' </summary>
    Public Sub breakstring(ByVal avar() As String)
        Dim n As Int32 = formvar.Count - 1
        For i = 0 To n
            ' For example, a five-field line sets only the first five entries and the rest keep
            ' their values from New; extra fields are ignored because the loop stops at
            ' formvar.Count - 1.
            If i > UBound(avar) Then Continue For 'we do not quit if getting back fewer bits as that indicates we have changed our reserved variable list
            formvar.Item(i).text = avar(i)
            formvar.Item(i).computeValue(0)
        Next
    End Sub

    ''' <summary>
    ''' Writes the settings line first, then each pit's lines in list order, and overwrites the
    ''' target file.
    ''' </summary>
    Public Sub save(ByVal specfile As String)
        Dim outputs As New List(Of String)
        outputs.Add(makestring)
        For Each aline In pits
            aline.makestring(outputs)
        Next
        Dim s As String
        If Not Trim(specfile) = "" Then 'default save name set in tabulateddrainslist
            s = specfile
        Else
            s = saveFileName()
        End If
        System.IO.File.WriteAllLines(s, outputs)
    End Sub

    ''' <summary>
    ''' Default path in the data folder, used by save and read when the given name is blank.
    ''' </summary>
    Public Function saveFileName() As String
        Dim s As String = pbFixed(zdat.filePaths.datafolder) & "DrStruct2Roads.DRS" 'may need to change this if multiple design lists for different regions used.
        Return s
    End Function

    ''' <summary>
    ''' Rebuilds pits and pitDict from the file. Lines are handled in order, so each 2016 road line
    ''' attaches to the nearest 2015 pit above it.
    ''' </summary>
    Public Sub read(ByVal specFile As String)
        Dim filename As String
        If Not Trim(specFile) = "" Then 'default save name set in tabulateddrainslist
            filename = specFile
        Else
            filename = saveFileName()
        End If

        ' Both collections are cleared before the existence check, so a missing file leaves them
        ' empty.
        pits.Clear()
        pitDict.Clear()
        If PBFileExists(filename) = False Then Exit Sub
        Dim newdata As clsUSPitRoadNames = Nothing
        Try
            Dim avar() As String = System.IO.File.ReadAllLines(filename)

            For Each adata In avar
                If Not Trim(adata) = "" Then
                    Dim bvar() As String = Split(adata, "|")
                    ' The string tag is converted to a number for this comparison; a non-numeric
                    ' tag raises an error that the Catch below reports.
                    If bvar(0) = 2015 Then
                        newdata = New clsUSPitRoadNames
                        newdata.breakString(adata)
                        newdata.roads.Clear()
                        pits.Add(newdata)
                        Continue For
                    End If
                    If bvar(0) = 2016 Then
                        Dim roaddata As New clsUSPitRoadNames0
                        roaddata.breakstring(adata)
                        newdata.roads.Add(roaddata)
                        Continue For
                    End If

                    ' For the settings line, the already split fields go straight to breakstring.
                    If bvar(0) = 2017 Then
                        breakstring(bvar)
                        Continue For
                    End If
                End If
            Next

            For Each aPit In pits
                aPit.checkroadentries(6)
            Next

            ' Sorting happens before pitDict is built, so for a repeated pitNo the dictionary
            ' keeps whichever pit sorts first.
            pits.Sort()

            For Each pit In pits
                If Not pitDict.ContainsKey(pit.pitNo) Then pitDict.Add(pit.pitNo, pit)
            Next
        Catch ex As Exception
            ' An error part way through leaves pits holding the pits read so far and pitDict
            ' empty, because the dictionary is only filled after the loop.
            debugPrintException(ex)
            Dim s As String = GETTEXT(-9999, "Unable to read file.  It may be corrupted.")
            s = s & "   " & filename
            okMessage(s)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the existing pit for pitno, or appends a new empty one to both pits and pitDict, so
    ''' two calls with the same number yield one pit.
    ''' </summary>
    Public Function addPit(pitno As Int32) As clsUSPitRoadNames
        If pitDict.ContainsKey(pitno) Then Return pitDict.Item(pitno)
        Dim newPit As New clsUSPitRoadNames
        newPit.pitNo = pitno
        pits.Add(newPit)
        pitDict.Add(pitno, newPit)
        Return newPit
    End Function
End Class
