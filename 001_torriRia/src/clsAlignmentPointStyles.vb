' Stores named annotation styles for alignment points in three levels: a single entry pairing a
' plot item with a label style, a named style holding a list of entries, and a collection of named
' styles saved to a file. Each named style is written as one line of the file, and read parses
' that file line by line. The grid methods move a named style's entries to and from a two-column
' DataGridView. firstread copies the common-folder file into the data folder, giving each style a
' new internal ID.
Option Compare Text
Public Class clsAlignmentPointStyle0
    Public plotitem, labelStyle As String
    Public Function makeString() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, plotitem)
        appendItem(sb, labelStyle)
        Return sb.ToString
    End Function
    Public Sub breakString(data As String)
        ' Expects at least two "|"-separated parts, e.g. "A|B" gives plotitem A and labelStyle B;
        ' fewer parts throw.
        Dim parts As String() = Split(data, "|")
        plotitem = parts(0)
        labelStyle = parts(1)
    End Sub
End Class


Public Class clsAlignmentPointStyle1
    Public pointStyleList As New List(Of clsAlignmentPointStyle0)
    Public name As String
    Public internalID As Integer
    Public Sub readFlex(flex As DataGridView, plotList As clsComboOptions)
        pointStyleList.Clear()
        Dim currStyle As clsAlignmentPointStyle0
        For I = 0 To flex.Rows.Count - 1
            ' A row is skipped if either cell is empty or blank, so the list can end up shorter
            ' than the grid.
            If Trim(flex.Rows(I).Cells(0).Value) <> "" And Trim(flex.Rows(I).Cells(1).Value) <> "" Then
                currStyle = New clsAlignmentPointStyle0
                ' The grid shows translatedText of the stored item (see writeFlex), and readText
                ' maps that shown text back for storage.
                currStyle.plotitem = plotList.readText(flex.Rows(I).Cells(0).Value)
                currStyle.labelStyle = flex.Rows(I).Cells(1).Value
                pointStyleList.Add(currStyle)
            End If
        Next I
    End Sub
    Public Sub writeFlex(flex As DataGridView, plotList As clsComboOptions)
        flex.Rows.Clear()
        ' Starts at -1 so the first entry goes to row 0; addrowtoflexIfNeeded is called before
        ' each row is written.
        Dim ic As Integer = -1
        For Each currStyle In pointStyleList
            ic = ic + 1
            addrowtoflexIfNeeded(ic, flex)
            flex.Rows(ic).Cells(0).Value = plotList.translatedText(currStyle.plotitem)
            flex.Rows(ic).Cells(1).Value = currStyle.labelStyle
        Next
    End Sub
    Public Function makestring() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, name)
        appendItem(sb, internalID)
        ' Layout is the header fields, then the \G#@ marker, then each entry followed by \#@,
        ' which breakString splits on in the same order.
        sb.Append("\G#@")
        For Each plt In pointStyleList
            sb.Append(plt.makeString)
            sb.Append("\#@")
        Next
        Return sb.ToString
    End Function
    Public Sub breakString(data As String)
        pointStyleList.Clear()
        Dim parts As String() = Split(data, "\G#@")
        Dim items0 As String()
        items0 = Split(parts(0), "|")
        name = items0(0)
        ' Val gives 0 for a non-numeric ID.
        internalID = Val(items0(1))
        ' A line without \G#@ fails at parts(1) and leaves the list empty. An entry is added
        ' before it is parsed, so one that throws stays in the list with only some fields set, and
        ' later entries are dropped.
        Try
            items0 = Split(parts(1), "\#@")
            Dim currStyle As clsAlignmentPointStyle0
            For Each lStr In items0
                ' The trailing \#@ leaves an empty last piece, which is skipped here.
                If Trim(lStr) <> "" Then
                    currStyle = New clsAlignmentPointStyle0
                    pointStyleList.Add(currStyle)
                    currStyle.breakString(lStr)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class


Public Class clsAlignmentPointStyle2
    Public styleList As New List(Of clsAlignmentPointStyle1)
    Public isGlobal As Boolean
    Public Function findStyle(styleName As String) As clsAlignmentPointStyle1
        ' Both sides are trimmed and upper-cased, and the first match wins, so a later style with
        ' the same name is never found.
        styleName = Trim(UCase(styleName))
        For Each sstyle In styleList
            If Trim(UCase(sstyle.name)) = styleName Then Return sstyle
        Next
        Return Nothing
    End Function
    Public Sub fillcombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each sstyle In styleList
            cbo.Items.Add(sstyle.name)
        Next
    End Sub
    Public Function returnNameList() As List(Of String)
        Dim retVal As New List(Of String)
        ' The list starts with an empty entry, e.g. styles A and B give "", A, B.
        retVal.Add("")
        For Each text As clsAlignmentPointStyle1 In styleList
            retVal.Add(text.name)
        Next
        Return retVal
    End Function
    Public Function getFileName() As String
        If isGlobal Then
            Return pbFixed(zdat.filePaths.commonFolder) & "alignAnnoStyles.Anno"
        Else
            Return pbFixed(zdat.filePaths.datafolder) & "alignAnnoStyles.Anno"
        End If
    End Function
    Public Function nameexists(testName As String) As Boolean
        testName = Trim(UCase(testName))
        For Each pstyle In styleList
            If Trim(UCase(pstyle.name)) = testName Then Return True
        Next
        Return False
    End Function


    Sub New()
    End Sub
    Sub read()
        styleList.Clear()
        Dim fname As String = getFileName()
        ' A missing file leaves the list empty.
        If PBFileExists(fname) = False Then Return
        Dim ffile As String() = IO.File.ReadAllLines(getFileName)
        Dim newStyle As clsAlignmentPointStyle1
        For Each ft In ffile
            newStyle = New clsAlignmentPointStyle1
            newStyle.breakString(ft)
            styleList.Add(newStyle)
        Next
    End Sub
    Sub firstread()
        ' The common folder is read, then isGlobal is cleared before write, so the copy goes to
        ' the data folder.
        isGlobal = True
        read()
        isGlobal = False
        For Each l1 In styleList
            l1.internalID = getNextPlotItemID()
        Next
        write()
    End Sub
    Sub write()
        Dim allstrings As New List(Of String)
        For Each st In styleList
            allstrings.Add(st.makestring)
        Next
        ' Overwrites the file with one line per style, which is the format read expects.
        IO.File.WriteAllLines(getFileName, allstrings)
    End Sub
End Class
