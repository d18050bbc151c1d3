' Loads a pipe-delimited plotting settings file and exposes its lines by tag. The
' clsUniversalPlotting1 constructor turns each non-blank line that does not start with '#' into a
' clsUniversalPlotting0. That object splits the line on '|' and keeps the upper-cased first field
' as its tag. findEntry can search that list straight away, but the named fields such as SURFACE1
' or BANDHT stay empty until createEntries sorts the lines into them. Option Compare Text makes
' the tag comparisons here case-insensitive.
Option Compare Text
Public Class clsUniversalPlotting0
    Public tag As String
    Public entries() As String
    Public Sub New()
    End Sub
    Public Sub breakString(ByVal data As String)
        ' Split with text comparison and no limit keeps every field, so 'a|b|c' gives three
        ' entries. Element 0 becomes the tag, and later elements are fetched through
        ' returnEntryNo.
        entries = Split(data, "|", , 1)
        tag = Trim(UCase(entries(0)))
    End Sub
    ''' <summary>
    ''' Returns the trimmed field at entryNo, counting the tag as 0. An index past the last field
    ''' gives an empty string rather than an error, so optional trailing fields can be asked for
    ''' freely. breakString must have run first so that entries is set.
    ''' </summary>
    Public Function returnEntryNo(ByVal entryNo As Integer) As String
        If entryNo > UBound(entries) Then returnEntryNo = "" : Exit Function

        returnEntryNo = Trim((entries(entryNo)))
    End Function
End Class
Public Class clsUniversalPlotting1
    ''' <summary>
    ''' Holds every parsed line in file order, duplicates included; findEntry and createEntries both
    ''' read from it.
    ''' </summary>
    Private plotEntries As List(Of clsUniversalPlotting0)
    Public SURFACE1 As clsUniversalPlotting0
    Public SURFACE2 As clsUniversalPlotting0
    Public HTDIFF As clsUniversalPlotting0

    Public LINE As clsUniversalPlotting0
    Public LINETRIM As clsUniversalPlotting0
    ''' <summary>
    ''' These two are lists because every &lt;OFFSETCOLLECTIONS&gt; or &lt;USECOLLECTION&gt; line is
    ''' added to them. The single-valued fields keep only the last line carrying their tag.
    ''' </summary>
    Public ADDTOOFFSETCOLLECTIONS As List(Of clsUniversalPlotting0)
    Public USEOFFSETCOLLECTIONS As List(Of clsUniversalPlotting0)
    Public LEFTLABELSTYLE As clsUniversalPlotting0
    Public LINELABLESTYLE As clsUniversalPlotting0
    Public LABELSTYLE As clsUniversalPlotting0
    Public SURFACELABELSTYLE As clsUniversalPlotting0

    Public FILTERZ As clsUniversalPlotting0
    Public FILTEROFFSETS As clsUniversalPlotting0
    Public FILTERCHORD As clsUniversalPlotting0
    Public FILTERGRADEBREAK As clsUniversalPlotting0
    Public FILERCODES As clsUniversalPlotting0

    Public XFALLS As clsUniversalPlotting0
    Public MAINLEADER As clsUniversalPlotting0
    Public ALTLEADER As clsUniversalPlotting0
    Public CRANKSETTINGS As clsUniversalPlotting0

    Public BANDLINES As clsUniversalPlotting0
    Public LINETEXT As clsUniversalPlotting0
    Public HEADINGS As clsUniversalPlotting0
    Public DEFAULTTEXT As clsUniversalPlotting0
    Public BANDHT As clsUniversalPlotting0
    Public DECIMALSANDTRAILING As clsUniversalPlotting0

    ''' <summary>
    ''' Returns field 1 of the &lt;SURFACE1&gt; line, so '&lt;SURFACE1&gt; | DESIGN ' gives
    ''' 'DESIGN'. It is empty when there is no such line or the line has no second field.
    ''' </summary>
    Public Function returnSUrface1Name() As String
        If SURFACE1 Is Nothing Then returnSUrface1Name = "" : Exit Function

        returnSUrface1Name = SURFACE1.returnEntryNo(1)
    End Function
    Public Function returnSUrface2Name() As String
        If SURFACE2 Is Nothing Then returnSUrface2Name = "" : Exit Function

        returnSUrface2Name = SURFACE2.returnEntryNo(1)
    End Function

    Public Sub New(ByVal filename As String)
        Dim fileData() As String
        Dim tt As clsUniversalPlotting0
        ' ReadAllLines throws if the file cannot be read, so an instance is only built from a
        ' readable file.
        fileData = IO.File.ReadAllLines(filename)
        plotEntries = New List(Of clsUniversalPlotting0)
        For Each fileLine As String In fileData
            If Trim(fileLine) <> "" Then
                ' The '#' test is made on the trimmed line, so indented comment lines are skipped
                ' too; the untrimmed line is what gets split.
                If Mid(Trim(fileLine), 1, 1) <> "#" Then
                    tt = New clsUniversalPlotting0()
                    tt.breakString(fileLine)
                    plotEntries.Add(tt)
                End If
            End If
        Next fileLine
    End Sub
    ''' <summary>
    ''' Linear search that returns the first line whose tag matches, or Nothing. The tag passed in
    ''' must include the angle brackets, e.g. '&lt;LINE&gt;', and it matches regardless of case.
    ''' </summary>
    Public Function findEntry(ByVal tag As String) As clsUniversalPlotting0

        For Each entry In plotEntries
            If entry.tag = tag Then
                findEntry = entry
                Exit Function
            End If
        Next entry

        findEntry = Nothing
    End Function

    Public Sub createEntries()
        ' Resetting first means a second call rebuilds the fields from plotEntries instead of
        ' adding the offset lines to the lists twice.
        initialise()
        For Each tt In plotEntries
            ' Tags not listed below are ignored here but can still be reached through findEntry.
            Select Case tt.tag
                Case "<SURFACE1>"
                    SURFACE1 = tt
                Case "<SURFACE2>"
                    SURFACE2 = tt
                Case "<HTDIFF>"
                    HTDIFF = tt

                Case "<LINE>"
                    LINE = tt
                Case "<LINETRIM>"
                    LINETRIM = tt
                Case "<OFFSETCOLLECTIONS>"
                    ADDTOOFFSETCOLLECTIONS.Add(tt)
                Case "<USECOLLECTION>"
                    USEOFFSETCOLLECTIONS.Add(tt)
                Case "<LEFTLABELSTYLE>"
                    LEFTLABELSTYLE = tt
                Case "<LINELABLESTYLE>"
                    LINELABLESTYLE = tt
                Case "<LABELSTYLE>"
                    LABELSTYLE = tt
                Case "<FILTERZ>"
                    FILTERZ = tt
                Case "<FILTEROFFSETS>"
                    FILTEROFFSETS = tt
                Case "<FILTERCHORD>"
                    FILTERCHORD = tt
                Case "<FILTERGRADEBREAK>"
                    FILTERGRADEBREAK = tt
                Case "<FILERCODES>"
                    FILERCODES = tt

                Case "<XFALLS>"
                    XFALLS = tt
                Case "<MAINLEADER>"
                    MAINLEADER = tt
                Case "<ALTLEADER>"
                    ALTLEADER = tt
                Case "<CRANKSETTINGS>"
                    CRANKSETTINGS = tt
                Case "<BANDLINES>"
                    BANDLINES = tt
                Case "<LINETEXT>"
                    LINETEXT = tt
                Case "<HEADINGS>"
                    HEADINGS = tt
                Case "<DEFAULTTEXT>"
                    DEFAULTTEXT = tt
                Case "<DECIMALSANDTRAILING>"
                    DECIMALSANDTRAILING = tt

                Case "<SURFACELABELSTYLE>"
                    SURFACELABELSTYLE = tt
                Case "<BANDHT>"
                    BANDHT = tt

            End Select
        Next tt
    End Sub

    Public Sub initialise()
        SURFACE1 = Nothing
        SURFACE2 = Nothing
        HTDIFF = Nothing

        LINE = Nothing
        LINETRIM = Nothing
        ADDTOOFFSETCOLLECTIONS = New List(Of clsUniversalPlotting0)
        USEOFFSETCOLLECTIONS = New List(Of clsUniversalPlotting0)
        LEFTLABELSTYLE = Nothing
        LINELABLESTYLE = Nothing
        LABELSTYLE = Nothing
        SURFACELABELSTYLE = Nothing

        FILTERZ = Nothing
        FILTEROFFSETS = Nothing
        FILTERCHORD = Nothing
        FILTERGRADEBREAK = Nothing
        FILERCODES = Nothing
        XFALLS = Nothing

        MAINLEADER = Nothing
        ALTLEADER = Nothing
        CRANKSETTINGS = Nothing

        BANDLINES = Nothing
        LINETEXT = Nothing
        HEADINGS = Nothing
        DEFAULTTEXT = Nothing
        DECIMALSANDTRAILING = Nothing
        BANDHT = Nothing
    End Sub
End Class
