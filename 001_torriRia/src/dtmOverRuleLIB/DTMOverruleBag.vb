' Registers a drawable overrule on Mline entities, or on another registered class, that carry
' extended data under one application name, and takes over how they draw. DTMOverruleBag owns the
' list of overrules and switches them on and off as a group. SetData and GetData write and read
' that application's slice of an object's XData. In WorldDraw, the first XData value is a
' pipe-delimited record whose first four characters choose a renderer. The record is parsed with
' the matching clsOverRules* class and drawing is handed to shared surface, DTM-collection or road
' objects. The caller constructs the bag with a class, or calls Register, before drawing is
' overruled, and calls Unregister to stop it.
Option Compare Text
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Namespace dtmOverRuleLIB


    Public Class DTMOverruleBag
        Implements IDisposable

        ''' <summary>
        ''' Holds exactly one DTMDrawOverrule, added by subNew. Register and Unregister loop over
        ''' this list, so any further overrule added here is switched along with it.
        ''' </summary>
        Private mOverrules As List(Of Overrule)
        Private Property MyOverrules As List(Of Overrule)
            Get
                Return mOverrules
            End Get
            Set(ByVal value As List(Of Overrule))
                mOverrules = value
            End Set
        End Property
        Public Shared ReadOnly Property DictName()
            Get
                Return mDictName
            End Get
        End Property

        Private bcadOverRule As DTMDrawOverrule
        ''' <summary>
        ''' The registered application name whose XData both triggers the overrule and holds its
        ''' record.
        ''' </summary>
        Private Const mDictName As String = "_A_O_R_"
        Private disposedValue As Boolean = False        ' To detect redundant calls
        ''' <summary>
        ''' Shared across all bags and defaults to the Mline class. The constructor that takes a
        ''' class overwrites it for every instance.
        ''' </summary>
        Private Shared mRegisterClass As RXClass = RXObject.GetClass(GetType(Mline))

        Sub New()
            MyBase.New()
            subNew()
        End Sub
        Sub New(regClass As RXClass)
            MyBase.New()
            subNew()
            RegisterClass = regClass
            ' Registering inside the constructor means this overload needs no separate Register
            ' call.
            If regClass IsNot Nothing Then Register(RegisterClass)
        End Sub

        Private Sub subNew()
            MyOverrules = New List(Of Overrule)()
            MyOverrules.Add(New DTMOverruleBag.DTMDrawOverrule())
        End Sub

        '' This is the object types that will be Overruled. 
        Friend Shared Property RegisterClass As RXClass
            Get
                Return mRegisterClass
            End Get
            Set(value As RXClass)
                mRegisterClass = value
            End Set
        End Property

        '' Overrule namespace-scoped registration function
        Public Sub Register(regClass As RXClass)
            If regClass IsNot Nothing Then
                For Each myOverrule In Me.MyOverrules
                    ' Each overrule is attached to the given runtime class; the same list object
                    ' is later removed in Unregister.
                    Overrule.AddOverrule(regClass, myOverrule, False)

                    '' The data to trigger this Overrule was attached
                    '' as extended data under this application name.
                    myOverrule.SetXDataFilter(DictName)
                Next

                '' Turn Overruling on.
                Overrule.Overruling = True
            End If
        End Sub

        '' Overrule namespace-scoped registration function
        Public Sub Register()
            Me.Register(RegisterClass)
        End Sub

        Public Sub Unregister(regClass As RXClass)
            If regClass IsNot Nothing Then
                For Each myOverrule In Me.MyOverrules
                    Overrule.RemoveOverrule(regClass, myOverrule)
                Next

                '' Turn Overruling off
                Overrule.Overruling = False
            End If
        End Sub

        Public Sub Unregister()
            Me.Unregister(RegisterClass)
            ' Also disposes the shared RXClass object that RegisterClass returns.
            If mRegisterClass IsNot Nothing Then mRegisterClass.Dispose()
        End Sub

        '' Set the extended data
        Friend Shared Sub SetData(obj As DBObject, resbuf As ResultBuffer)
            ' The first entry is the application-name code with DictName; the caller's values
            ' follow it, so GetData finds them as this app's section.
            Dim rb = New ResultBuffer(New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), DictName))

            For Each tv As TypedValue In resbuf
                rb.Add(tv)
            Next
            ' Assigning XData writes to the object, so the object must be open for write.
            obj.XData = rb
        End Sub

        '' Get the extended data
        Friend Shared Function GetData(objId As ObjectId) As ResultBuffer
            ' The True argument lets erased objects be opened as well.
            Using obj = objId.Open(OpenMode.ForRead, True)
                GetData = GetData(obj)
                obj.Close()
            End Using
        End Function

        ''' <summary>
        ''' Returns the values between this app's name entry and the next app's name entry, or the
        ''' end of the array. For example, with [App X, "a", App _A_O_R_, "T001|…", 2.0, App Y],
        ''' posApp is 2, posNext is 5 and length is 2, so two values come back. Nothing is returned
        ''' when the app is absent. The caller must pass an object whose XData is not Nothing, since
        ''' AsArray is called directly on it.
        ''' </summary>
        Friend Shared Function GetData(obj As DBObject) As ResultBuffer
            Dim rbin = obj.XData
            Dim rbArray = rbin.AsArray()

            Dim posApp = Array.FindIndex(rbArray, AddressOf MyXdata)

            '' If we didn't find data for this application, 
            '' return nothing
            If posApp = -1 Then Return Nothing

            Dim posNext = Array.FindIndex(rbArray, posApp + 1, AddressOf AnyXdata)
            ' With no later app entry the section runs to the end of the array. UBound + 1 is the
            ' element count.
            If posNext = -1 Then posNext = UBound(rbArray) + 1

            Dim length = posNext - posApp - 1
            ' When the app-name entry is the last element, length is 0. rbOut(-1) is then an empty
            ' array and the result is an empty buffer.
            Dim rbOut(length - 1) As TypedValue

            Array.Copy(rbArray, posApp + 1, rbOut, 0, length)

            Dim rbResult = New ResultBuffer()

            For Each tv In rbOut
                rbResult.Add(tv)
            Next

            Return rbResult
        End Function

        Private Shared Function MyXdata(tv As TypedValue) As Boolean
            If tv.TypeCode = CInt(DxfCode.ExtendedDataRegAppName) Then
                ' Option Compare Text makes this match ignore case.
                If tv.Value = DictName Then Return True
            End If
            Return False
        End Function

        Private Shared Function AnyXdata(tv As TypedValue) As Boolean
            If tv.TypeCode = CInt(DxfCode.ExtendedDataRegAppName) Then Return True
            Return False
        End Function


        ''' <summary>
        ''' Draws Mlines from the record stored in their XData. Each case copies parsed fields into
        ''' a shared object and then calls its draw method.
        ''' </summary>
        Private Class DTMDrawOverrule
            Inherits DrawableOverrule


            Sub New()
                MyBase.New()
            End Sub

            Public Overrides Function WorldDraw(drawable As Drawable, wd As WorldDraw) As Boolean
                Dim val As Boolean
                Dim myOR As String
                ' DirectCast raises for anything that is not an Mline, so this overrule relies on
                ' being registered for Mline, which is the default class.
                Dim mybr As Mline = DirectCast(drawable, Mline)
                If mybr.XData Is Nothing Then
                    val = MyBase.WorldDraw(drawable, wd)
                Else
                    Dim goodToGO As Boolean
                    Using rs As ResultBuffer = GetData(mybr)
                        If rs IsNot Nothing Then
                            Try
                                ' Only the first value of this app's section is read, as a string.
                                ' If it cannot be read, myOR stays Nothing.
                                myOR = CStr(rs.AsArray(0).Value)
                            Catch ex As Exception

                            End Try

                            ' Section-plot records skip the drawing-change test; every other tag
                            ' is checked first.
                            If Mid(myOR, 1, 4) <> garsaTor.sectionPlot Then
                                If zdat.drawingName IsNot Nothing Then
                                    goodToGO = zdat.drawingName.checkIfDrawingHasChanged()
                                    If goodToGO = True Then
                                        ' Exit Function here returns False, the function's default
                                        ' value, without calling the base WorldDraw, so nothing is
                                        ' drawn for this entity.
                                        Exit Function   'if the drawing has been swapped for another one then get out of here
                                    End If
                                End If

                            End If

                            Try
                                ' Dispatches on the first four characters of the record, for
                                ' example "R001|MAIN|12.5|…" gives "R001".
                                Select Case Mid(myOR, 1, 4)
                                    Case garsaTor.triangleDisplayOR
                                        Dim cdtm As New clsOverRulesDTM()
                                        cdtm.breakString(myOR)
                                        Try
                                            If zdat.mysurface IsNot Nothing Then zdat.mysurface.drawTriangles(wd, mybr, cdtm.surfaceName)

                                        Catch ex As Exception
                                            debugPrintException(ex)
                                        End Try

                                    Case garsaTor.contourDisplayOR
                                        Dim cdtm As New clsOverRulesDTM()
                                        cdtm.breakString(myOR)
                                        Try
                                            If zdat.mysurface IsNot Nothing Then zdat.mysurface.drawContoursOverRule(wd, mybr, cdtm.surfaceName)

                                        Catch ex As Exception
                                            debugPrintException(ex)
                                        End Try
                                    Case "R001" 'road point
                                        Dim cdtm As New clsOverRulesRoads()
                                        cdtm.breakString(myOR)
                                        ' Builds the key that ORclsDTMCollection uses: road "main"
                                        ' at chainage 12.5 gives "MAIN-12.5000", which is then
                                        ' looked up without regard to case.
                                        Dim dtmname As String = cdtm.roadName.ToUpper & "-" & Format(cdtm.chainage, "#####0.0000")
                                        Try
                                            zdat.dtmColl.draw(wd, mybr, dtmname)
                                        Catch ex As Exception
                                            debugPrintException(ex)
                                        End Try


                                    Case garsaTor.roadLinesOR
                                        Dim cdtm As New clsOverRulesDrawStrings()
                                        cdtm.breakString(myOR)
                                        ' The road cases exit early, returning False without base
                                        ' drawing, when roadBridge has not been created.
                                        If roadBridge Is Nothing Then Exit Function
                                        ' The fields must be set before the draw call, because the
                                        ' shared roadBridge receives its inputs through these
                                        ' fields rather than through arguments.
                                        roadBridge.wd = wd
                                        roadBridge.myBR = mybr
                                        roadBridge.roadNum = cdtm.roadNumber
                                        roadBridge.stringNum = cdtm.stringNumber

                                        Try
                                            roadBridge.drawString()
                                        Catch ex As Exception
                                            debugPrintException(ex)
                                        End Try

                                    Case garsaTor.roadModelOR
                                        Dim cdtm As New clsOverRulesRoadModel()
                                        cdtm.breakString(myOR)
                                        If roadBridge Is Nothing Then Exit Function
                                        roadBridge.wd = wd
                                        roadBridge.myBR = mybr
                                        roadBridge.roadNum = cdtm.roadNumber
                                        roadBridge.modelName = cdtm.modelName
                                        Dim doAll As Boolean
                                        ' doAll is True only when ardModelDrawingCalled is False.
                                        If zdat.ardModelDrawingCalled Then
                                            doAll = False
                                        Else
                                            doAll = True

                                        End If
                                        Try
                                            roadBridge.drawModel(doAll)
                                        Catch ex As Exception
                                            debugPrintException(ex)
                                        End Try
                                    Case garsaTor.roadTramTracks
                                        Dim cdtm As New clsOverRulesRoadTramTracks()
                                        cdtm.breakString(myOR)
                                        If roadBridge Is Nothing Then Exit Function
                                        roadBridge.wd = wd
                                        roadBridge.myBR = mybr
                                        roadBridge.roadNum = cdtm.roadNumber

                                        Try
                                            roadBridge.tramTracks()
                                        Catch ex As Exception
                                            debugPrintException(ex)
                                        End Try

                                    Case garsaTor.roadXsectPlotID
                                        'checking if draw string has been called during section plot 

                                        If roadBridge Is Nothing = True Then Exit Function

                                        roadBridge.wd = wd
                                        roadBridge.myBR = mybr
                                        ' The whole record is handed over unparsed, and roadBridge
                                        ' reads its own fields from it.
                                        roadBridge.dataString = myOR

                                        Try
                                            roadBridge.ORDrawString()
                                        Catch ex As Exception
                                            debugPrintException(ex)
                                        End Try
                                        'checking if drawsection has been called during section plot 
                                        'stringID & "| &"x1" | "y1 | "x2" | "y2" | "section number" | "station string "|" & Chainage

                                    Case garsaTor.sectionPlot
                                        If roadBridge Is Nothing = True Then Exit Function

                                        roadBridge.wd = wd
                                        roadBridge.myBR = mybr
                                        roadBridge.dataString = myOR

                                        Try
                                            roadBridge.ORDrawSections()
                                        Catch ex As Exception
                                            debugPrintException(ex)
                                        End Try

                                End Select
                            Catch ex As Exception

                            End Try
                        End If
                    End Using


                    ' The base draw runs after any custom graphics, so the Mline's own geometry is
                    ' drawn as well, and its result becomes the return value.
                    val = MyBase.WorldDraw(drawable, wd)


                End If
                Return val

            End Function

            ''' <summary>
            ''' Adjusts the base flags by entity kind: entities get 2112 ORed in, and block
            ''' references have bit 4 cleared. For example, flags 6 become 2 before the 2112 is
            ''' added. Bit 32 is set when attributes exist on a reference or a definition.
            ''' </summary>
            Private Function getattributes(ByVal d As Drawable, ByVal flags As Integer) As Integer
                If TypeOf d Is Entity Then
                    flags = flags Or 2112
                End If

                Dim br = TryCast(d, BlockReference)

                If br IsNot Nothing Then
                    ' Xor only runs when the bit is set, so it always clears bit 4 and never sets
                    ' it.
                    If (flags And 4) <> 0 Then flags = flags Xor 4

                    '' If the block reference has attributes, make sure we
                    '' render them (assuming the Visible property is set to 
                    '' true and the layer is thawed and turned on).

                    If br.AttributeCollection.Count > 0 Then
                        flags = flags Or 32
                    End If
                Else
                    Dim block = TryCast(d, BlockTableRecord)

                    If block IsNot Nothing Then
                        flags = flags Or 2112

                        '' If the block definition has attributes, make 
                        '' sure that we render it so that they can 
                        '' be extracted.
                        If block.HasAttributeDefinitions Then flags = flags Or 32
                    End If
                End If

                Return flags
            End Function

            Public Overrides Function SetAttributes(d As Drawable, t As DrawableTraits) As Integer
                ' SetAttributes and ViewportDrawLogicalFlags both route the base result through
                ' the same getattributes adjustment.
                Return getattributes(d, MyBase.SetAttributes(d, t))
            End Function

            Public Overrides Function ViewportDrawLogicalFlags(d As Drawable, vd As ViewportDraw) As Integer
                Return getattributes(d, MyBase.ViewportDrawLogicalFlags(d, vd))
            End Function
        End Class


        ''' <summary>
        ''' Only records that disposal happened; it does not unregister the overrules, so Unregister
        ''' has to be called separately.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' GC.SuppressFinalize keeps the runtime from running a finalizer for an object already
            ' disposed.
            GC.SuppressFinalize(Me)
        End Sub

    End Class

End Namespace
