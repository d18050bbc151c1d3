' Loads title block layouts from titles.txt in the common folder. The file holds pairs of lines: a
' drawing name, then x1, y1, x2, y2, xtop and ytop separated by commas. Every lookup method loads
' the file once per instance the first time it is called. Entries start at index 1 and slot 0
' stays unused, so the valid positions run from 1 to UBound. Out-of-range positions return the
' defaults 0, 0, 600, 480 or an empty name. Option Compare Text makes string comparisons here
' case-insensitive.
Option Compare Text
Public Class clsTitleBlockReader
    Private TitlesList() As TitleTYPE
    Private dataRead As Boolean
    ''' <summary>
    ''' Unlike the return functions, this doesn't load the file, so titleNo must be a stored
    ''' position. For example, x1 10, y1 20, x2 410 and y2 300 give a size of 400 by 280.
    ''' </summary>
    Public Sub returnOffsetsAndSize(titleNo As Integer, ByRef xoffset As Double, ByRef yoffset As Double, ByRef xsize As Double, ByRef ysize As Double)
        With TitlesList(titleNo)
            xoffset = .x1
            yoffset = .y1
            xsize = .x2 - .x1
            ysize = .y2 - .y1
        End With
    End Sub

    Public Sub ReadTitleBlocks() 'open titles file
        Dim Titlefilename As String
        Dim fnum, idx, aa As Integer
        Dim bits() As String
        Dim x1, y1, x2, y2, xtop, ytop As Double
        Dim Afile, tempName As String
        Dim LayoutData() As String

        ' Set before the file check, so a missing or failed file still counts as read and later
        ' calls don't retry.
        dataRead = True
        Afile = zdat.filePaths.commonFolder & "titles.txt"
        If PBFileExists(Afile) = False Then
            ' With only slot 0, UBound is 0 and every lookup falls to its default.
            ReDim TitlesList(0)
            Exit Sub
        End If
        LayoutData = IO.File.ReadAllLines(Afile)
        On Error GoTo errorhandler
        ' Each step reads a name line fnum and its coordinate line fnum+1. A trailing name with no
        ' coordinate line raises an error.
        For fnum = 0 To UBound(LayoutData) Step 2
            tempName = LayoutData(fnum)
            bits = Split(LayoutData(fnum + 1), ",")
            ' Any error in this procedure goes to errorhandler, including a missing field on a
            ' coordinate line.
            On Error GoTo errorhandler
            x1 = Val(bits(0))
            y1 = Val(bits(1))
            x2 = Val(bits(2))
            y2 = Val(bits(3))
            xtop = Val(bits(4))
            ytop = Val(bits(5))

            ' A top corner below the box is moved past it. For example, x2 400 and xtop 0 give
            ' xtop 450.
            If (xtop < x2) Then xtop = x2 + 50
            If (ytop < y2) Then ytop = y2 + 50

            Titlefilename = zdat.filePaths.commonFolder & tempName & ".dwg"

            ' Only names whose .dwg exists are stored. idx counts only stored entries, so a
            ' missing drawing leaves no gap in the positions.
            If PBFileExists(Titlefilename) Then

                idx = idx + 1
                ReDim Preserve TitlesList(idx)
                With TitlesList(idx)
                    .File = tempName
                    .x1 = x1
                    .y1 = y1
                    .x2 = x2
                    .y2 = y2
                    .xtop = xtop
                    .ytop = ytop
                End With

            Else
                aa = 3523
                getMess1 = GETTEXT(aa, "Title block drawing")
                aa = 3524
                getMess2 = GETTEXT(aa, "  not found")
                MsgBox(getMess1 + " " + Titlefilename + " " + getMess2, , "Civil Site Design")
            End If
        Next
        ' Keeps the normal path out of the handler.
        Exit Sub
