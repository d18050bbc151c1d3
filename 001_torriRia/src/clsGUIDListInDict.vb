' Gives each GUID key a sequential drawing number, kept as the data of key/data pairs stored in
' the entity dictionary under "_GUID_". The constructor loads every stored pair into two lookups,
' one by GUID and one by number string, and sets lastNum to the highest number. checkGUID and
' returnDrawingIDfromGUID give unknown GUIDs the next number. They write the new pairs to the
' entity dictionary and to both lookups so later calls see them.
Option Compare Text
Option Explicit On

Imports System.IO
Imports torriRia.modEnums
Public Class clsGUIDListInDict
    Dim lastNum As Integer

    Dim lookupByGUID As Dictionary(Of String, clsKeyAndData)
    Dim lookupByData As Dictionary(Of String, clsKeyAndData)

    Public Sub New()
        Dim mydict As clsEntityDictionary = New clsEntityDictionary
        Dim guidList As List(Of clsKeyAndData) = New List(Of clsKeyAndData)
        mydict.returnAllKeyData("_GUID_", guidList)

        lookupByGUID = New Dictionary(Of String, clsKeyAndData)
        lookupByData = New Dictionary(Of String, clsKeyAndData)

        Dim X As clsKeyAndData
        For Each X In guidList
            ' If a GUID or a number appears more than once, the first pair read is kept.
            If lookupByGUID.ContainsKey(X.key) = False Then lookupByGUID.Add(X.key, X)
            If lookupByData.ContainsKey(X.data) = False Then lookupByData.Add(X.data, X)
        Next

        ' Must run after both dictionaries are filled, because it scans lookupByData.
        lastNumber()


        ' When the marker file exists, both lookups are dumped to a text file and displayed.
        Dim filename As String = "c:\temp\checkPipeObjCreation.txt"
        If PBFileExists(filename) Then
            Dim strlist As List(Of String) = New List(Of String)
            strlist.Add("GUID List")
            For Each C1 In lookupByGUID
                strlist.Add(C1.Key & "  " & C1.Value.key & "  " & C1.Value.sourceID & "  " & C1.Value.sourceName & "   " & C1.Value.data)
            Next
            strlist.Add("LookUp List")
            For Each c1 In lookupByData
                strlist.Add(c1.Key & "  " & c1.Value.key & "  " & c1.Value.sourceID & "  " & c1.Value.sourceName & "   " & c1.Value.data)
            Next
            System.IO.File.WriteAllLines("c:\temp\GUIDList.txt", strlist.ToArray)
            displayFile("c:\temp\GUIDList.txt")


        End If


    End Sub


    ''' <summary>
    ''' Sets lastNum to the largest numeric data value; Val turns non-numeric text into 0. For
    ''' stored numbers 3, 12 and 7, lastNum becomes 12 and the next new GUID gets 13. With nothing
    ''' stored, numbering starts at 1.
    ''' </summary>
    Function lastNumber() As Integer
        lastNum = 0
        For Each c1 In lookupByData
            lastNum = Math.Max(lastNum, Val(c1.Value.data))
        Next
    End Function

    ''' <summary>
    ''' Numbers only the GUIDs not seen before, storing the number on the caller's object. All new
    ''' pairs are saved in one entity-dictionary call. Known GUIDs keep whatever data they arrived
    ''' with.
    ''' </summary>
    Sub checkGUID(guidlist As List(Of clsKeyAndData))
        Dim writelist As List(Of clsKeyAndData) = New List(Of clsKeyAndData)
        For Each X In guidlist
            If lookupByGUID.ContainsKey(X.key) = False Then
                lastNum += 1
                X.data = lastNum
                writelist.Add(X)
                lookupByGUID.Add(X.key, X)
                lookupByData.Add(X.data, X)
            End If
        Next
        If writelist.Count > 0 Then
            Dim mydict As clsEntityDictionary = New clsEntityDictionary
            mydict.addKeyDataItemList("_GUID_", writelist)
        End If
    End Sub


    ''' <summary>
    ''' A blank key never gets a number: addIfMissing returns an unsaved empty pair, otherwise
    ''' Nothing is returned. A known GUID returns the stored pair. An unknown one, when addIfMissing
    ''' is set, is saved at once with source "Local" and the next number.
    ''' </summary>
    Function returnDrawingIDfromGUID(ByVal key As String, ByVal sourceID As sourceForDictionary, addIfMissing As Boolean) As clsKeyAndData
        If Trim(key) = "" Then
            If addIfMissing Then
                Dim zx As clsKeyAndData = New clsKeyAndData
                Return zx
            Else
                Return Nothing
            End If
        End If

        If lookupByGUID.ContainsKey(key) Then
            Return lookupByGUID(key)
        Else
            If addIfMissing Then
                Dim zx As clsKeyAndData = New clsKeyAndData
                zx.key = key
                zx.sourceID = sourceID
                zx.sourceName = "Local"
                lastNum += 1
                zx.data = lastNum
                Dim klist As List(Of clsKeyAndData) = New List(Of clsKeyAndData)
                klist.Add(zx)
                Dim mydict As clsEntityDictionary = New clsEntityDictionary
                mydict.addKeyDataItemList("_GUID_", klist)

                lookupByGUID.Add(key, zx)
                lookupByData.Add(lastNum, zx)

                Return zx
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks up by number in text form; returns Nothing for an unknown number.
    ''' </summary>
    Function returnDrawingIDfromData(ByVal data As String) As clsKeyAndData
        If lookupByData.ContainsKey(data) Then
            Return lookupByData(data)
        Else
            Return Nothing
        End If
    End Function

End Class
