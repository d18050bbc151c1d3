' Builds, for each station along an alignment, the cross-section points to plot: at given offsets,
' at codes found on the design section, or where selected drawing entities cross a section line.
' computelevels then puts a level for each point into oldx, from the existing or design section,
' from named surfaces through zdat.mysurface.getHeight, or from a fallback section.
' clschoffsetbearetc1 keeps a station list whose entry 0 is a placeholder, so every loop runs from
' 1 and pairs chain(i) with roaddata.SL(i). Stations come from addChainage; computeLineCoords must
' run before selectandIntersectObjects; one of the add or select methods fills specifiedoffsets
' before computelevels reads them. clsCleanup separately stores a set of flag strings as one
' record on disk. Option Compare Text makes checks such as = "[DESIGN]" case-insensitive.
Option Compare Text
Imports System.IO
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.Ribbon
Imports Bricscad.ApplicationServices
Imports Teigha.Runtime
Imports Bricscad.EditorInput
''' <summary>
''' One point on a cross-section: station, signed offset, plan position and bearing, with code set
''' only for points found by code. oldx receives the level or keeps the -1e30 not-found marker.
''' alternatesurface is the section searched when named surfaces give nothing.
''' </summary>
Public Class clschoffsetbearetc0
    Implements IComparable
    Public chain As Double
    Public offset As Double
    Public x As Double
    Public y As Double
    Public bear As Double
    Public AnError As Boolean
    Public code As String
    Public oldx As Double
    Public oldy As Double
    Public alternatesurface As clsSection1
    ''' <summary>
    ''' Sorts by offset, ascending. Equal offsets return 0, and Nothing sorts after any
    ''' entry.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        Else
            ' CType throws InvalidCastException if obj is some other type, so sorted lists must
            ' hold only these points.
            Dim comparechoff1 As clschoffsetbearetc0 = CType(obj, clschoffsetbearetc0)

            If offset < comparechoff1.offset Then
                Return -1
            ElseIf offset = comparechoff1.offset Then
                Return 0
            Else
                Return 1
            End If
        End If
    End Function
