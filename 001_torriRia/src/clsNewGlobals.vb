' Holds drawing-wide reference data (drain pit shapes and sight distance sets) and stores it in a
' file named Drawsettings.txt. The file goes in a given folder, or in the common folder when none
' is given. writeBasics writes one line per pit shape, then the sight distance lines. readBasics
' dispatches each line by the DataID in its first field, rebuilding the pit shape list and passing
' sight distance lines on. Pit shapes are looked up by name or GUID, trimmed and case-insensitive.
Option Compare Text

Imports torriRia.MODUtilStandard
Imports System.IO

Public Class clsNewGlobals
    Public parentClass As clsALLData
    Public testfrmDrainPitShape As New List(Of DATfrmDrainPitShape)
    Public testfrmSightDistances As New holdfrmSightDistances
    Function findSighDistance(ByVal name As String) As DATfrmSightDistances
        Return testfrmSightDistances.findSightDist(name)
    End Function
    ''' <summary>
    ''' The first option is blank so that no shape can be chosen. Each further option pairs a
    ''' shape's GUID with its displayed name.
    ''' </summary>
    Function fillPitShapeCombo() As clsComboOptions
        Dim newPitShpaes As New clsComboOptions
        newPitShpaes.addTRX2("", "")
        For Each item In testfrmDrainPitShape
            newPitShpaes.addTRX2(item.GUID.text, item.cboCurrentItem.text)
        Next
        Return newPitShpaes
    End Function

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Returns the first shape with a matching name, so when two shapes share a name the later one
    ''' is never found. Returns Nothing when nothing matches.
    ''' </summary>
    Function findPitShape(ByVal name As String) As DATfrmDrainPitShape
        name = Trim(UCase(name))
        For Each item In testfrmDrainPitShape
            If Trim(UCase(item.cboCurrentItem.text)) = name Then Return item
        Next
        Return Nothing
    End Function
    Function findPitShapeGUID(ByVal GUID As String) As DATfrmDrainPitShape
        GUID = Trim(UCase(GUID))
        For Each item In testfrmDrainPitShape
            If Trim(UCase(item.GUID.text)) = GUID Then Return item
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' A blank folder falls back to the common folder. The directory is created first so that
    ''' WriteAllLines does not fail on a missing path.
    ''' </summary>
    Sub save(ByVal specifiedFolder As String)
        Dim fileName As String
        Dim Dwgname As String = parentClass.drawingName

        If Trim(specifiedFolder) <> "" Then
            fileName = specifiedFolder
        Else
            fileName = zdat.filePaths.commonFolder
        End If
        fileName = pbFixed(fileName)
        My.Computer.FileSystem.CreateDirectory(fileName)
        fileName &= "Drawsettings.txt"
        writeBasics(fileName)
    End Sub

    Sub writeBasics(ByVal fileName As String)
        Dim wfilename As String = fileName
        Dim wstr As New List(Of String)
        For Each item In testfrmDrainPitShape
            wstr.Add(item.makestring)
        Next
        testfrmSightDistances.write(wstr)

        System.IO.File.WriteAllLines(wfilename, wstr.ToArray)
    End Sub
    ''' <summary>
    ''' The same path that save uses when no folder is given.
    ''' </summary>
    Function globalsFileName() As String
        Dim fileName As String = pbFixed(zdat.filePaths.commonFolder) & "Drawsettings.txt"
        Return fileName
    End Function
    Sub readBasics(ByVal folderName As String)
        Dim fileName As String
        Dim Dwgname As String = parentClass.drawingName

        If Trim(folderName) <> "" Then
            fileName = folderName
        Else
            fileName = pbFixed(zdat.filePaths.commonFolder)
        End If
        fileName = pbFixed(fileName)
        My.Computer.FileSystem.CreateDirectory(fileName)
        fileName &= "Drawsettings.txt"
        Dim wfilename As String = fileName
        ' A missing file leaves both collections exactly as they were.
        If PBFileExists(wfilename) = False Then Exit Sub
        Dim wstr As String() = System.IO.File.ReadAllLines(wfilename)
        ' Only the pit shapes are cleared here. Sight distance lines are handed to
        ' testfrmSightDistances without clearing it first.
        testfrmDrainPitShape.Clear()
        Dim items() As String
        For Each item In wstr
            If Trim(item) = "" Then Continue For
            items = Split(item, "|")
            ' Val turns the leading field into a number, which is cast to DataID. Unknown IDs, and
            ' the IDs listed with no action, are ignored.
            Select Case CType(Val(items(0)), DataID)
                Case DataID.DATfrmSightDistances2008
                    testfrmSightDistances.add(items)
                Case DataID.DATfrmSightDistancesGrid2009
                    testfrmSightDistances.breakGrid(items)
                Case DataID.DATfrmChainageWatch
                Case DataID.DATfrmDrainPitShape2001
                    Dim newitem As New DATfrmDrainPitShape
                    newitem.breakstring(items)
                    testfrmDrainPitShape.Add(newitem)
                Case DataID.ROADName100
                Case DataID.DATfrmtestcombos101
            End Select
        Next
    End Sub

End Class
