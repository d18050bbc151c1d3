Option Compare Text

Imports System.IO
Imports RoadsDrainsCommunicator

Public Class clsDummyRoad
    ''' <summary>
    ''' speedTable is given this road and read immediately, after the field initializers below have
    ''' run.
    ''' </summary>
    Sub New()
        speedTable = New clsSpeedTable1(Me)
        speedTable.read()
    End Sub

    ''' <summary>
    ''' Each instance gets a fresh GUID, which read replaces with the road's own from Settings.Obj.
    ''' </summary>
    Public name As New clsGUIDNameRecord(DataID.ROADName100) With {.guid = System.Guid.NewGuid.ToString}
    Public parentClass As clsALLData
    Public readOK As Boolean
    Public testfrmUSProfileChainage As New DATfrmUSProfileChainage
    Public vc As clsvcdotnot
    Public chainageList As clsChainageLists
    Public superChainages As List(Of Double)
    Public startChainage As Double
    Public endChainage As Double
    Public testfrmRoadSightDist7 As New DATfrmRoadSightDist7
    Public profileManager As New clsProfileTempBands1
    Public profilesData As New clsVGEProfilesDictionary
    Public verticalCheck As New clsVerticalStandard1
    Public horizCheck As New clsHorizontalStandard1
    Public chainageCheck As New clsChainageStandard1
    Public roadType As String
    Public isOnlyAlignment As Boolean
    Public speedTable As clsSpeedTable1
    Sub lookupguid(ByVal gather As List(Of String), ByVal testGUID As String, ByVal itemID As Integer)
        Dim data As New List(Of String)
        For Each item In data

            gather.Add(name.userName & "|" & item)
        Next

    End Sub
    ''' <summary>
    ''' Writes Settings.Obj in a folder named after the road, as the name record (the road's GUID),
    ''' then sight distance lines, then profile dictionaries, then profile bands, then the station
    ''' band. Any exception is discarded, so a failed save gives the
    ''' caller no signal.
    ''' </summary>
    Public Sub save(ByVal specFile As String)
        Dim fileName As String = pbFixed(zdat.filePaths.newRoadsfolder) & Me.name.userName & "\"
        Try
            My.Computer.FileSystem.CreateDirectory(fileName)
            fileName &= "Settings.Obj"
            Dim wstr As New List(Of String)
            wstr.Add(name.makestring)
            testfrmRoadSightDist7.makestring(wstr)
            profilesData.makestring(wstr)
            profileManager.makestring(wstr)
            wstr.Add(testfrmUSProfileChainage.makestring)
            File.WriteAllLines(fileName, wstr.ToArray)

        Catch ex As Exception

        End Try
    End Sub
    Sub read(ByVal specFile As String)
        Dim folder As String = pbFixed(zdat.filePaths.newRoadsfolder) & Me.name.userName
        Dim fileName As String = folder & "\Settings.Obj"
        Dim wstring As String() = {}
        If PBFileExists(fileName) Then wstring = File.ReadAllLines(fileName)
        Dim items() As String
        Dim named As Boolean = False
        For Each item In wstring
            If Trim(item) = "" Then Continue For
            items = Split(item, "|")
            ' Each line starts with a numeric record ID; unknown IDs and non-numeric prefixes (Val
            ' gives 0) are ignored.
            Select Case CInt(Val(items(0)))
                Case DataID.ROADName100
                    ' Only the GUID: the road's name stays its folder's.
                    name.guid = items(1)
                    named = True
                Case 2010
                    testfrmRoadSightDist7.breakstring(items)
                Case 2011
                    testfrmRoadSightDist7.breakGrid(items)
                Case 3045
                    Dim newform As New DATfrmProfileManagerSimple
                    newform.breakstring(items)
                    ' Appended to the existing list, which is not cleared first.
                    profileManager.formBandlist.Add(newform)
                Case 3025
                    testfrmUSProfileChainage.breakstring(items)
                Case 3051
                    profilesData.addDictionary(items)
                Case 3050
                    ' The whole line goes to the dictionary added by the most recent 3051 line, so
                    ' line order matters.
                    profilesData.addLineToCurrentDict(item)
                Case 3032
                Case 3033
            End Select
        Next
        ' A road folder without a name record (no Settings.Obj yet, or one written before it was
        ' kept) has it added, so every later session reads the GUID it was given here; a road with
        ' no folder yet gets it from save.
        If Not named AndAlso My.Computer.FileSystem.DirectoryExists(folder) Then
            File.AppendAllLines(fileName, {name.makestring})
        End If

    End Sub
    Sub dataCompare(ByVal lastRoad As clsDummyRoad, ByVal changeList As List(Of clsDataChecker), item As DataID)

    End Sub
End Class