End Class
''' <summary>
''' One station: centre point and bearing from addChainage, section-line ends x1,y1 at minus the
''' maximum offset and x2,y2 at plus it from computeLineCoords, and the points chosen there.
''' </summary>
Public Class clschoffsetbearetc22
    Public chain As Double
    Public offset As Double
    Public x As Double
    Public y As Double
    Public bear As Double
    Public AnError As Boolean
    Public oldx As Double
    Public oldy As Double
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public specifiedoffsets As New List(Of clschoffsetbearetc0)
End Class
Public Class clschoffsetbearetc1
    Public chain As List(Of clschoffsetbearetc22)
    Dim _maxOffset As Double
    Public classData As clsXsectPlotBdyByLay7Data
    Public formentry As clsXsectPlotBdyByLay7
    ''' <summary>
    ''' Entry 0 is an empty placeholder so the first real station is chain(1), the index used for
    ''' roaddata.SL; listsize only presizes the list's capacity.
    ''' </summary>
    Public Sub New(listsize As Integer)
        chain = New List(Of clschoffsetbearetc22)
        chain.Capacity = listsize
        Dim il As New clschoffsetbearetc22
        chain.Add(il)
    End Sub
    ''' <summary>
    ''' Stations are appended in call order, and the other methods index roaddata.SL with the same
    ''' position, so calls must follow the section order in roaddata.
    ''' </summary>
    Public Sub addChainage(chainage As Double, x As Double, y As Double, bear As Double)
        Dim il As New clschoffsetbearetc22
        il.chain = chainage
        il.x = x
        il.y = y
        il.bear = bear
        chain.Add(il)
    End Sub
    ''' <summary>
    ''' For each real station, the station point and bearing go to sPBBandD with -maxoffset and then
    ''' +maxoffset, and the outputs become the two ends of the section line. maxoffset is kept in
    ''' _maxOffset for figureOffsetFrom2Pts.
    ''' </summary>
    Public Sub computeLineCoords(maxoffset As Double)
        Dim chf As clschoffsetbearetc22
        For i = 1 To chain.Count - 1
            chf = chain.Item(i)
            myUtility.sPBBandD(chf.x, chf.y, chf.bear, -maxoffset, chf.x1, chf.y1)
            myUtility.sPBBandD(chf.x, chf.y, chf.bear, maxoffset, chf.x2, chf.y2)
            chf = Nothing
        Next
        _maxOffset = maxoffset
    End Sub
    Public Sub computelevels(params As clsXsectPlotBdyByLay7, roaddata As clsSection3)
        '[EXISTING] [DESIGN]
        Dim levelNOTED, i As Integer
        Dim cutofflevels As New List(Of clschoffsetbearetc0)
        Dim surfALT As clsSection1
        ' Main is [DESIGN]: each point is looked up on the design section. A miss is retried on
        ' the existing section when the alternate is [EXISTING], stays unlevelled when the
        ' alternate is [DESIGN], and otherwise waits in cutofflevels for a named-surface lookup.
        If params.data.cboMainSurface = "[DESIGN]" Then
            For i = 1 To chain.Count - 1
                getlevelusingoffsetsMainIsDesign(roaddata.SL(i).design, roaddata.SL(i).existing, chain(i).specifiedoffsets, params, cutofflevels)
            Next
        ElseIf params.data.cboMainSurface = "[EXISTING]" Then
            ' Mirror of the branch above, with existing as main and design as the alternate.
            For i = 1 To chain.Count - 1
                getlevelusingoffsetsMainIsExisting(roaddata.SL(i).existing, roaddata.SL(i).design, chain(i).specifiedoffsets, params, cutofflevels)
            Next
        Else
            ' Main is a named surface, so every point goes to cutofflevels, carrying the existing
            ' or design section as fallback when the alternate names one of them, or Nothing
            ' otherwise.
            For i = 1 To chain.Count - 1
                If params.data.cboAlternateSurface = "[EXISTING]" Then
                    surfALT = roaddata.SL(i).existing
                ElseIf params.data.cboAlternateSurface = "[DESIGN]" Then
                    surfALT = roaddata.SL(i).design
                Else
                    surfALT = Nothing
                End If
                addtoalternates(chain(i).specifiedoffsets, cutofflevels, surfALT)
            Next

        End If
        ' at this point we have some or no non found levels we have to find on other surfaces
        Dim unlevelled As List(Of String)
        ' Only named surfaces go to getHeight, and the bracketed choices are left out. Example:
        ' main "[DESIGN]" with alternate surface S gives {S}; main S1 with alternate "[EXISTING]"
        ' gives {S1}.
        If cutofflevels.Count > 0 Then
            unlevelled = New List(Of String)
            If params.data.cboMainSurface = "[EXISTING]" Or
                params.data.cboMainSurface = "[DESIGN]" Then
                'nothing
            Else
                unlevelled.Add(params.data.cboMainSurface)
            End If
            If params.data.cboAlternateSurface = "[EXISTING]" Or
                params.data.cboAlternateSurface = "[DESIGN]" Then
                'nothing
            Else
                unlevelled.Add(params.data.cboAlternateSurface)
            End If
            For Each choff In cutofflevels
                choff.oldx = zdat.mysurface.getHeight(unlevelled, choff.x, choff.y)
                ' A height below -1e29 counts as not found, and the point's fallback section, if
                ' set, is then searched by offset. The [DESIGN] and [EXISTING] branches do not set
                ' alternatesurface, so points they queue rely on getHeight.
                If choff.oldx < -1.0E+29 Then
                    If choff.alternatesurface IsNot Nothing Then
                        choff.alternatesurface.FindLevelOnSection(choff.offset, choff.oldx, levelNOTED)
                    End If
                End If
            Next

        End If

    End Sub
    ''' <summary>
    ''' Gives every point the -1e30 not-found marker and the given fallback section, then queues it
    ''' for the named-surface pass.
    ''' </summary>
    Public Sub addtoalternates(offsetlist As List(Of clschoffsetbearetc0),
                                useAlternate As List(Of clschoffsetbearetc0),
                                altsurfaceisexistordesign As clsSection1)
        For Each choff In offsetlist
            choff.alternatesurface = altsurfaceisexistordesign
            choff.oldx = -1000000000000000000000000000000.0
            useAlternate.Add(choff)
        Next
    End Sub
    ''' <summary>
    ''' Resets oldx to -1e30 before each search so a miss stays detectable later; only the Boolean
    ''' from FindLevelOnSection decides whether the alternate is tried, and levelNOTED is not used.
    ''' </summary>
    Public Sub getlevelusingoffsetsMainIsDesign(surfmain As clsSection1, surfALT As clsSection1,
                                                 offsetlist As List(Of clschoffsetbearetc0), params As clsXsectPlotBdyByLay7,
                                                 useAlternate As List(Of clschoffsetbearetc0))
        Dim levelNOTED As Integer
        Dim ifound As Boolean
        For Each choff In offsetlist
            choff.oldx = -1000000000000000000000000000000.0
            ifound = surfmain.FindLevelOnSection(choff.offset, choff.oldx, levelNOTED)
            If ifound = False Then
                If params.data.cboAlternateSurface = "[EXISTING]" Then
                    surfALT.FindLevelOnSection(choff.offset, choff.oldx, levelNOTED)
                ElseIf params.data.cboAlternateSurface = "[DESIGN]" Then
                    'nothing to do
                Else
                    useAlternate.Add(choff)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of getlevelusingoffsetsMainIsDesign, with existing as main and design as the
    ''' fallback.
    ''' </summary>
    Public Sub getlevelusingoffsetsMainIsExisting(surfmain As clsSection1, surfALT As clsSection1,
                                                 offsetlist As List(Of clschoffsetbearetc0), params As clsXsectPlotBdyByLay7,
                                                 useAlternate As List(Of clschoffsetbearetc0))
        Dim levelNOTED As Integer
        Dim ifound As Boolean
        For Each choff In offsetlist
            choff.oldx = -1000000000000000000000000000000.0
            ifound = surfmain.FindLevelOnSection(choff.offset, choff.oldx, levelNOTED)
            If ifound = False Then
                If params.data.cboAlternateSurface = "[DESIGN]" Then
                    surfALT.FindLevelOnSection(choff.offset, choff.oldx, levelNOTED)
                ElseIf params.data.cboAlternateSurface = "[EXISTING]" Then
                    'nothing to do
                Else
                    useAlternate.Add(choff)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Replaces every station's points with one point per given offset, for stations inside the
    ''' chainage window from classData.
    ''' </summary>
    Public Sub addSpecifiedoffsets(specifiedoffsets As List(Of Double), maximumRequiredOffset As Double, roaddata As clsSection3)
        Dim chainages1 As clschoffsetbearetc22
        Dim levelNOTED As Integer
        Dim choffs As clschoffsetbearetc0
        Dim surfALT As clsSection1 = Nothing
        For i = 1 To chain.Count - 1
            chain(i).specifiedoffsets.Clear()
        Next
        Dim startchainage = classData.txtdStartChain
        Dim endchainage = classData.txtdEndChain
        ' An end before the start narrows the window to the start chainage alone. Both at zero
        ' means no window, so the ±1e30 bounds let every station through.
        If endchainage < startchainage Then endchainage = startchainage
        If startchainage = 0.0 And endchainage = 0.0 Then
            startchainage = -1000000000000000000000000000000.0
            endchainage = 1000000000000000000000000000000.0
        End If
        For i = 1 To chain.Count - 1
            If inBetweenWithTolerance(chain(i).chain, startchainage, endchainage, 0.001) Then
                chainages1 = chain(i)
                For Each spoffset As Double In specifiedoffsets
                    ' The limit is inclusive here: with maximumRequiredOffset 10, offsets -10 and
                    ' 10 are kept and 12 is skipped. Positions come from sPBBandD applied to the
                    ' station point and bearing.
                    If Math.Abs(spoffset) <= maximumRequiredOffset Then
                        choffs = New clschoffsetbearetc0
                        choffs.chain = chain(i).chain
                        choffs.offset = spoffset
                        choffs.bear = chain(i).bear
                        myUtility.sPBBandD(chainages1.x, chainages1.y, chainages1.bear, choffs.offset, choffs.x, choffs.y)
                        chainages1.specifiedoffsets.Add(choffs)
                    End If
                Next
                chainages1 = Nothing
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same window rules as addSpecifiedoffsets, but offsets come from findCODE on
    ''' roaddata.SL(i).design. A code not found at a station adds nothing there, and points keep the
    ''' order of the codes list.
    ''' </summary>
    Public Sub addCodeoffsets(codes As List(Of String), maximumRequiredOffset As Double, roaddata As clsSection3)
        Dim chainages1 As clschoffsetbearetc22
        Dim surfALT As clsSection1
        Dim foundlevel As Double
        Dim foundoffset As Double
        Dim choffs As clschoffsetbearetc0
        For i = 1 To chain.Count - 1
            chain(i).specifiedoffsets.Clear()
        Next
        Dim startchainage = classData.txtdStartChain
        Dim endchainage = classData.txtdEndChain
        If endchainage < startchainage Then endchainage = startchainage
        If startchainage = 0.0 And endchainage = 0.0 Then
            startchainage = -1000000000000000000000000000000.0
            endchainage = 1000000000000000000000000000000.0
        End If

        For i = 1 To chain.Count - 1
            If inBetweenWithTolerance(chain(i).chain, startchainage, endchainage, 0.001) Then
                chainages1 = chain(i)
                surfALT = roaddata.SL(i).design
                For Each code As String In codes
                    If surfALT.findCODE(code, foundoffset, foundlevel) = True Then
                        If Math.Abs(foundoffset) <= maximumRequiredOffset Then
                            choffs = New clschoffsetbearetc0
                            choffs.chain = chain(i).chain
                            choffs.offset = foundoffset
                            choffs.bear = chain(i).bear
                            choffs.code = code
                            myUtility.sPBBandD(chainages1.x, chainages1.y, chainages1.bear, choffs.offset, choffs.x, choffs.y)
                            chainages1.specifiedoffsets.Add(choffs)
                        End If
                    End If
                Next
                chainages1 = Nothing
            End If

        Next
    End Sub
    Public Sub selectandIntersectObjects(layername As String, maximumRequiredOffset As Double, sset As SelectionSet)

        Dim ent As Entity
        Dim ids As ObjectIdCollection
        Dim pt3coll As Point3dCollection
        Dim ln As Line
        Dim chainages1 As clschoffsetbearetc22
        Dim choffs As clschoffsetbearetc0
        For i = 1 To chain.Count - 1
            chain(i).specifiedoffsets.Clear()
        Next
        ' Lists are cleared first, so an empty selection leaves every station with no points.
        If sset Is Nothing Then Exit Sub
        ids = New ObjectIdCollection(sset.GetObjectIds)


        Dim startchainage = classData.txtdStartChain
        Dim endchainage = classData.txtdEndChain
        If endchainage < startchainage Then endchainage = startchainage
        If startchainage = 0.0 And endchainage = 0.0 Then
            startchainage = -1000000000000000000000000000000.0
            endchainage = 1000000000000000000000000000000.0
        End If
        ' One transaction opens every selected entity for reading only; nothing is written to the
        ' drawing.
        Using trans As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            For Each id As Teigha.DatabaseServices.ObjectId In ids

                Try

                    ent = trans.GetObject(id, OpenMode.ForRead)
                    ' For each entity, a temporary Line is built and disposed for every station.
                    ' Only stations in the window are intersected. OnBothOperands keeps points
                    ' lying on both the entity and the segment, so crossings beyond the line ends
                    ' are not found.
                    For i = 1 To chain.Count - 1
                        ln = New Line()

                        If inBetweenWithTolerance(chain(i).chain, startchainage, endchainage, 0.001) Then
                            chainages1 = chain(i)
                            ln.StartPoint = New Point3d(chainages1.x1, chainages1.y1, 0)
                            ln.EndPoint = New Point3d(chainages1.x2, chainages1.y2, 0)
                            pt3coll = New Point3dCollection()
                            ent.IntersectWith(ln, Intersect.OnBothOperands, pt3coll, IntPtr.Zero, IntPtr.Zero)
                            If pt3coll IsNot Nothing Then
                                For Each pa3d As Point3d In pt3coll
                                    Dim dista1, dista2, off1x As Double
                                    ' figureOffsetFrom2Pts derives the signed offset from the
                                    ' distances to the centre point and to the x2,y2 end, together
                                    ' with _maxOffset. The limit check is strict here, and the
                                    ' intersection point itself becomes the position.
                                    dista1 = myUtility.distance(pa3d.X, pa3d.Y, chainages1.x, chainages1.y)
                                    dista2 = myUtility.distance(pa3d.X, pa3d.Y, chainages1.x2, chainages1.y2)
                                    off1x = figureOffsetFrom2Pts(dista1, dista2, _maxOffset)
                                    If Math.Abs(off1x) < maximumRequiredOffset Then
                                        choffs = New clschoffsetbearetc0
                                        choffs.chain = chain(i).chain
                                        choffs.offset = off1x
                                        choffs.bear = chain(i).bear
                                        choffs.x = pa3d.X
                                        choffs.y = pa3d.Y
                                        chainages1.specifiedoffsets.Add(choffs)
                                    End If
                                Next
                            End If
                            chainages1 = Nothing
                        End If
                        ln.Dispose()
                    Next
                Catch ex As System.Exception
                    ' A failure on one entity is reported on the command line and the loop moves
                    ' to the next entity; points already added for it stay.
                    Application.DocumentManager.MdiActiveDocument.Editor.WriteMessage(vbLf & "Entity not intersected: " & ex.Message)
                End Try
            Next
        End Using
        ' Sorting after all entities puts each station's points in ascending offset through
        ' CompareTo, whatever order the entities came in.
        For i = 1 To chain.Count - 1
            chain(i).specifiedoffsets.Sort()
        Next

    End Sub
    Public Function lastEntry() As clschoffsetbearetc22
        ' With no stations added, this returns the placeholder at index 0.
        Return chain(chain.Count - 1)
    End Function
