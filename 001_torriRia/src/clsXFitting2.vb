Option Compare Text
''' <summary>
''' One group of a pipe fitting type: its name, the report prefix its pits are listed under, and
''' the turn from the first pipe to each further pipe, in degrees going one way round the node
''' and in increasing order (a 90 degree elbow is "90", a tee "90,180"), matched within the
''' tolerance in degrees.
''' </summary>
Public Class clsXFitting1
    Public txtSName As String = ""
    Public txtSReportPrefix As String = ""
    Public txtSAngles As String = ""
    Public txtSTolerance As String = "1"

    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, txtSName)
        appendItem(sb, txtSReportPrefix)
        appendItem(sb, txtSAngles)
        appendItem(sb, txtSTolerance)
        Return sb.ToString
    End Function

    Public Sub breakstring(ByVal data As String)
        Dim s() As String = Split(data, "|")
        txtSName = s(0)
        If s.Length > 1 Then txtSReportPrefix = s(1)
        If s.Length > 2 Then txtSAngles = s(2)
        If s.Length > 3 Then txtSTolerance = s(3)
    End Sub

    ''' <summary>
    ''' True when the arrangement has one pipe more than the group has angles and each pipe lies
    ''' at its angle from the first pipe, within the tolerance.
    ''' </summary>
    Public Function matches(ByVal arrangement As clsPipeforFittings1) As Boolean
        Dim wanted() As String = If(Trim(txtSAngles) = "", New String() {}, Split(txtSAngles, ","))
        If arrangement.angles.Count <> wanted.Length + 1 Then Return False
        For i As Integer = 1 To wanted.Length
            Dim turn As Double = arrangement.turnFromFirst(i) * 180 / Math.PI
            Dim diff As Double = Math.Abs(turn - Val(wanted(i - 1))) Mod 360
            If Math.Min(diff, 360 - diff) > Val(txtSTolerance) Then Return False
        Next
        Return True
    End Function
End Class

''' <summary>
''' The groups of one fitting type (modEnums.pipeFittings), kept in the drawing's data folder or,
''' when isGlobal, in the common folder.
''' </summary>
Public Class clsXFitting2
    Public fittingType As modEnums.pipeFittings
    Public isGlobal As Boolean
    Public allFittings As New List(Of clsXFitting1)

    Public Sub New(ByVal value As modEnums.pipeFittings)
        fittingType = value
    End Sub

    Public Function filename() As String
        If isGlobal Then
            Return pbFixed(zdat.filePaths.commonFolder) & "PipeFittings" & CInt(fittingType) & ".fit"
        Else
            Return pbFixed(zdat.filePaths.datafolder) & "PipeFittings" & CInt(fittingType) & ".fit"
        End If
    End Function

    ''' <summary>A blank name reads the global or drawing file, chosen by isGlobal.</summary>
    Public Sub read(ByVal readName As String)
        If Trim(readName) = "" Then readName = filename()
        allFittings.Clear()
        If Not PBFileExists(readName) Then Exit Sub
        For Each line In System.IO.File.ReadAllLines(readName)
            If Trim(line) = "" Then Continue For
            Dim group As New clsXFitting1
            group.breakstring(line)
            allFittings.Add(group)
        Next
    End Sub

    Public Sub write()
        Dim lines As New List(Of String)
        For Each group In allFittings
            lines.Add(group.makestring)
        Next
        System.IO.File.WriteAllLines(filename(), lines)
    End Sub

    Public Function returnpREFIXList() As List(Of String)
        Dim prefixes As New List(Of String)
        For Each group In allFittings
            prefixes.Add(group.txtSReportPrefix)
        Next
        Return prefixes
    End Function

    ''' <summary>Names are compared trimmed; the first match wins.</summary>
    Public Function findGroup(ByVal name As String) As clsXFitting1
        For Each group In allFittings
            If Trim(group.txtSName) = Trim(name) Then Return group
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Tries the groups in order against every arrangement of the node's pipes. The first group
    ''' that fits gives the pit its fitting and True.
    ''' </summary>
    Public Function findAFitting(ByVal arrangements As List(Of clsPipeforFittings1), ByVal apit As clsDrainPits) As Boolean
        For Each group In allFittings
            For Each arrangement In arrangements
                If group.matches(arrangement) Then
                    apit.fittingType = New clsMatchedFitting With {.fittingPrefix = group.txtSReportPrefix}
                    Return True
                End If
            Next
        Next
        Return False
    End Function
End Class
