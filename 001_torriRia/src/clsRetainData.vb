Option Compare Text


''' <summary>
''' Written as name, side, start and end, then the marker "\G#@", then each segment followed by
''' "\#@". breakstring reads these fields by position, so the order must match.
''' </summary>
Public Class clsRetainByAlign0
    ' used to retain information about when a section of road was on or off road
    ' the individual road names are stored as a list but also because chainage may have
    ' been moved or because the road is 'chopped up' by intersection events, the main
    ' details have to be re-specified, so as to enable the description to jump around
    ' in the 3D model
    Public cboMainRoadName As String ' name kept for compatibility with DB values
    Public txtdstartchainage As Double
    Public txtdendchainage As Double
    Public cboside As String ' this is an item not a list
    Public segments As List(Of clsRetainByAlignment1)


    Public Function makestring() As String
        Dim sb As Text.StringBuilder
        sb = New Text.StringBuilder
        appendItem(sb, cboMainRoadName)
        appendItem(sb, cboside)
        ' G17 writes enough digits for the chainage to read back as the same Double.
        appendItem(sb, txtdstartchainage.ToString("G17"))
        appendItem(sb, txtdendchainage.ToString("G17"))
        sb.Append("\G#@")
        For Each itm In segments
            appendItem(sb, itm.makestring)
            sb.Append("\#@")
        Next
        Return sb.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim s() As String
        Dim info() As String
        ' The text must contain "\G#@", because s(1) is read without a check.
        s = Split(data, "\G#@")
        info = Split(s(0), "|")
        cboMainRoadName = info(0)
        cboside = info(1)
        txtdstartchainage = myUVal(info(2))
        txtdendchainage = myUVal(info(3))
        info = Split(s(1), "\#@")
        segments = New List(Of clsRetainByAlignment1)
        Dim n As clsRetainByAlignment1
        For Each itm In info
            ' The final "\#@" leaves an empty piece at the end, and this line skips it.
            If Trim(itm) = "" Then Continue For
            n = New clsRetainByAlignment1
            n.breakstring(itm)
            segments.Add(n)
        Next
    End Sub
End Class
''' <summary>
''' Only segments and thelength are written and read back. startchainage and endchainage are not
''' part of the stored string.
''' </summary>
Public Class clsRetainByAlignment1
    Public segments As Integer
    Public thelength As Double
    Public startchainage As Double
    Public endchainage As Double
    Public Function makestring()
        Dim sb As Text.StringBuilder
        sb = New Text.StringBuilder
        appendItem(sb, segments)
        appendItem(sb, thelength.ToString("G17"))
        Return sb.ToString
    End Function
    Sub breakstring(ByVal data As String)
        Dim a() As String
        a = Split(data, "|")
        segments = Val(a(0))
        thelength = myUVal(a(1))

    End Sub
End Class
''' <summary>
''' Stored in alignretain.alret in the data folder: one &lt;LASTID&gt;|n line, then one &lt;ITEM&gt;
''' line for each retaining record.
''' </summary>
Public Class clsRetainByAlign2
    Public ID As Integer
    Public retaining As List(Of clsRetainByAlign0)

    Sub read()
        Dim t As String
        Dim a() As String
        t = fname()
        retaining = New List(Of clsRetainByAlign0)
        ' If the file is missing, the list is empty and ID keeps its current value.
        If PBFileExists(t) = False Then
            Exit Sub
        End If
        Dim input() As String
        input = System.IO.File.ReadAllLines(t)
        For Each itm In input
            If InStr(itm, "<LASTID>|", CompareMethod.Text) > 0 Then
                a = Split(itm, "|", , CompareMethod.Text)
                ID = Val(a(1))
            ElseIf InStr(itm, "<ITEM>") > 0 Then
                Dim newitm As String
                Dim n As clsRetainByAlign0
                newitm = Replace(itm, "<ITEM>", "")
                n = New clsRetainByAlign0
                n.breakstring(newitm)
                retaining.Add(n)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Replaces the whole file with the current ID and list.
    ''' </summary>
    Sub write()
        Dim newfile As New List(Of String)
        Dim newitm As String
        newitm = "<LASTID>|" & ID
        newfile.Add(newitm)

        For Each itm In retaining
            newitm = "<ITEM>"
            newitm = newitm & itm.makestring
            newfile.Add(newitm)
        Next itm
        System.IO.File.WriteAllLines(fname, newfile.ToArray)
    End Sub

    Private Function fname() As String
        Dim fn As String
        fn = pbFixed(zdat.filePaths.datafolder)
        fn = fn & "alignretain.alret"
        Return fn
    End Function
End Class
