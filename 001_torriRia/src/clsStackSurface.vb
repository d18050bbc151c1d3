' Keeps named stacks of surfaces, each an ordered list of surface names, and moves them between a
' grid, a combo box and a text file. clsStackSurface0 holds one surface name and writes it as a
' bar-separated record. clsStackSurface1 holds one named stack: it loads the stack from a
' DataGridView, shows it in one, reorders it and writes it as Name and Item lines.
' clsStackSurface2 holds all stacks, reads the file as soon as it is constructed and writes it
' back through each stack's writeToOutput. Stack names go into some combo lists with an MT-
' prefix, which the lookups strip again.
Option Compare Text
Imports System.Windows.Forms

Public Class clsStackSurface0
    Public surfaceName As String = ""
    ''' <summary>
    ''' Produces a record such as SuperSurf|Ground, the layout breakString reads back.
    ''' </summary>
    Public Function makeString() As String
        Return FID() & "|" & surfaceName
    End Function
    Public Function FID() As String
        Return "SuperSurf"
    End Function
    ''' <summary>
    ''' Keeps only the second bar-separated piece, so SuperSurf|Ground gives Ground, any text after
    ''' a further bar is dropped, and the first piece is not checked.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim lines() As String
        lines = Split(data, "|", , CompareMethod.Text)
        surfaceName = lines(1)
    End Sub


