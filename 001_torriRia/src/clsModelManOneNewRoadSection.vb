' Describes one new road section rule. Within a chainage range of a road, it selects up to two
' codes, each with an include flag, plus show, mirror, infill and active options. breakString and
' makeArdString share an eleven-field order after the tag, while makeStr1Form builds a display
' line in a different order. performTrimming turns the flags into booleans for
' roadBridge.setTrimByCodes and calls it a second time, with left and right codes exchanged, when
' mirroring is on.
Option Compare Text
Option Strict Off
Option Explicit On

Imports RoadsDrainsCommunicator

<Serializable()>
Public Class clsModelManOneNewRoadSection
    Implements ITrimming

    Public cboRoadName As String
    Public startCh As Double
    Public endCh As Double
    Public code1 As String         ' the code to look for first
    Public chkIncCode1 As String   ' include code1 ? 
    Public code2 As String         ' the code to look for second
    Public chkIncCode2 As String   ' include code2 ?
    Public showOption As String    ' show ?
    Public chkMirror As String     ' only do this for code1 at the moment - so if there is a code 2 ther ewill not be a mirrored code 2
    Public chkInfill As String     ' infill ?
    Public chkActive As String

    Public Sub breakString(data As String)

        Dim temp() As String
        temp = Split(data, zdat.cSep)

        ' Because errors are skipped, a short record leaves the remaining fields at their earlier
        ' values instead of failing.
        On Error Resume Next
        cboRoadName = temp(1)
        startCh = Val(temp(2))
        endCh = Val(temp(3))
        code1 = temp(4)
        code2 = temp(5)
        showOption = temp(6)
        chkMirror = temp(7)
        chkInfill = temp(8)
        chkActive = temp(9)
        chkIncCode1 = temp(10)
        chkIncCode2 = temp(11)

        ' Accepted yes values become "1", the only value performTrimming acts on.
        If stringIsYes(chkActive) Then chkActive = "1"

    End Sub
    Public Function makeArdString() As String
        Dim out As String

        ' The field order here must match the indices that breakString reads: tag, road, start,
        ' end, code1, code2, show, mirror, infill, active, include1, include2.
        out = fidTrim() & zdat.cSep
        out = out & cboRoadName & zdat.cSep
        out = out & startCh.ToString & zdat.cSep
        out = out & endCh & zdat.cSep
        out = out & code1 & zdat.cSep
        out = out & code2 & zdat.cSep
        out = out & showOption & zdat.cSep

        out = out & chkMirror & zdat.cSep
        out = out & chkInfill & zdat.cSep
        out = out & chkActive & zdat.cSep
        out = out & chkIncCode1 & zdat.cSep
        out = out & chkIncCode2 & zdat.cSep

        Return out
    End Function

    Public Function active() As String Implements ITrimming.active
        active = chkActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan10"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        roadName = cboRoadName
    End Function

    Public Function makeStr1() As String Implements ITrimming.makeStr1
        makeStr1 = makeArdString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim out As String
        ' This display line puts each include flag after its code, converts the road name in
        ' output mode, and leaves out chkMirror.
        out = " Sect " & zdat.cSep
        out = out & myalign.guidstuffCH(cboRoadName, GUIDSTuff.output) & zdat.cSep
        out = out & startCh.ToString & zdat.cSep
        out = out & endCh.ToString & zdat.cSep
        out = out & code1 & zdat.cSep
        out = out & chkIncCode1 & zdat.cSep
        out = out & code2 & zdat.cSep
        out = out & chkIncCode2 & zdat.cSep
        out = out & showOption & zdat.cSep

        out = out & chkInfill & zdat.cSep
        out = out & chkActive & zdat.cSep
        makeStr1Form = out
    End Function

    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming
        Dim c11 As Boolean, c21 As Boolean, hide As Boolean, infill As Boolean

        If chkActive <> "1" Then Exit Sub
        ' swapDouble is used so that the lower chainage is passed first to both calls below.
        If startCh > endCh Then swapDouble(Me.startCh, endCh)

        If chkIncCode1 = "1" Then c11 = True Else c11 = False
        If chkIncCode2 = "1" Then c21 = True Else c21 = False
        ' Option Compare Text makes this match Hide in any letter case, and any other value,
        ' including an empty one, means not hidden.
        If showOption = "Hide" Then
            hide = True
        Else
            hide = False
        End If


        If chkInfill = "1" Then
            infill = True
        Else
            infill = False
        End If

        Call roadBridge.setTrimByCodes(roadNum, startCh, endCh, code1, c11, code2, c21, hide, infill)
        If chkMirror = "1" Then
            Dim mcode1, mcode2 As String
            mcode1 = code1 : mcode2 = code2
            ' Only a leading L or R is exchanged, in either case, and any other code or an empty
            ' one stays as it is.
            Select Case UCase$(Mid$(mcode1, 1, 1))
                Case "L"
                    Mid$(mcode1, 1, 1) = "R"
                Case "R"
                    Mid$(mcode1, 1, 1) = "L"
                Case Else
                    ' neither left nor right .... do not mirror
            End Select
            Select Case UCase$(Mid$(mcode2, 1, 1))
                Case "L"
                    Mid$(mcode2, 1, 1) = "R"
                Case "R"
                    Mid$(mcode2, 1, 1) = "L"
                Case Else
                End Select
            ' Codes and their include flags swap together, so each mirrored code keeps its own
            ' flag. For example, code1 LEP included and code2 LK not included give a second call
            ' with RK not included first and REP included second.
            Call swapString(mcode1, mcode2)
            Call swapBoolean(c11, c21)
            Call roadBridge.setTrimByCodes(roadNum, startCh, endCh, mcode1, c11, mcode2, c21, hide, infill)

        End If
    End Sub

End Class
