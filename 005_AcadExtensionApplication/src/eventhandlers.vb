' Connects the survey plug-in to the CAD host. On load it finds the data and program folders in
' the registry, loads the drawing's survey points and point groups, and attaches document, command
' and database event handlers. While a command runs, the modify and erase callbacks gather
' affected survey-point block references into ALTERED_POINT_LIST, keyed by point number. When the
' command ends, that list is handled by command name, the surface is exported again and the list
' is cleared. Option Compare Text makes every string = and Select Case below case-insensitive, so
' "ERASE" and "erase" match the same command name.
Option Compare Text

Imports Bricscad
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports BricscadApp
Imports BricscadDb
Imports BricscadEd
Imports Teigha.Runtime
Imports STRINGERCSDAPI
Imports System.Threading.Thread



''' <summary>
''' Implementing IExtensionApplication makes the host call Initialize when the assembly loads and
''' Terminate when the application closes.
''' </summary>
Public Class eventhandlers
    Implements Teigha.Runtime.IExtensionApplication


    Dim mIdCol As List(Of ObjectId)
    Dim DocMan As DocumentCollection
    Dim db As Database
    Dim doc As Document
    Public Sub Initialize() Implements Teigha.Runtime.IExtensionApplication.Initialize

        ' App is the shared COM application object; every later member reaches the drawing through
        ' App.ActiveDocument, so it must be set before anything else runs.
        App = Bricscad.ApplicationServices.Application.AcadApplication
        Dim executingAsmName As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        Dim path As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase

        path = Mid$(path, 9)
        path = Left$(path, path.Length - executingAsmName.Length - 4)

        Dim tokens() As String

        ' The assembly name must contain at least three space-separated words, because tokens(2)
        ' is read directly; a shorter name throws here, outside the Try block.
        tokens = Split(executingAsmName, " ", , vbTextCompare)

        STRINGERVERSION = tokens(2)

        Dim userregistry As String = "HKEY_LOCAL_MACHINE\Software\DORMELIA\Stringer Cad " & STRINGERVERSION
        ' The first key is built from the version word in the assembly name, and the second from
        ' the licence provider's year, so two candidate registry keys exist from here on.
        STRINGERVERSION = LocalLicenseProvider._programsYearVersion
        Dim useruaylregistry As String = "HKEY_LOCAL_MACHINE\Software\DORMELIA\Stringer CAD " & STRINGERVERSION


        ' HandlersToAdd is guarded by handlerToggleHasBeenRun, so calling it here and again at the
        ' end of the Try block attaches the handlers only once.
        HandlersToAdd()


        ' The data path is looked up in this order: dataPath_cad under the licence-year key, then
        ' dataPath under the same key, then dataPath under the assembly-name key. GetValue returns
        ' the "" default when the value is absent.
        StringerData = My.Computer.Registry.GetValue(useruaylregistry, "dataPath_cad", "")

        Dim acaddoc As BricscadApp.AcadDocument
        Dim PROGPath As String
        PROGPath = My.Computer.Registry.GetValue(useruaylregistry, "PROGPath", "")
        Dim letter1 As String


        If StringerData = "" Then

            StringerData = My.Computer.Registry.GetValue(useruaylregistry, "dataPath", "")

            If StringerData = "" Then

                StringerData = My.Computer.Registry.GetValue(userregistry, "dataPath", "")

                PROGPath = My.Computer.Registry.GetValue(userregistry, "PROGPath", "")

                If StringerData = "" Then
                    MsgBox("Stringer can not find a registry entry for the Data Path.")
                Else
                    ' From here on, the older assembly-name key becomes the active key, and
                    ' PROGPath is normalised only in this fallback branch.
                    useruaylregistry = userregistry
                    ' Adds a trailing separator if needed, appends Programs\ and switches to
                    ' forward slashes, so "C:\Prog" becomes "C:/Prog/Programs/".
                    letter1 = Right$(PROGPath, 1)
                    If ("/" <> letter1 And "\" <> letter1) Then PROGPath = PROGPath & "\"
                    PROGPath = PROGPath & "Programs\"
                    PROGPath = Replace(PROGPath, "\", "/")
                End If
            Else
                letter1 = Right$(PROGPath, 1)
                If ("/" <> letter1 And "\" <> letter1) Then PROGPath = PROGPath & "\"
            End If


        End If

        ' Any failure while loading the drawing data is shown in a message box; the second
        ' HandlersToAdd call is then skipped.
        Try
            letter1 = Right$(StringerData, 1)
            ' A trailing separator is guaranteed, so "D:\Data" becomes "D:\Data\" before it is
            ' stored as StringerDatalocation.
            If ("/" <> letter1 And "\" <> letter1) Then StringerData = StringerData & "\"
            StringerDatalocation = StringerData
            acaddoc = App.ActiveDocument
            ' Settings, the cached survey points and the point groups load in the same order used
            ' when another document becomes current.
            registry()
            get_all_blockpts()
            xrecords_class.listpointgroups()


            dynamic_storage("")

            ' Tells the user on the command line when the dynamic surface has been switched off.
            If export_to_dtm_file.dumbdownsurface = True Then
                App.ActiveDocument.Utility.Prompt(vbCrLf & "Dynamic Surface is OFF")
            End If
            drawingfilelist()
            HandlersToAdd()
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The document-switch handler is attached to the document manager. The command and database
    ''' handlers are attached only to the document active at this moment; other documents receive
    ''' theirs in docEvents_Documentactivated.
    ''' </summary>
    Public Shared Sub HandlersToAdd()
        If Stringer_globals.handlerToggleHasBeenRun = False Then

            AddHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentBecameCurrent, AddressOf docEvents_Documentactivated
            AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.CommandWillStart, AddressOf callback_commandstarted
            AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.ObjectModified, AddressOf callback_Objectmodified
            AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.ObjectErased, AddressOf callback_Objecterased
            AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.CommandEnded, AddressOf callback_commandended
            Stringer_globals.handlerToggleHasBeenRun = True
        End If

    End Sub


    Public Sub Terminate() Implements Teigha.Runtime.IExtensionApplication.Terminate

        ' This method is called to allow individual extensions to
        ' clean up resources when the application is closed. You do
        ' not *need* to provide this method if you have nothing
        ' to clean up.

        Console.WriteLine("Cleaning up...")

        ' Clean up our list of ObjectIds
        If mIdCol IsNot Nothing Then mIdCol.Clear()

    End Sub

    Public lasttime As Double = 0

    ''' <summary>
    ''' Because of WithEvents, the Handles clause on docEvents_Documentactivated is live only while
    ''' docEvents refers to the document manager. Asdkcmd1 sets it and Asdkcmd2 clears it.
    ''' </summary>
    Private Shared WithEvents docEvents As DocumentCollection

    ''' <summary>
    ''' Runs each time a document becomes current. It reloads that document's survey data and moves
    ''' the command and database handlers onto it, unless handlerToggle is off.
    ''' </summary>
    Private Shared Sub docEvents_Documentactivated(ByVal sender As Object, ByVal e As Bricscad.ApplicationServices.DocumentCollectionEventArgs) Handles docEvents.DocumentBecameCurrent

        If Stringer_globals.handlerToggle = False Then


            Exit Sub
        End If

        ' Clearing checksurveystyles discards the survey styles cached for the previous drawing.
        checksurveystyles = Nothing


        registry()
        Try

            ' scalefactor is the inverse of the annotation scale; for example, a CANNOSCALEVALUE
            ' of 0.002 (1:500) gives 500.
            scalefactor = 1 / App.ActiveDocument.GetVariable("cannoscalevalue")

            Dim acaddoc As AcadDocument = App.ActiveDocument
            get_all_blockpts()
            xrecords_class.listpointgroups()


            dynamic_storage("")

            If export_to_dtm_file.dumbdownsurface = True Then
                App.ActiveDocument.Utility.Prompt(vbCrLf & "Dynamic Surface is OFF")
            End If
            drawingfilelist()

        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try

        ' Each handler is removed before it is added, so a document visited again does not receive
        ' a second copy. Removing a handler that is not attached has no effect. Earlier documents
        ' keep their own handlers.
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.CommandWillStart, AddressOf callback_commandstarted
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.ObjectModified, AddressOf callback_Objectmodified
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.ObjectErased, AddressOf callback_Objecterased
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.CommandEnded, AddressOf callback_commandended
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.CommandWillStart, AddressOf callback_commandstarted
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.ObjectModified, AddressOf callback_Objectmodified
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.ObjectErased, AddressOf callback_Objecterased
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.CommandEnded, AddressOf callback_commandended
    End Sub


    Public Shared Sub OnDocumentDestroyed(ByVal sender As Object, ByVal e As Bricscad.ApplicationServices.DocumentDestroyedEventArgs)
    End Sub

    ''' <summary>
    ''' The delegate is kept in a field so that Asdkcmd2 can remove exactly the same instance that
    ''' Asdkcmd1 added.
    ''' </summary>
    Private Shared docDestroyedEvent As Bricscad.ApplicationServices.DocumentDestroyedEventHandler

    ''' <summary>
    ''' Setting docEvents turns on the Handles binding. The Is Nothing check keeps the
    ''' DocumentDestroyed handler from being attached twice.
    ''' </summary>
    Public Sub Asdkcmd1()
        ' Store manager as we still need to remove the handler later.
        docEvents = Bricscad.ApplicationServices.Application.DocumentManager


        Dim dm As Bricscad.ApplicationServices.DocumentCollection =
            Bricscad.ApplicationServices.Application.DocumentManager
        If docDestroyedEvent Is Nothing Then
            docDestroyedEvent =
                New Bricscad.ApplicationServices.DocumentDestroyedEventHandler(
                    AddressOf OnDocumentDestroyed
                )
            AddHandler dm.DocumentDestroyed, docDestroyedEvent
        End If
    End Sub

    ''' <summary>
    ''' Turns the event's ObjectId into a COM object. If it is a block reference whose name contains
    ''' "surveypoint", the point data is recorded in ALTERED_POINT_LIST under its number. Any
    ''' exception is ignored silently.
    ''' </summary>
    Private Shared Sub callback_ObjectAppended(ByVal sender As Object, ByVal e As Teigha.DatabaseServices.ObjectEventArgs)
        Dim [Object] As Object = New Object


        ' Look at the ObjectId in the event argument to find out what
        ' just got changed, and use that to retrieve the equivalent
        ' COM object (if this was what called the event).
        Try
            ' OldIdPtr is the numeric object id that the COM ObjectIdToObject expects.
            [Object] = App.ActiveDocument.ObjectIdToObject(e.DBObject.ObjectId.OldIdPtr)
            Dim point As AcadBlockReference
            ' Under Option Compare Text, "acdbblockreference" also matches the host's
            ' "AcDbBlockReference".
            Select Case [Object].ObjectName
                Case "acdbblockreference"

                    point = [Object]
                    ' The match is a case-insensitive substring test, so a block named
                    ' "MySurveyPoint2" also counts.
                    If InStr(point.Name, "surveypoint", vbTextCompare) <> 0 Then
                        Stringer.point = assigndata(point)

                        If ALTERED_POINT_LIST Is Nothing Then
                            ALTERED_POINT_LIST = New Dictionary(Of Int64, surveypoint)
                            ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                        Else
                            ' Only the first record for a point number is kept; later events for
                            ' the same number are ignored.
                            If ALTERED_POINT_LIST.ContainsKey(Stringer.point.Number) = False Then
                                Stringer.point = assigndata(point)
                                ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                            End If
                        End If

                    End If
                Case Else

            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Only raises the shared somethinghasbeenerased flag.
    ''' </summary>
    Private Shared Sub callback_Objectdeleted(ByVal sender As Object, ByVal e As Teigha.DatabaseServices.ObjectErasedEventArgs)
        somethinghasbeenerased = True
    End Sub


    ''' <summary>
    ''' Records survey points changed by a filtered set of commands, so that callback_commandended
    ''' can update them once the command finishes.
    ''' </summary>
    Private Shared Sub callback_Objectmodified(ByVal sender As Object, ByVal e As Teigha.DatabaseServices.ObjectEventArgs)
        If Stringer_globals.handlerToggle = False Then


            Exit Sub
        End If
        Dim id As Int64
        Dim [Object] As Object
        Dim point As AcadBlockReference
        ' ACTIVECOMMAND is set by callback_commandstarted. Only erase, move, copy, scale, rotate
        ' and grip-stretch edits get past this point; the empty Case arms fall through to the work
        ' below.
        Select Case ACTIVECOMMAND
            Case "ERASE", "MOVE", "COPY", "scale", "rotate"
            Case "GRIP_STRETCH"
            Case Else

                Exit Sub
        End Select
        [Object] = New Object

        ' Look at the ObjectId in the event argument to find out what
        ' just got changed, and use that to retrieve the equivalent
        ' COM object (if this was what called the event).
        If all_pointsarray Is Nothing Then

            Exit Sub
        End If
        Try
            id = e.DBObject.Id.OldIdPtr
            [Object] = App.ActiveDocument.ObjectIdToObject(id)
            Select Case [Object].ObjectName
                Case "acdbline"
                ' A change to the block table is reported through the shared erase flag rather
                ' than per point.
                Case "AcDbBlockTable"
                    somethinghasbeenerased = True
                Case "acdbblockreference"

                    lastobjectmodified_is_surveypoint = False

                    Select Case [Object].ObjectName
                        Case "acdbblockreference"

                            point = [Object]
                            If InStr(point.Name, "surveypoint", vbTextCompare) <> 0 Then
                                Stringer.point = assigndata(point)

                                If ALTERED_POINT_LIST Is Nothing Then
                                    ALTERED_POINT_LIST = New Dictionary(Of Int64, surveypoint)
                                    ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                                Else
                                    If ALTERED_POINT_LIST.ContainsKey(Stringer.point.Number) = False Then
                                        Stringer.point = assigndata(point)
                                        ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                                    End If
                                End If
                            End If
                        Case Else

                    End Select

                Case Else

            End Select
        Catch
            ' If the COM lookup throws, the cached points are searched for one whose entityID
            ' equals the object's pointer. The loop uses the shared Stringer.point as its
            ' variable, so it is left on the last point visited.
            For Each Stringer.point In all_pointsarray.Values.ToList
                If Stringer.point.entityID = e.DBObject.Id.OldIdPtr Then
                    If ALTERED_POINT_LIST Is Nothing Then
                        ALTERED_POINT_LIST = New Dictionary(Of Int64, surveypoint)
                        ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                    Else
                        If ALTERED_POINT_LIST.ContainsKey(Stringer.point.Number) = False Then ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                    End If
                    Exit For
                End If
            Next
        End Try

    End Sub
    ''' <summary>
    ''' Collects survey points erased by ERASE. It is gated by reactive_paused instead of
    ''' handlerToggle.
    ''' </summary>
    Private Shared Sub callback_Objecterased(ByVal sender As Object, ByVal e As Teigha.DatabaseServices.ObjectErasedEventArgs)
        If reactive_paused = True Then


            Exit Sub
        End If

        Dim id As Int64
        Dim [Object] As Object
        Dim point As AcadBlockReference
        Select Case ACTIVECOMMAND
            Case "ERASE"

            Case Else

                Exit Sub
        End Select
        [Object] = New Object

        ' Look at the ObjectId in the event argument to find out what
        ' just got changed, and use that to retrieve the equivalent
        ' COM object (if this was what called the event).
        If all_pointsarray Is Nothing Then

            Exit Sub
        End If
        Try
            id = e.DBObject.Id.OldIdPtr
            ' When the COM conversion of an erased object throws, the Catch block still finds the
            ' point through its cached entityID.
            [Object] = App.ActiveDocument.ObjectIdToObject(id)
            Select Case [Object].ObjectName
                Case "AcDbBlockTable"
                    somethinghasbeenerased = True
                Case "acdbblockreference"

                    lastobjectmodified_is_surveypoint = False

                    Select Case [Object].ObjectName
                        Case "acdbblockreference"

                            point = [Object]
                            If InStr(point.Name, "surveypoint", vbTextCompare) <> 0 Then
                                Stringer.point = assigndata(point)

                                If ALTERED_POINT_LIST Is Nothing Then
                                    ALTERED_POINT_LIST = New Dictionary(Of Int64, surveypoint)
                                    ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                                Else
                                    If ALTERED_POINT_LIST.ContainsKey(Stringer.point.Number) = False Then
                                        Stringer.point = assigndata(point)
                                        ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                                    End If
                                End If
                            End If
                        Case Else

                    End Select

                Case Else

            End Select
        Catch
            For Each Stringer.point In all_pointsarray.Values.ToList
                If Stringer.point.entityID = e.DBObject.Id.OldIdPtr Then
                    If ALTERED_POINT_LIST Is Nothing Then
                        ALTERED_POINT_LIST = New Dictionary(Of Int64, surveypoint)
                        ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                    Else
                        If ALTERED_POINT_LIST.ContainsKey(Stringer.point.Number) = False Then ALTERED_POINT_LIST.Add(Stringer.point.Number, Stringer.point)
                    End If
                    Exit For
                End If
            Next
        End Try

    End Sub

    ''' <summary>
    ''' Runs even when handlerToggle is off, so ACTIVECOMMAND always holds the current command's
    ''' untranslated name for the filters above.
    ''' </summary>
    Private Shared Sub callback_commandstarted(ByVal sender As Object, ByVal e As Bricscad.ApplicationServices.CommandEventArgs)
        commandactive = True
        ACTIVECOMMAND = e.GlobalCommandName
    End Sub

    ''' <summary>
    ''' Acts on the points collected during the command just finished, then resets ACTIVECOMMAND and
    ''' empties ALTERED_POINT_LIST for the next command.
    ''' </summary>
    Private Shared Sub callback_commandended(ByVal sender As Object, ByVal e As Bricscad.ApplicationServices.CommandEventArgs)
        If Stringer_globals.handlerToggle = False Then


            Exit Sub
        End If
        ' commandactive is cleared before the pause check, so it is reset even while reactions are
        ' paused.
        commandactive = False

        If reactive_paused = True Then


            Exit Sub
        End If
        Select Case e.GlobalCommandName
            ' After an undo, the point cache and groups are simply reloaded. The method returns
            ' before ALTERED_POINT_LIST and ACTIVECOMMAND are reset.
            Case "u", "undo"
                get_all_blockpts()
                xrecords_class.listpointgroups()
                Exit Sub

            ' After SETVAR, points are refreshed only when the annotation scale actually changed.
            ' For example, a change from 0.002 to 0.001 moves scalefactor from 500 to 1000. A zero
            ' or negative scale is ignored, and execution continues to the next Select.
            Case "setvar"

                get_all_blockpts()
                If all_pointsarray Is Nothing Then

                    Exit Sub
                End If
                Dim scale As Double = App.ActiveDocument.GetVariable("cannoscalevalue")
                If scale > 0 Then
                    If 1 / scale <> scalefactor Then
                        scalefactor = 1 / scale
                        REFRESH_POINTS_scale()
                    End If
                End If
        End Select



        If ALTERED_POINT_LIST Is Nothing Then

            Exit Sub
        End If


        Select Case e.GlobalCommandName
            Case "erase"


                ' Erased point numbers are dropped from the cache first, so the strings are
                ' rebuilt from the cache without those points.
                For Each aecpoint In ALTERED_POINT_LIST.Values.ToList
                    If all_pointsarray.ContainsKey(aecpoint.Number) Then all_pointsarray.Remove(aecpoint.Number)

                Next
                For Each aecpoint In ALTERED_POINT_LIST.Values.ToList
                    ' checkifstring reads the point's raw description to get a join code;
                    ' joinbycode runs only when that code names a string.
                    join_by_code.joincode = subcheckifstring.checkifstring(aecpoint.Rawdescription)

                    If join_by_code.isstring = True Then join_by_code.joinbycode()
                Next
                ' Each branch that changes points ends by exporting the surface again.
                export_to_dtm_file.exporttofile(False)
            Case "move", "scale", "rotate", "GRIP_STRETCH"
                If ALTERED_POINT_LIST.Count > 0 Then

                    For Each aecpoint In ALTERED_POINT_LIST.Values.ToList

                        ' Each collected point is written back to its block attributes, and its
                        ' string is joined again.
                        update_attributes(aecpoint, True)

                        join_by_code.joincode = subcheckifstring.checkifstring(aecpoint.Rawdescription)

                        If join_by_code.isstring = True Then join_by_code.joinbycode()


                    Next
                End If
                export_to_dtm_file.exporttofile(False)

            Case "copy"


                Dim temp_ALTERED_POINT_LIST As New Dictionary(Of Int64, surveypoint)

                If ALTERED_POINT_LIST.Count > 0 Then

                    For Each aecpoint In ALTERED_POINT_LIST.Values.ToList


                        ' Each copied point receives the number returned by getnextnumber before
                        ' its attributes are updated. ALTERED_POINT_LIST keeps its old keys, but
                        ' the entries now carry the new numbers.
                        aecpoint.Number = getnextnumber(aecpoint.Number)
                        update_attributes(aecpoint, True)
                        temp_ALTERED_POINT_LIST.Add(aecpoint.Number, aecpoint)


                    Next

                    For Each aecpoint In ALTERED_POINT_LIST.Values.ToList

                        join_by_code.joincode = subcheckifstring.checkifstring(aecpoint.Rawdescription)

                        If join_by_code.isstring = True Then join_by_code.joinbycode()

                    Next

                End If
                temp_ALTERED_POINT_LIST.Clear()
                export_to_dtm_file.exporttofile(False)

            Case Else


        End Select
        ' Resetting ACTIVECOMMAND makes the modify and erase filters ignore database events that
        ' arrive outside a command.
        ACTIVECOMMAND = ""
        Try
            ALTERED_POINT_LIST.Clear()

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The StopEventHandling command clears docEvents, which ends the Handles binding, and removes
    ''' the DocumentDestroyed delegate. It then resets that delegate so Asdkcmd1 can attach it
    ''' again. Handlers attached with AddHandler elsewhere remain.
    ''' </summary>
    <CommandMethod("StopEventHandling")>
    Public Sub Asdkcmd2()
        ' Unhook the event handlers
        docEvents = Nothing
        Dim dm As Bricscad.ApplicationServices.DocumentCollection =
            Bricscad.ApplicationServices.Application.DocumentManager
        If Not docDestroyedEvent Is Nothing Then
            RemoveHandler dm.DocumentDestroyed, docDestroyedEvent
            docDestroyedEvent = Nothing
        End If

    End Sub
End Class
