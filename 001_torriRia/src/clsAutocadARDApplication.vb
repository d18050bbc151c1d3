' Tracks the drawing entities that make up one drawn group, keeping for each entity kind a list of
' records that hold an object id, a handle and an extended-data string, and redraws the group by
' rewriting those entities in order instead of erasing and recreating them. Each add method walks
' its input with a per-kind position and mode: in mode 0 it rewrites the record at the position,
' it switches to mode 1 and appends new entities once the position passes the end of the list, and
' at the end it hides every record left past the position. zeroCounters must run before a redraw
' so the positions start again at zero, and all reads and writes happen inside the caller's
' transaction. Handles of the text, block, line and polyline records are written out with
' makeString, read back with breakString and matched to live records through checkEntitites.
' Option Compare Text makes every string comparison here ignore case, which add relies on when it
' matches type names.
Option Compare Text

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports RoadsDrainsCommunicator

Public Class clsAutocadARDApplication
    ''' <summary>
    ''' Each entity kind has the same three fields: a list of records in drawing order, a position
    ''' naming the next record a redraw will reuse, and a mode where 0 means rewrite existing
    ''' entities and 1 means append new ones. A mode only moves from 0 to 1 inside the add methods,
    ''' and only zeroCounters sets it back to 0.
    ''' </summary>
    Private lineCollection As New List(Of clsTalriLor)
    Private linePosition As Integer
    Private lineMode As Integer
    Private polyLineCollection As New List(Of clsTalriLor)
    Private polyLinePosition As Integer
    Private polyLineMode As Integer
    Private arcCollection As New List(Of clsTalriLor)
    Private arcPosition As Integer
    Private arcMode As Integer
    Private textCollection As New List(Of clsTalriLor)
    Private textPosition As Integer
    Private textMode As Integer
    Private blockCollection As New List(Of clsTalriLor)
    Private blockPosition As Integer
    Private blockMode As Integer
    Private mTextCollection As New List(Of clsTalriLor)
    Private multiTxtPosition As Integer
    Private multiTxtMode As Integer
    Private polyLineCollection3D As New List(Of clsTalriLor)
    Private polyLinePosition3D As Integer
    Private polyLineMode3d As Integer
    Private point3dCollectionARD As New List(Of clsTalriLor)
    Private point3dPosition As Integer
    Private point3dMode As Integer
    Private solidsCollection As New List(Of clsTalriLor)
    Private solidPosition As Integer
    Private solidMode As Integer
    Private FaceCollection As New List(Of clsTalriLor)
    Private facePosition As Integer
    Private faceMode As Integer
    Private ellipseCollection As New List(Of clsTalriLor)
    Private ellipsePosition As Integer
    Private ellipseMode As Integer
    Private hatchCollection As New List(Of clsTalriLor)
    Private hatchPosition As Integer
    Private hatchMode As Integer

    ''' <summary>
    ''' These match the literal 0 and 1 that the add methods test in their Select Case blocks; those
    ''' blocks do not refer to the constants.
    ''' </summary>
    Private Const reuseEntity As Integer = 0
    Private Const createNewEntity As Integer = 1

    ''' <summary>
    ''' Hands out the live list, not a copy, so a caller's edits change what this object redraws and
    ''' persists; after checkEntitites swaps in a new list, a list obtained earlier is no longer the
    ''' one this object uses.
    ''' </summary>
    Public Function returnPolyLineCollection() As List(Of clsTalriLor)
        Return polyLineCollection
    End Function
    Public Function returnTextCollection() As List(Of clsTalriLor)
        Return textCollection
    End Function
    Public Function returnBlockCollection() As List(Of clsTalriLor)
        Return blockCollection
    End Function


    ''' <summary>
    ''' Copied into the XEntityData of every record that an add or create path touches, so it must
    ''' be set before the add methods run; returnExtraData later reads the first non-blank value
    ''' back.
    ''' </summary>
    Private _extendedDataForAdd As String
    Property extendedDataForAdd() As String
        Get
            Return _extendedDataForAdd
        End Get
        Set(ByVal value As String)
            _extendedDataForAdd = value
        End Set
    End Property

    ''' <summary>
    ''' makeString and breakString both go through this object without a null check, so it has to be
    ''' assigned before either is called.
    ''' </summary>
    Public dictionaryDataAndKey As clsDictionaryDraw
    ''' <summary>
    ''' When True, the create paths write no key XData, except createText, which always writes the
    ''' full three-value buffer, and createMText, which writes the application name alone; the
    ''' polyline and block reuse paths also skip the key, while the text reuse path writes the name
    ''' alone.
    ''' </summary>
    Public skipXData As Boolean

    ''' <summary>
    ''' Puts the handles of the text, block, line and polyline records into the shared dictionary
    ''' object and asks it for its string form; records of the other kinds are not part of the
    ''' string, so breakString cannot restore them.
    ''' </summary>
    Public Function makeString() As String
        'add entities to list
        Dim allENtities As List(Of clsDictionaryENtity) = addEntitiesToList()
        dictionaryDataAndKey.entities = allENtities
        Dim outputString As String = dictionaryDataAndKey.makeString


        Return outputString
    End Function

    ''' <summary>
    ''' The result is grouped by kind in the order text, block, line, polyline. breakString routes
    ''' each entry back by its type code, so the grouping order does not matter, but the order
    ''' within one kind does, because redraws reuse records by position.
    ''' </summary>
    Public Function addEntitiesToList() As List(Of clsDictionaryENtity)
        Dim eData As List(Of clsDictionaryENtity)
        Dim outList As New List(Of clsDictionaryENtity)
        'add text
        eData = returnENtities(textCollection, "T")
        If eData.Count > 0 Then
            outList.AddRange(eData)
        End If
        eData = returnENtities(blockCollection, "B")
        If eData.Count > 0 Then
            outList.AddRange(eData)
        End If
        eData = returnENtities(lineCollection, "L")
        If eData.Count > 0 Then
            outList.AddRange(eData)
        End If
        eData = returnENtities(polyLineCollection, "P")
        If eData.Count > 0 Then
            outList.AddRange(eData)
        End If
        Return outList
    End Function

    ''' <summary>
    ''' Builds one entry per record carrying only the type code and the handle; the object id and
    ''' XEntityData stay behind. For example, two polyline records with handles 1A and 2B give two
    ''' entries, both of type P. An empty list returns an empty result.
    ''' </summary>
    Public Function returnENtities(data As List(Of clsTalriLor), dType As String) As List(Of clsDictionaryENtity)
        Dim outList As New List(Of clsDictionaryENtity)
        If data.Count = 0 Then Return outList
        For Each ENT In data
            Dim hENT As New clsDictionaryENtity
            outList.Add(hENT)
            hENT.etype = dType
            hENT.handle = ENT.handle
        Next
        Return outList
    End Function
    ''' <summary>
    ''' Parses the string through the dictionary object, then appends a record for each parsed
    ''' entity to the list chosen by its type code. The lists are not cleared first, so records
    ''' already held stay ahead of the parsed ones. A record made here carries only its handle, with
    ''' entityFOund set to False; checkEntitites is the shown way to exchange such records for ones
    ''' taken from a handle-keyed dictionary.
    ''' </summary>
    Public Sub breakString(data As String)
        dictionaryDataAndKey.breakstring(data)

        Dim eList As List(Of clsTalriLor)
        Dim aH As New clsTalriLor

        'zero positions
        linePosition = 0
        ' Only the four persisted kinds get their positions reset, and no mode is touched, so a
        ' kind left in mode 1 by an earlier redraw keeps appending until zeroCounters clears it.
        textPosition = 0
        blockPosition = 0
        polyLinePosition = 0

        Dim objDOC As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

        ' T, B, L and P choose the text, block, line and polyline lists, the same codes
        ' addEntitiesToList writes.
        For Each entcl In dictionaryDataAndKey.entities
            Select Case entcl.etype
                Case "T"
                    eList = textCollection
                Case "B"
                    eList = blockCollection
                Case "L"
                    eList = lineCollection
                Case "P"
                    eList = polyLineCollection
            End Select
            aH = New clsTalriLor
            aH.handle = entcl.handle
            aH.entityFOund = False
            eList.Add(aH)
        Next
    End Sub

    ''' <summary>
    ''' Hides the polyline, block and text entities and leaves the other kinds as they are; show
    ''' reverses this for the same three lists.
    ''' </summary>
    Public Sub hide(trans As Transaction, btr As BlockTableRecord)
        setVisibility(trans, btr, polyLineCollection, False)
        setVisibility(trans, btr, blockCollection, False)
        setVisibility(trans, btr, textCollection, False)
    End Sub
    ''' <summary>
    ''' Opens each record's entity for write in the caller's transaction and sets its Visible flag.
    ''' There is no Try here, so an id that cannot be opened ends the call with an exception and
    ''' leaves the remaining records unchanged. The block table record argument is passed along but
    ''' not read.
    ''' </summary>
    Private Sub setVisibility(trans As Transaction, btr As BlockTableRecord, listA As List(Of clsTalriLor), mode As Boolean)
        For Each ITM In listA
            Dim enti As Entity
            enti = trans.GetObject(ITM.myObjId, OpenMode.ForWrite)
            enti.Visible = mode
        Next
    End Sub
    Public Sub show(trans As Transaction, btr As BlockTableRecord)
        setVisibility(trans, btr, polyLineCollection, True)
        setVisibility(trans, btr, blockCollection, True)
        setVisibility(trans, btr, textCollection, True)
    End Sub


    Public Function textcount() As Integer
        Return textCollection.Count
    End Function
    ''' <summary>
    ''' Returns the first XEntityData that is not blank after trimming, searching text, then blocks,
    ''' then polylines; if every value is blank the result is an empty string.
    ''' </summary>
    Public Function returnExtraData() As String

        For Each ENT In textCollection
            If Trim(ENT.XEntityData) <> "" Then Return ENT.XEntityData
        Next

        For Each ENT In blockCollection
            If Trim(ENT.XEntityData) <> "" Then Return ENT.XEntityData
        Next

        For Each ENT In polyLineCollection
            If Trim(ENT.XEntityData) <> "" Then Return ENT.XEntityData
        Next

        Return ""
    End Function
    ''' <summary>
    ''' Returns the id of the first polyline record without opening it, so an erased or hidden
    ''' polyline is still returned; an empty list gives Nothing, which for an ObjectId is the null
    ''' id.
    ''' </summary>
    Public Function returnPolyIDForHatch() As ObjectId
        Dim count As Integer = -1
        For Each drawentity In polyLineCollection
            Try
                Return drawentity.myObjId
            Catch ex As Exception

            End Try

        Next

        Return Nothing

    End Function
    ''' <summary>
    ''' Returns the first polyline that is neither erased nor hidden, with every vertex, its first
    ''' vertex as x and y, and its layer; a polyline (0,0),(10,0),(10,5) gives three coords with x =
    ''' 0 and y = 0. count runs beside the For Each so it indexes the same record. Any exception,
    ''' such as an object that is not a polyline or one with no vertices failing at coords.Item(0),
    ''' skips to the next record, and when none qualifies the function ends without a Return and
    ''' yields Nothing.
    ''' </summary>
    Public Function returnfirstPoly(trans As Transaction) As clsAutocadEntityReturn
        Dim count As Integer = -1
        Dim out As clsAutocadEntityReturn
        Dim Ent As Polyline
        For Each drawentity In polyLineCollection
            Try
                count = count + 1
                If polyLineCollection(count).myObjId.IsErased = False Then

                    Ent = trans.GetObject(polyLineCollection(count).myObjId, OpenMode.ForRead)
                    If Ent.Visible = True Then
                        out = New clsAutocadEntityReturn
                        For I = 0 To Ent.NumberOfVertices - 1
                            out.coords.Add(Ent.GetPoint2dAt(I))
                        Next
                        out.x = out.coords.Item(0).X
                        out.y = out.coords.Item(0).Y
                        out.layerName = Ent.Layer
                        Return out
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Function
    ''' <summary>
    ''' Reads one text record into a return object. Left-and-baseline text is located by Position
    ''' and any other justification by AlignmentPoint, the same test addtext and createText use when
    ''' placing text, so coordinates read back match those written, offsets included. Erased, hidden
    ''' or unreadable records yield Nothing.
    ''' </summary>
    Public Function returnText(trans As Transaction, entity As clsTalriLor) As clsAutocadEntityReturn
        Dim count As Integer = -1
        Try
            If entity.myObjId.IsErased = False Then

                Dim Ent As DBText = trans.GetObject(entity.myObjId, OpenMode.ForRead)
                If Ent.Visible = True Then
                    Dim out As New clsAutocadEntityReturn
                    If Ent.HorizontalMode = TextHorizontalMode.TextLeft And Ent.VerticalMode = TextVerticalMode.TextBase Then
                        out.x = Ent.Position.X
                        out.y = Ent.Position.Y
                    Else
                        out.x = Ent.AlignmentPoint.X
                        out.y = Ent.AlignmentPoint.Y
                    End If


                    out.text = Ent.TextString
                    out.horizontalMode = Ent.HorizontalMode
                    out.verticalMode = Ent.VerticalMode
                    out.Angle = Ent.Rotation
                    Return out
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Reads position, rotation and definition name of one block reference; an erased or hidden
    ''' record, or any exception while opening or casting it, yields Nothing.
    ''' </summary>
    Public Function returnBlock(trans As Transaction, entity As clsTalriLor) As clsAutocadEntityReturn
        Dim count As Integer = -1
        Try
            count = count + 1
            If entity.myObjId.IsErased = False Then
                Dim Ent As BlockReference = trans.GetObject(entity.myObjId, OpenMode.ForRead)
                If Ent.Visible = True Then
                    Dim out As New clsAutocadEntityReturn
                    out.x = Ent.Position.X
                    out.y = Ent.Position.Y
                    out.Angle = Ent.Rotation
                    out.blockName = Ent.Name
                    Return out
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Same result shape as returnfirstPoly but for one given record; a polyline with no vertices
    ''' throws at coords.Item(0) and is reported as Nothing.
    ''' </summary>
    Public Function returnPoly(trans As Transaction, entity As clsTalriLor) As clsAutocadEntityReturn
        Dim count As Integer = -1
        Try
            count = count + 1
            If entity.myObjId.IsErased = False Then
                Dim Ent As Polyline = trans.GetObject(entity.myObjId, OpenMode.ForRead)
                If Ent.Visible = True Then
                    Dim out As New clsAutocadEntityReturn
                    For I = 0 To Ent.NumberOfVertices - 1
                        out.coords.Add(Ent.GetPoint2dAt(I))
                    Next
                    out.x = out.coords.Item(0).X
                    out.y = out.coords.Item(0).Y
                    out.layerName = Ent.Layer
                    Return out
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Scans the text list for the first record that is neither erased nor hidden and returns it in
    ''' the same form as returnText; records that fail are skipped and no match yields Nothing.
    ''' </summary>
    Public Function returnfirsttext(trans As Transaction) As clsAutocadEntityReturn
        Dim count As Integer = -1

        For Each drawentity In textCollection

            Try
                count = count + 1
                If textCollection(count).myObjId.IsErased = False Then
                    Dim Ent As DBText = trans.GetObject(textCollection(count).myObjId, OpenMode.ForRead)
                    If Ent.Visible = True Then
                        Dim out As New clsAutocadEntityReturn
                        If Ent.HorizontalMode = TextHorizontalMode.TextLeft And Ent.VerticalMode = TextVerticalMode.TextBase Then
                            out.x = Ent.Position.X
                            out.y = Ent.Position.Y
                        Else
                            out.x = Ent.AlignmentPoint.X
                            out.y = Ent.AlignmentPoint.Y
                        End If


                        out.text = Ent.TextString
                        out.horizontalMode = Ent.HorizontalMode
                        out.verticalMode = Ent.VerticalMode
                        out.Angle = Ent.Rotation
                        Return out
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Function
    ''' <summary>
    ''' Removes the first record whose object id matches from the line list. The drawing entity
    ''' itself is not erased and linePosition is not adjusted, so the next redraw reuses records by
    ''' their shifted positions. No match leaves the list unchanged.
    ''' </summary>
    Public Sub deleteLineObjectID(objectID As ObjectId)
        'delete object ID held in line collection

        Dim arrayID As Integer = -1

        For i = 0 To lineCollection.Count - 1
            If lineCollection(i).myObjId = objectID Then
                arrayID = i
                Exit For
            End If
        Next
        If arrayID >= 0 Then
            lineCollection.RemoveAt(arrayID)
        End If


    End Sub
    Public Function blockcount() As Integer
        Return blockCollection.Count
    End Function
    Public Function polyCount() As Integer
        Return polyLineCollection.Count
    End Function
    ''' <summary>
    ''' Three overloads read the first block: this one returns its id through the ByRef argument,
    ''' setting the null id and returning False when the list is empty; the next returns the record
    ''' itself or Nothing.
    ''' </summary>
    Public Function returnFirstBlock(ByRef objID As ObjectId) As Boolean
        If blockCollection.Count > 0 Then
            objID = blockCollection.Item(0).myObjId
            Return True
        End If
        objID = Nothing
        Return False
    End Function
    Public Function returnFirstBlock() As clsTalriLor
        If blockCollection.Count > 0 Then
            Return blockCollection.Item(0)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Skips erased, hidden and unreadable references and returns the first remaining one in the
    ''' same form as returnBlock; none gives Nothing.
    ''' </summary>
    Public Function returnFirstBlock(trans As Transaction) As clsAutocadEntityReturn
        Dim count As Integer = -1

        For Each drawentity In blockCollection

            Try
                count = count + 1
                If blockCollection(count).myObjId.IsErased = False Then
                    Dim Ent As BlockReference = trans.GetObject(blockCollection(count).myObjId, OpenMode.ForRead)
                    If Ent.Visible = True Then
                        Dim out As New clsAutocadEntityReturn
                        out.x = Ent.Position.X
                        out.y = Ent.Position.Y
                        out.Angle = Ent.Rotation
                        out.blockName = Ent.Name
                        Return out
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Function
    ''' <summary>
    ''' Appends each visible, non-erased line to the caller's list with its start point as x1, y1
    ''' and end point as x2, y2 exactly as stored, so the xoff and yoff added by addLines are
    ''' included. With exitAfterOne set, the loop stops after the first line it appends; lines that
    ''' fail to open are skipped and do not count.
    ''' </summary>
    Public Sub returnLines(ByVal lineList As List(Of clsAutocadLine), ByVal trans As Transaction, exitAfterOne As Boolean)
        Dim count As Integer = -1
        Dim Ent As Line
        Dim newline As clsAutocadLine
        For Each drawentity In lineCollection
            Try
                count = count + 1
                If lineCollection(count).myObjId.IsErased = False Then
                    Ent = trans.GetObject(lineCollection(count).myObjId, OpenMode.ForRead)
                    If Ent.Visible = True Then

                        newline = New clsAutocadLine
                        newline.x1 = Ent.StartPoint.X
                        newline.y1 = Ent.StartPoint.Y
                        newline.x2 = Ent.EndPoint.X
                        newline.y2 = Ent.EndPoint.Y
                        lineList.Add(newline)
                        If exitAfterOne = True Then Exit For
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Registers an entity that already exists in the drawing by matching its .NET type name.
    ''' Option Compare Text lets LINE match Line, DBTEXT match DBText and so on, and because names
    ''' are compared whole a Polyline goes to the polyline list while a Polyline3d goes to the 3D
    ''' list. Types not named here, hatches among them, are ignored. Only the object id and the
    ''' given extended data are stored; the handle is not set here.
    ''' </summary>
    Public Sub add(ByVal ent As Entity, extendeddata As String)


        Dim vartype As String = ent.GetType.Name
        If vartype = "LINE" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            lineCollection.Add(ardent)
        End If
        If vartype = "POLYLINE" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            polyLineCollection.Add(ardent)

        End If
        If vartype = "ARC" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            arcCollection.Add(ardent)
        End If
        If vartype = "DBTEXT" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            textCollection.Add(ardent)
        End If
        If vartype = "BLOCKREFERENCE" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            blockCollection.Add(ardent)
        End If
        If vartype = "MTEXT" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            mTextCollection.Add(ardent)
        End If
        If vartype = "POLYLINE3D" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            polyLineCollection3D.Add(ardent)
        End If
        If vartype = "DBPOINT" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            point3dCollectionARD.Add(ardent)
        End If
        If vartype = "SOLID" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            solidsCollection.Add(ardent)
        End If
        If vartype = "FACE" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            FaceCollection.Add(ardent)
        End If
        If vartype = "ELLIPSE" Then
            Dim ardent As New clsTalriLor
            ardent.myObjId = ent.ObjectId
            ardent.XEntityData = extendeddata
            ellipseCollection.Add(ardent)
        End If
    End Sub
    ''' <summary>
    ''' The constructor raises the shared counter zdat.idCounter by one and keeps the new value, so
    ''' each instance gets a number one higher than the instance built just before it.
    ''' </summary>
    Public idCOunter As Integer
    Public Sub New()
        zdat.idCounter += 1
        idCOunter = zdat.idCounter
    End Sub
    Public modelspaceScale As Double
    ''' <summary>
    ''' Resets position and mode to zero for each kind whose update flag is set, so the next add
    ''' call for that kind rewrites records from the first one. With five tracked lines,
    ''' zeroCounters followed by addLines with three lines rewrites records 0 to 2 and hides 3 and
    ''' 4; without the reset the position carries on from the previous redraw and the new lines are
    ''' appended after the old ones. Hatches have no flag and are not reset here.
    ''' </summary>
    Public Sub zeroCounters(newobjects As clsMyObjectCollection)
        If newobjects.updateLines = True Then
            linePosition = 0
            lineMode = 0
        End If
        If newobjects.updatePolyLines = True Then
            polyLinePosition = 0
            polyLineMode = 0
        End If
        If newobjects.updateArcs = True Then
            arcPosition = 0
            arcMode = 0
        End If
        If newobjects.updateText = True Then
            textPosition = 0
            textMode = 0
        End If
        If newobjects.updateBlock = True Then
            blockPosition = 0
            blockMode = 0
        End If
        If newobjects.updateMtext = True Then
            multiTxtPosition = 0
            multiTxtMode = 0
        End If

        If newobjects.update3DPoly = True Then
            polyLinePosition3D = 0
            polyLineMode3d = 0
        End If
        If newobjects.updatePoints = True Then
            point3dPosition = 0
            point3dMode = 0
        End If
        If newobjects.updateSolids = True Then
            solidPosition = 0
            solidMode = 0
        End If
        If newobjects.updateface = True Then
            facePosition = 0
            faceMode = 0
        End If
        If newobjects.updateEllipse = True Then
            ellipsePosition = 0
            ellipseMode = 0
        End If
    End Sub
    Public Sub findEntity(handle As Long, ByRef entity As clsTalriLor, ByRef enttype As String)
        enttype = lookfor(handle, entity)
    End Sub
    ''' <summary>
    ''' Searches polylines, then text, then blocks for a record with the handle and returns P, T or
    ''' B; the first list that matches wins, so a handle present in two lists reports the earlier
    ''' kind. No match sets entity to Nothing and returns an empty string. The entityFOund flag is
    ''' not read here.
    ''' </summary>
    Public Function lookfor(handle As Long, ByRef entity As clsTalriLor) As String
        'looks for an object which is not yet found    
        If findHandle(polyLineCollection, handle, entity) = True Then Return "P"

        If findHandle(textCollection, handle, entity) = True Then Return "T"

        If findHandle(blockCollection, handle, entity) = True Then Return "B"


        entity = Nothing
        Return ""
    End Function
    ''' <summary>
    ''' Returns the first record with an equal handle through the ByRef argument; on no match the
    ''' argument is left as it was, which is why lookfor clears it afterwards.
    ''' </summary>
    Public Function findHandle(ByRef entities As List(Of clsTalriLor), handle As Long, ByRef entity As clsTalriLor) As Boolean
        For Each ITM In entities
            If ITM.handle = handle Then
                entity = ITM
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds all twelve lists from the dictionary keyed by handle, keeping their order and
    ''' dropping records whose handle is absent. Because deleteifnogood replaces each field through
    ''' ByRef, lists handed out earlier by the return functions are no longer the ones this object
    ''' uses.
    ''' </summary>
    Public Sub checkEntitites(entitiesList As Dictionary(Of Long, clsTalriLor))
        deleteifnogood(lineCollection, entitiesList)
        deleteifnogood(polyLineCollection, entitiesList)
        deleteifnogood(arcCollection, entitiesList)
        deleteifnogood(textCollection, entitiesList)
        deleteifnogood(blockCollection, entitiesList)
        deleteifnogood(mTextCollection, entitiesList)
        deleteifnogood(polyLineCollection3D, entitiesList)
        deleteifnogood(point3dCollectionARD, entitiesList)
        deleteifnogood(solidsCollection, entitiesList)
        deleteifnogood(ellipseCollection, entitiesList)
        deleteifnogood(FaceCollection, entitiesList)
        deleteifnogood(hatchCollection, entitiesList)
    End Sub
    ''' <summary>
    ''' Sums the record counts of all twelve kinds, hidden leftovers included, so it counts what is
    ''' tracked rather than what is visible.
    ''' </summary>
    Public Function totalcount() As Integer
        Dim count As Integer

        count += lineCollection.Count
        count += polyLineCollection.Count
        count += arcCollection.Count
        count += textCollection.Count
        count += blockCollection.Count
        count += mTextCollection.Count

        count += polyLineCollection3D.Count
        count += point3dCollectionARD.Count
        count += solidsCollection.Count
        count += ellipseCollection.Count
        count += FaceCollection.Count
        count += hatchCollection.Count

        Return count

    End Function
    ''' <summary>
    ''' Keeps each record whose handle is a key of the dictionary, but stores the dictionary's
    ''' record instead of the old one, so id and extended data come from the dictionary. With
    ''' handles [A, B, C] and a dictionary holding A and C, the list becomes [dict(A), dict(C)] and
    ''' the record that was third is now second, which changes what the next redraw reuses at each
    ''' position. An empty list returns at once and keeps its own instance.
    ''' </summary>
    Public Sub deleteifnogood(ByRef entities As List(Of clsTalriLor), entitiesList As Dictionary(Of Long, clsTalriLor))
        If entities.Count = 0 Then Return
        Dim outList As New List(Of clsTalriLor)
        Dim foundEnt As clsTalriLor

        For i = 0 To entities.Count - 1

            ' ContainsKey guards the indexer, which would throw for a missing handle; a missing
            ' handle only reaches the debug output and is dropped.
            If entitiesList.ContainsKey(entities(i).handle) = True Then
                foundEnt = entitiesList(entities(i).handle)
                outList.Add(foundEnt)
            Else
                Debug.Print("here")
            End If
        Next
        entities = outList
    End Sub
    ''' <summary>
    ''' Keeps each record whose object id opens in the transaction and reports every one that fails
    ''' in a message box with its index and handle; the list is then replaced by the survivors.
    ''' checkEntitites does not call this overload.
    ''' </summary>
    Public Sub deleteifnogood(ByRef entities As List(Of clsTalriLor), trans As Transaction)
        Dim objENT As DBObject
        Dim outList As New List(Of clsTalriLor)
        For i = 0 To entities.Count - 1

            Try
                objENT = trans.GetObject(entities(i).myObjId, OpenMode.ForRead)
                outList.Add(entities(i))
            Catch ex As Exception
                MsgBox("Error.  Handle is " & i & " " & entities(i).handle)
            End Try
        Next
        entities = outList
    End Sub
    ''' <summary>
    ''' Overwrites the XData of every tracked entity in all twelve lists with the application name
    ''' and the word Erased, replacing the key string the create paths wrote under that name; the
    ''' entities stay in the drawing and in the lists. Records that fail to open are skipped.
    ''' </summary>
    Public Sub deleteAllXDATA(ByVal trans As Transaction)

        deleteOneEntityGroupXDATA(lineCollection, trans)
        deleteOneEntityGroupXDATA(polyLineCollection, trans)
        deleteOneEntityGroupXDATA(arcCollection, trans)
        deleteOneEntityGroupXDATA(textCollection, trans)
        deleteOneEntityGroupXDATA(blockCollection, trans)
        deleteOneEntityGroupXDATA(mTextCollection, trans)
        deleteOneEntityGroupXDATA(polyLineCollection3D, trans)
        deleteOneEntityGroupXDATA(point3dCollectionARD, trans)
        deleteOneEntityGroupXDATA(solidsCollection, trans)
        deleteOneEntityGroupXDATA(ellipseCollection, trans)
        deleteOneEntityGroupXDATA(FaceCollection, trans)
        deleteOneEntityGroupXDATA(hatchCollection, trans)
    End Sub
    Private Sub deleteOneEntityGroupXDATA(entities As List(Of clsTalriLor), trans As Transaction)
        Dim objENT As DBObject
        For i = 0 To entities.Count - 1
            Try
                objENT = trans.GetObject(entities(i).myObjId, OpenMode.ForWrite)
                Dim xdat As New ResultBuffer(
                New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                                     New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), "Erased"))
                objENT.XData = xdat
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Erases every tracked entity but keeps the records, so they still hold the erased ids. A
    ''' later redraw opens them in a reuse branch, GetObject fails on the erased object, and the
    ''' catch branch builds a new entity whose record takes the same position. Failures while
    ''' erasing are ignored.
    ''' </summary>
    Public Sub deleteAllEntities(ByVal trans As Transaction)

        deleteOneEntityGroup(lineCollection, trans)
        deleteOneEntityGroup(polyLineCollection, trans)
        deleteOneEntityGroup(arcCollection, trans)
        deleteOneEntityGroup(textCollection, trans)
        deleteOneEntityGroup(blockCollection, trans)
        deleteOneEntityGroup(mTextCollection, trans)
        deleteOneEntityGroup(polyLineCollection3D, trans)
        deleteOneEntityGroup(point3dCollectionARD, trans)
        deleteOneEntityGroup(solidsCollection, trans)
        deleteOneEntityGroup(ellipseCollection, trans)
        deleteOneEntityGroup(hatchCollection, trans)
        deleteOneEntityGroup(FaceCollection, trans)
    End Sub
    ''' <summary>
    ''' Returns the position of the first block reference that opens, or -1.0E+30 for both
    ''' coordinates when the list is empty or none opens, so callers have to test for that value.
    ''' </summary>
    Public Function findInsertPointOfBlock(ByVal trans As Transaction) As clsXYPoint
        Return insertpointofblock(blockCollection, trans)
    End Function
    Private Function insertpointofblock(entities As List(Of clsTalriLor), trans As Transaction) As clsXYPoint
        Dim objENT As BlockReference

        Dim p As New clsXYPoint
        For i = 0 To entities.Count - 1
            Try
                objENT = trans.GetObject(entities(i).myObjId, OpenMode.ForWrite)
                p.x = objENT.Position.X
                p.y = objENT.Position.Y
                Return p
            Catch ex As Exception

            End Try
        Next
        p.x = -1.0E+30
        p.y = -1.0E+30
        Return p
    End Function
    Private Sub deleteOneEntityGroup(entities As List(Of clsTalriLor), trans As Transaction)
        Dim objENT As DBObject
        For i = 0 To entities.Count - 1
            Try
                objENT = trans.GetObject(entities(i).myObjId, OpenMode.ForWrite)
                objENT.Erase()
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Grows the caller's clsMaxMin by the corners of each visible entity across all twelve lists.
    ''' Hidden leftovers from a shorter redraw are left out, so the extents follow what is shown.
    ''' </summary>
    Public Sub maxminAllEntities(ByVal trans As Transaction, maxmin As clsMaxMin)
        maxminEnt(lineCollection, trans, maxmin)
        maxminEnt(polyLineCollection, trans, maxmin)
        maxminEnt(arcCollection, trans, maxmin)
        maxminEnt(textCollection, trans, maxmin)
        maxminEnt(blockCollection, trans, maxmin)
        maxminEnt(mTextCollection, trans, maxmin)
        maxminEnt(polyLineCollection3D, trans, maxmin)
        maxminEnt(point3dCollectionARD, trans, maxmin)
        maxminEnt(solidsCollection, trans, maxmin)
        maxminEnt(ellipseCollection, trans, maxmin)
        maxminEnt(hatchCollection, trans, maxmin)
        maxminEnt(FaceCollection, trans, maxmin)
    End Sub
    ''' <summary>
    ''' Each visible entity passes its minimum and maximum corners to checkxy. An entity with no
    ''' bounds makes Bounds.Value throw and the catch skips it, as it does for records that fail to
    ''' open.
    ''' </summary>
    Public Sub maxminEnt(entities As List(Of clsTalriLor), trans As Transaction, maxmin As clsMaxMin)
        Dim timeEnt As Entity
        For i = 0 To entities.Count - 1
            Try
                timeEnt = trans.GetObject(entities(i).myObjId, OpenMode.ForRead)
                If (timeEnt.Visible = True) Then

                    Dim ex As Extents3d = timeEnt.Bounds.Value

                    maxmin.checkxy(ex.MinPoint.X, ex.MinPoint.Y)
                    maxmin.checkxy(ex.MaxPoint.X, ex.MaxPoint.Y)
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Redraws points with the reuse-then-append scheme; offsets move x and y only, and z is taken
    ''' as given. With two tracked points and three input points, positions 0 and 1 are rewritten,
    ''' then at position 2 the test 3 &gt; 2 switches to mode 1 and the third point is appended.
    ''' With four tracked and two input, positions 0 and 1 are rewritten and records 2 and 3 are
    ''' hidden after the loop.
    ''' </summary>
    Public Sub addPoints(xDataKey As String, pointList As List(Of clsAutocadPoint), trans As Transaction, _
                              btr As BlockTableRecord, highlight As Boolean, _
                             xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim cent As clsAutocadPoint
        For Each cent In pointList
            ' The switch is tested before every item, so the mode flips as soon as the position
            ' reaches the list end and stays at 1 for the rest of this call and for later calls
            ' until zeroCounters.
            If point3dMode = 0 Then
                If (point3dPosition + 1) > point3dCollectionARD.Count Then
                    point3dMode = 1
                End If
            End If
            Select Case point3dMode
                Case 0      'reuse existing entity
                    Dim newent As DBPoint
                    ' newent has not been assigned yet, so the entry added to the dispose list
                    ' here is Nothing; the same holds in the other reuse branches below.
                    entitiesToDispose.Add(newent)
                    Try
                        newent = trans.GetObject(point3dCollectionARD(point3dPosition).myObjId, OpenMode.ForWrite)
                        point3dCollectionARD(point3dPosition).XEntityData = extendedDataForAdd
                        newent.Position = New Point3d(cent.x + xoff, cent.y + yoff, cent.z)
                        ' The layer name zOld keeps the entity's current layer; Trim and Option
                        ' Compare Text make a padded or upper-case ZOLD match as well.
                        If Trim(cent.pointLayer) <> "zOld" Then
                            newent.Layer = cent.pointLayer
                        End If
                        newent.Visible = True
                        point3dPosition += 1
                    Catch ex As Exception
                        ' When the record cannot be opened or rewritten, a new point takes over
                        ' the same position so list order still follows input order; the old
                        ' entity is not erased here.
                        Dim anent As New clsTalriLor
                        anent.myObjId = createPoint(xDataKey, cent, trans, btr, highlight, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        point3dCollectionARD(point3dPosition) = anent
                        point3dPosition += 1

                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createPoint(xDataKey, cent, trans, btr, highlight, xoff, yoff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    point3dCollectionARD.Add(anent)
                    point3dPosition += 1
            End Select
        Next

        'Hide unused entitites starting from point position
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        ' Records past the last one used are hidden rather than erased, so a later, longer redraw
        ' can reuse them; maxminEnt leaves them out because they are hidden.
        For i = point3dPosition To point3dCollectionARD.Count - 1
            Dim newent As DBPoint
            entitiesToDispose.Add(newent)
            Try

                newent = trans.GetObject(point3dCollectionARD(i).myObjId, OpenMode.ForWrite)

                newent.Visible = False

            Catch ex As Exception

            End Try
        Next

    End Sub
    ''' <summary>
    ''' Builds a point at the offset position, writes the key XData unless skipXData is set, appends
    ''' it to the block table record and registers it with the transaction. When setting the layer
    ''' throws, clsACW.addLayer creates it and the assignment is repeated. The handle goes back
    ''' through the ByRef argument as the decimal text of the handle's number, and the object id is
    ''' the return value.
    ''' </summary>
    Private Function createPoint(xDataKey As String, newPoint As clsAutocadPoint, trans As Transaction, _
                              btr As BlockTableRecord, highlight As Boolean, _
                             xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        Dim ptCenter As New Point3d(newPoint.x + xoff, newPoint.y + yoff, newPoint.z)
        Dim pt As DBPoint = New DBPoint(ptCenter)
        entitiesToDispose.Add(pt)
        If skipXData = False Then pt.XData = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))


        Dim objID As ObjectId = btr.AppendEntity(pt)
        trans.AddNewlyCreatedDBObject(pt, True)
        Try

            pt.Layer = newPoint.pointLayer
        Catch ex As Exception
            clsACW.addLayer(newPoint.pointLayer)
            pt.Layer = newPoint.pointLayer
        End Try

        handle = pt.Handle.Value.ToString
        Return objID
    End Function


    ''' <summary>
    ''' Redraws faces. Face points are used as given, with no xoff or yoff added in either the reuse
    ''' or the create path, and the reuse path writes the third point into both vertex 2 and vertex
    ''' 3, so a reused face has three distinct corners.
    ''' </summary>
    Public Sub addfaces(xDataKey As String, faceslist As List(Of clsAutocadFace), trans As Transaction, _
                             btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim timeFace As clsAutocadFace
        For Each timeFace In faceslist
            If faceMode = 0 Then
                If (facePosition + 1) > FaceCollection.Count Then
                    faceMode = 1
                End If
            End If

            Select Case faceMode
                Case 0      'reuse existing entity
                    Dim newEnt As Face
                    entitiesToDispose.Add(newEnt)
                    Try
                        newEnt = trans.GetObject(FaceCollection(facePosition).myObjId, OpenMode.ForWrite)
                        FaceCollection(facePosition).XEntityData = extendedDataForAdd

                        newEnt.SetVertexAt(0, New Point3d(timeFace.p1.x, timeFace.p1.y, timeFace.p1.z))
                        newEnt.SetVertexAt(1, New Point3d(timeFace.p2.x, timeFace.p2.y, timeFace.p2.z))
                        newEnt.SetVertexAt(2, New Point3d(timeFace.p3.x, timeFace.p3.y, timeFace.p3.z))
                        newEnt.SetVertexAt(3, New Point3d(timeFace.p3.x, timeFace.p3.y, timeFace.p3.z))
                        Dim col As myColourRec = timeFace.colour
                        ' Colour index 256 is ByLayer and is applied after the RGB colour, so a
                        ' reused face ends up with its layer's colour, while createface leaves the
                        ' RGB colour in place.
                        newEnt.Color = Color.FromRgb(col.red, col.green, col.blue)
                        newEnt.ColorIndex = 256
                        If Trim(timeFace.FaceLayer) <> "zOld" Then
                            newEnt.Layer = timeFace.FaceLayer
                        End If
                        newEnt.Visible = True
                        facePosition += 1
                    Catch ex As Exception
                        ' On failure the old face is erased if it can still be opened, then a new
                        ' one replaces its record at the same position.
                        Try
                            trans.GetObject(FaceCollection(facePosition).myObjId, OpenMode.ForWrite).Erase()
                        Catch
                        End Try
                        Dim anent As New clsTalriLor
                        anent.myObjId = createface(xDataKey, timeFace, trans, btr, highlight, lineweight, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        FaceCollection(facePosition) = anent
                        facePosition += 1
                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createface(xDataKey, timeFace, trans, btr, highlight, lineweight, xoff, yoff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    FaceCollection.Add(anent)
                    facePosition += 1
            End Select
        Next

        'Hide unused entitites starting from point position
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        For i = facePosition To FaceCollection.Count - 1
            Dim newEnt As Face
            entitiesToDispose.Add(newEnt)
            Try
                newEnt = trans.GetObject(FaceCollection(i).myObjId, OpenMode.ForWrite)
                newEnt.Visible = False

            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Creates a face from the three input points, appends it, sets the layer with on-demand
    ''' creation, registers it with the transaction and only then applies the RGB colour.
    ''' </summary>
    Private Function createface(xDataKey As String, newFace As clsAutocadFace, trans As Transaction, _
                                btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId
        Dim p1 As New Point3d(newFace.p1.x, newFace.p1.y, newFace.p1.z)
        Dim p2 As New Point3d(newFace.p2.x, newFace.p2.y, newFace.p2.z)
        Dim p3 As New Point3d(newFace.p3.x, newFace.p3.y, newFace.p3.z)

        Dim newEnt As New Face(p1, p2, p3, True, True, True, True)
        entitiesToDispose.Add(newEnt)
        If skipXData = False Then newEnt.XData = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))

        Dim objID As ObjectId = btr.AppendEntity(newEnt)
        Try

            newEnt.Layer = newFace.FaceLayer
        Catch ex As Exception
            clsACW.addLayer(newFace.FaceLayer)
            newEnt.Layer = newFace.FaceLayer
        End Try

        trans.AddNewlyCreatedDBObject(newEnt, True)
        Dim col As myColourRec = newFace.colour

        newEnt.Color = Color.FromRgb(col.red, col.green, col.blue)

        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function
    ''' <summary>
    ''' Redraws solids with the reuse-then-append scheme; offsets move x and y, and the colour is
    ''' ByLayer or the input's RGB value depending on colourbyLayer.
    ''' </summary>
    Public Sub addsolids(xDataKey As String, solidslist As List(Of clsAutocadSolid), trans As Transaction, _
                              btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim anautoCadSolid As clsAutocadSolid
        For Each anautoCadSolid In solidslist
            If solidMode = 0 Then
                If (solidPosition + 1) > solidsCollection.Count Then
                    solidMode = 1
                End If
            End If

            Select Case solidMode
                Case 0      'reuse existing entity

                    Dim newEnt As Solid
                    entitiesToDispose.Add(newEnt)
                    Try
                        newEnt = trans.GetObject(solidsCollection(solidPosition).myObjId, OpenMode.ForWrite)
                        solidsCollection(solidPosition).XEntityData = extendedDataForAdd

                        ' Input points p1 to p4 run around the outline, but a Solid fills its
                        ' corners in zig-zag order, so p3 goes to index 3 and p4 to index 2,
                        ' matching Solid(p1, p2, p4, p3) in createsolid. A square p1 (0,0), p2
                        ' (1,0), p3 (1,1), p4 (0,1) is stored as 0:(0,0), 1:(1,0), 2:(0,1),
                        ' 3:(1,1), which fills the square instead of drawing a bow tie.
                        newEnt.SetPointAt(0, New Point3d(anautoCadSolid.p1.x + xoff, anautoCadSolid.p1.y + yoff, anautoCadSolid.p1.z))
                        newEnt.SetPointAt(1, New Point3d(anautoCadSolid.p2.x + xoff, anautoCadSolid.p2.y + yoff, anautoCadSolid.p2.z))
                        newEnt.SetPointAt(3, New Point3d(anautoCadSolid.p3.x + xoff, anautoCadSolid.p3.y + yoff, anautoCadSolid.p3.z))
                        newEnt.SetPointAt(2, New Point3d(anautoCadSolid.p4.x + xoff, anautoCadSolid.p4.y + yoff, anautoCadSolid.p4.z))
                        Dim col As myColourRec = anautoCadSolid.colour
                        ' colourbyLayer selects colour index 256, which is ByLayer; otherwise the
                        ' RGB value is applied and the index is left alone.
                        If anautoCadSolid.colourbyLayer = True Then
                            newEnt.ColorIndex = 256
                        Else
                            newEnt.Color = Color.FromRgb(col.red, col.green, col.blue)
                        End If
                        If Trim(anautoCadSolid.solidLayer) <> "zOld" Then
                            newEnt.Layer = anautoCadSolid.solidLayer
                        End If
                        newEnt.Visible = True
                        solidPosition += 1
                    Catch ex As Exception
                        ' A solid that fails to rewrite is not erased before its replacement is
                        ' created; the new record simply takes the same position.
                        Dim anent As New clsTalriLor
                        anent.myObjId = createsolid(xDataKey, anautoCadSolid, trans, btr, highlight, lineweight, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        solidsCollection(solidPosition) = anent
                        solidPosition += 1
                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createsolid(xDataKey, anautoCadSolid, trans, btr, highlight, lineweight, xoff, yoff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    solidsCollection.Add(anent)
                    solidPosition += 1
            End Select
        Next

        'Hide unused entitites starting from point position
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        For i = solidPosition To solidsCollection.Count - 1
            Dim newEnt As Solid
            entitiesToDispose.Add(newEnt)
            Try
                newEnt = trans.GetObject(solidsCollection(i).myObjId, OpenMode.ForWrite)
                newEnt.Visible = False

            Catch ex As Exception

            End Try

        Next


    End Sub
    ''' <summary>
    ''' Builds the solid with the same corner order as the reuse path, sets the layer with on-demand
    ''' creation, registers it, and applies the colour last.
    ''' </summary>
    Private Function createsolid(xDataKey As String, newsolid As clsAutocadSolid, trans As Transaction, _
                              btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        Dim p1 As New Point3d(newsolid.p1.x + xoff, newsolid.p1.y + yoff, newsolid.p1.z)
        Dim p2 As New Point3d(newsolid.p2.x + xoff, newsolid.p2.y + yoff, newsolid.p2.z)
        Dim p3 As New Point3d(newsolid.p3.x + xoff, newsolid.p3.y + yoff, newsolid.p3.z)
        Dim p4 As New Point3d(newsolid.p4.x + xoff, newsolid.p4.y + yoff, newsolid.p4.z)

        Dim newEnt As New Solid(p1, p2, p4, p3)
        entitiesToDispose.Add(newEnt)
        If skipXData = False Then newEnt.XData = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))


        Dim objID As ObjectId = btr.AppendEntity(newEnt)
        Try

            newEnt.Layer = newsolid.solidLayer
        Catch ex As Exception
            clsACW.addLayer(newsolid.solidLayer)
            newEnt.Layer = newsolid.solidLayer
        End Try

        trans.AddNewlyCreatedDBObject(newEnt, True)
        Dim col As myColourRec = newsolid.colour
        If newsolid.colourbyLayer = True Then
            newEnt.ColorIndex = 256
        Else
            newEnt.Color = Color.FromRgb(col.red, col.green, col.blue)
        End If


        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function

    ''' <summary>
    ''' Redraws lines with the reuse-then-append scheme; z is 0 for both ends, and the given
    ''' lineweight is applied to reused and new lines alike.
    ''' </summary>
    Public Sub addLines(xDataKey As String, lineList As List(Of clsAutocadLine), trans As Transaction, _
                             btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim cline As clsAutocadLine
        For Each cline In lineList
            If lineMode = 0 Then
                If (linePosition + 1) > lineCollection.Count Then
                    lineMode = 1
                End If
            End If

            Select Case lineMode
                Case 0      'reuse existing entity
                    Dim newEnt As Line
                    entitiesToDispose.Add(newEnt)
                    Try
                        newEnt = trans.GetObject(lineCollection(linePosition).myObjId, OpenMode.ForWrite)
                        lineCollection(linePosition).XEntityData = extendedDataForAdd
                        newEnt.StartPoint = New Point3d(cline.x1 + xoff, cline.y1 + yoff, 0)
                        newEnt.EndPoint = New Point3d(cline.x2 + xoff, cline.y2 + yoff, 0)
                        newEnt.LineWeight = lineweight
                        If Trim(cline.lineLayer) <> "zOld" Then
                            newEnt.Layer = cline.lineLayer
                        End If
                        newEnt.Visible = True
                        linePosition += 1
                    Catch ex As Exception
                        ' A line that cannot be rewritten is erased while it can still be opened,
                        ' so its replacement does not leave a second copy behind; the new line's
                        ' record then takes the same position.
                        Try
                            trans.GetObject(lineCollection(linePosition).myObjId, OpenMode.ForWrite).Erase()
                        Catch
                        End Try
                        Dim anent As New clsTalriLor
                        anent.myObjId = createLine(xDataKey, cline, trans, btr, highlight, lineweight, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        lineCollection(linePosition) = anent
                        linePosition += 1
                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createLine(xDataKey, cline, trans, btr, highlight, lineweight, xoff, yoff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    lineCollection.Add(anent)
                    linePosition += 1
            End Select
        Next

        'Hide unused entitites starting from point position
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        For i = linePosition To lineCollection.Count - 1
            Dim newEnt As Line
            entitiesToDispose.Add(newEnt)
            Try
                newEnt = trans.GetObject(lineCollection(i).myObjId, OpenMode.ForWrite)
                newEnt.Visible = False

            Catch ex As Exception

            End Try
        Next


    End Sub
    ''' <summary>
    ''' Builds a flat line from the offset ends, writes XData and lineweight before appending, then
    ''' sets the layer, creating it through clsACW.addLayer when the first attempt throws, and
    ''' registers it with the transaction last.
    ''' </summary>
    Private Function createLine(xDataKey As String, newline As clsAutocadLine, trans As Transaction, _
                                btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId
        Dim p1 As New Point3d(newline.x1 + xoff, newline.y1 + yoff, 0)
        Dim p2 As New Point3d(newline.x2 + xoff, newline.y2 + yoff, 0)
        Dim newEnt As New Line(p1, p2)
        entitiesToDispose.Add(newEnt)
        If skipXData = False Then newEnt.XData = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))

        newEnt.LineWeight = lineweight
        Dim objID As ObjectId = btr.AppendEntity(newEnt)
        Try

            newEnt.Layer = newline.lineLayer
        Catch ex As Exception
            clsACW.addLayer(newline.lineLayer)
            newEnt.Layer = newline.lineLayer
        End Try

        trans.AddNewlyCreatedDBObject(newEnt, True)
        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function
    ''' <summary>
    ''' Redraws arcs; the centre gets the offsets and z 0, while radius and angles are copied as
    ''' given, in the radians the Arc entity uses. The zOld test here is not trimmed, so only an
    ''' unpadded zOld, in any case, keeps the current layer.
    ''' </summary>
    Public Sub addarcs(xDataKey As String, arcList As List(Of clsAutocadArc), trans As Transaction, _
                             btr As BlockTableRecord, highlight As Boolean, lineWeight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim cline As clsAutocadArc

        For Each cline In arcList
            If arcMode = 0 Then
                If (arcPosition + 1) > arcCollection.Count Then
                    arcMode = 1
                End If
            End If

            Select Case arcMode
                Case 0      'reuse existing entity
                    Dim newEnt As Arc
                    entitiesToDispose.Add(newEnt)

                    Try
                        newEnt = trans.GetObject(arcCollection(arcPosition).myObjId, OpenMode.ForWrite)
                        arcCollection(arcPosition).XEntityData = extendedDataForAdd

                        newEnt.Center = New Point3d(cline.xc + xoff, cline.yc + yoff, 0)
                        newEnt.Radius = cline.radius
                        newEnt.StartAngle = cline.startAngle
                        newEnt.EndAngle = cline.endAngle
                        newEnt.LineWeight = lineWeight
                        If cline.arcLayer <> "zOld" Then
                            newEnt.Layer = cline.arcLayer
                        End If
                        newEnt.Visible = True
                        arcPosition += 1
                    Catch ex As Exception
                        Dim anent As New clsTalriLor
                        anent.myObjId = createArc(xDataKey, cline, trans, btr, highlight, lineWeight, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        arcCollection(arcPosition) = anent
                        arcPosition += 1

                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createArc(xDataKey, cline, trans, btr, highlight, lineWeight, xoff, yoff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    arcCollection.Add(anent)
                    arcPosition += 1
            End Select
        Next

        'Hide unused entitites starting from point position
        Dim hideEnt As Arc
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        For i = arcPosition To arcCollection.Count - 1
            entitiesToDispose.Add(hideEnt)
            Try
                hideEnt = trans.GetObject(arcCollection(i).myObjId, OpenMode.ForWrite)
                hideEnt.Visible = False

            Catch ex As Exception

            End Try
        Next

    End Sub
    Private Function createArc(xDataKey As String, newline As clsAutocadArc, trans As Transaction, _
                                btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        ' The constructor's centre, radius and angles are all overwritten by the four assignments
        ' that follow, so only the input arc's values remain.
        Dim p1 As New Point3d(25, 25, 0)

        Dim newEnt As New Arc(p1, 25, 0, (180 * Math.PI / 180))
        entitiesToDispose.Add(newEnt)
        newEnt.Center = New Point3d(newline.xc + xoff, newline.yc + yoff, 0)
        newEnt.Radius = newline.radius
        newEnt.StartAngle = newline.startAngle
        newEnt.EndAngle = newline.endAngle
        If skipXData = False Then newEnt.XData = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))

        newEnt.LineWeight = lineweight
        Dim objID As ObjectId = btr.AppendEntity(newEnt)
        Try

            newEnt.Layer = newline.arcLayer
        Catch ex As Exception
            clsACW.addLayer(newline.arcLayer)
            newEnt.Layer = newline.arcLayer
        End Try

        trans.AddNewlyCreatedDBObject(newEnt, True)
        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function

    ''' <summary>
    ''' Redraws lightweight polylines. The reuse path also rewrites the key XData and sets the layer
    ''' directly, with no zOld test and no layer creation, so when setting the layer throws the
    ''' catch erases the old polyline and createPolyLine, which can add the layer, builds the
    ''' replacement.
    ''' </summary>
    Public Sub addPolyLines(xDataKey As String, polylinelist As List(Of clsAutocadPolyLine), trans As Transaction, _
                         btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                         xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim timePoly As clsAutocadPolyLine
        For Each timePoly In polylinelist
            If polyLineMode = 0 Then
                If (polyLinePosition + 1) > polyLineCollection.Count Then
                    polyLineMode = 1
                End If
            End If

            Select Case polyLineMode
                Case 0      'reuse existing entity
                    Dim newEnt As Polyline
                    Try
                        'dispose of entities when finished
                        entitiesToDispose.Add(newEnt)

                        newEnt = trans.GetObject(polyLineCollection(polyLinePosition).myObjId, OpenMode.ForWrite)
                        polyLineCollection(polyLinePosition).XEntityData = extendedDataForAdd

                        If skipXData = False Then
                            newEnt.XData = New ResultBuffer(
                                    New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                                    New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))
                        End If
                        newEnt.Layer = timePoly.polyLineLayer
                        newEnt.LineWeight = lineweight
                        newEnt.Elevation = timePoly.elevation
                        ' Linetype, RGB colour and linetype scale are applied only to pipes; a
                        ' linetype that cannot be set is ignored, and a scale of zero or less
                        ' keeps the current scale.
                        If timePoly.isPipe = True Then
                            Dim col As myColourRec = timePoly.colour
                            Try
                                newEnt.Linetype = timePoly.LINEtYPE
                            Catch ex As Exception

                            End Try

                            newEnt.Color = Color.FromRgb(col.red, col.green, col.blue)

                            If timePoly.lineTypeScale > 0.0 Then
                                newEnt.LinetypeScale = timePoly.lineTypeScale
                            End If


                        End If
                        newEnt.Visible = True
                        If timePoly.isClosed = True Then
                            newEnt.Closed = True
                        Else
                            newEnt.Closed = False
                        End If
                        ' Vertices are rewritten in place where possible. With five existing
                        ' vertices and three coords, 5 > 3 so Reset with reuse False clears them
                        ' and all three are added; with two existing and four coords, points 0 and
                        ' 1 are moved and 2 and 3 are added. Equal counts just move every point.
                        If newEnt.NumberOfVertices > timePoly.coords.Count Then
                            newEnt.Reset(False, 0)
                        End If
                        Dim aPoint, newPoint As Point2d, counter As Integer = -1
                        For Each aPoint In timePoly.coords
                            counter += 1
                            newPoint = New Point2d(xoff + aPoint.X, yoff + aPoint.Y)
                            If counter >= newEnt.NumberOfVertices Then
                                newEnt.AddVertexAt(counter, newPoint, 0, 0, 0)
                            Else
                                newEnt.SetPointAt(counter, newPoint)
                            End If
                            ' Start and end width both take the input width, so every segment has
                            ' constant width.
                            newEnt.SetStartWidthAt(counter, timePoly.width)
                            newEnt.SetEndWidthAt(counter, timePoly.width)
                        Next
                        ' Bulges are set after the vertex loop because they belong to vertices
                        ' that must already exist.
                        timePoly.setBulge(newEnt)

                        polyLinePosition += 1
                    Catch ex As Exception
                        Try
                            trans.GetObject(polyLineCollection(polyLinePosition).myObjId, OpenMode.ForWrite).Erase()
                        Catch
                        End Try
                        Dim anent As New clsTalriLor
                        anent.myObjId = createPolyLine(xDataKey, timePoly, trans, btr, highlight, lineweight, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        polyLineCollection(polyLinePosition) = anent
                        polyLinePosition += 1
                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createPolyLine(xDataKey, timePoly, trans, btr, highlight, lineweight, xoff, yoff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    polyLineCollection.Add(anent)
                    polyLinePosition += 1
            End Select
        Next

        'Hide unused entitites starting from point position
        Dim hideEnt As Polyline
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        For i = polyLinePosition To polyLineCollection.Count - 1
            entitiesToDispose.Add(hideEnt)
            Try
                hideEnt = trans.GetObject(polyLineCollection(i).myObjId, OpenMode.ForWrite)
                hideEnt.Visible = False

            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Builds a new polyline, appending it to the block table record before adding vertices, then
    ''' sets lineweight, closure, elevation and Plinegen; Plinegen True runs the linetype pattern on
    ''' through the vertices instead of restarting it at each one. Pipe styling follows the same
    ''' rules as the reuse path, the layer is created when needed, and bulges are applied before the
    ''' polyline is registered with the transaction.
    ''' </summary>
    Private Function createPolyLine(xDataKey As String, newline As clsAutocadPolyLine, trans As Transaction, _
                            btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                         xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        Dim newEnt As New Polyline
        entitiesToDispose.Add(newEnt)
        If skipXData = False Then newEnt.XData = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))

        Dim objID As ObjectId = btr.AppendEntity(newEnt)

        'apply coords
        Dim timePoint2d As Point2d
        Dim counter As Integer = -1
        For Each tmpcoord In newline.coords
            timePoint2d = New Point2d(tmpcoord.X + xoff, tmpcoord.Y + yoff)
            ' Each vertex is added at the current end, so counter holds its index for the width
            ' calls.
            newEnt.AddVertexAt(newEnt.NumberOfVertices, timePoint2d, 0, 0, 0)
            counter += 1
            newEnt.SetStartWidthAt(counter, newline.width)
            newEnt.SetEndWidthAt(counter, newline.width)
        Next
        newEnt.LineWeight = lineweight
        If newline.isClosed = True Then
            newEnt.Closed = True
        Else
            newEnt.Closed = False
        End If
        newEnt.Elevation = newline.elevation
        newEnt.Plinegen = True
        If newline.isPipe = True Then
            Dim col As myColourRec = newline.colour
            newEnt.Color = Color.FromRgb(col.red, col.green, col.blue)


            Try
                newEnt.Linetype = newline.LINEtYPE
            Catch ex As Exception

            End Try

            If newline.lineTypeScale > 0.0 Then
                newEnt.LinetypeScale = newline.lineTypeScale
            End If


        End If

        Try

            newEnt.Layer = newline.polyLineLayer
        Catch ex As Exception
            clsACW.addLayer(newline.polyLineLayer)
            newEnt.Layer = newline.polyLineLayer
        End Try

        newline.setBulge(newEnt)
        trans.AddNewlyCreatedDBObject(newEnt, True)
        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function

    ''' <summary>
    ''' Redraws block references; inputs with a blank name are skipped without using a position. The
    ''' reuse path changes the referenced definition, position, scale, rotation and layer but adds
    ''' no attribute references; only createBlock does that.
    ''' </summary>
    Public Sub addblock(xDataKey As String, blockList As List(Of clsAutocadBlock), trans As Transaction, _
                             btr As BlockTableRecord, highlight As Boolean, lineWeight As LineWeight, _
                         blockIDList As Dictionary(Of String, ObjectId), xoff As Double, yoff As Double, blockTable As BlockTable, ByRef entitiesToDispose As List(Of Entity))

        Dim cline As clsAutocadBlock
        For Each cline In blockList
            If Trim(cline.name) <> "" Then
                If blockMode = 0 Then
                    If (blockPosition + 1) > blockCollection.Count Then
                        blockMode = 1
                    End If
                End If

                Select Case blockMode
                    Case 0      'reuse existing entity
                        Dim newEnt As BlockReference
                        entitiesToDispose.Add(newEnt)
                        Try
                            newEnt = trans.GetObject(blockCollection(blockPosition).myObjId, OpenMode.ForWrite)
                            blockCollection(blockPosition).XEntityData = extendedDataForAdd
                            ' The name is upper-cased and .DWG removed before the lookup, so
                            ' Sign.dwg and SIGN both look up SIGN. An unknown name falls back to
                            ' the first entry the dictionary enumerates, and an empty dictionary
                            ' leaves the id as the null ObjectId.
                            Dim name As String = UCase(cline.name)
                            name = Replace(name, ".DWG", "")
                            Dim textStyleID As ObjectId
                            If blockIDList.ContainsKey(name) = True Then
                                textStyleID = blockIDList.Item(name)
                            Else
                                ' just set a default
                                ' should not be getting textStyleIDs which do not exist - this is on the Drawing side
                                For Each ITM In blockIDList

                                    textStyleID = ITM.Value
                                    Exit For
                                Next
                            End If
                            If skipXData = False Then
                                newEnt.XData = New ResultBuffer(
                                    New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                                    New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))
                            End If
                            newEnt.Position = New Point3d(cline.x + xoff, cline.y + yoff, cline.z)
                            newEnt.ScaleFactors = New Scale3d(cline.xScale, cline.yScale, cline.zScale)
                            newEnt.Rotation = cline.angle
                            ' The layer is set with no zOld test and no layer creation; when it
                            ' throws, the catch erases the old reference and builds a new one
                            ' through createBlock.
                            newEnt.Layer = cline.blockLayer
                            newEnt.BlockTableRecord = textStyleID
                            newEnt.Visible = True


                            blockPosition += 1
                        Catch ex As Exception
                            Try
                                trans.GetObject(blockCollection(blockPosition).myObjId, OpenMode.ForWrite).Erase()
                            Catch
                            End Try
                            Dim anent As New clsTalriLor
                            anent.myObjId = createBlock(xDataKey, cline, trans, btr, highlight, lineWeight, blockIDList, xoff, yoff, blockTable, anent.handle, entitiesToDispose)
                            anent.XEntityData = extendedDataForAdd
                            blockCollection(blockPosition) = anent
                            blockPosition += 1
                        End Try
                    Case 1      'add new entity
                        Dim anent As New clsTalriLor
                        anent.myObjId = createBlock(xDataKey, cline, trans, btr, highlight, lineWeight, blockIDList, xoff, yoff, blockTable, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        blockCollection.Add(anent)
                        blockPosition += 1

                End Select
            End If
        Next

        'Hide unused entitites starting from point position
        Dim hideEnt As BlockReference
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        For i = blockPosition To blockCollection.Count - 1
            entitiesToDispose.Add(hideEnt)
            Try
                hideEnt = trans.GetObject(blockCollection(i).myObjId, OpenMode.ForWrite)
                hideEnt.Visible = False

            Catch ex As Exception

            End Try
        Next

    End Sub
    ''' <summary>
    ''' Resolves the definition the same way as addblock, builds the reference at the offset
    ''' position with the input scale and rotation, sets layer and XData, and registers it before
    ''' any attributes are processed.
    ''' </summary>
    Private Function createBlock(xDataKey As String, newline As clsAutocadBlock, trans As Transaction, _
                             btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                         blockIDList As Dictionary(Of String, ObjectId), xoff As Double, yoff As Double, blockTable As BlockTable, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        Dim textStyleID As ObjectId
        Dim name As String = UCase(newline.name)
        name = Replace(name, ".DWG", "")

        If blockIDList.ContainsKey(name) = True Then
            textStyleID = blockIDList.Item(name)
        Else
            ' just set a default
            ' should not be getting textStyleIDs which do not exist - this is on the Drawing side
            For Each ITM In blockIDList
                textStyleID = ITM.Value
                Exit For
            Next
        End If

        Dim newEnt As New BlockReference(New Point3d(newline.x + xoff, newline.y + yoff, newline.z), textStyleID)
        entitiesToDispose.Add(newEnt)
        newEnt.ScaleFactors = New Scale3d(newline.xScale, newline.yScale, newline.zScale)
        newEnt.Rotation = newline.angle

        Dim objID As ObjectId = btr.AppendEntity(newEnt)

        Try

            newEnt.Layer = newline.blockLayer
        Catch ex As Exception
            clsACW.addLayer(newline.blockLayer)
            newEnt.Layer = newline.blockLayer
        End Try
        If skipXData = False Then
            newEnt.XData = New ResultBuffer(
             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))
        End If
        trans.AddNewlyCreatedDBObject(newEnt, True)




        ' Process the attribute definitions
        If newline.checkForAttributes = True Then
            Dim ent As Entity
            entitiesToDispose.Add(ent)
            Dim name2 As String = Replace(UCase(newline.name), ".DWG", "")

            ' When checkForAttributes is set, each attribute definition in the named block
            ' definition gets an attribute reference placed through the reference's
            ' BlockTransform, appended to the reference and registered with the transaction. A
            ' name not found in the block table throws at the lookup and the whole step is
            ' skipped; a failure on one entity skips only that entity.
            Try
                Dim btr2 As BlockTableRecord = blockTable(name2).GetObject(OpenMode.ForRead)

                ' Add the attribute references for the block's attribute definitions

                Dim atts As Teigha.DatabaseServices.AttributeCollection = newEnt.AttributeCollection

                Dim rec As BlockTableRecordEnumerator = btr2.GetEnumerator
                For Each id As ObjectId In btr2
                    Try
                        ent = CType(id.GetObject(OpenMode.ForWrite), Entity)
                        If TypeOf ent Is AttributeDefinition Then

                            Dim ad As AttributeDefinition =
                                TryCast(ent, AttributeDefinition)

                            Dim ar As New AttributeReference()

                            ar.SetAttributeFromBlock(ad, newEnt.BlockTransform)

                            If IsDBNull(ad) Or ar.IsDisposed Or IsDBNull(ar) Or ad.IsDisposed Then
                            Else
                                atts.AppendAttribute(ar)

                                trans.AddNewlyCreatedDBObject(ar, True)
                            End If
                        End If
                        ent.Dispose()
                    Catch

                    End Try

                Next

            Catch

            End Try
        End If
        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function

    Public Sub updateEntities()

    End Sub

    ''' <summary>
    ''' Redraws single-line text; inputs whose text is blank after trimming are skipped without
    ''' using a position. The reuse path rewrites the XData as application name, key and the input's
    ''' additionalData, or the name alone when skipXData is set.
    ''' </summary>
    Public Sub addtext(xDataKey As String, textList As List(Of clsAutocadText), trans As Transaction, _
                           btr As BlockTableRecord, highlight As Boolean, lineWeight As LineWeight, _
                         xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim cline As clsAutocadText
        For Each cline In textList
            If Trim(cline.text) <> "" Then
                If textMode = 0 Then
                    If (textPosition + 1) > textCollection.Count Then
                        textMode = 1
                    End If
                End If

                Select Case textMode
                    Case 0      'reuse existing entity
                        Dim newEnt As DBText
                        entitiesToDispose.Add(newEnt)
                        Try
                            newEnt = trans.GetObject(textCollection(textPosition).myObjId, OpenMode.ForWrite)
                            textCollection(textPosition).XEntityData = extendedDataForAdd
                            If skipXData = False Then
                                newEnt.XData = New ResultBuffer(
                                New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                                New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey),
                                New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), cline.additionalData))
                            Else
                                newEnt.XData = New ResultBuffer(
                                    New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"))
                            End If


                            newEnt.TextString = cline.text
                            newEnt.Height = cline.textSize
                            newEnt.Rotation = cline.textAngle
                            ' Styles are looked up by upper-cased name in zdat.textStyleID, which
                            ' also supplies width factor and oblique angle; an unknown style uses
                            ' the __ARDTEXTDEF entry, which must be present, and in that case the
                            ' oblique angle keeps its current value.
                            If zdat.textStyleID.ContainsKey(UCase(cline.textStyle)) Then
                                newEnt.TextStyleId = zdat.textStyleID.Item(UCase(cline.textStyle)).ObjectId
                                newEnt.WidthFactor = zdat.textStyleID.Item(UCase(cline.textStyle)).xscale
                                newEnt.Oblique = zdat.textStyleID.Item(UCase(cline.textStyle)).obliqueAngle
                            Else
                                newEnt.TextStyleId = zdat.textStyleID.Item("__ARDTEXTDEF").ObjectId
                                newEnt.WidthFactor = zdat.textStyleID.Item("__ARDTEXTDEF").xscale

                            End If
                            newEnt.HorizontalMode = cline.horizontalMode
                            newEnt.VerticalMode = cline.verticalMode
                            ' Left-and-baseline text is anchored at Position and any other
                            ' justification at AlignmentPoint; an error setting either is ignored,
                            ' and returnText reads back with the same test.
                            If newEnt.HorizontalMode = TextHorizontalMode.TextLeft And newEnt.VerticalMode = TextVerticalMode.TextBase Then
                                Try
                                    newEnt.Position = New Point3d(cline.x + xoff, cline.y + yoff, 0)
                                Catch ex As Exception

                                End Try


                            Else
                                Try
                                    newEnt.AlignmentPoint = New Point3d(cline.x + xoff, cline.y + yoff, 0)
                                Catch ex As Exception

                                End Try
                            End If

                            ' zOld keeps the current layer; otherwise a layer that cannot be set
                            ' is created with clsACW.addLayer and set again.
                            Try
                                If Trim(cline.textLayer) <> "zOld" Then
                                    newEnt.Layer = cline.textLayer
                                End If
                            Catch ex As Exception
                                clsACW.addLayer(cline.textLayer)
                                newEnt.Layer = cline.textLayer
                            End Try
                            newEnt.Visible = True

                            ' The downgrade, upgrade and second Rotation assignment match the end
                            ' of createText, so both paths leave the text in the same state.
                            newEnt.DowngradeOpen()
                            newEnt.UpgradeOpen()
                            newEnt.Rotation = cline.textAngle
                            textPosition += 1
                        Catch ex As Exception
                            Dim anent As New clsTalriLor
                            ' Replacement text is always created with ByLayer lineweight, whatever
                            ' lineweight the caller passed.
                            anent.myObjId = createText(xDataKey, cline, trans, btr, highlight, Teigha.DatabaseServices.LineWeight.ByLayer, xoff, yoff, anent.handle, entitiesToDispose)
                            anent.XEntityData = extendedDataForAdd
                            textCollection(textPosition) = anent
                            textPosition += 1

                        End Try
                    Case 1      'add new entity
                        Dim anent As New clsTalriLor
                        anent.myObjId = createText(xDataKey, cline, trans, btr, highlight, Teigha.DatabaseServices.LineWeight.ByLayer, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        textCollection.Add(anent)
                        textPosition += 1
                End Select
            End If
        Next

        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)

        ' Leftover text records are hidden; unlike the other kinds, nothing is added to the
        ' dispose list here.
        For i = textPosition To textCollection.Count - 1
            Try
                Dim newEnt As DBText = trans.GetObject(textCollection(i).myObjId, OpenMode.ForWrite)

                newEnt.Visible = False

            Catch ex As Exception

            End Try
        Next

    End Sub
    ''' <summary>
    ''' Appends the text first and then applies the working database's defaults, so the assignments
    ''' that follow override them. A text size below 0.001 is raised to 0.001 on the input object
    ''' itself, so a size of 0 becomes 0.001 in the caller's clsAutocadText as well. The XData
    ''' always carries key and additionalData; skipXData is not read here.
    ''' </summary>
    Private Function createText(xDataKey As String, newline As clsAutocadText, trans As Transaction, _
                           btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                         xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        Dim newEnt As New DBText
        entitiesToDispose.Add(newEnt)
        Dim objID As ObjectId = btr.AppendEntity(newEnt)
        newEnt.SetDatabaseDefaults(HostApplicationServices.WorkingDatabase)


        If newline.horizontalMode = TextHorizontalMode.TextLeft And newline.verticalMode = TextVerticalMode.TextBase Then
            Try
                newEnt.Position = New Point3d(newline.x + xoff, newline.y + yoff, 0)
            Catch ex As Exception

            End Try

        Else
            Try

                newEnt.AlignmentPoint = New Point3d(newline.x + xoff, newline.y + yoff, 0)
            Catch ex As Exception

            End Try

        End If
        newEnt.Rotation = newline.textAngle

        If zdat.textStyleID.ContainsKey(UCase(newline.textStyle)) Then
            newEnt.TextStyleId = zdat.textStyleID.Item(UCase(newline.textStyle)).ObjectId

            newEnt.WidthFactor = zdat.textStyleID.Item(UCase(newline.textStyle)).xscale
            newEnt.Oblique = zdat.textStyleID.Item(UCase(newline.textStyle)).obliqueAngle
        Else
            newEnt.TextStyleId = zdat.textStyleID.Item("__ARDTEXTDEF").ObjectId
            newEnt.WidthFactor = zdat.textStyleID.Item("__ARDTEXTDEF").xscale

        End If
        If newline.textSize < 0.001 Then newline.textSize = 0.001
        newEnt.Height = newline.textSize
        newEnt.TextString = newline.text
        newEnt.VerticalMode = newline.verticalMode
        newEnt.HorizontalMode = newline.horizontalMode
        Try

            newEnt.Layer = newline.textLayer
        Catch ex As Exception
            clsACW.addLayer(newline.textLayer)
            newEnt.Layer = newline.textLayer
        End Try
        newEnt.XData = New ResultBuffer(
                           New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                           New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey),
                           New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), newline.additionalData))
        trans.AddNewlyCreatedDBObject(newEnt, True)
        newEnt.DowngradeOpen()
        newEnt.UpgradeOpen()
        newEnt.Rotation = newline.textAngle

        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function

    ''' <summary>
    ''' Redraws multiline text. Contents go through SetContentsRtf, so the input text is taken as
    ''' RTF. The reuse path copies textSize without the 0.001 floor that createMText applies, leaves
    ''' the XData as it was, and always assigns the layer, with no zOld test.
    ''' </summary>
    Public Sub addMtext(xDataKey As String, multiTxtList As List(Of clsautocadMText), trans As Transaction, _
                         btr As BlockTableRecord, highlight As Boolean, lineWeight As LineWeight, _
                         xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim cline As clsautocadMText
        For Each cline In multiTxtList
            If multiTxtMode = 0 Then
                If (multiTxtPosition + 1) > mTextCollection.Count Then
                    multiTxtMode = 1
                End If
            End If

            Select Case multiTxtMode
                Case 0      'reuse existing entity

                    Dim newEnt As MText
                    entitiesToDispose.Add(newEnt)

                    Try
                        newEnt = trans.GetObject(mTextCollection(multiTxtPosition).myObjId, OpenMode.ForWrite)
                        mTextCollection(multiTxtPosition).XEntityData = extendedDataForAdd

                        newEnt.SetContentsRtf(cline.text)
                        newEnt.TextHeight = cline.textSize
                        newEnt.Height = cline.textHeight

                        newEnt.BackgroundFill = cline.backGroundFill
                        newEnt.Width = cline.textWidth
                        Try
                            newEnt.Location = New Point3d(cline.x + xoff, cline.y + yoff, 0)
                        Catch ex As Exception

                        End Try

                        newEnt.Attachment = cline.attachmentPoint
                        newEnt.Rotation = cline.textAngle
                        ' Same style lookup as addtext, but only the style id is set here.
                        If zdat.textStyleID.ContainsKey(UCase(cline.textStyle)) Then
                            newEnt.TextStyleId = zdat.textStyleID.Item(UCase(cline.textStyle)).ObjectId
                        Else
                            newEnt.TextStyleId = zdat.textStyleID.Item("__ARDTEXTDEF").ObjectId
                        End If
                        Try
                            newEnt.Layer = cline.textLayer
                        Catch ex As Exception
                            clsACW.addLayer(cline.textLayer)
                            newEnt.Layer = cline.textLayer
                        End Try

                        newEnt.Visible = True
                        multiTxtPosition += 1
                    Catch ex As Exception
                        Dim anent As New clsTalriLor
                        anent.myObjId = createMText(xDataKey, cline, trans, btr, highlight, Teigha.DatabaseServices.LineWeight.ByLayer, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        mTextCollection(multiTxtPosition) = anent
                        multiTxtPosition += 1

                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createMText(xDataKey, cline, trans, btr, highlight, Teigha.DatabaseServices.LineWeight.ByLayer, xoff, yoff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    mTextCollection.Add(anent)
                    multiTxtPosition += 1
            End Select
        Next

        Dim newEnt2 As MText
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        For i = multiTxtPosition To mTextCollection.Count - 1
            entitiesToDispose.Add(newEnt2)
            Try
                newEnt2 = trans.GetObject(mTextCollection(i).myObjId, OpenMode.ForWrite)

                newEnt2.Visible = False

            Catch ex As Exception

            End Try
        Next

    End Sub
    ''' <summary>
    ''' Builds multiline text with the 0.001 height floor, sets its style, appends it, sets the
    ''' layer with on-demand creation, writes the XData, and forces ByLayer colour through colour
    ''' index 256 before registering it.
    ''' </summary>
    Private Function createMText(xDataKey As String, newline As clsautocadMText, trans As Transaction, _
                           btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                         xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        Dim newEnt As New MText
        entitiesToDispose.Add(newEnt)

        newEnt.SetContentsRtf(newline.text)
        If newline.textSize < 0.001 Then newline.textSize = 0.001
        newEnt.TextHeight = newline.textSize
        newEnt.Height = newline.textHeight
        newEnt.BackgroundFill = newline.backGroundFill
        newEnt.Width = newline.textWidth
        newEnt.Attachment = newline.attachmentPoint
        Try
            newEnt.Location = New Point3d(newline.x + xoff, newline.y + yoff, 0)
        Catch ex As Exception

        End Try
        newEnt.Rotation = newline.textAngle
        If zdat.textStyleID.ContainsKey(UCase(newline.textStyle)) Then
            newEnt.TextStyleId = zdat.textStyleID.Item(UCase(newline.textStyle)).ObjectId
        Else
            newEnt.TextStyleId = zdat.textStyleID.Item("__ARDTEXTDEF").ObjectId
        End If
        Dim objID As ObjectId = btr.AppendEntity(newEnt)

        Try

            newEnt.Layer = newline.textLayer
        Catch ex As Exception
            clsACW.addLayer(newline.textLayer)
            newEnt.Layer = newline.textLayer
        End Try
        If skipXData = False Then
            newEnt.XData = New ResultBuffer(
                          New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                           New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))
        Else
            newEnt.XData = New ResultBuffer(
                       New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"))
        End If


        newEnt.ColorIndex = 256
        trans.AddNewlyCreatedDBObject(newEnt, True)
        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function


    ''' <summary>
    ''' Redraws 3D polylines. A reused record is not rewritten: its entity is erased and a fresh one
    ''' created, so every redraw gives these records new ids and handles. When opening the old
    ''' entity fails, the catch creates the replacement without erasing anything. Leftover records
    ''' are hidden as for the other kinds.
    ''' </summary>
    Public Sub add3dPolyLines(xDataKey As String, polylinelist As List(Of clsAutocad3dPolyLine), trans As Transaction, _
                           btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                           xOff As Double, yOff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim timePolyLine As clsAutocad3dPolyLine
        For Each timePolyLine In polylinelist
            If polyLineMode3d = 0 Then
                If (polyLinePosition3D + 1) > polyLineCollection3D.Count Then
                    polyLineMode3d = 1
                End If
            End If

            Select Case polyLineMode3d
                Case 0      'reuse existing entity
                    Dim newEnt As Polyline3d
                    Try
                        entitiesToDispose.Add(newEnt)

                        newEnt = trans.GetObject(polyLineCollection3D(polyLinePosition3D).myObjId, OpenMode.ForWrite)
                        polyLineCollection3D(polyLinePosition3D).XEntityData = extendedDataForAdd

                        newEnt.Erase()
                        Dim arendpoly As New clsTalriLor
                        arendpoly.myObjId = createPolyLine3d(xDataKey, timePolyLine, trans, btr, highlight, lineweight, xOff, yOff, arendpoly.handle, entitiesToDispose)
                        arendpoly.XEntityData = extendedDataForAdd
                        polyLineCollection3D(polyLinePosition3D) = arendpoly


                        polyLinePosition3D += 1
                    Catch ex As Exception
                        Dim anent As New clsTalriLor
                        anent.myObjId = createPolyLine3d(xDataKey, timePolyLine, trans, btr, highlight, lineweight, xOff, yOff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        polyLineCollection3D(polyLinePosition3D) = anent
                        polyLinePosition3D += 1
                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createPolyLine3d(xDataKey, timePolyLine, trans, btr, highlight, lineweight, xOff, yOff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    polyLineCollection3D.Add(anent)
                    polyLinePosition3D += 1
            End Select
        Next

        'Hide unused entitites starting from point position
        Dim hideEnt As Polyline3d
        For i = polyLinePosition3D To polyLineCollection3D.Count - 1
            entitiesToDispose.Add(hideEnt)
            Try
                hideEnt = trans.GetObject(polyLineCollection3D(i).myObjId, OpenMode.ForWrite)
                hideEnt.Visible = False
            Catch ex As Exception

            End Try
        Next

    End Sub
    ''' <summary>
    ''' Collects the offset vertices, with z kept as given, into a simple open 3D polyline, appends
    ''' it, sets the layer with on-demand creation, writes the XData and registers it.
    ''' </summary>
    Private Function createPolyLine3d(xDataKey As String, newline As clsAutocad3dPolyLine, trans As Transaction, _
                            btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                         xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        Dim tmpPoint As New Point3dCollection
        Dim timePoint3d As Point3d
        For Each tmpcoord In newline.coords
            timePoint3d = New Point3d(tmpcoord.X + xoff, tmpcoord.Y + yoff, tmpcoord.Z)
            tmpPoint.Add(timePoint3d)
        Next

        Dim newEnt As New Polyline3d(Poly3dType.SimplePoly, tmpPoint, False)
        entitiesToDispose.Add(newEnt)
        Dim objID As ObjectId = btr.AppendEntity(newEnt)


        Try

            newEnt.Layer = newline.polyLineLayer
        Catch ex As Exception
            clsACW.addLayer(newline.polyLineLayer)
            newEnt.Layer = newline.polyLineLayer
        End Try

        If skipXData = False Then newEnt.XData = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))
        trans.AddNewlyCreatedDBObject(newEnt, True)
        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function


    ''' <summary>
    ''' Redraws ellipses with the same erase-and-recreate treatment as 3D polylines, so reused
    ''' records also get new ids and handles on every redraw.
    ''' </summary>
    Public Sub addellipse(xDataKey As String, ellipseList As List(Of clsAutocadEllipse), trans As Transaction, _
                             btr As BlockTableRecord, highlight As Boolean, lineWeight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef entitiesToDispose As List(Of Entity))

        Dim cellipse As clsAutocadEllipse
        For Each cellipse In ellipseList
            If ellipseMode = 0 Then
                If (ellipsePosition + 1) > ellipseCollection.Count Then
                    ellipseMode = 1
                End If
            End If

            Select Case ellipseMode
                Case 0      'reuse existing entity

                    Dim newEnt As Ellipse
                    entitiesToDispose.Add(newEnt)
                    Try
                        newEnt = trans.GetObject(ellipseCollection(ellipsePosition).myObjId, OpenMode.ForWrite)
                        ellipseCollection(ellipsePosition).XEntityData = extendedDataForAdd
                        newEnt.Erase()
                        Dim arendpoly As New clsTalriLor
                        arendpoly.myObjId = createEllipse(xDataKey, cellipse, trans, btr, highlight, lineWeight, xoff, yoff, arendpoly.handle, entitiesToDispose)
                        arendpoly.XEntityData = extendedDataForAdd
                        ellipseCollection(ellipsePosition) = arendpoly

                        ellipsePosition += 1
                    Catch ex As Exception
                        Dim anent As New clsTalriLor
                        anent.myObjId = createEllipse(xDataKey, cellipse, trans, btr, highlight, lineWeight, xoff, yoff, anent.handle, entitiesToDispose)
                        anent.XEntityData = extendedDataForAdd
                        ellipseCollection(ellipsePosition) = anent
                        ellipsePosition += 1
                    End Try
                Case 1      'add new entity
                    Dim anent As New clsTalriLor
                    anent.myObjId = createEllipse(xDataKey, cellipse, trans, btr, highlight, lineWeight, xoff, yoff, anent.handle, entitiesToDispose)
                    anent.XEntityData = extendedDataForAdd
                    ellipseCollection.Add(anent)
                    ellipsePosition += 1
            End Select
        Next

        'Hide unused entitites starting from point position

        Dim hideEnt As Ellipse
        Dim table As BlockTable = trans.GetObject(zdat.bdb.BlockTableId, OpenMode.ForRead)
        For i = ellipsePosition To ellipseCollection.Count - 1
            entitiesToDispose.Add(hideEnt)
            Try
                hideEnt = trans.GetObject(ellipseCollection(i).myObjId, OpenMode.ForWrite)
                hideEnt.Visible = False

            Catch ex As Exception

            End Try
        Next

    End Sub
    Private Function createEllipse(xDataKey As String, newline As clsAutocadEllipse, trans As Transaction, _
                                btr As BlockTableRecord, highlight As Boolean, lineweight As LineWeight, _
                             xoff As Double, yoff As Double, ByRef handle As String, ByRef entitiesToDispose As List(Of Entity)) As ObjectId

        ' location(0) and location(1) give the centre, offset into place with z 0; the major axis
        ' comes from pmajor as a vector from the centre, so it gets no offset. The normal is +Z
        ' and the parameters run from 0 to 2π, a full ellipse. With pmajor (10, 0, 0) and
        ' radiusRatio 0.5 the ellipse is 20 wide along X and 10 tall.
        Dim centerpoint As New Point3d(newline.location(0) + xoff, newline.location(1) + yoff, 0)
        Dim normal As New Vector3d(0, 0, 1)
        Dim majortMajor As New Vector3d(newline.pmajor)


        Dim newEnt As New Ellipse(centerpoint, normal, majortMajor, newline.radiusRatio, 0, (360 * Math.PI / 180))
        entitiesToDispose.Add(newEnt)

        If skipXData = False Then newEnt.XData = New ResultBuffer(
                             New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"),
                             New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), xDataKey))
        newEnt.LineWeight = lineweight
        Dim objID As ObjectId = btr.AppendEntity(newEnt)
        Try

            newEnt.Layer = newline.Layer
        Catch ex As Exception
            clsACW.addLayer(newline.Layer)
            newEnt.Layer = newline.Layer
        End Try

        trans.AddNewlyCreatedDBObject(newEnt, True)
        handle = newEnt.Handle.Value.ToString
        Return objID
    End Function

End Class
