Option Compare Text
Imports System.IO

''' <summary>
''' this class holds the data held in readpoints.txt files.(or at least in my assumed format of that file). 
''' One line of data in one class.
''' </summary>
''' <remarks></remarks>
Public Class clsMXPoint0

    Public LineNo As Integer
    Public x As Double
    Public y As Double
    Public z As Double
    Public Code As String
End Class

''' <summary>
''' this class holds a collection of lines of data taken from readpoints files.
''' each new string command will initiate a change of this class. Numerous points will lie in each instance
''' </summary>
''' <remarks></remarks>
Public Class clsMXPoint1

    Public stringData As New List(Of clsMXPoint0)
    Public code As String
    Public mxlookup As New clsMXLookUP0
    'so a string will last from one line to another. Not a continuous line, many here. 
    'So if its a string command, and coords are not on the same line, we have more than 2 points for the line.
    'the coords belong to the last line specified
    ' but they can change..... and there will be many lines like this, maybe different commands too

    'we need lots of these clsMXlines
    Function is2D() As Boolean
        For Each item In stringData
            ' A single point with a z of -999, within 0.001, marks the whole string as 2D.
            If Math.Abs(item.z + 999) < 0.001 Then Return True
        Next
        Return False
    End Function
End Class

Public Class clsMXPoint2
    Public stringColl As New List(Of clsMXPoint1)
    Public filename As String 'of read xdata points.

    Public Sub New(filename As String)
        Me.filename = filename
    End Sub

    Public Sub drawMX()
        Dim xguid As String = Trim(filename)
        ' Drops the last four characters of the name, so "road.txt" reads "road.GPTS".
        xguid = Mid(xguid, 1, Len(xguid) - 4)
        xguid = xguid & ".GPTS"

        Dim x() As String = File.ReadAllLines(xguid)

        Dim lookup As clsMXLookUP1 = New clsMXLookUP1
        lookup.readTable()
        Dim rawpoints As New List(Of clsMXPoint0)
        For Each xline In x
            If Trim(xline) = "" Then Continue For
            ' Each line needs at least five comma fields: line number, x, y, z, code.
            Dim spl() As String = Split(xline, ",")
            Dim item As New clsMXPoint0
            item.LineNo = CInt(Val(spl(0)))
            item.x = Val(spl(1))
            item.y = Val(spl(2))
            item.z = Val(spl(3))
            item.Code = Trim(spl(4))
            rawpoints.Add(item)
        Next

        stringColl = New List(Of clsMXPoint1)
        Dim currentString As clsMXPoint1 = Nothing
        Dim errorstrings As New List(Of String)
        For Each mapper In rawpoints
            ' Line number 1 starts a new string and later lines join the current one. So the first
            ' line of the file must be numbered 1.
            If mapper.LineNo = 1 Then
                currentString = New clsMXPoint1
                currentString.code = mapper.Code
                currentString.stringData.Add(mapper)
                ' A found lookup replaces the string's code. A missing one keeps the raw code and
                ' default settings, and the code is added to the error list.
                currentString.mxlookup = lookup.lookupCode(mapper.Code)
                stringColl.Add(currentString)
                If currentString.mxlookup Is Nothing Then
                    currentString.mxlookup = New clsMXLookUP0
                    currentString.code = mapper.Code
                    errorstrings.Add(mapper.Code)
                Else
                    currentString.code = currentString.mxlookup.code
                End If
            Else
                currentString.stringData.Add(mapper)
            End If
        Next
        ' Drawing still goes ahead after the missing-code report, using default settings for those
        ' strings.
        If errorstrings.Count > 0 Then
            MsgBox("Error.  There are missing codes. Please check the MXLookUp.txt and add in required codes", MsgBoxStyle.OkOnly, "Civil Site Design")
            Dim errorfile As String = My.Computer.FileSystem.GetTempFileName
            File.WriteAllLines(errorfile, errorstrings.ToArray)
            displayFile(errorfile)
        End If
        Dim key As String = returnMXXDataKey(filename)
        Dim ob As New clsMyObjectCollection
        ob.update3DPoly = True
        ob.updatePolyLines = True
        ob.updateBlock = True
        ob.updatePoints = True
        Dim layer As String
        Dim layer2D As String
        For Each item In stringColl
            ' Contourable strings go on MXC- layers and the rest on MX-. 2D copies always go on
            ' MX2-.
            If item.mxlookup.contourable Then
                layer = "MXC-" & item.code
            Else
                layer = "MX-" & item.code
            End If
            layer2D = "MX2-" & item.code
            If Not item.mxlookup.breakline Then
                'add them as just points
                addPoints(layer, ob, item.stringData)
                ' With Option Compare Text, "y" matches as well as "Y".
                If item.mxlookup.draw2d = "Y" Then add2DPoly(layer2D, ob, item.stringData)
                If Trim(item.mxlookup.symbol) <> "" Then addBlocks(layer, ob, item.stringData, item.mxlookup.symbol)

            Else
                ' A breakline with any -999 level gets only a 2D polyline, with no 3D one.
                If item.is2D() Then
                    add2DPoly(layer2D, ob, item.stringData)
                Else
                    add3DPoly(layer, ob, item.stringData)
                    If item.mxlookup.draw2d = "Y" Then add2DPoly(layer2D, ob, item.stringData)
                End If
                If Trim(item.mxlookup.symbol) <> "" Then addBlocks(layer, ob, item.stringData, item.mxlookup.symbol)

            End If
        Next
        'add to cache.
        zdat.myCache.addEntities(key, False, Teigha.DatabaseServices.LineWeight.LineWeight000, ob)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub

    Public Sub add2DPoly(layerName As String, mxobjects As clsMyObjectCollection, points As List(Of clsMXPoint0))
        Dim poly As New clsAutocadPolyLine
        poly.polyLineLayer = layerName
        For Each pt In points
            Dim p As New Teigha.Geometry.Point2d(pt.x, pt.y)
            poly.coords.Add(p)
        Next
        mxobjects.polylines.Add(poly)

    End Sub
    Public Sub addBlocks(layerName As String, mxobjects As clsMyObjectCollection, points As List(Of clsMXPoint0), symbol As String)

        For Each pt In points
            Dim block As New clsAutocadBlock
            block.x = pt.x
            block.y = pt.y
            block.name = symbol
            block.blockLayer = layerName
            mxobjects.blocks.Add(block)
        Next

    End Sub
    Public Sub addPoints(layerName As String, mxobjects As clsMyObjectCollection, points As List(Of clsMXPoint0))

        For Each pt In points
            Dim block As New clsAutocadPoint
            block.x = pt.x
            block.y = pt.y
            block.z = pt.z
            block.pointLayer = layerName
            mxobjects.points3d.Add(block)
        Next

    End Sub

    Public Sub add3DPoly(layerName As String, mxobjects As clsMyObjectCollection, points As List(Of clsMXPoint0))
        Dim poly As New clsAutocad3dPolyLine
        poly.polyLineLayer = layerName
        For Each pt In points
            Dim p As New Teigha.Geometry.Point3d(pt.x, pt.y, pt.z)
            poly.coords.Add(p)
        Next
        mxobjects.polyLine3D.Add(poly)

    End Sub
    ''' <summary>
    ''' makes sure a unique key exists for this file.
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' A file only in the GENIO folder - doesnt matter where else we store them.
    ''' </remarks>
    Function returnMXXDataKey(filename As String) As String

        ' Keys are 1-based positions in the GENIO list, so the third name listed gives "XMX-3".
        ' Entries are only appended here. Removing or reordering any entry would shift the keys of
        ' later files.
        Dim list As New List(Of String)
        Dim mxFileList As String = pbFixed(zdat.filePaths.datafolder) & "GENIO\mxFileName.List"
        Dim x() As String
        If PBFileExists(mxFileList) Then
            x = File.ReadAllLines(mxFileList)
            list.AddRange(x)
        End If
        ' Names are stored trimmed and upper-case, so differences in case or outer spaces map to
        ' one key.
        filename = Trim(UCase(filename))
        If Not list.Contains(filename) Then
            list.Add(filename)
            File.WriteAllLines(mxFileList, list.ToArray)
        End If
        For n As Integer = 0 To list.Count - 1
            If list.Item(n) = filename Then
                Return "XMX-" & (n + 1).ToString
            End If
        Next
        Return Nothing
    End Function
End Class
