' Gives every template label a stable integer ID. Labels are uppercased and stored in IDS, with
' C.L. fixed at 1 and each new label taking the next number from idCounter. The listing and
' combo-filling methods read this dictionary, and some strip the first character as a side prefix.
' storeSubgradeDatum and deleteSubgradeDatumEntries bracket a run of IDNumber calls so the labels
' it adds can be rolled back. Option Compare Text makes = comparisons case-insensitive, but
' dictionary and list lookups keep their default case-sensitive comparer, which is why labels are
' uppercased before lookup.
Option Compare Text

Public Class clsTemplateIDS
    Public IDS As New Dictionary(Of String, Integer)
    Private idCounter As Integer
    Private isDirty As Boolean = False
    Private keysLoaded As Boolean = False
    Private fileNameToRead As String

    Private subgradeKeys As List(Of String)
    Private storeNew As Boolean
    Private storedIdCounter As Integer

    ''' <summary>
    ''' Must run before deleteSubgradeDatumEntries, which otherwise loops over a Nothing list.
    ''' Example: with idCounter at 5, the next labels get 6 and 7; the delete removes both keys and
    ''' resets the counter to 5, so the next new label gets 6 again.
    ''' </summary>
    Sub storeSubgradeDatum()
        subgradeKeys = New List(Of String)
        storeNew = True
        storedIdCounter = idCounter
    End Sub
    Sub deleteSubgradeDatumEntries()
        For Each sKey In subgradeKeys
            IDS.Remove(sKey)
        Next
        storeNew = False
        idCounter = storedIdCounter
    End Sub

    ''' <summary>
    ''' Keys are copied into slots 1 to Count, sorted by PBSortStringArray and joined with a bar
    ''' after each one; keys C.L. and EDGE in that order give C.L.|EDGE|.
    ''' </summary>
    Function pipeList()
        Dim colName As String = ""
        Dim sList() As String

        returnLabelsInList(sList)
        modStandardRoutines.PBSortStringArray(sList, UBound(sList), 1)

        For i = 1 To UBound(sList)
            colName = colName + sList(i) + "|"
        Next
        pipeList = colName
    End Function
    ''' <summary>
    ''' Reads the shared zdat.templateIDS instance, not this object. Keys starting with L or R lose
    ''' that letter and duplicates are dropped, so LEDGE and REDGE both yield EDGE; keys with any
    ''' other first letter are skipped.
    ''' </summary>
    Function returnLabelsInListNoSide() As List(Of String)
        Dim aList As New List(Of String)

        Dim direction As String

        Dim i As Integer = 0
        'flip through the dictionary
        For Each kvp In zdat.templateIDS.IDS
            direction = UCase(Mid(kvp.Key, 1, 1))
            If direction = "L" Or direction = "R" Then
                If Not aList.Contains(Mid(kvp.Key, 2)) Then
                    aList.Add(Mid(kvp.Key, 2))
                End If
            End If

        Next

        'sort it
        aList.Sort()

        'send it back
        Return aList
    End Function


    ''' <summary>
    ''' Returns every key of the shared zdat.templateIDS instance, sorted, including C.L.
    ''' </summary>
    Function returnLabelsInList() As List(Of String)
        Dim aList As New List(Of String)

        Dim i As Integer = 0
        'flip through the dictionary
        For Each kvp In zdat.templateIDS.IDS
            i += 1
            'add it to the list
            aList.Add(kvp.Key)
        Next

        'sort it
        aList.Sort()

        'send it back
        Return aList
    End Function
    Sub returnLabelsInList(ByRef stringNames() As String)
        ' ReDim sets an upper bound of zdat.templateIDS.IDS.Count, so slot 0 stays empty and slots 1
        ' to Count hold the keys.
        ReDim stringNames(zdat.templateIDS.IDS.Count)

        Dim i As Integer = 0
        'flip through the dictionary
        For Each kvp In zdat.templateIDS.IDS
            i += 1
            'add it to the list
            stringNames(i) = kvp.Key
        Next


    End Sub
    ''' <summary>
    ''' Unlike returnLabelsInListNoSide, every key loses its first character whatever that character
    ''' is, so C.L. becomes .L.; single-character keys are skipped. The list starts with a blank
    ''' item so that no value can be selected.
    ''' </summary>
    Sub fillComboNOSIDE(ByRef cbo As DataGridViewComboBoxColumn)
        Dim nlist As New List(Of String)
        cbo.Items.Clear()


        For Each kvp In IDS
            'strip off the first character
            Try
                Dim a3 As String = Mid(kvp.Key, 2)
                If Trim(a3) = "" Then Continue For
                'has the target been added yet
                If Not nlist.Contains(a3) Then
                    nlist.Add(a3)
                End If
            Catch ex As Exception

            End Try

        Next

        nlist.Sort()

        cbo.Items.Add(" ")

        cbo.Items.AddRange(nlist.ToArray)

    End Sub
    Sub fillComboNOSIDE(ByRef cbo As ComboBox)
        Dim nlist As New List(Of String)
        cbo.Items.Clear()


        For Each kvp In IDS
            'strip off the first character
            Try
                Dim a3 As String = Mid(kvp.Key, 2)
                If Trim(a3) = "" Then Continue For
                'has the target been added yet
                If Not nlist.Contains(a3) Then
                    nlist.Add(a3)
                End If
            Catch ex As Exception

            End Try

        Next

        nlist.Sort()

        cbo.Items.Add(" ")

        cbo.Items.AddRange(nlist.ToArray)

    End Sub
    ''' <summary>
    ''' This overload adds items without clearing, so a second call duplicates them; the ComboBox
    ''' overloads clear first.
    ''' </summary>
    Sub fillCombo(ByRef cbo As DataGridViewComboBoxColumn)
        For Each kvp In IDS
            cbo.Items.Add(kvp.Key)
        Next
        cbo.Sorted = True
    End Sub
    Sub fillComboNoSode(ByRef cbo As ComboBox)
        cbo.Items.Clear()
        For Each kvp In IDS
            cbo.Items.Add(kvp.Key)
        Next
        cbo.Sorted = True
    End Sub
    Sub fillCombo(ByRef cbo As ComboBox)
        cbo.Items.Clear()
        For Each kvp In IDS
            cbo.Items.Add(kvp.Key)
        Next
        cbo.Sorted = True
    End Sub
    ''' <summary>
    ''' Keys that excludeList.inList reports are left out of the combo.
    ''' </summary>
    Sub fillCombo(ByRef cbo As ComboBox, excludeList As clsExcludeList)
        cbo.Items.Clear()
        For Each kvp In IDS
            If Not excludeList.inList(kvp.Key) Then
                cbo.Items.Add(kvp.Key)
            End If
        Next
        cbo.Sorted = True
    End Sub

    ''' <summary>
    ''' ID 1 is reserved for C.L., and idCounter holds the last ID issued, so the first new label
    ''' gets 2.
    ''' </summary>
    Sub New(fileName As String)
        idCounter = 1
        'add in the null ID
        IDS.Add("C.L.", idCounter)
        fileNameToRead = fileName
        storeNew = False
    End Sub
    Sub saveKeys()
    End Sub

    Sub loadKeys()
        keysLoaded = True
    End Sub

    ''' <summary>
    ''' Returns the highest ID issued so far; after a rollback this is the restored counter.
    ''' </summary>
    Function numberOfLabels() As Integer
        numberOfLabels = idCounter
    End Function


    ''' <summary>
    ''' Blank or whitespace labels map to U, and the label is uppercased, so lookups ignore case.
    ''' Example on a fresh instance: IDNumber("edge") stores EDGE as 2 and returns 2, and a later
    ''' IDNumber("Edge") returns 2 again.
    ''' </summary>
    Function IDNumber(label As String) As Integer
        If Not keysLoaded Then
            loadKeys()
        End If

        If Trim(label) = "" Then
            label = "U"
        End If
        label = label.ToUpper
        If label = "*" Then

        End If
        'does this label have an id
        If IDS.ContainsKey(label) Then
            Return IDS.Item(label)
        Else
            idCounter += 1
            IDS.Add(label, idCounter)
            If storeNew Then
                subgradeKeys.Add(label)
            End If
            isDirty = True
            Return idCounter
        End If
    End Function

    ''' <summary>
    ''' Lookup only: a missing label is not added; stringNumber is set to -1 and False is returned.
    ''' </summary>
    Function returnStringID(label As String, ByRef stringNumber As Integer) As Boolean

        If Not keysLoaded Then
            loadKeys()
        End If

        label = label.ToUpper

        'does this label have an id
        If IDS.ContainsKey(label) Then
            stringNumber = IDS.Item(label)
            Return True
        Else
            stringNumber = -1
            Return False
        End If
    End Function
    ''' <summary>
    ''' Scans the values one by one and returns the key of the first entry whose ID matches.
    ''' </summary>
    Function returnStringName(ID As Integer) As String
        'searches for the string associated with the ID
        Dim ans As String

        For Each kvp In IDS
            If kvp.Value = ID Then
                ans = kvp.Key
                Exit For
            End If
        Next

        Return ans
    End Function

End Class