End Class
Public Class clsStackSurface1
    Public superList As New List(Of clsStackSurface0)
    Public megaSurfaceName As String
    ''' <summary>
    ''' Replaces the list with one entry per grid row whose first cell is not blank, keeping grid
    ''' order as the stack order.
    ''' </summary>
    Public Sub readFromFlex(ByVal flex As DataGridView)
        superList = New List(Of clsStackSurface0)

        Dim row As DataGridViewRow
        For Each row In flex.Rows
            If Trim(row.Cells(0).Value) <> "" Then
                Dim newsurf As New clsStackSurface0
                newsurf.surfaceName = row.Cells(0).Value
                ' Under Option Compare Text this GR- test ignores case. Such names are stored as
                ' the value roadBridge.GUIDForGradingName returns, and writeToFlex passes values
                ' accepted by isGUID back through roadBridge.nameForGradingGUID for display.
                If Mid(newsurf.surfaceName, 1, 3) = "GR-" Then
                    newsurf.surfaceName = roadBridge.GUIDForGradingName(newsurf.surfaceName)
                End If
                superList.Add(newsurf)
            End If
        Next

    End Sub

    ''' <summary>
    ''' count is both the number of entries written so far and the grid row that receives the next
    ''' entry, so entry n goes to row n after clearFlex is called.
    ''' </summary>
    Public Sub writeToFlex(ByVal flex As DataGridView)
        Dim count As Integer = 0
        clearFlex(flex, False)

        For Each ss In superList
            addrowtoflexIfNeeded(count, flex)


            If isGUID(ss.surfaceName) Then
                Dim gradingname As String = roadBridge.nameForGradingGUID(ss.surfaceName)
                flex.Rows(count).Cells(0).Value = gradingname

                count += 1
            Else
                flex.Rows(count).Cells(0).Value = ss.surfaceName
                count += 1

            End If

        Next
    End Sub


    ''' <summary>
    ''' Appends &lt;Name&gt;stack&lt;/Name&gt; followed by one
    ''' &lt;Item&gt;SuperSurf|surface&lt;/Item&gt; line per entry. A blank stack name adds nothing,
    ''' so that stack is left out of the file that readFromDisk later reads.
    ''' </summary>
    Public Sub writeToOutput(ByVal output As List(Of String))
        If Trim(megaSurfaceName) = "" Then
            Exit Sub
        End If
        output.Add("<Name>" & megaSurfaceName & "</Name>")

        For Each ss In superList
            output.Add("<Item>" & ss.makeString & "</Item>")
        Next
    End Sub
    Public Sub delete(ByVal rowNum As Integer)
        ' An index past the last entry is ignored.
        If rowNum > superList.Count - 1 Then
            Exit Sub
        End If
        superList.RemoveAt(rowNum)
    End Sub
    Public Sub moveUp(ByVal rowNum As Integer)
        ' The top row has nothing above it and rows past the end do not exist, so both cases leave
        ' the list unchanged.
        If rowNum = 0 Then
            Exit Sub
        End If
        If rowNum > superList.Count - 1 Then
            Exit Sub
        End If
        swapRow(rowNum, rowNum - 1)
    End Sub

    Public Sub moveDown(ByVal rowNum As Integer)
        ' With three entries, rowNum 1 swaps entries 1 and 2, while rowNum 2 (the last) or more
        ' exits.
        If rowNum >= superList.Count - 1 Then
            Exit Sub
        End If

        swapRow(rowNum, rowNum + 1)


    End Sub
    Private Sub swapRow(ByVal pos1 As Integer, ByVal pos2 As Integer)
        Dim temp As clsStackSurface0
        temp = superList(pos1)
        superList(pos1) = superList(pos2)
        superList(pos2) = temp
    End Sub


End Class
Public Class clsStackSurface2
    Public stackedSurf As New List(Of clsStackSurface1)
    Private fName As String
    ''' <summary>
    ''' Adds each stack name with an MT- prefix and does not clear the combo first; nameExists and
    ''' returnTheList strip that prefix again.
    ''' </summary>
    Public Sub addToCombo(ByVal cbo As ComboBox)
        For Each combocopy In stackedSurf
            cbo.Items.Add("MT-" & combocopy.megaSurfaceName)
        Next
    End Sub
    Public Sub New()
        ' Construction loads the file at once, so a new instance reflects what writeToDisk last
        ' saved.
        readFromDisk()
    End Sub
    Public Function stackFileName() As String
        ' The folder path is joined directly to the file name, so it has to end with a separator
        ' already.
        Return zdat.filePaths.datafolder & "StackedSurf.surf"
    End Function
    Public Sub readFromDisk()
        stackedSurf = New List(Of clsStackSurface1)

        Dim lines() As String
        Dim inline As String
        Dim newMega As clsStackSurface1
        Dim newItem As clsStackSurface0

        ' With no file the collection stays empty.
        If Not PBFileExists(stackFileName) Then
            Exit Sub
        End If

        lines = System.IO.File.ReadAllLines(stackFileName)

        For Each inline In lines
            ' Only the first three characters pick the record type, and other lines are skipped.
            ' An Item line joins the stack of the most recent Name line. Option Compare Text makes
            ' these matches and the tag removal case-insensitive.
            Select Case Mid(inline, 1, 3)
                Case "<Na"
                    newMega = New clsStackSurface1
                    stackedSurf.Add(newMega)
                    Dim nm As String
                    nm = Replace(inline, "<Name>", "", , , CompareMethod.Text)
                    nm = Replace(nm, "</Name>", "", , , CompareMethod.Text)
                    newMega.megaSurfaceName = nm

                Case "<It"
                    Dim nm As String
                    nm = Replace(inline, "<Item>", "", , , CompareMethod.Text)
                    nm = Replace(nm, "</Item>", "", , , CompareMethod.Text)
                    newItem = New clsStackSurface0
                    newItem.breakString(nm)
                    newMega.superList.Add(newItem)
            End Select
        Next
    End Sub
    Public Function filllist() As List(Of String)
        Dim names As New List(Of String)
        For Each megasurface In stackedSurf
            names.Add(megasurface.megaSurfaceName)
        Next
        Return names
    End Function
    Public Sub fillCombo(ByVal cbo As ComboBox)
        ' Unlike addToCombo, this clears the combo first and lists the names without the MT-
        ' prefix.
        cbo.Items.Clear()
        For Each ss In stackedSurf
            cbo.Items.Add(ss.megaSurfaceName)
        Next
    End Sub
    Public Function firstentry() As clsStackSurface1
        If stackedSurf.Count = 0 Then
            Return Nothing
        End If
        Return stackedSurf(0)
    End Function

    Public Sub writeToDisk()
        Dim outputList As New List(Of String)

        For Each ss In stackedSurf
            ss.writeToOutput(outputList)
        Next
        ' If every stack produced nothing, the existing file is left untouched.
        If outputList.Count > 0 Then
            System.IO.File.WriteAllLines(stackFileName(), outputList.ToArray)
        End If


        'and write it
    End Sub
    Public Function nameExists(ByVal surfacename As String, ByRef entryNo As Integer) As Boolean
        ' The input is trimmed and upper-cased and an MT- prefix is removed, so mt-Road matches a
        ' stack named road. The stored name is upper-cased but not trimmed.
        surfacename = Trim(UCase(surfacename))
        If Mid(surfacename, 1, 3) = "MT-" Then
            surfacename = Mid(surfacename, 4)
        End If

        Dim myCount As Integer = -1

        For Each ss In stackedSurf
            myCount += 1
            If UCase(ss.megaSurfaceName) = surfacename Then
                entryNo = myCount
                Return True
            End If
        Next
        ' A miss also sets entryNo to 0, which is a valid index, so callers have to check the
        ' return value.
        entryNo = 0
        Return False

    End Function
    ''' <summary>
    ''' Works as get-or-create. It returns the first stack whose name matches, ignoring case and
    ''' surrounding spaces in the argument. Otherwise it appends a new empty stack with the name
    ''' exactly as given and returns that.
    ''' </summary>
    Public Function returnSUperSurface(ByVal surfaceName As String) As clsStackSurface1
        For Each ss In stackedSurf
            If UCase(ss.megaSurfaceName) = Trim(UCase(surfaceName)) Then
                Return ss
            End If
        Next

        Dim mega As New clsStackSurface1
        mega.megaSurfaceName = surfaceName
        stackedSurf.Add(mega)
        Return mega
    End Function
    Public Sub returnTheList(ByVal surfNum As Integer, ByVal surflist As List(Of String))
        ' Appends to surflist without clearing it; surfNum must be a valid index into stackedSurf.
        With stackedSurf(surfNum)
            For Each ss In .superList
                surflist.Add(ss.surfaceName)
            Next
        End With
    End Sub
    Public Sub returnTheList(ByVal surfname As String, ByVal surflist As List(Of String))
        Dim newsurfname As String = Trim(UCase(surfname))
        ' Accepts the MT- form produced by addToCombo. Only the first matching stack is used, and
        ' no match leaves surflist unchanged.
        If Mid(newsurfname, 1, 3) = "MT-" Then
            newsurfname = Mid(newsurfname, 4)
        End If

        For Each megasurfase In stackedSurf
            If Trim(UCase(megasurfase.megaSurfaceName)) = newsurfname Then
                For Each nm In megasurfase.superList
                    surflist.Add(nm.surfaceName)
                Next
                Exit Sub
            End If
        Next
    End Sub

    Public Function surfaceNameMegaTin(ByVal number As Integer) As String
        'surfaces and megatins in the profile list are stored as -1 to -x
        number = Math.Abs(number) - 1
        Return "MT-" & stackedSurf(number).megaSurfaceName
    End Function
End Class
