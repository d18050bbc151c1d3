Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports torriRia
Imports Bricscad.EditorInput
Imports CadApp = Bricscad.ApplicationServices.Application

' Part 001's commands (torriRiaCommands) run with typed answers and a dialog driver, after the
' library's own start.
Public Class Part001CommandsTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    Private Shared Function Run(answers As String, driver As Action(Of Form), command As Action(Of torriRiaCommands)) As String
        Dim output As New StringWriter
        Dim oldOutput As TextWriter = Editor.Output
        Editor.InputReader = New StringReader(answers)
        Editor.Output = output
        CadApp.DialogDriver = driver
        Try
            command(New torriRiaCommands())
        Finally
            CadApp.DialogDriver = Nothing
            Editor.Output = oldOutput
        End Try
        Return output.ToString
    End Function

    <Fact>
    Public Sub ModelManager_ListsTheSavedModelsSteps()
        Dim name As String = "Test" & Now.Ticks
        Dim saver As New clsModelSaver
        saver.fileName = zdat.filePaths.datafolder & "ModelManager.txt"
        saver.passInData(name, {"", "modelMan02|0|100|R1|1|CL|"})
        saver.writeOutData()
        Dim said As String = Run(name & vbLf, Nothing, Sub(c) c.modelManager())
        Assert.Contains("0.000|100.000|R1|1|CL|", said)
    End Sub

    <Fact>
    Public Sub Lots_CancelOnTheNewSiteNameAddsNoSite()
        Dim sites As Integer = returnCurrentDrawing().polylots.returnNameList.Count
        Dim asked As Integer
        Run("", Sub(f)
                    If TypeOf f Is frmInputBox Then
                        asked += 1
                        ' a second ask is the loop: break it with a name
                        If asked > 1 Then f.Controls.Find("txtEntered", True)(0).Text = "Test" & Now.Ticks
                        CType(f.Controls.Find(If(asked > 1, "cmdOK", "cmdCancel"), True)(0), Button).PerformClick()
                    ElseIf TypeOf f Is frmPlateManager Then
                        CType(f.Controls.Find("cmdAdd", True)(0), Button).PerformClick()
                        f.Close()
                    Else
                        f.Close()
                    End If
                End Sub, Sub(c) c.lots())
        Assert.Equal(1, asked)
        Assert.Equal(sites, returnCurrentDrawing().polylots.returnNameList.Count)
    End Sub

End Class
