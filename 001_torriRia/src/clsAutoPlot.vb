' Stores default plot settings as one text line per entry, keyed by an integer ID. clsAutoPlot0
' serialises a single entry as ID|checked|defaultFile. clsAutoPlot1 keeps entries in a dictionary
' and writes it to, or reads it from, either a fixed settings file in the data folder or a file
' chosen by the caller. Both read paths discard the current dictionary before loading.
Option Compare Text
Public Class clsAutoPlot0
    Public ID As Integer
    Public defaultFile As String
    Public checked As String


    Public Function makeString() As String
        ' Example: ID 3, checked Y and defaultFile plot1 give 3|Y|plot1; breakString reads the
        ' fields back in the same order.
        Return ID.ToString & "|" & checked & "|" & defaultFile
    End Function
    Public Sub breakString(ByVal data As String)
        Dim splitData() As String

        ' A line with fewer than three fields throws on the missing index, and a checked value
        ' that contains | shifts defaultFile along. Val reads the leading number of field 0 and
        ' yields 0 when there is none.
        splitData = Split(data, "|")
        ID = Val(splitData(0))
        checked = splitData(1)
        defaultFile = splitData(2)
    End Sub
End Class

Public Class clsAutoPlot1
    Public defaultList As Dictionary(Of Integer, clsAutoPlot0)
    Private fname As String

    Public Sub New()
        defaultList = New Dictionary(Of Integer, clsAutoPlot0)
        fname = pbFixed(zdat.filePaths.datafolder) & "_DefaultPlot.Plotting.Setting"

    End Sub
    Public Sub saveList()
        writeOutData(fname)
    End Sub

    Private Sub writeOutData(ByVal fileName As String)
        Dim thisline As String
        Dim outstring As List(Of String)

        outstring = New List(Of String)
        For Each kdata As KeyValuePair(Of Integer, clsAutoPlot0) In defaultList
            thisline = kdata.Value.makeString
            outstring.Add(thisline)
        Next
        ' Lines are written in dictionary enumeration order, and any existing file is overwritten.
        System.IO.File.WriteAllLines(fileName, outstring.ToArray)

    End Sub
    Public Sub saveToCommon(ByVal fileName As String)
        writeOutData(fileName)

    End Sub
    Public Sub readFromCommon(ByVal fileName As String)
        defaultList = New Dictionary(Of Integer, clsAutoPlot0)
        internalRead(fileName)
    End Sub
    Public Sub readList()
        defaultList = New Dictionary(Of Integer, clsAutoPlot0)
        internalRead(fname)
    End Sub

    Private Sub internalRead(ByVal filename As String)
        Dim datastr() As String
        Dim tempdata As clsAutoPlot0
        ' A missing file leaves the dictionary empty rather than failing.
        If PBFileExists(filename) = True Then
            datastr = System.IO.File.ReadAllLines(filename)
            For Each dstr As String In datastr
                tempdata = New clsAutoPlot0
                tempdata.breakString(dstr)
                Dim dummy As Integer = tempdata.ID
                ' Dictionary.Add throws if the file holds two lines with the same ID; the entries
                ' read before that line stay in place.
                defaultList.Add(dummy, tempdata)
            Next
        End If

    End Sub

    Public Function findSetting(ByVal ID As Integer, ByRef lineData As clsAutoPlot0) As Boolean
        If defaultList.ContainsKey(ID) Then
            lineData = defaultList(ID)
            Return True
        Else
            lineData = Nothing
            Return False
        End If

    End Function

    Public Sub addSetting(ByVal newline As clsAutoPlot0)
        Dim dummy As Integer
        dummy = newline.ID
        ' Add throws when an entry with this ID already exists, so an existing entry must be
        ' changed through the object findSetting returns.
        defaultList.Add(dummy, newline)

    End Sub
End Class
