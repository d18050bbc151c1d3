' Keeps sight-distance settings for a road: a header with a two-way flag and a superelevation file
' choice, and a grid of DATfrmRoadSightDist7Flex speed records, each starting at the chainage in
' colChain. The findspeedRecord overloads pick records for a single chainage or for a chainage
' range, treating each record as running up to the next record's start, so the grid is expected in
' ascending chainage. Storage follows the same positional "|" separated scheme as the other data
' classes: makestring writes the header and then each record, while breakstring and breakGrid read
' them back.
Option Compare Text
Imports torriRia.modStandardRoutines
Imports torriRia.modEnums
Imports torriRia.modUtilStandard
Public Class DATfrmRoadSightDist7

    ''' <summary>
    ''' Header fields in stored order; makestring, breakstring and compare rely on this order.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    Public gridVar As New List(Of DATfrmRoadSightDist7Flex)

    Public chkTwoWay As clsDataStorage
    Public cboSuperElevationFile As clsDataStorage

    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)

        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)

        chkTwoWay = New clsDataStorage("chkTwoWay", "", controltype.check)
        formVar.Add(chkTwoWay)

        cboSuperElevationFile = New clsDataStorage("cboSuperElevationFile", "", controltype.combo, -1)
        formVar.Add(cboSuperElevationFile)

    End Sub

    ''' <summary>
    ''' Prefers the record whose start chainage lies nearest above the given chainage, e.g. records
    ''' at 0, 100 and 200 with chainage 150 give deltas -150, -50 and 50, so the record at 200 is
    ''' returned.
    ''' </summary>
    Function findspeedRecord(chainage As Double) As DATfrmRoadSightDist7Flex
        'returns the closest spped information from the record
        If gridVar.Count = 0 Then Return Nothing 'there is no speed information 
        If gridVar.Count = 1 Then Return gridVar.Item(0) 'there is only speed information 1
        'we find the closest without going over
        'arbitaray large number
        Dim dist As Double = 1.0E+30
        Dim delta As Double
        Dim retno As Integer = -1
        ' Walking backwards with a strict less-than makes the later record win a tie; a record
        ' starting exactly at the chainage has delta 0 and is not picked here.
        For i = gridVar.Count - 1 To 0 Step -1
            delta = gridVar.Item(i).colChain.Value - chainage
            'if delta is positive then we know that the start chainage is greater than the current chainage
            If delta > 0.0# Then
                If delta < dist Then
                    dist = delta
                    retno = i
                End If
            End If
        Next
        'if we found the something then return it
        If retno >= 0 Then
            Return gridVar.Item(retno)
        End If
        'if we get down to here then all records have a smaller startchain so we start from the end of  the list
        For i = gridVar.Count - 1 To 0 Step -1
            delta = Math.Abs(gridVar.Item(i).colChain.Value - chainage)
            If delta < dist Then
                dist = delta
                retno = i
            End If
        Next
        If retno >= 0 Then
            Return gridVar.Item(retno)
        End If
        'if we get down to here the return the first item
        Return gridVar.Item(0)

    End Function
    ''' <summary>
    ''' Gathers the speed tables of every record whose span, from its colChain to the next record's
    ''' colChain, overlaps the range as judged by overLap, passing the two-way flag to each record.
    ''' </summary>
    Function findspeedRecord(startCh As Double, endCh As Double) As List(Of String)
        Dim retList As New List(Of String)
        If gridVar.Count = 0 Then Return retList 'there is no speed information 
        If gridVar.Count = 1 Then
            retList = gridVar.Item(0).returnSpeedTables(chkTwoWay.text)
            Return retList
        End If
        Dim setList As List(Of String)
        For i = 0 To gridVar.Count - 1
            Dim nextChain As Double

            If i <> gridVar.Count - 1 Then
                nextChain = gridVar.Item(i + 1).colChain.Value
            Else
                ' The last record's span is open-ended, e.g. records at 0, 100 and 200 give spans
                ' 0 to 100, 100 to 200 and 200 onward.
                nextChain = 1.0E+30
            End If

            If overLap(gridVar.Item(i).colChain.Value, nextChain, startCh, endCh) Then
                setList = gridVar.Item(i).returnSpeedTables(chkTwoWay.text)
                retList.AddRange(setList)
            End If
        Next
        ' When no span overlaps, the first record's tables are used so the caller still gets data.
        If retList.Count = 0 Then
            retList = gridVar.Item(0).returnSpeedTables(chkTwoWay.text)
        End If
        Return retList
    End Function

    ''' <summary>
    ''' Same span test as the overload above, but returns the matching records themselves, with the
    ''' first record as fallback when none overlap.
    ''' </summary>
    Function findspeedRecord(startCh As Double, endCh As Double, isHoriz As Boolean) As List(Of DATfrmRoadSightDist7Flex)
        Dim retList As New List(Of DATfrmRoadSightDist7Flex)
        If gridVar.Count = 0 Then Return retList 'there is no speed information 
        If gridVar.Count = 1 Then
            retList.Add(gridVar.Item(0))
            Return retList
        End If

        For i = 0 To gridVar.Count - 1
            Dim nextChain As Double

            If i <> gridVar.Count - 1 Then
                nextChain = gridVar.Item(i + 1).colChain.Value
            Else
                nextChain = 1.0E+30
            End If

            If overLap(gridVar.Item(i).colChain.Value, nextChain, startCh, endCh) Then
                retList.Add(gridVar.Item(i))
            End If
        Next
        If retList.Count = 0 Then
            retList.Add(gridVar.Item(0))
        End If
        Return retList
    End Function
    Function makestring() As String
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        Dim storevar As New Text.StringBuilder
        For Each avar In formVar
            appendItem(storevar, avar.text)
        Next
        Return storevar.ToString
    End Function
    Sub breakstring(data As String)
        Dim avar As String() = Split(data, "|")
        breakstring(avar)
    End Sub
    ''' <summary>
    ''' Fills fields by position; missing trailing entries leave fields unchanged and extras are
    ''' ignored.
    ''' </summary>
    Sub breakstring(avar As String())
        For i = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar.Item(i).text = avar(i)
                formVar.Item(i).computeValue()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds one clsDataChecker for each header field whose trimmed text differs from the earlier
    ''' state.
    ''' </summary>
    Sub compare(lastClass As DATfrmRoadSightDist7, changeList As List(Of clsDataChecker),
                drawingName As String, roadname As String)
        For i = 0 To formVar.Count - 1
            If Trim(formVar.Item(i).text) <> Trim(lastClass.formVar.Item(i).text) Then
                Dim tmp As New clsDataChecker
                tmp.controlName = formVar.Item(i).controlName
                tmp.currentValue = formVar.Item(i).text
                tmp.lastValue = lastClass.formVar.Item(i).text
                tmp.roadName = roadname
                tmp.drawingName = drawingName
                tmp.combo = formVar.Item(i).combo
                changeList.Add(tmp)
            End If
        Next
    End Sub
    Sub breakGrid(avar As String())

        Dim baby As New DATfrmRoadSightDist7Flex
        baby.breakstring(avar)
        gridVar.Add(baby)

    End Sub
    Function fid() As Integer
        Return 2010
    End Function
    ''' <summary>
    ''' Writes the header line first, then one line per speed record in grid order, which breakGrid
    ''' restores in the same order.
    ''' </summary>
    Sub makestring(output As List(Of String))
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        Dim storevar As New Text.StringBuilder
        For Each avar In formVar
            appendItem(storevar, avar.text)
        Next
        output.Add(storevar.ToString)
        For Each line In gridVar
            output.Add(line.makestring)
        Next
    End Sub
End Class
