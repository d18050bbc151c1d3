' Builds tagDict, which groups entries by tag, from two pipe-separated files and from earlier
' check-in settings. A seeding step runs first: readcheckoutlist from the checkout file, or
' addinitialDataToDictionary from a list. Then readCheckInDataList or checkinfromclass overwrites
' checked flags on entries already present. That order matters because the update steps only
' change existing entries, apart from the <OPTION> lines that readCheckInDataList adds. Dictionary
' keys compare case-sensitively, while the = comparisons on strings ignore case under Option
' Compare Text.
Option Compare Text
Public Class clsCheckOutInItem2
    Public tagDict As New Dictionary(Of String, clsCheckOutInItem1)
    Public exportedDataCheckout As String
    Public importListCheckin As String
    ''' <summary>
    ''' Seeding from the checkout file must come before applying the check-in list, because the
    ''' check-in list only updates names already grouped.
    ''' </summary>
    Public Sub createDictionaries()
        readcheckoutlist()
        readCheckInDataList()
    End Sub
    ''' <summary>
    ''' The checkout list seeds the groups, and then the flags held in checkinitems are applied on
    ''' top.
    ''' </summary>
    Public Sub checkinmerge(checkinitems As clsAddDataFolder0)
        readcheckoutlist()
        checkinfromclass(checkinitems)
    End Sub
    ''' <summary>
    ''' The initial list seeds the groups with initialFlag, and then the check-in file overrides the
    ''' flags of matching names.
    ''' </summary>
    Public Sub initialMerge1(ByVal initialdata As List(Of clsCheckOutInItem0),
                             initialFlag As Boolean)
        addinitialDataToDictionary(initialdata, initialFlag)
        readCheckInDataList()
    End Sub
    ''' <summary>
    ''' Nothing in tagDict is cleared here, so calling this twice appends the file's entries a
    ''' second time.
    ''' </summary>
    Public Sub readcheckoutlist()
        Dim fname As String = exportedDataCheckout
        If PBFileExists(fname) = False Then Exit Sub
        Dim data() As String = IO.File.ReadAllLines(fname)
        Dim bits() As String
        For Each item In data    '- this HAS to be a list as the data must remain in order
            bits = Split(item, "|")
            ' A tag's group is created only by a line flagged "1" or tagged <OPTION>. While the
            ' key is still absent, each later line with that tag is tested again. For example,
            ' with lines R1 flagged 0, R2 flagged 1 and R3 flagged 0 under one tag, R1 is dropped,
            ' R2 creates the group, and R3 joins it.
            If tagDict.ContainsKey(bits(0)) = False Then
                Dim fred As New clsCheckOutInItem1
                fred.tagkey = bits(0)
                Dim cc0 As New clsCheckOutInItem0
                cc0.breakString(item)
                Dim setToReadIn As Boolean = False
                If cc0.chkCheckedFlag = "1" Then
                    setToReadIn = True
                Else
                    setToReadIn = False
                End If
                If bits(0) = "<OPTION>" Then setToReadIn = True
                If setToReadIn Then
                    ' Every stored entry starts with flag "0", so only the check-in data decides
                    ' what ends up checked.
                    cc0.chkCheckedFlag = "0"
                    fred.tagList.Add(cc0)
                    tagDict.Add(bits(0), fred)
                End If

            Else
                ' Once the group exists, every later line with that tag joins it whatever its
                ' flag.
                Dim fred As clsCheckOutInItem1 = tagDict(bits(0))
                Dim cc0 As New clsCheckOutInItem0
                cc0.breakString(item)
                cc0.chkCheckedFlag = "0"
                fred.tagList.Add(cc0)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Each entry's flag is overwritten from initialflag. The caller's own objects go into the
    ''' groups, so the caller sees those flag changes.
    ''' </summary>
    Public Sub addinitialDataToDictionary(ByVal initialdata As List(Of clsCheckOutInItem0),
                                          ByVal initialflag As Boolean)
        For Each cc0 In initialdata
            If initialflag = True Then cc0.chkCheckedFlag = "1" Else cc0.chkCheckedFlag = "0"
            Dim fred As clsCheckOutInItem1
            If tagDict.ContainsKey(cc0.tag) = False Then
                fred = New clsCheckOutInItem1
                fred.tagkey = cc0.tag
                fred.tagList.Add(cc0)
                tagDict.Add(cc0.tag, fred)
            Else
                fred = tagDict(cc0.tag)
                fred.tagList.Add(cc0)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Lines whose tag is unknown are dropped, except &lt;OPTION&gt; lines, which create a group
    ''' that keeps the flag as read.
    ''' </summary>
    Public Sub readCheckInDataList()
        Dim fname As String = importListCheckin
        If PBFileExists(fname) = False Then Exit Sub
        Dim data() As String = IO.File.ReadAllLines(fname)
        Dim bits() As String
        For Each item In data
            bits = Split(item, "|")
            If tagDict.ContainsKey(bits(0)) = True Then
                Dim fred As clsCheckOutInItem1 = tagDict(bits(0))

                Dim cc0 As New clsCheckOutInItem0
                cc0.breakString(item)
                ' Only the first entry whose trimmed name matches, ignoring case, takes the flag.
                ' Names not already in the group are ignored.
                For Each cc In fred.tagList
                    If Trim(UCase(cc.name)) = Trim(UCase(cc0.name)) Then
                        cc.chkCheckedFlag = cc0.chkCheckedFlag
                        Exit For
                    End If
                Next
            Else
                If bits(0) = "<OPTION>" Then
                    Dim fred As New clsCheckOutInItem1
                    fred.tagkey = bits(0)
                    Dim cc0 As New clsCheckOutInItem0
                    cc0.breakString(item)
                    fred.tagList.Add(cc0)
                    tagDict.Add(bits(0), fred)
                End If
            End If

        Next


    End Sub
    ''' <summary>
    ''' previoussettings is walked as key/value pairs. Each value holds items whose roadtype picks
    ''' the group and whose roadname picks the entry that receives checked. Unknown road types are
    ''' skipped, and only the first name match in a group is updated.
    ''' </summary>
    Public Sub checkinfromclass(checkinitems As clsAddDataFolder0)
        If checkinitems Is Nothing Then Exit Sub
        If checkinitems.previoussettings Is Nothing Then Exit Sub
        Dim cc1 As clsCheckOutInItem1
        Dim cc0 As clsCheckOutInItem0
        For Each items In checkinitems.previoussettings
            For Each i2 In items.Value
                If tagDict.ContainsKey(i2.roadtype) = True Then

                    cc1 = tagDict(i2.roadtype)
                    cc0 = New clsCheckOutInItem0
                    cc0.name = i2.roadname
                    cc0.chkCheckedFlag = i2.checked
                    For Each ch In cc1.tagList
                        If Trim(UCase(ch.name)) = Trim(UCase(cc0.name)) Then
                            ch.chkCheckedFlag = cc0.chkCheckedFlag
                            Exit For
                        End If
                    Next
                Else
                End If
            Next

        Next
    End Sub
    ''' <summary>
    ''' Groups tagged &lt;OPTION&gt;, &lt;OPTIONS&gt;, &lt;SURFACE&gt; or &lt;DRAINAGE&gt; are
    ''' ignored. Any other group that holds the name makes the road shared.
    ''' </summary>
    Public Function roadIsShared(roadname As String) As Boolean
        roadname = Trim(roadname)
        For Each clObj In Me.tagDict
            Select Case clObj.Value.tagkey
                Case "<OPTION>", "<OPTIONS>", "<SURFACE>"
                Case "<DRAINAGE>"
                Case Else
                    If clObj.Value.nameInList(roadname) Then            '- the key will be <AL or <AL-A or <AXL-A
                        Return True
                    End If
            End Select
        Next
        Return False
    End Function
End Class