' Reading stops here, and entries stored before the error are kept.
errorhandler:
        aa = 3525
        getMess1 = GETTEXT(aa, "Error reading Title Blocks")
        aa = 3526
        getMess2 = GETTEXT(aa, " Last Title read is")
        MsgBox(getMess1 + " " + Afile + " " + getMess2 + " " + TitlesList(idx).File, , "Civil Site Design")
    End Sub

    ''' <summary>
    ''' Slot 0 is excluded, so position 0, the not-found result of getTitleBlockNo, gives the
    ''' default.
    ''' </summary>
    Public Function returnX1(ByRef position As Integer) As Double
        If Me.dataRead = False Then Me.ReadTitleBlocks()
        If position > 0 And position <= UBound(TitlesList) Then
            Return TitlesList(position).x1
        Else
            Return 0
        End If
    End Function

    Public Function returnY1(ByRef position As Integer) As Double
        If Me.dataRead = False Then Me.ReadTitleBlocks()
        If position > 0 And position <= UBound(TitlesList) Then
            Return TitlesList(position).y1
        Else
            Return 0
        End If
    End Function

    Public Function returnX2(ByRef position As Integer) As Double
        If Me.dataRead = False Then Me.ReadTitleBlocks()
        If position > 0 And position <= UBound(TitlesList) Then
            Return TitlesList(position).x2
        Else
            Return 600
        End If
    End Function

    Public Function returnY2(ByRef position As Integer) As Double
        If Me.dataRead = False Then Me.ReadTitleBlocks()
        If position > 0 And position <= UBound(TitlesList) Then
            Return TitlesList(position).y2
        Else
            Return 480
        End If
    End Function

    Private Sub Class_Initialize_Renamed()
        ReDim TitlesList(0)
        dataRead = False
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Returns an empty string for a position out of range.
    ''' </summary>
    Public Function returnFileName(ByRef position As Integer) As String
        If Me.dataRead = False Then Me.ReadTitleBlocks()
        If position > 0 And position <= UBound(TitlesList) Then
            Return TitlesList(position).File
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Each name is followed by "|" and the result ends with five spaces. For example, A and B give
    ''' "A|B|     ", and no entries give only the spaces.
    ''' </summary>
    Public Function makeList() As String
        If Me.dataRead = False Then Me.ReadTitleBlocks()
        Dim i As Integer
        Dim res As String
        res = ""
        For i = 1 To UBound(TitlesList)
            res = res + TitlesList(i).File + "|"
        Next i
        res = res + "     "
        Return res
    End Function

    ''' <summary>
    ''' Writes the same two-line layout ReadTitleBlocks reads. Each number is followed by a comma,
    ''' so reading it back finds a seventh, empty field, which is ignored.
    ''' </summary>
    Public Sub writeTitleBlocks()
        Dim outputFile As String = zdat.filePaths.commonFolder + "titles.txt"
        Dim ouput As New List(Of String)
        For fnum = 1 To UBound(TitlesList)
            ouput.Add(TitlesList(fnum).File)
            With TitlesList(fnum)
                Dim line As String = ""
                line = myUtility.fPbFormat(.x1, 10, 3) + ","
                line = line + myUtility.fPbFormat(.y1, 10, 3) + ","
                line = line + myUtility.fPbFormat(.x2, 10, 3) + ","
                line = line + myUtility.fPbFormat(.y2, 10, 3) + ","
                line = line + myUtility.fPbFormat(.xtop, 10, 3) + ","
                line = line + myUtility.fPbFormat(.ytop, 10, 3) + ","
                ouput.Add(line)
            End With
        Next
        IO.File.WriteAllLines(outputFile, ouput.ToArray)
    End Sub

    ''' <summary>
    ''' Returns the first entry whose name matches, ignoring case. With no match, the result has
    ''' File set to an empty string.
    ''' </summary>
    Public Function getTitleBlockData(ByRef titleName As String) As TitleTYPE
        Dim value(2) As Double
        Dim fnum As Integer
        Dim defx, gdx, xt, yt, dxt, dyt As Double
        Dim yesno As Boolean
        Dim outstr As String
        Dim y2, x2 As Double
        Dim UNITS, uname As String

        If Me.dataRead = False Then Me.ReadTitleBlocks()
        outstr = ""
        Dim find As Integer = 0

        For fnum = 1 To UBound(TitlesList)
            If UCase(titleName) = UCase(TitlesList(fnum).File) Then
                Return TitlesList(fnum)
            End If
        Next fnum
        getTitleBlockData.File = ""
    End Function

    ''' <summary>
    ''' The position returned works with returnX1 and the other lookups. If no name matches it
    ''' returns 0, which those lookups treat as out of range.
    ''' </summary>
    Public Function getTitleBlockNo(ByRef titleName As String) As Integer
        Dim value(2) As Double
        Dim fnum As Integer
        Dim defx, gdx, xt, yt, dxt, dyt As Double
        Dim yesno As Boolean
        Dim outstr As String
        Dim y2, x2 As Double
        Dim UNITS, uname As String

        If Me.dataRead = False Then Me.ReadTitleBlocks()
        outstr = ""
        Dim find As Integer = 0

        For fnum = 1 To UBound(TitlesList)
            If UCase(titleName) = UCase(TitlesList(fnum).File) Then
                Return fnum
            End If
        Next fnum
        Return 0

    End Function


    ''' <summary>
    ''' The blank entry is inserted at index 0 after the names, so combo index i matches title
    ''' position i.
    ''' </summary>
    Public Sub fillCombo(ByRef cbo As System.Windows.Forms.ComboBox)
        If Me.dataRead = False Then Me.ReadTitleBlocks()
        cbo.Items.Clear()
        Dim fnum As Integer
        For fnum = 1 To UBound(TitlesList)
            cbo.Items.Add(TitlesList(fnum).File)
        Next
        cbo.Items.Insert(0, " ")
    End Sub
End Class
