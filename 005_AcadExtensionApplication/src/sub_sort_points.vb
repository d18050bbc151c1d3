Option Compare Text
Imports Bricscad.Colors
Imports BricscadApp
Imports BricscadDb
Imports BricscadGi
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports Bricscad.Windows
Imports System.Windows
Imports Bricscad.Runtime
Imports System.Security.Cryptography
Imports CSDLicenseService


Module sub_sort_points
    Function GetTickCount() As Integer

    End Function
    ''' <summary>
    ''' Bubble-sorts the array in place by ascending Number and keeps making full passes until a
    ''' pass swaps nothing. For 3,1,2 the first pass gives 1,2,3 and the second pass confirms it. An
    ''' empty array has UBound -1, so nothing is compared.
    ''' </summary>
    Public Sub sortlistofpoints(ByRef tempptlist() As surveypoint)
        Dim i As Integer
        Dim sortmore As Boolean

        sortmore = True
        Dim currentstatus As Integer = 0

        While sortmore
            sortmore = False

            i = 0
            While i <= UBound(tempptlist) - 1

                ' Strict greater-than leaves points with equal numbers in their original order.
                If tempptlist(i).Number > tempptlist(i + 1).Number Then
                    Dim savepoint As surveypoint
                    savepoint = tempptlist(i)
                    tempptlist(i) = tempptlist(i + 1)
                    tempptlist(i + 1) = savepoint
                    sortmore = True
                End If
                i = i + 1
            End While
            currentstatus = currentstatus + 1
        End While
    End Sub

    ''' <summary>
    ''' Sorts by exchanging Number values instead of moving elements. Each slot keeps its point
    ''' object and block reference while the lowest number moves to the first slot. Every exchange
    ''' is written to the drawing and the shared lookup through setpointnumber.
    ''' </summary>
    Public Sub sort_aecpoints(ByRef tempptlist() As surveypoint)
        Dim i As Integer
        Dim sortmore As Boolean
        sortmore = True

        While sortmore
            sortmore = False
            i = 0
            Dim cpno As Integer
            Dim npno As Integer
            While i <= UBound(tempptlist) - 1

                If tempptlist(i).Number > tempptlist(i + 1).Number Then
                    cpno = tempptlist(i).Number
                    npno = tempptlist(i + 1).Number
                    tempptlist(i).Number = npno
                    tempptlist(i + 1).Number = cpno
                    ' Both calls come after the numbers are swapped. With numbers 5 and 3, the
                    ' first call replaces the key 3 entry with point i and the second replaces the
                    ' key 5 entry with point i+1, so afterwards each key maps to its new owner.
                    setpointnumber(tempptlist(i))
                    setpointnumber(tempptlist(i + 1))
                    sortmore = True
                End If
                i = i + 1
            End While

        End While

    End Sub
    ''' <summary>
    ''' Re-keys the point in all_pointsarray under its current Number by removing and adding it. It
    ''' then writes that number into the block attribute tagged POINT_number, and Option Compare
    ''' Text makes the tag comparison ignore case.
    ''' </summary>
    Sub setpointnumber(ByVal incomingpoint As surveypoint)
        Dim attributelist As Object = incomingpoint.blockref.GetAttributes
        all_pointsarray.Remove(incomingpoint.Number)

        all_pointsarray.Add(incomingpoint.Number, incomingpoint)

        Dim i As Long
        For i = 0 To UBound(attributelist)
            Dim checkthistagstring As Object = attributelist(i).TagString


            If checkthistagstring = "POINT_number" Then
                attributelist(i).textstring = incomingpoint.Number
            End If
        Next

    End Sub
    ''' <summary>
    ''' The user picks two points, their numbers are exchanged, and both are written back with
    ''' UPDATEPOINT. A pick whose Number is 0 ends the command before anything changes. On Error
    ''' Resume Next lets any runtime error fall through to the next statement.
    ''' </summary>
    Public Sub switchptnumbers()
        On Error Resume Next
        Dim pnl As Long
        aecpoint = SELECTPT()
        If aecpoint.Number = 0 Then
            Exit Sub
        End If

        Dim spoint As surveypoint
        spoint = SELECTPT()
        If spoint.Number = 0 Then
            Exit Sub
        End If

        Dim storepointno As Integer
        storepointno = aecpoint.Number
        aecpoint.Number = spoint.Number
        spoint.Number = storepointno

        UPDATEPOINT(aecpoint)
        UPDATEPOINT(spoint)

    End Sub
    ''' <summary>
    ''' Uses the same pass-until-no-swap bubble sort on an untyped array, sorting it in place
    ''' through ByRef and also returning it. Under Option Compare Text, string elements compare
    ''' without regard to case.
    ''' </summary>
    Public Function sort_array(ByRef incomingarray) As Object
        Dim i As Integer
        Dim sortmore As Boolean
        sortmore = True

        While sortmore
            sortmore = False
            i = 0
            While i <= UBound(incomingarray) - 1

                If incomingarray(i) > incomingarray(i + 1) Then
                    Dim savepoint As String
                    savepoint = incomingarray(i)
                    incomingarray(i) = incomingarray(i + 1)
                    incomingarray(i + 1) = savepoint
                    sortmore = True
                End If
                i = i + 1

            End While
        End While
        Return incomingarray
    End Function

    ''' <summary>
    ''' Orders elements by Val, so 9 comes before 10, where a text sort would put 10 first. Text
    ''' with no leading digits counts as 0.
    ''' </summary>
    Public Function sort_array_NUMBERS(ByRef incomingarray) As Object
        Dim i As Integer
        Dim sortmore As Boolean
        sortmore = True

        While sortmore
            sortmore = False
            i = 0
            While i <= UBound(incomingarray) - 1

                If Val(incomingarray(i)) > Val(incomingarray(i + 1)) Then
                    Dim savepoint As String
                    savepoint = incomingarray(i)
                    incomingarray(i) = incomingarray(i + 1)
                    incomingarray(i + 1) = savepoint
                    sortmore = True
                End If
                i = i + 1

            End While
        End While
        Return incomingarray
    End Function


    ''' <summary>
    ''' Orders point objects by Val of their NUMBER member, resolved at run time because the array
    ''' is untyped.
    ''' </summary>
    Public Function sort_array_POINTS(ByRef incomingarray) As Object
        Dim i As Integer
        Dim sortmore As Boolean
        sortmore = True

        While sortmore
            sortmore = False
            i = 0
            While i <= UBound(incomingarray) - 1

                If Val(incomingarray(i).NUMBER) > Val(incomingarray(i + 1).NUMBER) Then
                    Dim savepoint As surveypoint
                    savepoint = incomingarray(i)
                    incomingarray(i) = incomingarray(i + 1)
                    incomingarray(i + 1) = savepoint
                    sortmore = True
                End If
                i = i + 1

            End While
        End While
        Return incomingarray
    End Function

End Module
