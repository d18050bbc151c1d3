' Holds one shared data folder and the road selections made for it. previoussettings groups
' clsroadAndType entries under a trimmed, upper-cased key: '<SURFACE>', '<DRAINAGE>', '<AL-' plus
' a name, or a road type. The return methods read these back as name lists; for surfaces, roads
' and alignments they keep only entries whose checked is '1'. Entries come from addoneline, which
' parses one line, or from addNewEntry, and addData turns them all back into lines. makeString and
' breakString round-trip the folder path as the second '|' field.
Option Compare Text
Option Explicit On
Imports System.IO
Public Class clsAddDataFolder0


    Public filePath As String
    Public previoussettings As Dictionary(Of String, List(Of clsroadAndType))
    Public outputlist As List(Of String)
    Public checkOutTimeString As String

    Public alignmenttypelist As Dictionary(Of String, List(Of String))

    Function makeString() As String
        Return "<SHARE>" & "|" & filePath & "||||"
    End Function
    ''' <summary>
    ''' True only when timehaschanged reports a change to the folder's Checkout.checkout file and a
    ''' check-out time was already stored before the call. When the stored time is blank, the change
    ''' is reported as False.
    ''' </summary>
    Public Function checktimehaschanged() As Boolean
        Dim checkoutfile As String = pbFixed(filePath) & "Checkout.checkout"
        Dim temp As String = checkOutTimeString
        If timehaschanged(checkoutfile, checkOutTimeString) Then
            If Trim(temp) = "" Then Return False

            Return True
        End If
        Return False
    End Function
    Sub readtypelist()
        Dim thefile As String

        ' Each line of roadtypelist.rtype is read as 'road|type'. Road names are upper-cased as
        ' keys, and their types are collected in file order with repeats kept. A missing file
        ' leaves the rebuilt dictionary empty.
        thefile = pbFixed(filePath) & "roadtypelist.rtype"
        alignmenttypelist = New Dictionary(Of String, List(Of String))
        If Not PBFileExists(thefile) Then
            Exit Sub
        End If
        Dim alltypes() As String
        alltypes = File.ReadAllLines(thefile)
        Dim bits() As String
        Dim theroad As String
        Dim thislist As List(Of String)
        For Each line As String In alltypes
            bits = Split(line, "|")
            theroad = UCase(bits(0))
            If alignmenttypelist.ContainsKey(theroad) Then
                thislist = alignmenttypelist(theroad)
                thislist.Add(bits(1))
            Else
                thislist = New List(Of String)
                thislist.Add(bits(1))
                alignmenttypelist.Add(theroad, thislist)
            End If
        Next

    End Sub

    Sub checkwhatisin()
        previoussettings = New Dictionary(Of String, List(Of clsroadAndType))
    End Sub

    Function addData() As List(Of String)
        addData = New List(Of String)
        For Each pair In previoussettings
            For Each addme In pair.Value
                addData.Add(addme.makeStringNoBrackets)
            Next
        Next
    End Function
    Sub breakString(data As String)
        On Error Resume Next
        Dim bits() As String = Split(data, "|")
        filePath = bits(1)

    End Sub
    Sub addNewEntry(ANITEM As clsroadAndType)
        ' Dictionary keys compare ordinally whatever Option Compare Text says, so the road type is
        ' trimmed and upper-cased to make 'road' and ' ROAD' share one list.
        Dim therd As String = Trim(UCase(ANITEM.roadtype))
        Dim thelist As List(Of clsroadAndType)

        If previoussettings.ContainsKey(therd) Then
            thelist = previoussettings.Item(therd)

            Dim exists As Boolean = False
            For Each theentry As clsroadAndType In thelist
                ' An entry whose road name matches one already in the list, ignoring case and
                ' outer spaces, is not added again; addoneline makes no such check.
                If Trim(UCase(theentry.roadname)) = Trim(UCase(ANITEM.roadname)) Then
                    exists = True
                    Exit For
                End If
            Next
            If Not exists Then
                thelist.Add(ANITEM)
            End If
        Else
            thelist = New List(Of clsroadAndType)
            thelist.Add(ANITEM)
            previoussettings.Add(therd, thelist)
        End If

    End Sub

    Sub addoneline(data As String)
        Dim clscon As clsroadAndType = New clsroadAndType
        clscon.breakstring(data)
        Dim roadtyp As String = Trim(UCase(clscon.roadtype))
        Dim thelist As List(Of clsroadAndType)

        If previoussettings.ContainsKey(roadtyp) Then
            thelist = previoussettings.Item(roadtyp)
            thelist.Add(clscon)
        Else
            thelist = New List(Of clsroadAndType)
            thelist.Add(clscon)
            previoussettings.Add(roadtyp, thelist)
        End If

    End Sub
    Sub fixupnothing()

    End Sub

    Sub New()
        MyBase.New()
        previoussettings = New Dictionary(Of String, List(Of clsroadAndType))


    End Sub
    Sub returnroadnames(ByVal alist As List(Of String))

        For Each pair In previoussettings
            ' '<SURFACE>' falls through its empty Case and '<DRAINAGE>' is skipped. Keys beginning
            ' '<AL-' are left to returnalignmentnames, so only the remaining keys add names.
            Select Case pair.Key
                Case "<SURFACE>"

                Case "<DRAINAGE>"
                    Continue For
                Case Else
                    If Not Mid(pair.Key, 1, 4) = "<AL-" Then
                        addRoadNames(alist, pair.Key, pair.Value)
                    End If
            End Select


        Next
    End Sub

    Function showDrainage() As Boolean
        Dim key As String = "<DRAINAGE>"
        Dim thelist As List(Of clsroadAndType)
        If previoussettings.ContainsKey(key) Then
            thelist = previoussettings(key)
            If thelist.Count = 0 Then Return False
            ' Only the first drainage entry's checked flag decides the result; an empty or absent
            ' list gives False.
            If thelist(0).checked = "1" Then Return True
            Return False
        Else
            Return False
        End If
    End Function
    Sub addRoadNames(ByVal alist As List(Of String), key As String, userlist As List(Of clsroadAndType))
        If userlist.Count = 0 Then Exit Sub
        For Each theroad In userlist
            ' checked is compared as the text '1'; any other value, blank included, leaves the
            ' road out.
            If theroad.checked = "1" Then alist.Add(theroad.roadname)
        Next
    End Sub
    Sub returnalignmentnames(ByVal alist As List(Of String))
        Dim alname As String
        For Each pair In previoussettings
            If Mid(pair.Key, 1, 4) = "<AL-" Then
                alname = Mid(pair.Key, 5)
                addRoadNames(alist, alname, pair.Value)
            End If
        Next
    End Sub

    Sub returnSurfaceNames(ByVal alist As List(Of String))
        For Each pair In previoussettings
            Select Case pair.Key
                Case "<SURFACE>"
                    For Each theroad In pair.Value
                        If theroad.checked = "1" Then alist.Add(theroad.roadname)
                    Next
                Case Else

            End Select

        Next
    End Sub
    Sub returnDrainageNames(ByVal alist As List(Of String))

        For Each pair In previoussettings
            Select Case pair.Key
                Case "<DRAINAGE>"

                    ' Unlike surfaces, roads and alignments, drainage names are added whether or
                    ' not they are checked.
                    For Each theroad In pair.Value
                        alist.Add(theroad.roadname)
                    Next
                Case Else

            End Select


        Next
    End Sub
End Class
