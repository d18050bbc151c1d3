Imports System.IO
Imports Xunit
Imports AcadExtensionApplication
Imports Geom = torriRia.BELVETECGeom

Public Class Part005LogicTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    Private Shared Function TempFile(extension As String, ParamArray lines() As String) As String
        Dim name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
        File.WriteAllLines(name, lines)
        Return name
    End Function

    ' Str_transform_coordinates: the form hands the paired lists to performtransformation, whose
    ' least-squares step runs on Matrix_Library (Transpose, Multiply, Inv, Multiply_single).
    <Fact>
    Public Sub Transformation_SolvesRotationScaleAndShift()
        Dim theta As Double = 30 * Math.PI / 180, s As Double = 1.002
        Dim control As New List(Of structure_control_point)
        Dim observed As New List(Of structure_transformed_point)
        Dim grid(,) As Double = {{1000, 2000, 50}, {1100, 2000, 51}, {1100, 2150, 52}, {1000, 2120, 53}}
        For i As Integer = 0 To 3
            control.Add(New structure_control_point(i + 1, grid(i, 0), grid(i, 1), grid(i, 2), "CP", 1))
            ' The observed point is the control point turned back by theta, shrunk by s, moved and 0.5 lower.
            Dim e As Double = grid(i, 0) - 1000, n As Double = grid(i, 1) - 2000
            Dim oe As Double = (Math.Cos(theta) * e + Math.Sin(theta) * n) / s + 300
            Dim on_ As Double = (-Math.Sin(theta) * e + Math.Cos(theta) * n) / s + 700
            observed.Add(New structure_transformed_point(Nothing, i + 1, oe, on_, grid(i, 2) - 0.5, "CP"))
        Next
        transformation_results.control_point_data = control
        transformation_results.observed_point_data = observed
        PerformClosingResults()
        With transformation_results.parameter_info
            Assert.Equal(theta, Math.IEEERemainder(.rotation, 2 * Math.PI), 7)
            Assert.Equal(s, .scalefactor, 7)
            Assert.Equal(0.5, .deltaz, 9)
        End With
        For i As Integer = 0 To 3
            Assert.Equal(grid(i, 0), transformation_results.observed_point_data(i).comp_easting, 4)
            Assert.Equal(grid(i, 1), transformation_results.observed_point_data(i).comp_northing, 4)
        Next
    End Sub

    ' A control point marked neither All nor Hz, and an observed point with no control point, stay out of the fit.
    <Fact>
    Public Sub Transformation_LeavesOutAnExcludedControlPoint()
        Dim control As New List(Of structure_control_point)
        Dim observed As New List(Of structure_transformed_point)
        Dim grid(,) As Double = {{1000, 2000}, {1100, 2000}, {1100, 2150}, {1000, 2120}, {1050, 2050}}
        For i As Integer = 0 To 4
            If i < 4 Then control.Add(New structure_control_point(i + 1, grid(i, 0), grid(i, 1), 50, "CP", 1))
            ' The observed points lie 300 west and 700 north of the control points; the third is 5 further east.
            observed.Add(New structure_transformed_point(Nothing, i + 1, grid(i, 0) - 300 + If(i = 2, 5, 0), grid(i, 1) + 700, 50, "CP"))
        Next
        Dim excluded As structure_control_point = control(2)
        excluded.use_for_transformation = "No"
        control(2) = excluded
        transformation_results.control_point_data = control
        transformation_results.observed_point_data = observed
        PerformClosingResults()
        For i As Integer = 0 To 4
            Assert.Equal(grid(i, 0) + If(i = 2, 5, 0), transformation_results.observed_point_data(i).comp_easting, 4)
            Assert.Equal(grid(i, 1), transformation_results.observed_point_data(i).comp_northing, 4)
        Next
    End Sub

    ''' <summary>Runs performtransformation, closing its results dialog as soon as it shows.</summary>
    Private Shared Sub PerformClosingResults()
        Dim closer As EventHandler = Sub(o, a)
                                         For Each f As Form In Application.OpenForms.OfType(Of Form_display_transformation).ToList()
                                             f.Close()
                                         Next
                                     End Sub
        AddHandler Application.Idle, closer
        Try
            performtransformation()
        Finally
            RemoveHandler Application.Idle, closer
        End Try
    End Sub

    ' A control file with a bad line reads as Nothing and leaves the next file readable.
    <Fact>
    Public Sub Transformation_ControlFileAfterABadOneIsRead()
        Assert.Null(get_points_from_file(TempFile(".csv", "12345678901234567890,3000,8000,60.1,CP"), "PENZD"))
        Assert.Equal(2, get_points_from_file(TempFile(".csv", "1,3000,8000,60.1,CP", "3,3020,8001,60.2,CP"), "PENZD").Count)
    End Sub

    ' An observed file with a bad line reads as Nothing and leaves the next file readable.
    <Fact>
    Public Sub Transformation_ObservedFileAfterABadOneIsRead()
        Assert.Null(get_observed_points_from_file(TempFile(".csv", "12345678901234567890,1000,2000,50,CP"), "PENZD"))
        Assert.Equal(2, get_observed_points_from_file(TempFile(".csv", "1,1000,2000,50,CP", "3,1020,2001,50.1,CP"), "PENZD").Count)
    End Sub

    Private Shared Function ConvertGsi(codeAfter As Boolean, ParamArray gsi() As String) As String()
        Dim output As String = Path.ChangeExtension(TempFile(".gsi"), ".rw5")
        codedafter = codeAfter
        convertleica_1(TempFile(".gsi", gsi), output)
        Return File.ReadAllLines(output).Skip(2).ToArray()
    End Function

    ' STRC, GSI code after: the station, its heights and a shot, whose code block follows it.
    <Fact>
    Public Sub Leica_ConvertsStationShotAndFollowingCode()
        Dim rw5 = ConvertGsi(True,
            "110001+0000STN1 84..10+01000000 85..10+02000000 86..10+00100000 88..10+00001500",
            "110002+00000101 21.324+09030150 22.324+09000000 31..00+00012345 87..10+00001600",
            "410003+0000TREE 42....+00000OAK")
        Assert.Equal({"SP,PNSTN1,N 2000.0000,E 1000.0000,EL 100.0000,--", "BK,OPSTN1,BP,BS0.0000,BC0.0000", "LS,HI 1.500",
                      "LS,HR 1.600", "SS,OPSTN1,FP101,AR90.30150,ZE90.00000,SD12.3450,--TREE OAK"}, rw5)
    End Sub

    ' GSI code before: the code block belongs to the next shot; gon angles become DMS.
    <Fact>
    Public Sub Leica_CodeBeforeGoesToNextShotAndGonIsConverted()
        Dim rw5 = ConvertGsi(False,
            "410001+0000KERB",
            "110002+00000007 21.322+05000000 22.322+10000000 32..00+00020000")
        Assert.Equal({"SS,OP,FP7,AR45.00000,ZE90.00000,HD20.0000,--KERB"}, rw5)
    End Sub

    ' str_import_survey_xml: ImportXML reads the file with read_survey_xml before listing it.
    <Fact>
    Public Sub SurveyXml_ReadsPointsSetupsAndObservations()
        Dim xml As String = TempFile(".xml",
            "<LandXML xmlns=""http://www.landxml.org/schema/LandXML-1.2""><CgPoints>",
            "<CgPoint name=""1"" code=""CP"">5000.000 1000.000 50.000</CgPoint>",
            "<CgPoint name=""2"" code=""BS"">5010 1000 51</CgPoint>",
            "<CgPoint name=""3"" code=""TREE"">5000 1010</CgPoint></CgPoints><Survey>",
            "<InstrumentSetup id=""IS1"" stationName=""STN1"" instrumentHeight=""1.55""><InstrumentPoint pntRef=""1""/></InstrumentSetup>",
            "<ObservationGroup id=""OG1"" setupID=""IS1""><Backsight targetHeight=""1.6"" circle=""12.5""><BacksightPoint pntRef=""2""/></Backsight>",
            "<RawObservation purpose=""normal"" targetHeight=""1.7"" horizAngle=""90"" zenithAngle=""89.5"" slopeDistance=""10.001""><TargetPoint pntRef=""3""/></RawObservation>",
            "</ObservationGroup></Survey></LandXML>")
        Dim points As New Dictionary(Of Long, basic_point)
        Dim setups As New Dictionary(Of String, survey_setup_info)
        Dim groups As New Dictionary(Of String, observation_group)
        read_survey_xml(xml, points, setups, groups)

        Assert.Equal(3, points.Count)
        Assert.Equal(1000.0, points(1).Easting)
        Assert.Equal(5000.0, points(1).Northing)
        Assert.Equal(50.0, points(1).Elevation)
        Assert.Equal(-999.0, points(3).Elevation)
        Assert.Equal("TREE", points(3).code)
        Assert.Equal("1", setups("IS1").point_ref)
        Assert.Equal(1.55, setups("IS1").instrumentht)
        Dim group As observation_group = groups("OG1")
        Assert.Equal("STN1", group.instrument_setup_name)
        Assert.Equal("2", group.backsight_name)
        Assert.Equal(12.5, group.backsight_circle)
        Dim obs As survey_observation = CType(group.array_of_obs(0), survey_observation)
        Assert.Equal("3", obs.targetPoint_pntref)
        Assert.Equal(10.001, obs.slopeDistance)
        Assert.Equal(89.5, obs.zenithAngle)
        Assert.Equal("1.7", obs.target_ht)
    End Sub

    ' XDTM: exporttofile hands the points and the polylines' breaklines to CSDApi.Utilities.CreateCSDSurface;
    ' levels come back through get_surface_elevation_of_point (Surfaces.returnElevation).
    <Fact>
    Public Sub Surface_FromPointsAndBreaklines_GivesLevelsOfItsTriangles()
        Dim points As New List(Of Geom.point) From {New Geom.point(0, 0, 10), New Geom.point(100, 0, 20),
                                                   New Geom.point(100, 100, 10), New Geom.point(0, 100, 40)}
        SURFACENAME = "STR-TEST"
        Try
            ' The breakline decides which diagonal splits the square, so which plane holds (70,20).
            For Each diagonal In {({0, 2}, 15.0), ({1, 3}, 23.0)}
                Dim lines As New List(Of Geom.breakline) From {New Geom.breakline(diagonal.Item1(0), diagonal.Item1(1))}
                CSDApi.Utilities.CreateCSDSurface("", SURFACENAME, points, True, False, False, "standard", New List(Of Geom.segment), lines, Nothing)
                Assert.Equal(diagonal.Item2, get_surface_elevation_of_point(70, 20), 6)
            Next
            Assert.Equal(0.0, get_surface_elevation_of_point(500, 500))
        Finally
            SURFACENAME = ""
        End Try
    End Sub

    ' getsurfacename lists the design library's surfaces (Lists.returnSurfaceList): one just built is listed.
    <Fact>
    Public Sub Surface_JustBuiltIsListed()
        Dim points As New List(Of Geom.point) From {New Geom.point(0, 0, 10), New Geom.point(100, 0, 20), New Geom.point(0, 100, 30)}
        CSDApi.Utilities.CreateCSDSurface("", "STR-LISTED", points, True, False, False, "standard", Nothing, Nothing, Nothing)
        Dim names As New List(Of String)
        CSDApi.Lists.returnSurfaceList(names, False)
        Assert.Contains("STR-LISTED", names)
    End Sub

    ' editDTM hands the surface in users4 to the design library's arduv7createDTMStringer, which builds it from the
    ' points in the drawing's dtm\surface\ folder (users5 NOBUILD would leave it unbuilt).
    <Fact>
    Public Sub Surface_StringerSurfaceMadeByTheDesignLibrary()
        Dim doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim folder As String = torriRia.pbFixed(torriRia.zdat.filePaths.datafolder) & "dtm\STR-STRINGER\"
        IO.Directory.CreateDirectory(folder)
        File.WriteAllLines(folder & "dtmdata_pts.csv", {"0,0,10", "100,0,20", "0,100,30"})
        doc.SetVariable("users4", "STR-STRINGER")
        doc.SetVariable("users5", "")
        Call New torriRia.torriRiaCommands().createDTMStringer()
        Assert.Equal(17.5, CSDApi.Surfaces.returnElevation("STR-STRINGER", 25, 25), 6)
    End Sub

End Class
