Option Compare Text

Module sub_joinall


    Public typeofjoin As String

    Public Sub joinsomeselect()
        typeofjoin = "SELECTION"
        join_SOME()
    End Sub
    Public Sub joinsomenumbers()
        typeofjoin = "NUMBERS"
        join_SOME()
    End Sub

    ''' <summary>
    ''' typeofjoin is set by the two wrappers above. Any error raised while gathering ends the sub
    ''' without a message.
    ''' </summary>
    Public Sub join_SOME()

        On Error GoTo L0
        If typeofjoin = "SELECTION" Then
            getblockpts()
        Else
            GETnumberC3DPTS()
        End If
        joinarrayofnumbers()

L0:
    End Sub

    Public Sub joinarrayofnumbers()
        Dim arraystring(0) As String
        Dim X As Integer = -1

        For Each i As Long In pointsarray

            newaecpoint = all_pointsarray(i) 'does not occur in joincode by ageslectionset
            Dim Sourcecodeline As String = UCase(newaecpoint.Rawdescription)
            ' Point codes containing .P or .N are rotated before the string check.
            If InStr(1, Sourcecodeline, ".P") <> 0 Or InStr(1, Sourcecodeline, ".N") <> 0 Then
                ROTATEPOINT()
            End If

            joincode = checkifstring(Sourcecodeline)
            ' Each joincode is joined only once per call. The first code fills the empty slot 0.
            If isstring = True And Not member(joincode, arraystring) Then
                X += 1
                ReDim Preserve arraystring(X)
                arraystring(X) = joincode
                Debug.Print(joincode)
                joinbycode()

            End If

        Next
    End Sub

    Public Sub join_numbers()
    End Sub


    ''' <summary>
    ''' Clears USERI1, sends the command, then polls until the command sets USERI1 to a nonzero
    ''' value.
    ''' </summary>
    Public Sub RUNEXTERNAL(ByRef XTERNALCMD As String)
        'is launched by text string as any programme needing to detect this condition can make its own call to get the variable different from the next line to check if the command is complete instead of initiating the programme twice

        sub_registry.App.ActiveDocument.SetVariable("USERI1", 0)

        Dim v = sub_registry.App.ActiveDocument.GetVariable("USERI1")
        Dim nowsecs As Double = sub_registry.App.ActiveDocument.GetVariable("TDUSRTIMER")
        sub_registry.App.ActiveDocument.SendCommand(XTERNALCMD)

        Do While v = 0
            v = sub_registry.App.ActiveDocument.GetVariable("USERI1")
            Dim z As Double = sub_registry.App.ActiveDocument.GetVariable("TDUSRTIMER")

            ' TDUSRTIMER counts in days, so 0.0002 x 86400 = 17.28 seconds.
            If (z - nowsecs) > 0.0002 Then ' set this at 20 seconds '0.0001 = 8.6 seconds   
                MsgBox("Programme " + XTERNALCMD + " failed to set UserI1 to 1. Gave up Waiting.")
                Exit Sub
            End If
        Loop
    End Sub


End Module
