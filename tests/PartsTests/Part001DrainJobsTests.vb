Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports torriRia
Imports Bricscad.EditorInput
Imports CadApp = Bricscad.ApplicationServices.Application

' The drainage, sight distance, section checking and surface jobs of issue 21, each run through its
' command as the host runs it: typed answers for the prompts and the dialogs (CadHost.Dialogs.Drive,
' as the host runner drives them), or a driver acting on the dialog.
Public Class Part001DrainJobsTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    Private Shared Sub Run(command As Action, answers As String, Optional driver As Action(Of Form) = Nothing)
        Editor.InputReader = New StringReader(answers.Replace("|", vbLf) & vbLf)
        CadApp.DialogDriver = If(driver, AddressOf CadHost.Dialogs.Drive)
        Try
            command()
        Finally
            CadApp.DialogDriver = Nothing
        End Try
    End Sub

    Private Shared Function Unique(prefix As String) As String
        Return prefix & Now.Ticks
    End Function

    <Fact>
    Public Sub PitShape_AddsAShapeWithItsSizes()
        Dim name As String = Unique("Pit")
        Run(Sub() Call New torriRiaCommands().pitShape(), "cmdAdd|txtEntered=" & name & "|cmdOK|txtdBottomLength=0.6|cmdOK")
        Assert.Equal("0.6", returnCurrentDrawing().globals.findPitShape(name).txtdBottomLength.text)
    End Sub

    <Fact>
    Public Sub SightDistances_SelectsAHeldTableByName()
        Dim first As String = Unique("SightA")
        Run(Sub() Call New torriRiaCommands().sightDistances(),
            "cmdAdd|txtEntered=" & first & "|cmdOK|cmdAdd|txtEntered=" & Unique("SightB") & "|cmdOK|cboCurrentItem=" & first & "|txtsDescription=Urban|cmdOK")
        Assert.Equal("Urban", returnCurrentDrawing().globals.findSighDistance(first).txtsDescription.text)
    End Sub

    <Fact>
    Public Sub RoadSight_SavesTheRoadsTwoWaySetting()
        Run(Sub() Call New torriRiaCommands().roadSight(), "R1|chkTwoWay=1|cmdOK")
        Assert.Equal("1", returnCurrentDrawing().findRoadByName("R1").testfrmRoadSightDist7.chkTwoWay.text)
    End Sub

    <Fact>
    Public Sub CheckSections_OpensOneWindowForTheRoad()
        Dim shown As String = Nothing
        Run(Sub() Call New torriRiaCommands().checkSections(), "R1",
            Sub(f)
                shown = f.Controls.Find("lblRoad", True)(0).Text
                f.Close()
            End Sub)
        Assert.Equal("R1", shown)
        Assert.Empty(clsCheckSections.checkSectionList)
    End Sub

    <Fact>
    Public Sub PitToRoad_SavesTheSearchDistances()
        Run(Sub() Call New torriRiaCommands().pitToRoad(), "txtOther=60|cmdOK")
        Assert.Contains("|60|", File.ReadAllText(returnCurrentDrawing().pitRoadOffsets.saveFileName()))
    End Sub

    <Fact>
    Public Sub XmlSurfaces_ReadsTheTickedSurface()
        Dim name As String = Unique("XmlGround")
        Dim file As String = Path.Combine(Path.GetTempPath(), name & ".xml")
        IO.File.WriteAllText(file, "<LandXML><Units><Metric linearUnit=""meter""/></Units><Surfaces><Surface name=""" & name & """><Definition>" &
            "<Pnts><P id=""1"">0 0 10</P><P id=""2"">0 100 11</P><P id=""3"">100 100 12</P><P id=""4"">100 0 11</P></Pnts>" &
            "<Faces><F>1 2 3</F><F>1 3 4</F></Faces></Definition></Surface></Surfaces></LandXML>")
        Run(Sub() Call New torriRiaCommands().xmlSurfaces(), file & "|cmdAllOn|cmdOK")
        Dim number As Integer = zdat.mysurface.findSurface(name)
        ' A LandXML point is northing, easting, level: the surface rises 1 per 100 both ways.
        Assert.Equal(10.75, zdat.mysurface.getHeight(number, 50, 25), 6)
    End Sub

    <Fact>
    Public Sub DuplicateSurfaces_ListsEachHeldNameOnce()
        Dim name As String = Unique("DupGround")
        zdat.mysurface.setUpNewName(name)
        Dim listed As New List(Of String)
        Dim driver As Action(Of Form) = Sub(f)
                                            listed.AddRange(CType(f.Controls.Find("lstDuplicateNames", True)(0), ListBox).Items.Cast(Of String)())
                                            f.Close()
                                        End Sub
        Run(Sub() Call New torriRiaCommands().duplicateSurfaces(), name & ",NoSuchSurface", driver)
        Run(Sub() Call New torriRiaCommands().duplicateSurfaces(), name, driver)
        Assert.Equal({name}, listed)
    End Sub

End Class
