' Holds an active flag and a selection number for the default includes. makeARDString writes a
' header taken from ts(43) and then both values, each followed by the separator. breakString reads
' the values from fields 1 and 2, and performTrimming calls roadBridge.turnOffProfile for the
' given road.
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports RoadsDrainsCommunicator
Imports DevDept.Eyeshot

<Serializable> _
Public Class clsModelManUseDefaultIncludes
    Implements ITrimming

    Public chkActive As String = "1"
    Public optSelection As Integer = 1


    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim RetStr As String
        If useNumber Then
            ' useNumber picks ts(43).a rather than ts(43).t for the header.
            RetStr = ts(43).a & zdat.cSep
        Else
            RetStr = ts(43).t & zdat.cSep
        End If

        RetStr = RetStr & chkActive & zdat.cSep
        RetStr = RetStr & optSelection.ToString & zdat.cSep
        makeARDString = RetStr
    End Function
    Sub breakString(ByRef param As String)
        Dim DummyArray() As String
        DummyArray = Split(param, zdat.cSep, , CompareMethod.Text)
        On Error Resume Next

        chkActive = DummyArray(1)
        If stringIsYes(chkActive) Then
            chkActive = "1"
        End If

        ' CInt rounds, so "2.7" gives 3, and any result below 1, including "0" or non-numeric
        ' text, becomes 1.
        optSelection = CInt(Val(DummyArray(2)))
        If optSelection < 1 Then optSelection = 1

    End Sub
    Function active() As String Implements ITrimming.active
        active = chkActive
    End Function
    Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan01"
    End Function
    Function roadName() As String Implements ITrimming.roadName
        roadName = ""
    End Function

    Public Function makeStr1() As String Implements ITrimming.makeStr1
        ' The tag is joined directly onto the header, with no separator between them.
        makeStr1 = fidTrim() & makeARDString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        makeStr1Form = makeARDString()
    End Function

    Sub performTrimming(ByVal roadNum As Integer) Implements ITrimming.performTrimming
        ' chkActive and optSelection are not consulted here.
        roadBridge.turnOffProfile(roadNum)
    End Sub
End Class
