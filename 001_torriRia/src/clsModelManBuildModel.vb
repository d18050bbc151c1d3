' Wraps one model name as a trimming step. breakString reads the name from a separator-delimited
' record, and makeStr1 and makeStr1Form write it back in the same tag-then-name shape.
' performTrimming passes the name to roadBridge.useBuildModel and ignores the road number.
Imports System.Windows.Forms
Imports RoadsDrainsCommunicator
Public Class clsModelManBuildModel
    Implements ITrimming

    Public modelName As String

    ''' <summary>
    ''' Field 0 holds the tag that makeStr1 writes, and field 1 becomes modelName; a record without
    ''' a separator raises an index error here.
    ''' </summary>
    Public Sub breakString(param As String)
        Dim DummyArray() As String
        DummyArray = Split(param, zdat.cSep, , CompareMethod.Text)

        Me.modelName = DummyArray(1)
    End Sub
    Function active() As String Implements ITrimming.active
        active = "1"
    End Function
    Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelManBM"
    End Function

    Function makeStr1() As String Implements ITrimming.makeStr1
        makeStr1 = fidTrim() & zdat.cSep &
                   modelName

    End Function
    Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        makeStr1Form = fidTrim() & zdat.cSep &
                      modelName
    End Function

    Sub performTrimming(ByVal roadNum As Integer) Implements ITrimming.performTrimming
        roadBridge.useBuildModel(modelName)
    End Sub

    Function roadName() As String Implements ITrimming.roadName
        roadName = "<*IncludeInModel>"
    End Function

End Class
