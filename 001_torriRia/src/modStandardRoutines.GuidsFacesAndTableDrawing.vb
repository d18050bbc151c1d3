' Module routines for the CAD host that share the global zdat state. They apply saved printer
' settings to the current layout, make names safe for files, build and check GUID strings with a
' type tag, and track minimum and maximum offsets. They also test contour levels, read 3D faces
' into a numbered point and triangle model, copy table style heights, rename files with a counter,
' and draw a table inside a document lock. resetStartUp clears the zdat flags so that the next
' startUpOverRuleDrawing call rebuilds its cache. With Option Compare Text, every = and <> test on
' strings here ignores case, such as the "BYBLOCK" and "TABLE HEIGHTS" checks.
Option Compare Text

Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports BricscadDb
Imports BricscadApp
Imports Bricscad.ApplicationServices
Imports Bricscad.Runtime
Imports Bricscad.EditorInput
Partial Public Module modStandardRoutines

    ''' <summary>
    ''' Reads plotSettings.dat and, when its flag allows, sets the current layout to 1:1 scale with
    ''' a stored device and media. A missing file returns at once, and the outer Catch silently
    ''' drops any other failure, including a line that CBool cannot convert.
    ''' </summary>
    Public Sub setPlotSettingsToCurrentLayout()

        Try


            Dim outPutfile As String

            ' commonFolder is joined to the file name with no separator, so it must already end
            ' with one or the file is never found.
            outPutfile = zdat.filePaths.commonFolder & "plotSettings.dat"

            If System.IO.File.Exists(outPutfile) = False Then Exit Sub

            Dim pdfName As String
            Dim usePSD As Boolean

            Dim pdfName2 As String
            Dim pdfName3 As String
            Dim pdfName4 As String

            Dim useDefPSS As Boolean
            ' The lines are read in a fixed order: name, flag, name, use-defaults flag, device
            ' name, media name. Only the last three are used below; the first three are read to
            ' reach them.
            Using sr As New System.IO.StreamReader(outPutfile)
            pdfName = sr.ReadLine
            usePSD = CBool(sr.ReadLine)
            pdfName2 = sr.ReadLine

            useDefPSS = CBool(sr.ReadLine)
            pdfName3 = sr.ReadLine
            pdfName4 = sr.ReadLine

            End Using

            ' The layout is changed only when the fourth line of the file is true.
            If useDefPSS Then

                Dim acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Dim acCurDb As Database = acDoc.Database

                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction

                    ' Reference the Layout Manager
                    Dim acLayoutMgr As LayoutManager
                    acLayoutMgr = LayoutManager.Current

                    ' Get the current layout
                    Dim acLayout As Layout = acTrans.GetObject(acLayoutMgr.GetLayoutId(acLayoutMgr.CurrentLayout),
                                                OpenMode.ForRead)

                    Dim acPlInfo As Bricscad.PlottingServices.PlotInfo
                    acPlInfo = New Bricscad.PlottingServices.PlotInfo()
                    ' Assign the layout to the PlotInfo object
                    acPlInfo.Layout = acLayout.ObjectId

                    ' The validator edits a PlotSettings object rather than the layout, so the
                    ' layout's settings are copied into a new one, changed, and copied back below.
                    Dim acPlSet As New PlotSettings(acLayout.ModelType)

                    acPlSet.CopyFrom(acLayout)

                    'Get plot settings validator object
                    Dim ACPSV As PlotSettingsValidator = PlotSettingsValidator.Current

                    ' Set the plot scale to 1:1
                    ACPSV.SetStdScaleType(acPlSet, StdScaleType.StdScale1To1)

                    'SET THE PRINTER DEVICE NAME PREVIOUSLY SET UP BY BRX UTILITY
                    Try
                        ' A device or media name that is not known makes this throw. The error is
                        ' swallowed, so the 1:1 scale is still written back.
                        ACPSV.SetPlotConfigurationName(acPlSet, pdfName3, pdfName4)
                    Catch ex As Exception

                    End Try


                    ' The layout was opened ForRead, so it must be upgraded before CopyFrom can
                    ' write to it.
                    acLayout.UpgradeOpen()
                    acLayout.CopyFrom(acPlSet)

                    'commit the transaction
                    acTrans.Commit()

                End Using

            End If

        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Replaces in place, through ByRef, the characters Windows forbids in file names, plus ";",
    ''' "," and "=", with "-", then trims. For example " a:b?.dwg " becomes "a-b-.dwg".
    ''' </summary>
    Public Sub removeInvalidChar(ByRef name As String)

        name = Replace(name, "<", "-")
        name = Replace(name, ">", "-")
        name = Replace(name, "/", "-")
        name = Replace(name, "\", "-")
        name = Replace(name, ":", "-")
        name = Replace(name, ";", "-")
        name = Replace(name, "*", "-")
        name = Replace(name, "|", "-")
        name = Replace(name, ",", "-")
        name = Replace(name, "=", "-")
        name = Replace(name, "?", "-")
        name = Replace(name, Chr(34), "-")

        name = Trim(name)

    End Sub
    ''' <summary>
    ''' True only when the marker file c:\temp\GUIDSave.txt exists.
    ''' </summary>
    Public Function GUIDSave() As Boolean

        Dim tfile = "c:\temp\GUIDSave.txt"

        If PBFileExists(tfile) Then Return True


        Return False
    End Function
    ''' <summary>
    ''' The tag and counter go after the standard 36 character GUID. isGUID still accepts the result
    ''' because it checks only the first five dash parts.
    ''' </summary>
    Public Function createAlignmentGUID() As String

        Return System.Guid.NewGuid.ToString() & "-A_" & getNextGUIDtemID()

    End Function
    Public Function createRoadGUID() As String

        Return System.Guid.NewGuid.ToString() & "-R_" & getNextGUIDtemID()


    End Function
    Public Function createGradingGUID() As String

        Return System.Guid.NewGuid.ToString() & "-g_" & getNextGUIDtemID()


    End Function
    ''' <summary>
    ''' plateNo is untyped, so &amp; turns whatever is passed into text.
    ''' </summary>
    Public Function createPlateUGUID(ByVal plateNo) As String

        Return System.Guid.NewGuid.ToString() & "-U_" & plateNo

    End Function
    ''' <summary>
    ''' Checks only the shape, by the lengths 8-4-4-4-12 of the first five non-empty dash parts. It
    ''' does not check that the characters are hex, and any extra parts are ignored. So
    ''' "abc-12345678-..." fails, but a tagged GUID such as "...-A_7" passes.
    ''' </summary>
    Public Function isGUID(astr As String) As Boolean

        If InStr(astr, "-") = 0 Then Return False

        ' Empty parts from doubled dashes are dropped below, so "a--b" counts as two parts.
        Dim sp() As String = Split(astr, "-")

        Dim vS As New List(Of String)

        For i As Integer = 0 To UBound(sp)

            If Trim(sp(i)) <> "" Then
                vS.Add(sp(i))
            End If

        Next

        If vS.Count < 5 Then Return False

        '4C4C9128-0000-1000-0006-0030656F9D50

        If Len(vS(0)) <> 8 Then Return False
        If Len(vS(1)) <> 4 Then Return False
        If Len(vS(2)) <> 4 Then Return False
        If Len(vS(3)) <> 4 Then Return False
        If Len(vS(4)) <> 12 Then Return False

        Return True

    End Function
    ''' <summary>
    ''' Builds the conversion settings from the defaults. In metric mode it returns early and leaves
    ''' the two foot conversion fields unset.
    ''' </summary>
    Public Function setUpUSFUUT() As clsUSFootConversion

        Dim rc As New clsUSFootConversion

        If zdat.myDefaults.isMetric Then

            rc.isMetric = True

            Return rc

        End If

        rc.isMetric = False

        rc.cboUSFUUT = zdat.myDefaults.pointMonitorSettings.cboUSFUUT
        rc.cbofeeetconversions = zdat.myDefaults.pointMonitorSettings.cbofeeetconversions

        Return rc

    End Function
    ''' <summary>
    ''' Zeroing startupCalledForOverRuleDrawing makes the next startUpOverRuleDrawing rescan the
    ''' drawing.
    ''' </summary>
    Public Sub resetStartUp()
        'after a zdat read it needs to make some things null
        zdat.startUpCalled = 0
        zdat.startupCalledForOverRuleDrawing = 0
        zdat.alignmentListCreated = False
        zdat.intersectionsHaveBeenCalculated = False
        zdat.roadsDrawn = False

    End Sub


    ''' <summary>
    ''' min and max accept only values from -10^29 up to, but not including, 0. The x offsets accept
    ''' values greater than 0 up to 99999999. Any other setting leaves the function without a
    ''' Return, so it gives False.
    ''' </summary>
    Public Function validOffset(offsetsetting As Integer, currentvalue As Double) As Boolean


        Select Case offsetsetting

            Case modEnums.maxMinoffset.min, modEnums.maxMinoffset.max
                ' ^ binds tighter than the unary minus, so -10 ^ 29 is -(10^29).
                If currentvalue < -10 ^ 29 Or currentvalue >= 0 Then
                    Return False
                End If
                Return True
            Case modEnums.maxMinoffset.maxxoffset, modEnums.maxMinoffset.minxOffset
                If currentvalue > 99999999.0 Or currentvalue <= 0 Then
                    Return False
                End If
                Return True

            Case Else
        End Select

    End Function

    ''' <summary>
    ''' Updates currentvalue through ByRef. min and minxOffset keep the smaller value, and max and
    ''' maxxoffset keep the larger. For example, with current 5 and new 3, min gives 3 and max keeps
    ''' 5. Any other setting leaves it unchanged.
    ''' </summary>
    Public Sub computeMaxMin(offsetsettting As Integer, ByRef currentvalue As Double, newitem As Double)

        Select Case offsetsettting

            Case modEnums.maxMinoffset.min
                currentvalue = Math.Min(currentvalue, newitem)

            Case modEnums.maxMinoffset.max
                currentvalue = Math.Max(currentvalue, newitem)

            Case modEnums.maxMinoffset.maxxoffset
                currentvalue = Math.Max(currentvalue, newitem)
            Case modEnums.maxMinoffset.minxOffset
                currentvalue = Math.Min(currentvalue, newitem)

            Case Else
        End Select

    End Sub


    ''' <summary>
    ''' Builds a new DTM collection and override cache and scans the drawing once. The value 100
    ''' marks the work as done until resetStartUp sets it back to 0. The completion message is
    ''' logged even when the scan was skipped.
    ''' </summary>
    Public Sub startUpOverRuleDrawing()

        If zdat.startupCalledForOverRuleDrawing = 0 Then

            zdat.dtmColl = New ORclsDTMCollection


            If zdat.logStartUpActions Then logStartUpStuff("in routine startUpOverRuleDrawing")

            zdat.myOverRuleCache = New dtmOverRuleLIB.clsAutocadOverRuleBucket
            zdat.myOverRuleCache.scanDrawing()
            zdat.startupCalledForOverRuleDrawing = 100

        End If


        If zdat.logStartUpActions Then logStartUpStuff("startUpOverRuleDrawing completed")

    End Sub
    ''' <summary>
    ''' The ByRef arguments are not changed. A major interval of 0 gives NaN in the comparison, so
    ''' the result is False. Negative levels work as well: -5 with major 5 gives Int(-0.99998)*5 =
    ''' -5, so it is major.
    ''' </summary>
    Public Function contourisMajor(ByRef level As Double, ByRef majorCOnt As Double) As Boolean

        Dim factor As Double

        ' Adding 0.0001 before rounding down lets a level just under a multiple still count. With
        ' major 5, level 9.99995 gives Int(2.00001)*5 = 10, within 0.0001, so it is major. Level
        ' 12 gives 10, off by 2, so it is not.
        factor = Int((level + 0.0001) / majorCOnt) * majorCOnt

        If Math.Abs(factor - level) < 0.0001 Then Return True

        Return False

    End Function
    ''' <summary>
    ''' Reads the linetypes through the COM document object. It drops only BYBLOCK, matched without
    ''' case or spaces, so BYLAYER and every loaded linetype are returned.
    ''' </summary>
    Public Function getLineTypes() As List(Of String)

        Dim aDoc As AcadDocument = clsACW.acadDWG()
        Dim rc As New List(Of String)


        Dim ltype As IAcadLineType

        For Each ltype In aDoc.Linetypes

            If Trim(UCase(ltype.Name)) = "BYBLOCK" Then
                'do not add
            Else
                rc.Add(ltype.Name)
            End If


        Next

        Return rc

    End Function
    ''' <summary>
    ''' Ignores case and outer spaces on both sides. item is passed ByVal, so the caller's string is
    ''' not changed. An empty list gives False.
    ''' </summary>
    Public Function itemInList(list As List(Of String), item As String) As Boolean

        item = Trim(item.ToUpper)

        For Each y In list
            If Trim(y.ToUpper) = item Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Replaces both output lists. Index 0 of ptlist is a placeholder, so a point numbered n is at
    ''' ptlist(n), and each triangle stores its three corners as such numbers. Corners that give the
    ''' same makeKey share one point. Only the first three vertices of each Face are read, so a
    ''' fourth corner is dropped. Any entity that fails to open or convert is skipped by the inner
    ''' Catch.
    ''' </summary>
    Public Sub gather3DFaces(layerName As List(Of String), ByRef ptlist As List(Of clsDTMFacePt), ByRef vList As List(Of clsDTMTriangle))

        Dim layname As String
        Dim aface As Face
        Dim pt As Point3d

        Dim count As Integer = 0

        Dim FaceDictionary As New Dictionary(Of String, clsDTMFacePt)

        ptlist = New List(Of clsDTMFacePt)
        vList = New List(Of clsDTMTriangle)
        ptlist.Add(New clsDTMFacePt)

        Dim aPt As clsDTMFacePt
        Dim aTri As clsDTMTriangle

        Dim acCurDb As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

        Try

            Dim acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

            Using acTr As Teigha.DatabaseServices.Transaction = acCurDb.TransactionManager.StartTransaction

                ' Get the Block table from the drawing
                Dim blkTbl As BlockTable
                blkTbl = acTr.GetObject(acDoc.Database.BlockTableId, OpenMode.ForRead)

                ' Open the Model space block table record
                Dim acBlkTblRec As Teigha.DatabaseServices.BlockTableRecord
                acBlkTblRec = acTr.GetObject(blkTbl(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), OpenMode.ForRead)

                For Each ObjId As ObjectId In acBlkTblRec

                    Try

                        ' get object from ObjectId
                        Dim acEntity As Entity = acTr.GetObject(ObjId, OpenMode.ForRead)

                        ' The test compares the exact runtime type name, so types derived from
                        ' Face are not picked up.
                        If acEntity.GetType.Name = "Face" Then

                            aTri = New clsDTMTriangle
                            ' layname holds the upper-cased layer here, and below it is reused to
                            ' hold the point key.
                            layname = acEntity.Layer.ToUpper

                            If itemInList(layerName, layname) Then

                                aface = acEntity

                                pt = aface.GetVertexAt(0)

                                aPt = New clsDTMFacePt
                                aPt.x = pt.X
                                aPt.y = pt.Y
                                aPt.z = pt.Z

                                layname = aPt.makeKey

                                ' Example: a face A,B,C makes points 1, 2 and 3. A second face
                                ' B,C,D reuses 2 and 3 and adds D as 4, giving triangles (1,2,3)
                                ' and (2,3,4).
                                If FaceDictionary.ContainsKey(layname) Then

                                    aPt = FaceDictionary(layname)

                                Else

                                    count += 1
                                    aPt.number = count
                                    FaceDictionary.Add(layname, aPt)
                                    ptlist.Add(aPt)

                                End If

                                aTri.p1 = aPt.number


                                pt = aface.GetVertexAt(1)

                                aPt = New clsDTMFacePt
                                aPt.x = pt.X
                                aPt.y = pt.Y
                                aPt.z = pt.Z

                                layname = aPt.makeKey

                                If FaceDictionary.ContainsKey(layname) Then

                                    aPt = FaceDictionary(layname)

                                Else

                                    count += 1
                                    aPt.number = count
                                    FaceDictionary.Add(layname, aPt)
                                    ptlist.Add(aPt)


                                End If


                                aTri.p2 = aPt.number

                                pt = aface.GetVertexAt(2)

                                aPt = New clsDTMFacePt
                                aPt.x = pt.X
                                aPt.y = pt.Y
                                aPt.z = pt.Z

                                layname = aPt.makeKey

                                If FaceDictionary.ContainsKey(layname) Then

                                    aPt = FaceDictionary(layname)

                                Else

                                    count += 1
                                    aPt.number = count
                                    FaceDictionary.Add(layname, aPt)
                                    ptlist.Add(aPt)


                                End If


                                aTri.p3 = aPt.number


                                ' Only faces on a listed layer add a triangle. An entity on
                                ' another layer gets a triangle object that is thrown away.
                                vList.Add(aTri)


                            End If

                        End If


                    Catch ex As Exception

                    End Try

                Next


            End Using

        Catch ex As Exception

            debugPrintException(ex)

        End Try

    End Sub
    ''' <summary>
    ''' Reads the style's rows as 0 = title, 1 and 2 = heading lines, 3 = data, so rows must have at
    ''' least four entries. Columns start at index 1, so columnlist(0) is never changed.
    ''' </summary>
    Public Sub fillInARDTableSettings(tableht As zclsTableHeights,
                mytablestyle As clsARDTableStyle1, columnlist As zclsTableColumnSettings())


        With mytablestyle

            tableht.txtDHeadingLine1RowHeight = .rows(1).rowheight
            tableht.txtDHeadingLine2RowHeight = .rows(2).rowheight
            tableht.txtDTableDataRowHeight = .rows(3).rowheight

            tableht.txtDTitleTextHeight = .rows(0).textheight
            tableht.txtDTitleRowHeight = .rows(0).rowheight
            tableht.cboTitleFont = .rows(0).textstyle


            For i As Integer = 1 To UBound(columnlist)

                With columnlist(i)

                    .txtDHeadingRowHeight2 = mytablestyle.rows(1).rowheight
                    .txtDHeadingRowHeight3 = mytablestyle.rows(2).rowheight
                    .txtDDataRowHeight = mytablestyle.rows(3).rowheight
                    .cboHeadingFont2 = mytablestyle.rows(1).textstyle
                    .cboHeadingFont3 = mytablestyle.rows(2).textstyle
                    .cboDataFont = mytablestyle.rows(3).textstyle

                    .txtDHeadingTextSize2 = mytablestyle.rows(1).textheight
                    .txtDHeadingTextSize3 = mytablestyle.rows(2).textheight
                    .txtDDataTextSize = mytablestyle.rows(3).textheight

                End With
            Next


        End With


    End Sub
    ''' <summary>
    ''' Always replaces tableHeight. data(0) is skipped. Every later line whose ID is either heading
    ''' is parsed, so the last match wins. dataSet stays False when no line matches.
    ''' </summary>
    Public Sub getAutocadTableSettings(data() As String, ByRef tableHeight As zclsTableHeights)

        tableHeight = New zclsTableHeights


        For i As Integer = 1 To UBound(data)

            Dim sID As New clsStringIdentifier
            sID.splitString(data(i))

            If sID.stringID = "TableHeight" Then
                tableHeight.breakString(data(i))
                tableHeight.dataSet = True
            End If

            If sID.stringID = "TABLE HEIGHTS" Then
                tableHeight.breakString(data(i))
                tableHeight.dataSet = True
            End If

        Next



    End Sub
    ''' <summary>
    ''' breakFileName splits the name into prename, preext and ext. prename is added only for the
    ''' existence test, while RenameFile is given the bare new name. For example a.dwg becomes
    ''' a(1).dwg, or a(2).dwg if that is taken. If all 10000 names exist, nothing is renamed.
    ''' </summary>
    Public Sub renameFile(startFilename As String)

        Dim ext As String
        Dim prename As String
        Dim preext As String


        breakFileName(startFilename, prename, preext, ext)

        'Starts with the current file name and adds a number. Will keep adding numbers until at least one file name is not in use. It stops after 10000 tries.
        Dim newfilename As String


        For i As Integer = 1 To 10000

            newfilename = preext & "(" & i.ToString & ")." & ext
            Dim tfile As String = prename & newfilename

            If PBFileExists(tfile) = False Then

                My.Computer.FileSystem.RenameFile(startFilename, newfilename)
                Exit For

            End If

        Next


    End Sub
    ''' <summary>
    ''' Accepts only ASCII 0 to 9, so signs, spaces and decimal points give False. An empty string
    ''' gives True because the loop never runs.
    ''' </summary>
    Public Function stringIsOnlyNumbers(teststr As String) As Boolean

        Dim myLen As Integer
        Dim myAsc As Integer
        myLen = Len(teststr)
        For i = 1 To myLen
            myAsc = Asc(Mid(teststr, i, 1))
            If myAsc < 48 Or myAsc > 57 Then Return False
        Next

        Return True

    End Function
    ''' <summary>
    ''' Locks the active document, opens model space for write, and lets createTable build the table
    ''' in one transaction, which is then committed. Errors are logged and not rethrown. In every
    ''' path the modify-ignore setting is reset and the lock is released.
    ''' </summary>
    Public Sub drawTable(tableSettings() As String, ByVal output() As stringHolder, columnList() As zclsTableColumnSettings, ByVal tableStore As zclsAutocadTableCollectionCLASS,
                         tableTypeInfo As IMakeBreak, prompt As String, tableLayer As String,
                         ByRef xins As Double, ByRef yins As Double, ByVal noTitle As Boolean, noHeading As Boolean,
                         ByVal myform As System.Windows.Forms.Form, newlistoftables As List(Of IMakeBreak))

        Dim collhastables As Boolean = False


        Dim myDocument As Bricscad.ApplicationServices.Document
        Dim lockDoc As Bricscad.ApplicationServices.DocumentLock = Nothing

        Dim ignore As New clsIgnoreObjectModify

        Try


            myDocument = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

            ' The lock is held until Finally, so the writes to model space are made while the
            ' document is locked.
            lockDoc = myDocument.LockDocument


            Try

                Dim aDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Dim tableout As Table = Nothing

                Using acTr As Transaction = aDoc.TransactionManager.StartTransaction

                    Dim blkTbl As BlockTable
                    blkTbl = acTr.GetObject(aDoc.Database.BlockTableId, OpenMode.ForWrite)

                    ' Open the Model space block table record
                    Dim acBlkTblRec As Teigha.DatabaseServices.BlockTableRecord
                    acBlkTblRec = acTr.GetObject(blkTbl(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                    'note this only works if layer is standar bricscad or autocad 
                    createTable(acTr, acBlkTblRec, tableSettings, output, columnList, tableStore, tableTypeInfo, prompt, tableLayer, xins, yins, noTitle, noHeading, myform, tableout)

                    ' Nothing createTable wrote is kept unless this commit runs. An exception
                    ' before it ends the Using, and the transaction is then disposed without being
                    ' committed.
                    acTr.Commit()

                End Using

                ' The table returned by createTable is disposed only after the commit.
                If tableout IsNot Nothing Then tableout.Dispose()

            Catch ex As Exception

                ignore.resetIgnoreSetting()

                debugPrintException(ex)

            End Try


        Catch ex As Exception

            ignore.resetIgnoreSetting()

            debugPrintException(ex)

        Finally

            ignore.resetIgnoreSetting()
            lockDoc.Dispose()


        End Try


        ignore.resetIgnoreSetting()

        ' Runs after the lock is released, whether or not the drawing succeeded.
        clsACW.SetUpdateFlag()


    End Sub

End Module
