' Provides shared helpers for a BricsCAD drainage and road add-in: a point type that sorts by x
' and round-trips through pipe-delimited text, classes that convert stored values to and from
' dialog text by unit system, and a per-drawing data holder. fixupdrawingdata must run before the
' module-level drawingData is used, because it creates and initialises that object only once.
' Polyline input flows from readpolyalign, which prompts for an entity, into readPolyLine, which
' reads the vertices inside a transaction and builds a clsMyAlignment from them. Option Compare
' Text makes every "=" and Select Case string test here case-insensitive, so "MM" matches "mm".
Option Compare Text

Imports System.Text
Imports Bricscad.ApplicationServices
Imports BricscadDb

Public Module ytestRoutineMod1

    ''' <summary>
    ''' The "#" digits before the point mean zero integer digits print nothing, so 0.5 formats as
    ''' ".5000" while the four "0" decimals are always shown.
    ''' </summary>
    Public Const ptFormatString = "############.0000"

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Holds an x, y pair that sorts by x alone and converts to and from a "x|y|" string.
    ''' </summary>
    Public Class clsXYPointPipes
        Implements IComparable


        Public x As Double
        Public y As Double

        Public Sub New()

        End Sub

        Public Sub New(xx As Double, yy As Double)
            x = xx
            y = yy

        End Sub

        ''' <summary>
        ''' Orders by x only and ignores y; equal x gives 0. A Nothing argument sorts after this
        ''' point.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            If obj Is Nothing Then
                Return -1
            End If

            ' CType throws InvalidCastException when obj is not a clsXYPointPipes, so lists being
            ' sorted must hold only this type.
            Dim compareme As clsXYPointPipes = CType(obj, clsXYPointPipes)

            If x < compareme.x Then
                Return -1
            ElseIf x = compareme.x Then
                Return 0
            Else
                Return 1
            End If
        End Function

        ''' <summary>
        ''' "G17" keeps enough digits for breakString to recover the same doubles, and the trailing
        ''' "|" makes Split return three parts; for example x=1.5, y=2 gives "1.5|2|".
        ''' </summary>
        Public Function makestring() As String
            Dim sbuilder As New StringBuilder
            sbuilder.Append(x.ToString("G17"))
            sbuilder.Append("|")
            sbuilder.Append(y.ToString("G17"))
            sbuilder.Append("|")

            Return sbuilder.ToString

        End Function

        ''' <summary>
        ''' Reads only the first two fields, so input with fewer than two "|"-separated parts throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public Sub breakString(data As String)
            Dim secondies() As String
            secondies = Split(data, "|", , CompareMethod.Text)
            x = myUVal(secondies(0))
            y = myUVal(secondies(1))

        End Sub
    End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Public Enum Units
        metric = 1
        imperial = 2
    End Enum
    ''' <summary>
    ''' Converts between a stored value and the text shown in a control, scaling by units and
    ''' unitdisplay; display and readdisplay are inverses apart from rounding.
    ''' </summary>
    Public Class clsHandleUnits
        Public units As Units
        Public unitdisplay As unitDisplay
        ''' <summary>
        ''' format1 forces at least one integer digit and three decimals, while format2 has only "#"
        ''' placeholders, so it rounds to a whole number and a zero value formats as an empty
        ''' string.
        ''' </summary>
        Private Const format1 As String = "################0.000"
        Private Const format2 As String = "################"
        Public Function display(value As Double) As String
            ' Percent is checked before units, so 0.125 shows as "12.500" for either unit system.
            If unitdisplay = unitDisplay.percent Then
                Dim text As String
                text = Trim(Format(value * 100, format1))
                Return text
            End If
            ' An alpha display, or a units value outside metric and imperial, matches no inner
            ' case and falls through to value.ToString.
            Select Case units
                Case Units.metric
                    Select Case unitdisplay
                        Case unitDisplay.noChange1
                            Dim dtext As String
                            dtext = Trim(Format(value, format1))
                            Return dtext
                        Case unitDisplay.adjustment2
                            Dim dtext As String
                            ' Metric adjustment scales by 1000 and drops decimals, so 0.0254 shows
                            ' as "25".
                            dtext = Trim(Format(value * 1000, format2))
                            Return dtext
                    End Select

                Case Units.imperial
                    Select Case unitdisplay
                        Case unitDisplay.noChange1
                            Dim dtext As String
                            dtext = Trim(Format(value, format1))
                            Return dtext
                        Case unitDisplay.adjustment2
                            Dim dtext As String
                            ' Imperial adjustment scales by 12 with no decimals, so 1.5 shows as
                            ' "18".
                            dtext = Trim(Format(value * 12, format2))
                            Return dtext

                    End Select
            End Select
            Return value.ToString
        End Function

        ''' <summary>
        ''' Parses the control text with myUVal and undoes the scaling applied by display.
        ''' </summary>
        Public Function readdisplay(textstring As String) As Double
            If unitdisplay = unitDisplay.percent Then
                Dim dtext1 As Double
                dtext1 = myUVal(textstring)
                ' "12.5" returns 0.125, reversing the ×100 in display.
                Return dtext1 / 100
            End If

            If unitdisplay = unitDisplay.alpha Then
                Dim dtext2 As Double
                dtext2 = myUVal(textstring)
                Return dtext2
            End If
            Select Case units
                Case Units.metric
                    Select Case unitdisplay


                        Case unitDisplay.noChange1

                            Return myUVal(textstring)

                        Case unitDisplay.adjustment2
                            Dim dtext As Double
                            dtext = myUVal(textstring)
                            ' "25" returns 0.025, so a value shown through format2 comes back only
                            ' to whole-number precision.
                            Return dtext / 1000
                    End Select

                Case Units.imperial
                    Select Case unitdisplay
                        Case unitDisplay.noChange1
                            Return myUVal(textstring)

                        Case unitDisplay.adjustment2
                            Dim dtext As Double
                            dtext = myUVal(textstring)
                            ' "18" returns 1.5, the inverse of the ×12 in display.
                            Return dtext / 12

                    End Select

            End Select

            ' Reached for unit combinations that none of the cases above handle, which return the
            ' parsed text unscaled.
            Return myUVal(textstring)
        End Function
        Public Sub New(dunits As Units, display As unitDisplay)
            units = dunits
            unitdisplay = display
        End Sub
    End Class
    Public Enum unitDisplay
        noChange1 = 1
        adjustment2 = 2
        percent = 3
        alpha = 4
    End Enum

    ''' <summary>
    ''' Maps control names to their unit handlers; names are upper-cased on both add and lookup, so
    ''' case does not matter.
    ''' </summary>
    Public Class clsCacheUnits
        Public lookup As New Dictionary(Of String, clsHandleUnits)

        Public Sub add(controlName As String, units As clsHandleUnits)
            controlName = UCase(controlName)
            ' The first handler registered for a name is kept and later adds for that name are
            ' ignored.
            If Not lookup.ContainsKey(controlName) Then
                lookup.Add(controlName, units)
            End If
        End Sub

        Public Function useLookUp(controlname As String) As clsHandleUnits
            ' Throws KeyNotFoundException for a control that was never added.
            Return lookup(UCase(controlname))

        End Function
    End Class
    Public Class clsUnitsConvert
        Public currentunits As String

        ''' <summary>
        ''' Blank or whitespace-only text returns defaultV without parsing.
        ''' </summary>
        Public Function numericValue(value As String, defaultV As Double) As Double
            'the "currentunits" specifies what is stored in the database .
            'After running the dialog you have to convert to metric by(Potentially)multiplying. So... if the
            'Value in the screen is in m then you just do myUval(value) That is it does not need to be multiplied.
            'If it is in mm then you have to do myUval(value)/1000

            If Trim(value) = "" Then
                Return defaultV
            Else
                ' Every "<" is removed before parsing, so "<25" is read as 25.
                value = Replace(value, "<", "")
                Select Case currentunits
                    Case "asis"
                        Return myUVal(value) 'metric lengths are m , areas are squaremetres, volumes cubic metres, flows are m3/s, velocities m/s etc
                    Case "mm"
                        Return myUVal(value) / 1000
                    Case "m"
                        Return myUVal(value)
                    Case "in"
                        ' "6" with currentunits "in" gives 0.5, while "ft" and "m" are returned
                        ' unscaled.
                        Return myUVal(value) / 12
                    Case "ft"
                        Return myUVal(value)
                    Case "%"
                        Return myUVal(value) / 100
                    Case Else
                        Return myUVal(value) 'assume default of meters 
                End Select
            End If
        End Function

    End Class

    ''' <summary>
    ''' Builds the shared drawingData the first time and does nothing on later calls; initialise
    ''' runs before the two constants are filled from zdat.myDefaults.defaultDub.
    ''' </summary>
    Public Sub fixupdrawingdata()
        If drawingData Is Nothing Then
            drawingData = New clsDrawingData
            drawingData.initialise()
            drawingData.manningConst = zdat.myDefaults.defaultDub(1, 1.49)
            drawingData.flowToLitres = zdat.myDefaults.defaultDub(1000, 1)
        End If
    End Sub

    Public overRulingPoly As Boolean
    ''' <summary>
    ''' Keeps only the filebit output of breakFileName and discards the name and extension parts.
    ''' </summary>
    Public Function breakFileNameQQQ(fullPath As String) As String
        Dim fname As String
        Dim filebit As String
        Dim ext As String
        breakFileName(fullPath, fname, filebit, ext)
        Return filebit
    End Function

    ''' <summary>
    ''' Turns every "|" into "_" so the text cannot add fields to a pipe-delimited string such as
    ''' the one makestring builds.
    ''' </summary>
    Public Function noPipe(testString As String) As String
        Return Replace(testString, "|", "_")
    End Function
    Public Function readpolyalign(promptstring As String, ByRef layer As String, ByRef alignment As clsMyAlignment, ByRef handle As String, ByRef pickedPoint As Teigha.Geometry.Point3d, maximumBulge As Double, exitIfMaxBulgeExceeded As Boolean, ByRef cancelPressed As Boolean) As Boolean
        'returns an alignment with kerb radii ignored
        Dim editor = Application.DocumentManager.MdiActiveDocument.Editor
        Dim promptoptions As New Bricscad.EditorInput.PromptEntityOptions(vbCrLf & promptstring)
        Dim psresult As Bricscad.EditorInput.PromptEntityResult
        Dim curprompt As String = promptstring
        curprompt = vbLf & curprompt
        ' The leading line feed starts the prompt on a new command-line line.
        Dim promptopts1 As New Bricscad.EditorInput.PromptEntityOptions(curprompt)
        curprompt = "Please select a polyline"
        curprompt = vbLf & curprompt
        promptopts1.SetRejectMessage(curprompt)
        ' Passing True requires an exact class match, so only Polyline entities are accepted and
        ' picking anything else shows the reject message.
        promptopts1.AddAllowedClass(GetType(Teigha.DatabaseServices.Polyline), True)
        Try

            psresult = editor.GetEntity(promptopts1)
            ' A missing result or any status other than OK sets cancelPressed, whereas an
            ' exception returns False without setting it, so callers can tell a cancel from a
            ' failure.
            If psresult Is Nothing Then
                cancelPressed = True
                Return False
            End If
            If psresult.Status <> Bricscad.EditorInput.PromptStatus.OK Then
                cancelPressed = True
                Return False
            End If

            ' pickedPoint is set before the polyline is read, so it holds the pick even when
            ' readPolyLine returns False.
            pickedPoint = psresult.PickedPoint
            Return readPolyLine(psresult.ObjectId, layer, handle, alignment, maximumBulge, exitIfMaxBulgeExceeded)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens the polyline read-only and returns False for invisible or erased entities, for
    ''' conversion failures, or for any exception; layer and handle may already be set when it fails
    ''' later.
    ''' </summary>
    Public Function readPolyLine(ByVal objid As Teigha.DatabaseServices.ObjectId, ByRef layer As String, ByRef handle As String, ByRef alignment As clsMyAlignment, maxbulge As Double, exitIfMaxBulgeExceeded As Boolean) As Boolean
        Dim location As String
        Dim branch As Teigha.DatabaseServices.Polyline
        Dim acwPoly As BricscadDb.AcadLWPolyline
        Dim pipeLayers As List(Of clsPolyGeometryIP)
        Dim maxError As Integer
        Try
            Using transaction As Teigha.DatabaseServices.Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
                branch = DirectCast(transaction.GetObject(objid, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.Polyline)
                If Not branch.Visible Then Return False
                If branch.IsErased Then Return False
                location = "layer"
                layer = branch.Layer
                location = "lwpoly"
                ' The handle comes from the COM AcadLWPolyline wrapper of the same entity.
                acwPoly = DirectCast((branch.AcadObject), BricscadDb.AcadLWPolyline)
                location = "handle"
                handle = acwPoly.Handle
                pipeLayers = New List(Of clsPolyGeometryIP)
                location = "read poly"
                ' clsACW.polyToCoords fills pipeLayers with the vertex geometry, using maxbulge
                ' and exitIfMaxBulgeExceeded to decide whether the read fails.
                If Not clsACW.polyToCoords(branch, pipeLayers, maxbulge, exitIfMaxBulgeExceeded, True) Then
                    Return False
                End If

            End Using
            location = "location 2"
            ' alignment is assigned before it is built, so the caller holds this object even if a
            ' later step throws and the function returns False.
            Dim nalignment As New clsMyAlignment(False)
            alignment = nalignment

            For Each poly In pipeLayers

                ' Each vertex becomes one horizontal IP, carrying that vertex's radius.
                nalignment.addHorizIP(poly.x, poly.y, poly.radius, 0, 0, -1)
            Next
            ' makeAlign has to run before expandAlign so that the IPs added above are turned into
            ' an alignment before it is expanded.
            nalignment.makeAlign(maxError)
            nalignment.expandAlign()
            Dim numS As Integer
            Dim pipeSget As modStructFromRoads.AlignmentPtTYP
            numS = nalignment.numSegments
            For i = 1 To numS
                pipeSget = nalignment.returnSegment(i)
            Next



            Return True
        Catch EX As Exception

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Searches the whole drawing without prompting, matching the entity type name (DxfCode.Start)
    ''' and the layer; Nothing is returned on any exception, so callers must check for it.
    ''' </summary>
    Public Function objectsonLayer(layername As String, theobject As String) As Bricscad.EditorInput.SelectionSet

        Dim editor = Application.DocumentManager.MdiActiveDocument.Editor
        Try

            Dim selbyCollection(1) As Teigha.DatabaseServices.TypedValue

            selbyCollection.SetValue(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, theobject), 0)

            selbyCollection.SetValue(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.LayerName, layername), 1)

            Dim thefilter As New Bricscad.EditorInput.SelectionFilter(selbyCollection)
            Dim res As Bricscad.EditorInput.PromptSelectionResult

            res = editor.SelectAll(thefilter)

            Return res.Value

        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Same as the overload above but filters on layer only, so every entity type on the layer
    ''' matches.
    ''' </summary>
    Public Function objectsonLayer(layername As String) As Bricscad.EditorInput.SelectionSet

        Dim editor = Application.DocumentManager.MdiActiveDocument.Editor
        Try

            Dim selbyCollection(0) As Teigha.DatabaseServices.TypedValue

            selbyCollection.SetValue(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.LayerName, layername), 0)

            Dim thefilter As New Bricscad.EditorInput.SelectionFilter(selbyCollection)
            Dim res As Bricscad.EditorInput.PromptSelectionResult

            res = editor.SelectAll(thefilter)

            Return res.Value

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Stays Nothing until fixupdrawingdata creates it.
    ''' </summary>
    Public drawingData As clsDrawingData


    ''' <summary>
    ''' Holds the tables, networks, road data and caches for the current drawing, and loads most of
    ''' them in initialise.
    ''' </summary>
    Public Class clsDrawingData
        Public currentUnits As Units
        Public pipeTables As clsPipeTable2
        Public pitStructureTables As clsDrainStructures2
        Public drawingPath As String
        Public drainageCSVExport As clsExportDrainage2
        Public drainNOGOOD As clsDrainBranchingNetwork2NOGOOD
        Public waternetNOGOOD As clsWaterNetworks
        Public pipenetworks As clsDrainNetwork2
        Public ALLprofilepipes As Dictionary(Of String, clsPipeForPlotting2)
        Public manningConst As Double
        Public flowToLitres As Double
        Public completeClashList As New clsWaterClashCollection
        Public stopDuplicatesProfilePlotting As New Dictionary(Of String, String)
        Public gauges As clsRainTable1
        Public swmmRainGauge As clsRainGauge1
        ''' <summary>
        ''' Nine slots indexed directly by the pipeFittings enum value, so those values must lie
        ''' between 0 and 8.
        ''' </summary>
        Public pipeFittings(8) As clsXFitting2
        ''' <summary>
        ''' Filled from index 1 in New; index 0 keeps its default of 0.
        ''' </summary>
        Public neworder3(3) As Integer
        Public neworder4(4) As Integer
        Public pipeSpecials As clsFittingSpecial1
        Public templates As clsNRTemplate3
        Public roads As clsNRRoad2
        Public surfaceData As clsNRALLRoadSUrfaceData
        Public sinCosTable() As modStructFromRoads.BelneNia
        ''' <summary>
        ''' The field initializer runs before the constructor body, so setUpSinCosTable sees 24,
        ''' which gives a 15° step; changing numSinCos later needs another setUpSinCosTable call.
        ''' </summary>
        Public numSinCos As Integer = 24
        Public Sub checkallfittings()

            checkPipeFitting(modEnums.pipeFittings.AngleTFitting7)
            checkPipeFitting(modEnums.pipeFittings.capFitting1)
            checkPipeFitting(modEnums.pipeFittings.ElbowFitting2)
            checkPipeFitting(modEnums.pipeFittings.LFitting6)
            checkPipeFitting(modEnums.pipeFittings.pipeDeflect8)
            checkPipeFitting(modEnums.pipeFittings.tFitting3)
            checkPipeFitting(modEnums.pipeFittings.XFitting4)
            checkPipeFitting(modEnums.pipeFittings.YFitting5)
        End Sub

        ''' <summary>
        ''' Entries run from index 1 to numSinCos + 1, and the last one repeats the first angle;
        ''' with 24 steps, i=1 gives (1,0), i=7 gives 90° or (0,1), and i=25 gives 360°.
        ''' </summary>
        Public Sub setUpSinCosTable()
            ReDim sinCosTable(numSinCos + 1)
            Dim dangle As Double
            dangle = System.Math.PI * 2 / numSinCos
            For i = 1 To numSinCos + 1
                sinCosTable(i).X = Math.Cos(dangle * (i - 1))
                sinCosTable(i).Y = Math.Sin(dangle * (i - 1))
            Next
        End Sub
        ''' <summary>
        ''' When the first read finds no entries, the global copy is read with isGlobal set, the
        ''' flag is cleared and the list is written back; all of this happens only while
        ''' pipeSpecials is Nothing.
        ''' </summary>
        Public Sub checkFittingSpecials()

            If pipeSpecials Is Nothing Then
                pipeSpecials = New clsFittingSpecial1

                pipeSpecials.READ("")
                If pipeSpecials.list.Count = 0 Then
                    pipeSpecials.isGlobal = True
                    pipeSpecials.READ("")
                    pipeSpecials.isGlobal = False
                    pipeSpecials.write("")
                End If
            End If

        End Sub
        ''' <summary>
        ''' Uses the same pattern for a single fitting kind, loading each slot at most once.
        ''' </summary>
        Public Sub checkPipeFitting(value As modEnums.pipeFittings)
            If pipeFittings(value) Is Nothing Then
                pipeFittings(value) = New clsXFitting2(value)
                With pipeFittings(value)
                    .read("")

                    If .allFittings.Count = 0 Then
                        .isGlobal = True
                        .read("")
                        .isGlobal = False
                        .write()
                    End If
                End With

            End If
        End Sub

        ''' <summary>
        ''' Matches DXF class names, and Option Compare Text makes the match case-insensitive.
        ''' </summary>
        Public Function entityIsOK(objectName As String) As Boolean
            If objectName = "AcDbPolyline" Then Return True
            If objectName = "AcDbLine" Then Return True
            If objectName = "AcDbArc" Then Return True
            Return False
        End Function

        Public Sub createWaterNetworks()
            If waternetNOGOOD Is Nothing Then
                waternetNOGOOD = New clsWaterNetworks
            End If

        End Sub

        Sub New()
            neworder3(1) = 0
            neworder3(2) = 2
            neworder3(3) = 1

            neworder4(1) = 0
            neworder4(2) = 3
            neworder4(3) = 2
            neworder4(4) = 1
            setUpSinCosTable()

        End Sub


        ''' <summary>
        ''' Empties the record so that messages already reported can be reported again.
        ''' </summary>
        Function clearprofilemessages() As Object

            stopDuplicatesProfilePlotting.Clear()

        End Function
        ''' <summary>
        ''' Returns False the first time a message is seen and records it, then True on repeats; the
        ''' key is trimmed and upper-cased, so " pipe a" and "PIPE A" count as the same.
        ''' </summary>
        Function checkduplicatesProfilePlotting(message As String) As Boolean
            message = Trim(UCase(message))
            If stopDuplicatesProfilePlotting.ContainsKey(message) Then
                Return True
            End If
            stopDuplicatesProfilePlotting.Add(message, message)
            Return False
        End Function

        ''' <summary>
        ''' Treats both a missing network object and an empty network list as having no network.
        ''' </summary>
        Public Function nodrainagenetwork() As Boolean
            If pipenetworks Is Nothing Then Return True
            If pipenetworks.networks.Count = 0 Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Creates the data folders, sets metric units, builds empty tables, loads fittings,
        ''' templates, roads and drainage networks, then writes the version details.
        ''' </summary>
        Public Sub initialise()
            My.Computer.FileSystem.CreateDirectory(zdat.filePaths.datafolder)
            My.Computer.FileSystem.CreateDirectory(zdat.filePaths.commonFolder)
            currentUnits = Units.metric
            pipeTables = New clsPipeTable2(False)
            pitStructureTables = New clsDrainStructures2(False)
            ALLprofilepipes = New Dictionary(Of String, clsPipeForPlotting2)
            gauges = New clsRainTable1(False)
            swmmRainGauge = New clsRainGauge1(False)
            drainageCSVExport = Nothing
            checkallfittings()
            checkFittingSpecials()

            templates = New clsNRTemplate3
            templates.read("")

            roads = New clsNRRoad2

            roads.readALLRoads()


            surfaceData = New clsNRALLRoadSUrfaceData


            pipenetworks = New clsDrainNetwork2
            pipenetworks.readNetworkData()

            Dim currentversiondetails As clsCurrentVersionDetails
            currentversiondetails = New clsCurrentVersionDetails
            currentversiondetails.writedetails()

        End Sub

        ''' <summary>
        ''' Caches one plotting object per upper-cased road name: the first call reads its data,
        ''' later calls return the stored instance, and roadName keeps the caller's casing.
        ''' </summary>
        Public Function returnProfilePipes(roadname As String) As clsPipeForPlotting2
            Dim key As String
            key = UCase(roadname)

            If ALLprofilepipes.ContainsKey(key) Then
                Return ALLprofilepipes.Item(key)
            End If
            Dim newPipesForplotting As New clsPipeForPlotting2
            newPipesForplotting.roadName = roadname
            newPipesForplotting.readData()
            ALLprofilepipes.Add(key, newPipesForplotting)
            Return newPipesForplotting
        End Function

        ''' <summary>
        ''' This and the next two members forward to drainNOGOOD, which initialise does not create,
        ''' so it must be assigned before they are called.
        ''' </summary>
        Public Function polylineISMainLine(polyid As String) As Boolean

            Return CBool(drainNOGOOD.polylineISMainLine(polyid))
        End Function
        Public Function polyLineReadAlready(polyID As String) As Boolean

            Return drainNOGOOD.polyLineReadAlready(polyID)
        End Function
        Public Function findNetworkkAndBranch(polyID As String, ByRef network As clsDrainBranchingNetwork1NOGOOD, ByRef branch As clsDrainBranch0) As Boolean

            Return drainNOGOOD.findNetworkkAndBranch(polyID, network, branch)
        End Function
    End Class


End Module
