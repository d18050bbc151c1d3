' Writes and reads five alignment and five profile setting slots, each with an identifier, offset,
' depth and in-use flag, as one separator-delimited record, and formats them for labels and
' reports. makeARDString writes a header field and then the ten slots in a fixed order.
' breakString reads that layout back by position, so the two must change together. Only indices 1
' to 5 are used.
Option Compare Text
Imports System.Math
Public Class clsCOmplexBatLogical
    Public align() As modStructFromRoads.settingsTYPE
    Public profile() As modStructFromRoads.settingsTYPE

    ''' <summary>
    ''' Sizes both arrays to 0..5 so slots 1 to 5 exist before any method indexes them.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim align(5)
        ReDim profile(5)

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' The header comes from ts(5): member a when useNumber is True, otherwise member t. Every
    ''' field, the last included, is followed by zdat.cSep.
    ''' </summary>
    Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim i As Integer

        If useNumber = True Then
            makeARDString = ts(5).a & zdat.cSep
        Else
            makeARDString = ts(5).t & zdat.cSep
        End If
        For i = 1 To 5
            With align(i)
                makeARDString = makeARDString & .identifier & zdat.cSep
                makeARDString = makeARDString & Trim(myUtility.fPbFormat(.defaultOffset, 10, 3)) & zdat.cSep
                makeARDString = makeARDString & Trim(myUtility.fPbFormat(.defaultDepth, 10, 3)) & zdat.cSep
                makeARDString = makeARDString & .inuse & zdat.cSep
            End With
        Next i

        For i = 1 To 5
            With profile(i)
                makeARDString = makeARDString & .identifier & zdat.cSep
                makeARDString = makeARDString & Trim(myUtility.fPbFormat(.defaultOffset, 10, 3)) & zdat.cSep
                makeARDString = makeARDString & Trim(myUtility.fPbFormat(.defaultDepth, 10, 3)) & zdat.cSep
                makeARDString = makeARDString & .inuse & zdat.cSep
            End With
        Next

    End Function
    Sub breakString(ByRef param As String)
        Dim s() As String = Split(param, zdat.cSep)
        Dim i, j As Integer
        j = 0
        ' Field 0 is the header, so alignment slot j starts at field 4j-3. For example, i = 5
        ' gives j = 2 reading fields 5 to 8. Fewer than 41 fields raises an index error.
        For i = 1 To 19 Step 4
            j = j + 1
            With align(j)
                .identifier = Trim(s(i))
                .defaultOffset = Val(s(i + 1))
                .defaultDepth = Trim(s(i + 2))
                .inuse = Trim(s(i + 3))
            End With
        Next
        j = 0
        ' Profiles follow the twenty alignment fields, so profile 1 reads fields 21 to 24.
        For i = 21 To 39 Step 4
            j = j + 1
            With profile(j)
                .identifier = Trim(s(i))
                .defaultOffset = Val(s(i + 1))
                .defaultDepth = Trim(s(i + 2))
                .inuse = Trim(s(i + 3))
            End With
        Next

    End Sub
    Function returnAlignment(ByRef pos As Integer) As String
        ' Option Compare Text makes this case-insensitive. For example, slot 3 in use with
        ' identifier CL gives "(A 3) CL".
        If align(pos).inuse = "Y" Then
            returnAlignment = "(A " & Trim(Str(pos)) & ") " & align(pos).identifier
        Else
            returnAlignment = ""
        End If

    End Function
    Function returnProfile(ByRef pos As Integer) As String
        If profile(pos).inuse = "Y" Then
            returnProfile = "(P " & Trim(Str(pos)) & ") " & profile(pos).identifier
        Else
            returnProfile = ""
        End If

    End Function
    Sub printIt(ByRef fnum As List(Of String))
        Dim i As Integer

        Dim a As String

        printLine1(fnum, " ")
        a = GETTEXT(6794, "ITEM Logical Settings")
        printLine1(fnum, a)

        ' UBound is 5, so slot 0 is skipped. Profile lines add depth.
        For i = 1 To UBound(align)
            printLine1(fnum, "Alignment " & Trim(Str(i)) & myUtility.fPbFormat(align(i).defaultOffset, 10, 3) & " Inuse " & align(i).inuse)
        Next
        For i = 1 To UBound(profile)
            printLine1(fnum, "Profile   " & Trim(Str(i)) & myUtility.fPbFormat(profile(i).defaultOffset, 10, 3) & myUtility.fPbFormat(profile(i).defaultDepth, 10, 3) & " Inuse " & profile(i).inuse)
        Next

    End Sub

End Class