End Class
''' <summary>
''' Holds cleanup option flags as text and saves them to disk as one record. The last saved path is
''' kept in lastClean.txt.
''' </summary>
Public Class clsCleanup
    Implements IFormReader
    Public chk14 As String
    Public chk15 As String
    Public Chk18 As String
    Public Chk17 As String
    Public Chk16 As String
    Public Chk3 As String
    Public Chk4 As String
    Public Chk5 As String
    Public Chk8 As String
    Public Chk9 As String
    Public Chk6 As String
    Public Chk1 As String
    Public Chk2 As String
    Public Chk12 As String
    Public Chk10 As String
    Public Chk13 As String
    Public Chk11 As String
    Public chkSelectAll As String
    Public lastFile As String
    Public Sub New()

    End Sub
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        ' The record starts with the tag "CleanUp" and is followed by the 18 flags in a fixed
        ' order. zdat.cSep follows each part, the last one included.
        Dim param1 As String
        param1 = "CleanUp" & zdat.cSep
        param1 = param1 & chk14 & zdat.cSep
        param1 = param1 & chk15 & zdat.cSep
        param1 = param1 & Chk18 & zdat.cSep
        param1 = param1 & Chk17 & zdat.cSep & Chk16 & zdat.cSep & Chk3 & zdat.cSep & Chk4 & zdat.cSep & Chk5 & zdat.cSep & Chk8 & zdat.cSep & Chk9 & zdat.cSep & Chk6
        param1 = param1 & zdat.cSep & Chk1 & zdat.cSep & Chk2 & zdat.cSep & Chk12 & zdat.cSep & Chk10 & zdat.cSep & Chk13 & zdat.cSep & Chk11
        param1 = param1 & zdat.cSep & chkSelectAll & zdat.cSep
        Return param1

    End Function
    Public Sub breakString(param As String) Implements IFormReader.breakString

        Dim Breaks() As String
        On Error Resume Next
        Breaks = Split(param, zdat.cSep)
        ' Index 0 holds the tag and is skipped. Each part is trimmed, and On Error Resume Next
        ' leaves any flag that is missing from a short record unchanged.
        chk14 = Trim(Breaks(1))
        chk15 = Trim(Breaks(2))
        Chk18 = Trim(Breaks(3))
        Chk17 = Trim(Breaks(4))
        Chk16 = Trim(Breaks(5))
        Chk3 = Trim(Breaks(6))
        Chk4 = Trim(Breaks(7))
        Chk5 = Trim(Breaks(8))
        Chk8 = Trim(Breaks(9))
        Chk9 = Trim(Breaks(10))
        Chk6 = Trim(Breaks(11))
        Chk1 = Trim(Breaks(12))
        Chk2 = Trim(Breaks(13))
        Chk12 = Trim(Breaks(14))
        Chk10 = Trim(Breaks(15))
        Chk13 = Trim(Breaks(16))
        Chk11 = Trim(Breaks(17))
        chkSelectAll = Trim(Breaks(18))
    End Sub
    Public Function readCheckBox(ByRef chkBox As Windows.Forms.CheckBox) As String
        ' Maps a check box to "1" or "0", the text the flag fields hold.
        If chkBox.Checked Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    Public Sub setCheckBox(ByRef chkBox As Windows.Forms.CheckBox, ByRef value As String)
        ' Only the value "1" checks the box; any other value, Nothing included, clears it.
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Public Sub readFromDisk(ByRef name As String)
        'ELEMENTS #
        '1 = name
        '2 = chk14
        '3 = chk15
        '4 = Chk18
        '5 = Chk17
        '6 = Chk16
        '7 = Chk3
        '8 = Chk4
        '9 = Chk5
        '10 = Chk8
        '11 = Chk9
        '12 = Chk6
        '13 = Chk1
        '14 = Chk2
        '15 = Chk12
        '16 = Chk10
        '17 = Chk13
        '18 = Chk11
        '19 = chkSelectAll
        Dim fname As String
        Dim fh As clsMyFileRead
        Dim param As String
        fname = name
        ' Only the first line of the file is parsed. A missing file clears lastFile and parses a
        ' fixed placeholder string instead.
        If PBFileExists(fname) Then
            fh = New clsMyFileRead(fname)

            param = fh.lineInput
            breakString(param)
            lastFile = name
        Else
            lastFile = ""
            param = ",,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,," & zdat.cSep
            breakString(param)
        End If
    End Sub
    Public Sub writeToDisk(ByRef name As String)
        Dim fname As String
        Dim sl As New List(Of String)
        fname = name
        ' Overwrites the settings file with the single record. The path then goes into
        ' lastClean.txt in the data folder, where lastFileName reads it back.
        Dim t1 = makeARDString()
        printLine1(sl, t1)

        File.WriteAllLines(fname, sl.ToArray)
        sl = New List(Of String)
        fname = zdat.filePaths.datafolder & "lastClean.txt"
        printLine1(sl, name)
        File.WriteAllLines(fname, sl.ToArray)
        lastFile = name
    End Sub
    Public Sub lastFileName()
        Dim fname As String
        Dim fh As clsMyFileRead
        ' Reads the first line of lastClean.txt as lastFile, or sets it to "" when that file does
        ' not exist.
        fname = zdat.filePaths.datafolder & "lastClean.txt"
        If PBFileExists(fname) Then
            fh = New clsMyFileRead(fname)
            Dim param As String
            param = fh.lineInput
            lastFile = param
        Else
            lastFile = ""
        End If
    End Sub

    Sub readFromForm(ByRef aForm As Windows.Forms.Form) Implements IFormReader.readFromForm

    End Sub

    Sub writeToForm(ByRef aform As Windows.Forms.Form) Implements IFormReader.writeToForm

    End Sub
End Class
