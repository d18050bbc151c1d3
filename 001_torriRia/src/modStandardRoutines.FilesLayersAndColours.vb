' Shared helper routines for the drawing add-in. They remove a surface's labelled entities and
' layers, split file paths, and strip comments from text lines. They fill layer combo boxes from
' the active drawing, build numbered section labels, run batter and depth checks against a
' section, convert colour records, do 2D line and vector maths, report exceptions and list
' directories. The routines mostly stand alone and share state through zdat (file paths,
' separator, startup counter) and the newTranslation cache. Option Compare Text makes every = and
' <> string test below case-insensitive, including the "L"/"R" side tests.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.ComponentModel.PropertyDescriptor
Imports System.Drawing
Imports System.Windows.Forms
Imports BricscadApp
Imports BricscadDb

Partial Public Module modStandardRoutines
    ''' <summary>
    ''' Collects the object keys of the surface's contour, contour-label and 3D contour entities,
    ''' plus the two display-override keys. It deletes those entities from model space and then each
    ''' layer they sat on. It then deletes the contour, label and mesh layers that the settings
    ''' would generate for this surface, in case they were left empty.
    ''' </summary>
    Public Sub deleteAllLayersForASurface(ByVal surfacename As String, ByVal settings As clsDTMLabelling)

        Dim layerlist As List(Of String)
        getLayerList(layerlist)
        Dim namelist As New List(Of String)
        Dim kkey, layerdesc As String
        Dim layers As Dictionary(Of String, String)
        ' The ignore-modify object is created before any deletion, and its setting is reset only
        ' at the end, so the two calls bracket all of the deletions.
        Dim myIgnoreObjectsModify As New clsIgnoreObjectModify
        Dim entitieslist As New List(Of String)
        entitieslist.Add(garsaTor.contourIDLabelsMajor(surfacename))
        entitieslist.Add(garsaTor.contourIDLabelsMinor(surfacename))
        entitieslist.Add(garsaTor.contourIDLabelsUser(surfacename))
        entitieslist.Add(garsaTor.contourIDMinor(surfacename))
        entitieslist.Add(garsaTor.contourIDMajor(surfacename))
        entitieslist.Add(garsaTor.contourIDUser(surfacename))
        entitieslist.Add(garsaTor.contourIDMinor3d(surfacename))
        entitieslist.Add(garsaTor.contourIDMajor3d(surfacename))
        entitieslist.Add(garsaTor.contourIDUser3d(surfacename))

        ' An override key combines the surface name with a display item ID. Two separate objects
        ' are needed to get the contour-display key and the triangle-display key.
        Dim surfaceOR As New clsOverRulesDTM
        With surfaceOR
            .surfaceName = surfacename
            .DTMItemID = garsaTor.contourDisplayOR
        End With
        entitieslist.Add(surfaceOR.objectKey)

        Dim surfaceOR1 As New clsOverRulesDTM
        With surfaceOR1
            .surfaceName = surfacename
            .DTMItemID = garsaTor.triangleDisplayOR
        End With
        entitieslist.Add(surfaceOR1.objectKey)

        ' The values of the returned dictionary are the layer names passed to deletelayerName. A
        ' layer holding several of these entities appears once per dictionary entry.
        layers = clsACW.deleteEntitiesFromModelSpaceReturnLayers(entitieslist)
        For Each kvp As KeyValuePair(Of String, String) In layers
            clsACW.deletelayerName(kvp.Value)
        Next

        Dim majorcontourlayer, minorcontourlayer, majorLabelLayer, minorLabelLayer, DTMLayer As String
        ' The five layer-name variables are declared without values and are read only after this
        ' call, so this call is what fills them for this surface and these settings.
        zdat.mysurface.setUpLayersForContours(surfacename, settings, majorcontourlayer, minorcontourlayer,
                                              majorLabelLayer, minorLabelLayer, DTMLayer)
        Dim mylay As String = DTMLayerNameMaker(surfacename, settings.txtMeshLayerPrefix6, settings.txtMeshLayerSuffix,
        settings.chkAddNameMesh)

        clsACW.deletelayerName(majorcontourlayer)
        clsACW.deletelayerName(minorcontourlayer)
        clsACW.deletelayerName(majorLabelLayer)
        clsACW.deletelayerName(minorLabelLayer)
        ' The DTM layer can share its name with the minor label layer, which was already deleted
        ' on the line above. This test is case-insensitive under Option Compare Text.
        If DTMLayer <> minorLabelLayer Then clsACW.deletelayerName(DTMLayer)

        myIgnoreObjectsModify.resetIgnoreSetting()
    End Sub



    ''' <summary>
    ''' Merges onelay into layers in place. An entry is added only when its key is not already
    ''' present, so existing values win: merging {"A":"x"} into {"A":"y"} leaves "y".
    ''' </summary>
    Public Sub mergelayers(ByVal layers As Dictionary(Of String, String), ByVal onelay As Dictionary(Of String, String))

        For Each kvp As KeyValuePair(Of String, String) In onelay
            If Not layers.ContainsKey(kvp.Key) Then layers.Add(kvp.Key, kvp.Value)
        Next
    End Sub

    ''' <summary>
    ''' Splits a path into folder (with its trailing separator), bare name and extension (without
    ''' the dot). For example, "C:\data\road.v1.txt" gives pathName "C:\data\", fileName "road.v1"
    ''' and extension "txt". fullPath is passed ByVal, so trimming it here leaves the caller's
    ''' string alone.
    ''' </summary>
    Public Sub breakFileName(ByVal fullPath As String, ByRef pathName As String, ByRef fileName As String,
ByRef extension As String)
        Dim pos As Integer
        pos = InStrRev(fullPath, ".")
        ' A dot counts as an extension only if it comes after the last separator. "C:\my.dir\file"
        ' therefore gets extension "" and keeps its folder name intact.
        If pos > InStrRev(fullPath, "\") AndAlso pos > InStrRev(fullPath, "/") Then
            extension = Mid(fullPath, pos + 1)
            fullPath = Mid(fullPath, 1, pos - 1)
        Else
            extension = ""
        End If
        pos = InStrRev(fullPath, "\")
        ' Forward slashes are searched only when there is no backslash at all, so a path that
        ' mixes both splits at the last backslash.
        If pos = 0 Then pos = InStrRev(fullPath, "/")
        If pos > 0 Then
            fileName = Mid(fullPath, pos + 1)
            pathName = Mid(fullPath, 1, pos)
        Else
            fileName = fullPath
            pathName = ""
        End If
    End Sub

    ''' <summary>
    ''' Cuts at the last dot anywhere in the string and does not look at separators, unlike
    ''' breakFileName. A name with no dot is returned unchanged.
    ''' </summary>
    Public Function removeExtension(ByVal fullname As String) As String
        Dim pos As Integer
        pos = InStrRev(fullname, ".")
        If pos > 0 Then
            Return Mid(fullname, 1, pos - 1)
        Else
            Return fullname
        End If
    End Function


    ''' <summary>
    ''' Log Information to temp files
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Public Sub logStartUpStuff(ByVal message As String)

        ' Logging is off unless zdat.logStartUpActions is set. The counter is bumped before
        ' writing, so the first logged message carries 1.
        If Not zdat.logStartUpActions Then Return
        zdat.startUpCounter += 1
        Dim fname = "c:\temp\ARDStart.txt"
        Dim output As New List(Of String)

        Try
            ' The first call creates or overwrites the log. Later calls read the whole file back
            ' and rewrite it with one more line. Any I/O error is swallowed, so a missing c:\temp
            ' folder just means no log.
            If zdat.startUpCounter <= 1 Then   'zdat.startupcounter = 1 or therebouts
                output.Add(message & " " & zdat.startUpCounter.ToString)
                System.IO.File.WriteAllLines(fname, output.ToArray)
            Else
                ' If a later call finds the file missing, ReadAllLines throws and that message is
                ' dropped.
                Dim inflows = System.IO.File.ReadAllLines(fname)
                output.AddRange(inflows)
                output.Add(message & " " & zdat.startUpCounter.ToString)
                System.IO.File.WriteAllLines(fname, output.ToArray)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Trims thestring in place and drops everything from the first "#" onward. For example, "#
    ''' note" becomes "" and returns False, "abc # x" becomes "abc" and returns True, and "   "
    ''' becomes "" and returns False.
    ''' </summary>
    Function StringHasData(ByRef thestring As String) As Boolean
        'check for comments

        Dim loc = InStr(thestring, "#")
        If loc = 1 Then
            thestring = ""
            Return False  'comment
        End If
        If loc > 0 Then
            thestring = Mid(thestring, 1, loc - 1)
        End If
        thestring = CStr(Trim(thestring))
        If thestring = "" Then Return False
        'has to come last
        Return True
    End Function

    ''' <summary>
    ''' Matches layer names against the prefix without regard to case, and adds the names in upper
    ''' case. An empty prefix matches every layer.
    ''' </summary>
    Public Sub fillLayerlistCombo(ByRef prefix As String, ByRef cbo As ComboBox)
        Dim l As AcadLayer
        Dim uprefix, uname As String
        Dim ilen As Integer
        Dim adoc As AcadDocument = clsACW.acadDWG()
        cbo.Items.Clear()
        uprefix = UCase(prefix)
        ilen = Len(prefix)
        For Each l In adoc.Layers
            uname = UCase(l.Name)
            ' The length check keeps Mid from comparing a name shorter than the prefix.
            If Len(uname) >= ilen Then
                If Mid(uname, 1, ilen) = uprefix Then cbo.Items.Add(uname)
            End If
        Next
    End Sub

    ''' <summary>
    ''' When addBlank is set, a one-space item gives the grid column an empty choice. Sorting places
    ''' it among the layer names.
    ''' </summary>
    Public Sub fillLayerlistCombo(ByRef cbo As DataGridViewComboBoxColumn, ByVal addBlank As Boolean)
        Dim l As AcadLayer
        Dim adoc As AcadDocument = clsACW.acadDWG()

        cbo.Items.Clear()
        For Each l In adoc.Layers
            cbo.Items.Add(l.Name)
        Next
        If addBlank Then cbo.Items.Add(" ")
        cbo.Sorted = True
    End Sub

    Public Sub fillLayerlistCombo(ByRef cbo As ComboBox)
        Dim l As AcadLayer
        Dim adoc As AcadDocument = clsACW.acadDWG()

        cbo.Items.Clear()
        For Each l In adoc.Layers
            cbo.Items.Add(l.Name)
        Next
        cbo.Sorted = True
    End Sub


    ''' <summary>
    ''' The first use of a code labels the section with the bare code and registers a clsLabelNo for
    ''' it. Each later use increments that entry's counter and labels the section "code-counter".
    ''' For example, "KB" followed by a repeat gives "KB" and then "KB-" with the new counter. The
    ''' string number is looked up from the final label.
    ''' </summary>
    Public Sub addcode(ByVal labelstable As Dictionary(Of String, clsLabelNo), ByVal thiscode As String,
                       ByRef section As sectionTYPEQZ)

        If labelstable.ContainsKey(thiscode) Then
            With labelstable.Item(thiscode)
                .counter += 1
                section.desLabelQZ = thiscode & "-" & .counter.ToString
                section.stringNumQZ = zdat.templateIDS.IDNumber(section.desLabelQZ)
            End With
        Else
            section.desLabelQZ = thiscode
            section.stringNumQZ = zdat.templateIDS.IDNumber(section.desLabelQZ)
            Dim lb As New clsLabelNo
            lb.code = thiscode
            labelstable.Add(thiscode, lb)
        End If
    End Sub

    ''' <summary>
    ''' Same labelling as the overload above. It also sets section.Plot to "N" only when the flag is
    ''' exactly "0", and to "Y" for anything else, including "" or "1".
    ''' </summary>
    Public Sub addcode(ByVal labelstable As Dictionary(Of String, clsLabelNo), ByVal thiscode As String,
    ByRef section As sectionTYPEQZ, ByVal chkDecBatPlotFlag As String)

        If labelstable.ContainsKey(thiscode) Then
            With labelstable.Item(thiscode)
                .counter += 1
                section.desLabelQZ = thiscode & "-" & .counter.ToString
                section.stringNumQZ = zdat.templateIDS.IDNumber(section.desLabelQZ)
                Select Case chkDecBatPlotFlag
                    Case "0"
                        section.Plot = "N"
                    Case Else
                        section.Plot = "Y"
                End Select
            End With
        Else
            section.desLabelQZ = thiscode
            section.stringNumQZ = zdat.templateIDS.IDNumber(section.desLabelQZ)
            Select Case chkDecBatPlotFlag
                Case "0"
                    section.Plot = "N"
                Case Else
                    section.Plot = "Y"
            End Select

            Dim lb As New clsLabelNo
            lb.code = thiscode
            labelstable.Add(thiscode, lb)
        End If
    End Sub


    ''' <summary>
    ''' Builds the batter toe point from the last section point. It goes width out to the chosen
    ''' side, and up or down by either ht (useht = 1) or width/slope, signed by updownmult. For
    ''' example, lastx=10, lasty=5, side "R", width=4, slope=2, updownmult=-1, useht=0 gives bx=14
    ''' and by=3. Returns gotoline when section.intersect reports a crossing, and Nothing otherwise.
    ''' </summary>
    Public Function batterCheck(ByVal section As clsSection1, ByVal lastx As Double, ByVal lasty As Double, ByVal side As String, ByVal offset As Double, ByVal strip As Double, ByVal gotoline As String, ByVal width As Double, ByVal ht As Double, ByVal useht As Integer, ByVal slope As Double, ByVal updownmult As Double) As String


        Dim linecode, lineCheck As String
        Dim x1 As Integer
        Dim x, y, bx, by, vx, vy As Double

        ' A side other than L or R leaves x1 and bx at 0. A zero slope with useht other than 1
        ' makes by infinite or NaN, because Double division does not throw.
        Select Case side
            Case Is = "L"
                x1 = -1
                bx = lastx - width    'bottom batter x values
            Case Is = "R"
                x1 = 1
                bx = lastx + width     'bottom batter x values
        End Select

        If useht = 1 Then
            by = lasty + ht * updownmult
        Else
            by = lasty + updownmult * width / slope
        End If

        If section.intersect(x1, lastx, lasty, bx, by, vx, vy, offset, strip) Then Return gotoline
        Return Nothing

    End Function

    ''' <summary>
    ''' Finds the section level at offset from lastx on the given side, lowers it by strip, and
    ''' tests its height above lasty. For example, lastx=20, lasty=100, side "L", offset=3, with
    ''' level 101.5 at x=17 and strip 0.3, gives depth 1.2. That passes a 1–2 range and returns
    ''' gotoline; otherwise the result is "".
    ''' </summary>
    Public Function depthCheck(ByVal section As clsSection1, ByVal lastx As Double, ByVal lasty As Double, ByVal side As String, ByVal offset As Double, ByVal strip As Double, ByVal gotoline As String, ByVal txtDMinDepth As Double, ByVal txtDMaxDepth As Double) As String


        Dim linecode, lineCheck As String
        Dim levelAtOffset, x, y, depth As Double
        Dim lnum As Integer
        Select Case side
            Case Is = "L"
                x = lastx - offset
            Case Is = "R"
                x = lastx + offset
        End Select
        If section.FindLevelOnSection(x, levelAtOffset, lnum) Then
            levelAtOffset = levelAtOffset - strip
            depth = levelAtOffset - lasty
            If inBetweenWithTolerance(depth, txtDMinDepth, txtDMaxDepth, 0.001) Then Return gotoline
        End If
        Return ""

    End Function

    ''' <summary>
    ''' FileInfo.Exists is False for a directory. A path the FileInfo constructor rejects throws,
    ''' and that throw is caught as False.
    ''' </summary>
    Function PBFileExists(ByRef sFileName As String) As Boolean
        'Does not work for directories, but returns True or False for a file

        Try
            Dim fi As New IO.FileInfo(sFileName)
            PBFileExists = fi.Exists
        Catch
            PBFileExists = False
        End Try
    End Function

    ''' <summary>
    ''' Reads red, green and blue from three consecutive fields starting at position. Val turns ""
    ''' into 0 and "12abc" into 12. If the array ends early, the exception is swallowed and the
    ''' components already assigned keep their new values.
    ''' </summary>
    Public Sub breakColours(ByRef colour As myColourRec, ByVal position As Integer, ByVal data() As String)

        Try
            colour.red = CInt(Val(data(position)))
            colour.green = CInt(Val(data(position + 1)))
            colour.blue = CInt(Val(data(position + 2)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Joins the three components with zdat.cSep in the order breakColours reads them. The
    ''' transparent field is not written.
    ''' </summary>
    Public Function stringColours(ByVal colour As myColourRec) As String
        Return colour.red.ToString & zdat.cSep & colour.green.ToString & zdat.cSep & colour.blue.ToString

    End Function

    Public Sub setColour(ByVal col As myColourRec, ByVal butt As Button)
        ' Alpha is fixed at 255, and the transparent field is ignored. Color.FromArgb throws for
        ' any component outside 0–255.
        butt.BackColor = Color.FromArgb(255, col.red, col.green, col.blue)
    End Sub

    Public Sub readColour(ByRef col As myColourRec, ByVal butt As Button)
        ' Copies only red, green and blue; transparent is left as it was.
        col.red = butt.BackColor.R
        col.green = butt.BackColor.G
        col.blue = butt.BackColor.B
    End Sub
    Public Function makeColour(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As _
myColourRec
        ' The record is used without New, so it is a structure. Transparent keeps its default
        ' here, unlike the make… routines, which set it to 255.
        Dim col As myColourRec
        col.red = red
        col.blue = blue
        col.green = green
        Return col
    End Function

    ''' <summary>
    ''' Each make… routine overwrites all four fields, setting the colour components and transparent
    ''' to 255.
    ''' </summary>
    Public Sub makeRed(ByRef colour As myColourRec)
        colour.red = 255
        colour.green = 0
        colour.blue = 0
        colour.transparent = 255
    End Sub

    Public Sub makeYellow(ByRef colour As myColourRec)
        colour.red = 255
        colour.green = 255
        colour.blue = 0
        colour.transparent = 255
    End Sub

    Public Sub makeGreen(ByRef colour As myColourRec)
        colour.red = 0
        colour.green = 255
        colour.blue = 0
        colour.transparent = 255
    End Sub
    Public Sub makecyan(ByRef colour As myColourRec)
        colour.red = 0
        colour.green = 255
        colour.blue = 255
        colour.transparent = 255
    End Sub

    Public Sub makeblue(ByRef colour As myColourRec)
        colour.red = 0
        colour.green = 0
        colour.blue = 255
        colour.transparent = 255
    End Sub
    Public Sub makeMagenta(ByRef colour As myColourRec)
        colour.red = 255
        colour.green = 0
        colour.blue = 255
        colour.transparent = 255
    End Sub

    Public Sub makeWhite(ByRef colour As myColourRec)
        colour.red = 255
        colour.green = 255
        colour.blue = 255
        colour.transparent = 255
    End Sub

    ''' <summary>
    ''' Packs the coordinates into BelneNia points and uses the point overload, so both overloads
    ''' share one result and sign convention.
    ''' </summary>
    Public Function lPerp(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double,
    ByVal testx As Double, ByVal testy As Double, ByRef dist As Double) As Boolean
        'Note pointsare BelneNia type
        'and front and back vectors are point types and have x and y values
        'routine returns true or false and distance along line and offset from the line
        'in/of the point given
        'returns true if in

        Dim p1, p2, p3 As BelneNia
        p1.X = x1 : p1.Y = y1
        p2.X = x2 : p2.Y = y2
        p3.X = testx : p3.Y = testy
        Return lPerp(p1, p2, p3, dist)

    End Function

    ''' <summary>
    ''' Writes the line through p1 and p2 as b*x + c*y + a = 0, with b = dy and c = -dx, and returns
    ''' the signed perpendicular distance of p3. For example, p1=(0,0), p2=(10,0), p3=(5,3) gives
    ''' b=0, c=-10, a=0 and dist=-30/10=-3, so points left of p1→p2 come out negative.
    ''' </summary>
    Public Function lPerp(ByRef p1 As BelneNia, ByRef p2 As BelneNia, ByRef p3 As BelneNia, ByRef dist As _
    Double) _
    As Boolean
        Dim a, b, c As Double
        Dim dd As Double


        b = (p2.Y - p1.Y)
        c = -(p2.X - p1.X)
        ' When p1 and p2 are within 0.0001 of each other on both axes there is no direction. dist
        ' is then the plain distance from p1 to p3, and the result is False. Otherwise the result
        ' is True.
        If Math.Abs(b) < 0.0001 And Math.Abs(c) < 0.0001 Then
            dist = myUtility.distance(p1.X, p1.Y, p3.X, p3.Y)
            Return False
        End If
        a = -(b * p1.X + c * p1.Y)
        dd = b * b + c * c
        If dd = 0 Then
            dist = myUtility.distance(p1.X, p1.Y, p3.X, p3.Y)
            Return False
        End If
        dist = (p3.X * b + p3.Y * c + a) / Math.Sqrt(dd)
        Return True

    End Function

    ''' <summary>
    ''' Dot product of p1→p2 and p1→p3. It is positive when p3 lies ahead of p1 along the line and
    ''' zero when p3 is square to it. For example, (0,0), (10,0), (4,7) gives 40.
    ''' </summary>
    Function DotProd(ByRef p1 As BelneNia,
 ByRef p2 As BelneNia,
 ByRef p3 As BelneNia) As Double
        ' Get the vectors' coordinates.
        Dim v1x As Double = p2.X - p1.X
        Dim v1y As Double = p2.Y - p1.Y

        Dim v2x As Double = p3.X - p1.X
        Dim v2y As Double = p3.Y - p1.Y

        ' Return the dot product.
        Return v1x * v2x + v1y * v2y
    End Function


    ''' <summary>
    ''' Returns the negative of the usual cross product v1×v2. For example, p1=(0,0), p2=(10,0),
    ''' p3=(0,5) gives -50, so a point left of p1→p2 is negative, matching lPerp's sign.
    ''' </summary>
    Public Function CrossProdXY(ByVal p1x As Double, ByVal p1y As Double, ByVal p2x As Double, ByVal p2y As _
Double, ByVal p3x As Double, ByVal p3y As Double) As Double
        ' Get the vectors' coordinates.
        Dim v1x As Double = p2x - p1x
        Dim v1y As Double = p2y - p1y

        Dim v2x As Double = p3x - p1x
        Dim v2y As Double = p3y - p1y

        ' Return the cross product.
        Return v2x * v1y - v1x * v2y

    End Function

    ''' <summary>
    ''' Checks for xmlHeader.txt in the common folder. When it is missing, tells the user where it
    ''' was looked for and returns False.
    ''' </summary>
    Public Function xmlHeaderExists() As Boolean
        Dim hdr As String
        hdr = pbFixed(zdat.filePaths.commonFolder) & "xmlHeader.txt"
        If PBFileExists(hdr) Then Return True
        MsgBox("Unable to open XML header file " & hdr & "  Please copy to the correct location", MsgBoxStyle.OkOnly, "Civil Site Design")
        Return False
    End Function

    ''' <summary>
    ''' Same result as CrossProdXY, taken on BelneNia points.
    ''' </summary>
    Function CrossProd(ByRef p1 As BelneNia, ByRef p2 As BelneNia, ByRef p3 As BelneNia) As Double
        ' Get the vectors' coordinates.
        Dim v1x As Double = p2.X - p1.X
        Dim v1y As Double = p2.Y - p1.Y

        Dim v2x As Double = p3.X - p1.X
        Dim v2y As Double = p3.Y - p1.Y

        ' Return the cross product.
        Return v2x * v1y - v1x * v2y
    End Function


    ''' <summary>
    ''' Builds a report from the help text and the exception details, then hands it to
    ''' addglobalerror as an error-level clsErrorReport marked for dumpmessage. Only if that call
    ''' throws does it show the lines directly.
    ''' </summary>
    Public Sub debugPrintException(ByVal ex As Exception)

        Dim exception_list As New List(Of String)
        exception_list.Add("----")
        exception_list.Add("autocad/civil3d/ARD Execution Error")
        exception_list.Add("----")
        exception_list.Add(" ")
        exception_list.Add(
        "An issue has occurred in the project." & vbCrLf & vbCrLf &
        "To get assistance, please submit this message to us with a zipped " &
        "drawing & data folder, via the Helpdesk: " &
        "http://support.helpdesk.example/index.php?/default_import/Tickets/Submit" & vbCrLf & vbCrLf &
        "For a faster response time, please provide as much detail as possible " &
        "about when the message was displayed.")
        exception_list.Add(" ")
        exception_list.Add(" ")

        exception_list.Add(ex.Message)
        If ex.InnerException IsNot Nothing Then
            exception_list.Add(ex.InnerException.Message)
        End If
        exception_list.Add(ex.Source)
        exception_list.Add(ex.Message)
        exception_list.Add(ex.TargetSite.ToString)
        exception_list.Add(ex.StackTrace.ToString)
        exception_list.Add("File " & zdat.filePaths.datafolder)

        Dim ofil As String
        ofil = My.Computer.FileSystem.GetTempFileName

        Dim ierror As New clsErrorReport("ERROR " & ex.Message & " " & ex.StackTrace.ToString, errorlevel.iserror)
        ierror.dumptext = exception_list
        ierror.fixlist.Add(routinetofix.dumpmessage)
        Try
            addglobalerror(ierror)
        Catch ex2 As Exception

            Dim ss As String = ""
            Dim counter As Integer
            ' Numbers each line as " (n)" so the message box keeps the lines apart, for example "
            ' (1)----".
            For Each s As String In exception_list
                counter += 1
                ss &= " (" & counter.ToString & ")" & s & vbCrLf
            Next
            MsgBox("Fatal Error.  " & ss, MsgBoxStyle.OkOnly, "Civil Site Design")
        End Try


    End Sub

    ''' <summary>
    ''' Builds the same report as the overload above, but writes it to a fresh temporary file and
    ''' opens it in Notepad instead of passing it to addglobalerror.
    ''' </summary>
    Public Sub debugPrintException(ByVal ex As Exception, ByVal tofile As Boolean)

        Dim exception_list As New List(Of String)
        exception_list.Add("----")
        exception_list.Add("autocad/civil3d/ARD Execution Error")
        exception_list.Add("----")
        exception_list.Add(" ")
        exception_list.Add(
        "An issue has occurred in the project." & vbCrLf & vbCrLf &
        "To get assistance, please submit this message to us with a zipped " &
        "drawing & data folder, via the Helpdesk: " &
        "http://support.helpdesk.example/index.php?/default_import/Tickets/Submit" & vbCrLf & vbCrLf &
        "For a faster response time, please provide as much detail as possible " &
        "about when the message was displayed.")
        exception_list.Add(" ")
        exception_list.Add(" ")

        exception_list.Add(ex.Message)
        If ex.InnerException IsNot Nothing Then exception_list.Add(ex.InnerException.Message)
        exception_list.Add(ex.Source)
        exception_list.Add(ex.Message)
        exception_list.Add(ex.TargetSite.ToString)
        exception_list.Add(ex.StackTrace.ToString)
        exception_list.Add("File " & zdat.filePaths.datafolder)

        Dim ofil As String
        ' GetTempFileName creates an empty file, which WriteAllLines then overwrites.
        ofil = My.Computer.FileSystem.GetTempFileName

        Dim ierror As New clsErrorReport("ERROR " & ex.Message & " " & ex.StackTrace.ToString, errorlevel.iserror)
        ierror.dumptext = exception_list
        ierror.fixlist.Add(routinetofix.dumpmessage)
        Try
            System.IO.File.WriteAllLines(ofil, exception_list.ToArray)
            displayFile(ofil)
        Catch ex2 As Exception

            Dim ss As String = ""
            Dim counter As Integer
            For Each s As String In exception_list
                counter += 1
                ss &= " (" & counter.ToString & ")" & s & vbCrLf
            Next
            MsgBox("Fatal Error.  " & ss, MsgBoxStyle.OkOnly, "Civil Site Design")
        End Try


    End Sub

    ''' <summary>
    ''' Appends the lines of altDXMLHeader.txt from the common folder to output. If the file is
    ''' absent it adds nothing and gives no message, unlike xmlHeaderExists.
    ''' </summary>
    Public Sub addXMLHeaders(ByVal output As List(Of String))

        Dim hdr As String
        hdr = pbFixed(zdat.filePaths.commonFolder) & "altDXMLHeader.txt"
        If Not PBFileExists(hdr) Then Return
        Dim inflows = System.IO.File.ReadAllLines(hdr)
        output.AddRange(inflows)

    End Sub


    Public Sub displayFile(ByVal name As String)
        ' Quoting the name lets paths with spaces reach Notepad as one argument. Shell returns
        ' without waiting for Notepad to close.
        Call Shell("notepad """ & name & """", AppWinStyle.NormalFocus)

    End Sub

    ''' <summary>
    ''' Does nothing unless flag is set. Notepad opens minimised, so the message box tells the user
    ''' to find it on the task bar.
    ''' </summary>
    Public Sub displayFile(ByVal name As String, ByVal flag As Boolean)
        Dim l1, l2 As String
        If Not flag Then Return
        Call Shell("notepad """ & name & """", AppWinStyle.MinimizedFocus)

        l1 = "Report"
        l2 = " printed. Please open from the Task Bar"
        MsgBox(l1 & " " & name & " " & l2, MsgBoxStyle.OkOnly, "Civil Site Design")

    End Sub


    ''' <summary>
    ''' Takes the part of the assembly name before the first comma as the cache key, and reuses any
    ''' cached translator. For "Alpha.Beta, Version=…" it looks for Alpha\Beta.translate under
    ''' NewTransUser in the Messages folder, joining the parts with pbFixed. A key without a dot
    ''' throws on linedata(1). A missing file returns Nothing and is not cached, so it is checked
    ''' again on the next call.
    ''' </summary>
    Public Function setUpTranslation(ByVal AssemblyName As String) As clsTranslate1
        Dim key, linedata() As String
        Dim d As clsINI = iniHandler
        Dim str, str1 As String
        If Not d.findItem("Messages", str) Then
            MsgBox("Unable to find Regstry entry for Messages", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return Nothing
        End If
        str = pbFixed(str) & "NewTransUser"

        str1 = AssemblyName

        linedata = Split(str1, ",")
        key = linedata(0)

        If newTranslation.ContainsKey(key) Then Return newTranslation.Item(key)
        linedata = Split(linedata(0), ".")
        str = pbFixed(pbFixed(str) & linedata(0)) & linedata(1) & ".translate"
        If Not PBFileExists(str) Then Return Nothing
        Dim t As New clsTranslate1(str)
        newTranslation.Add(key, t)
        Return t
    End Function

    Sub wait(ByRef timeToWait As Double)
        ' Seconds are converted to milliseconds: 1.5 waits 1500 ms. The calling thread blocks for
        ' the whole time.
        System.Threading.Thread.Sleep(CInt(timeToWait * 1000))
    End Sub

    Public Function loadDirectory(ByVal fname As String) As List(Of String)
        'returns a string list of all files in the directory with name
        'caller to be responsible for message if flist = " "
        Dim results() As String
        ' The Sub overload puts a " " placeholder at index 0. Copying from index 1 drops it, so no
        ' match or a failed listing gives an empty list.
        loadDirectory(fname, results)
        Dim resultlist As New List(Of String)
        For i = 1 To UBound(results)
            resultlist.Add(results(i))
        Next
        Return resultlist
    End Function

    ''' <summary>
    ''' Sorts SortArray(minRow..MaxRow) in place by ascending chainage using a halving gap. For
    ''' minRow=1 and MaxRow=5 the gaps are 2 and then 1. Each gap repeats its pass until no swap
    ''' occurs. The array must reach index MaxRow, and equal chainages may change order.
    ''' </summary>
    Public Sub SortChainageList(ByRef SortArray() As makeChainageListTYPE, ByVal MaxRow As Integer, Optional minRow As Integer = 1)

        Dim Mid As Integer 'mid offset from start of segment
        Dim First As Integer 'first table item'
        Dim Last As Integer 'Last table item
        Dim Switch As Integer 'location of switch point
        Dim Temp As makeChainageListTYPE    'switch table item'

        Mid = (MaxRow - minRow + 1) \ 2
        Do While Mid > 0
            Last = MaxRow - Mid
            Do
                Switch = 0
                For First = minRow To Last
                    If SortArray(First).chainage > SortArray(First + Mid).chainage Then
                        'check for switch
                        Temp = SortArray(First)
                        SortArray(First) = SortArray(First + Mid)
                        SortArray(First + Mid) = Temp
                        Switch = First
                    End If
                Next First
                ' Items after the last swap are already ordered for this gap, so the next pass
                ' stops just before them.
                Last = Switch - Mid
            Loop Until Switch = 0 'exit when no further switches
            Mid = Mid \ 2   'divide integer by 2
        Loop    'Do Loop Until



    End Sub
#Region "modifiedFunctions"

    ''' <summary>
    ''' functions from agsXMLobjects
    ''' </summary>
    ''' <remarks></remarks>
    Public Function loadProfilePlots() As String()
        'returns a string list of all files in the directory with name
        'caller to be responsible for message if flist = " "
        Dim dInfo As System.IO.DirectoryInfo
        Dim dd() As System.IO.FileInfo
        Dim nms() As String
        ' Lists every .obj file under the roads folder and its subfolders as full paths from index
        ' 1, with " " at index 0. When listing fails, dd stays Nothing and the result is a single
        ' "" rather than " ", so callers can tell failure from an empty folder.
        Dim path As String = zdat.filePaths.newRoadsfolder
        Try
            dInfo = New System.IO.DirectoryInfo(pbFixed(path))
            dd = dInfo.GetFiles("*.obj", System.IO.SearchOption.AllDirectories)

        Catch ex As Exception
        End Try
        ReDim nms(0)
        nms(0) = ""
        If dd Is Nothing Then Return nms
        If dd.Count = 0 Then
            ReDim nms(0)
            nms(0) = " "
            Return nms
        End If
        ' ReDim Preserve grows the array to dd.Count + 1 items, keeping slot 0 for the
        ' placeholder.
        ReDim Preserve nms(dd.Count)

        nms(0) = " "
        For i = 0 To dd.Count - 1
            nms(i + 1) = dd(i).FullName
        Next

        Return nms
    End Function

    ''' <summary>
    ''' Returns full paths of files ending in the given extension, which is passed without the dot
    ''' ("dwg" becomes "*.dwg"). Subfolders are searched only when searchFolders is True. If listing
    ''' fails, dd stays Nothing, the For Each throws, that exception is caught, and the result is an
    ''' empty list.
    ''' </summary>
    Public Function loadDirectory(folderName As String, extension As String, searchFolders As Boolean) As List(Of String)
        'return all files of certain extension from a folder
        'similar to Function "loadDirectory"

        Dim dInfo As System.IO.DirectoryInfo = Nothing
        Dim dd() As System.IO.FileInfo = Nothing
        Dim nms As List(Of String)
        Try
            dInfo = New System.IO.DirectoryInfo(folderName)
            If searchFolders Then
                dd = dInfo.GetFiles("*." & extension, System.IO.SearchOption.AllDirectories)
            Else
                dd = dInfo.GetFiles("*." & extension)
            End If


        Catch ex As Exception
        End Try

        nms = New List(Of String)
        Try
            For Each f As System.IO.FileInfo In dd
                nms.Add(f.FullName)
            Next
        Catch ex As Exception
        End Try
        Return nms
    End Function


    ''' <summary>
    ''' fName is a folder plus a file pattern, such as "C:\jobs\*.txt". File names only, not full
    ''' paths, are returned in fList from index 1, with " " at index 0. A lone " " means no match or
    ''' a failed listing.
    ''' </summary>
    Public Sub loadDirectory(ByRef fName As String, ByRef fList() As String)
        'returns string array of files in a directory
        'caller to be responsible for message if flist = " "
        Dim repstr As String = "__qqqzzz123x"
        'if the parent path has a * in it then will break
        'so replace with a safe string for now
        'then restore
        Dim newString As String
        ' GetParentPath is given the copy with every * swapped out. The name part is taken from
        ' the original fName, so it keeps its wildcard.
        newString = Replace(fName, "*", repstr)

        Dim pfname As String = My.Computer.FileSystem.GetParentPath(newString)
        Dim cfname As String = My.Computer.FileSystem.GetName(fName)
        cfname = Replace(cfname, repstr, "*")

        Dim dInfo As System.IO.DirectoryInfo
        Dim dd() As System.IO.FileInfo
        Try
            dInfo = New System.IO.DirectoryInfo(pbFixed(pfname))
            dd = dInfo.GetFiles(cfname)
        Catch ex As Exception
        End Try

        If dd Is Nothing Then
            ReDim fList(0)
            fList(0) = " "
            Return
        End If
        If dd.Count = 0 Then
            ReDim fList(0)
            fList(0) = " "
            Return
        End If
        ' fList is ByRef, so ReDim Preserve resizes the caller's array to dd.Count + 1 items.
        ReDim Preserve fList(dd.Count)
        fList(0) = " "
        For i = 0 To dd.Count - 1
            fList(i + 1) = dd(i).Name
        Next
        Return

    End Sub


#End Region

End Module
