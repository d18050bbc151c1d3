' Carries one model style name as a trimming step tagged modelMan16. makeARDString writes the tag
' and the name, each followed by the separator, and breakString reads the name back from field 1.
' performTrimming does nothing.
Imports System.Windows.Forms
Imports RoadsDrainsCommunicator
Imports DevDept.Eyeshot.Entities
<Serializable> _
Public Class clsModelManSetStyle
    Implements ITrimming
    Public cboModelStyleName As String
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim RetStr As String

        RetStr = fidTrim() & zdat.cSep
        RetStr = RetStr & cboModelStyleName & zdat.cSep
        makeARDString = RetStr
    End Function

    Public Sub breakString(ByRef param As String)
        Dim DummyArray() As String
        DummyArray = Split(param, zdat.cSep, , CompareMethod.Text)
        ' The name is trimmed on read. A record with no separator raises an index error, since no
        ' error handling is set up here.
        cboModelStyleName = Trim(DummyArray(1))
    End Sub

    Public Function active() As String Implements ITrimming.active
        active = "1"
    End Function
    Public Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan16"
    End Function
    Public Function roadName() As String Implements ITrimming.roadName
        roadName = ""
    End Function

    Public Function makeStr1() As String Implements ITrimming.makeStr1
        makeStr1 = makeARDString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim RetStr As String

        ' The display form adds no trailing separator.
        RetStr = "Defaults " & zdat.cSep & cboModelStyleName
        makeStr1Form = RetStr
    End Function

    Public Sub performTrimming(ByVal roadNum As Integer) Implements ITrimming.performTrimming

    End Sub
End Class
