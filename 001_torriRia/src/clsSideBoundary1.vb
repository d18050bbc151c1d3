Option Compare Text

Public Class clsSideBoundary1
    Public list As List(Of clsSideBoundary0)
    Public draw As clsSideBoundaryDR

    ''' <summary>
    ''' IDs come from a counter held in the drawing settings, so the next ID carries over through a
    ''' write and read; a blank counter gives 1.
    ''' </summary>
    Public Function nextID() As Object
        Dim id As Integer
        id = Val(draw.IDCOunter.text) + 1
        draw.IDCOunter.text = id
        Return id
    End Function
    Public Sub New()
        list = New List(Of clsSideBoundary0)
        draw = New clsSideBoundaryDR
    End Sub
    Public Function filename() As String
        Dim nme As String
        nme = pbFixed(zdat.filePaths.datafolder) & "SideBdyZZZ.zzz"
        Return nme

    End Function

    Public Sub read(ByVal specifiedFile As String)
        If Trim(specifiedFile) = "" Then specifiedFile = filename()
        ' The list is cleared before the existence check, so a missing file leaves no boundaries.
        list.Clear()
        If PBFileExists(specifiedFile) = False Then Exit Sub

        Dim lines() As String = IO.File.ReadAllLines(specifiedFile)
        Dim boundary As clsSideBoundary0
        Dim tks() As String
        For Each ln As String In lines
            If Trim(ln) = "" Then GoTo skipSpace
            tks = Split(ln, "/*\")

            Select Case CType(Val(tks(0)), FileItems)
                Case FileItems.item1
                    boundary = New clsSideBoundary0
                    list.Add(boundary)
                    ' The parent link is set before the fields are loaded, so the record can later
                    ' draw its labels.
                    boundary.PARENTCLASS = Me
                    boundary.breakString(tks(1))
                Case FileItems.item2
                    draw.breakString(tks(1))
            End Select
skipSpace:
        Next

    End Sub
    ''' <summary>
    ''' Returns the index of the boundary that has any of its four points nearest in plan to pt, or
    ''' -1 for an empty list; on equal distances the earlier boundary is kept.
    ''' </summary>
    Public Function findNearest(ByVal pt As Teigha.Geometry.Point3d) As Integer
        Dim small As Double = 1.0E+30
        Dim nos As Double
        Dim retn As Integer = -1
        Dim boundary As clsSideBoundary0

        For ctr As Integer = 0 To list.Count - 1
            boundary = list.Item(ctr)
            With boundary
                nos = myUtility.distance(.txtdFrontX.Value, .txtdfronty.Value, pt.X, pt.Y)
                If nos < small Then
                    small = nos
                    retn = ctr
                End If


                nos = myUtility.distance(.txtdSwalex.Value, .txtdSwaley.Value, pt.X, pt.Y)
                If nos < small Then
                    small = nos
                    retn = ctr
                End If

                nos = myUtility.distance(.txtdGRX.Value, .txtdGRY.Value, pt.X, pt.Y)
                If nos < small Then
                    small = nos
                    retn = ctr
                End If


                nos = myUtility.distance(.txtdROWX.Value, .txtdROWY.Value, pt.X, pt.Y)
                If nos < small Then
                    small = nos
                    retn = ctr
                End If

            End With

        Next

        Return retn
    End Function
    Public Sub write(ByVal specifiedFile As String)
        If Trim(specifiedFile) = "" Then specifiedFile = filename()
        Dim lines As New List(Of String)
        lines.Add(draw.makeString())

        For Each boundary As clsSideBoundary0 In list
            lines.Add((boundary.makeString()))
        Next

        IO.File.WriteAllLines(specifiedFile, lines.ToArray)
    End Sub
End Class


Public Class clsSideBoundaryDR
    Public cboLayerName As New clsDataStorage("cboLayerName", , controltype.combo)
    Public cboTextStyle As New clsDataStorage("cboTextStyle", , controltype.combo)
    Public txtdTextHeight As New clsDataStorage("txtdTextHeight")
    ''' <summary>
    ''' ID counter saved with the drawing settings and incremented by nextID.
    ''' </summary>
    Public IDCOunter As New clsDataStorage("z", , controltype.nonformItem)

    ''' <summary>
    ''' This order gives the field positions used by breakString and makeString.
    ''' </summary>
    Public drawVar As List(Of clsDataStorage)
    Public Sub New()
        drawVar = New List(Of clsDataStorage)
        drawVar.Add(cboLayerName)
        drawVar.Add(cboTextStyle)
        drawVar.Add(txtdTextHeight)
        drawVar.Add(IDCOunter)
    End Sub
    Public Sub breakString(ByVal data As String)
        Dim tks() As String = Split(data, "|")
        Dim ss As Integer

        For ss = 0 To drawVar.Count - 1
            If ss > UBound(tks) Then Exit Sub
            drawVar.Item(ss).text = tks(ss)
            drawVar.Item(ss).computeValue()
        Next
    End Sub
    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(FileItems.item2)
        sb.Append("/*\")


        For Each var As clsDataStorage In drawVar
            appendItem(sb, var.text)
        Next

        Return sb.ToString
    End Function
End Class
