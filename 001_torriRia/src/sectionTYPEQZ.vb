Public Structure sectionTYPEQZ
    Implements IComparable

    Public offsetQZ As Double
    Public levelQZ As Double
    Public desLabelQZ As String
    Public stringCurrentModel As Integer
    Public Plot As String
    Public colour As Integer
    Public xQZ As Double
    Public yQZ As Double
    Public stringNumQZ As Integer
    Public deleteLink As Integer 'linked to which existing line should be deleted (to become this line)
    Public sectionFlag As Integer
    Public pointNumber As Integer 'original offset pointNumber. This helps with plotting cut/embankment lines on checkoff lines
    Public edgePoint As Boolean 'is this soutpan edge point ..defaults to false
    Public positionOfPointOnXsect As Integer 'used in makegenSoutheastDrains to see if this offset is on the visible cross section
    Public trimmed As Boolean 'used in populateMemberOffsets

    Public profileStuff As clsProfilePlotOnePt0

    ''' <summary>
    ''' Sorts by offset alone. Equal offsets return 0. A Nothing argument returns -1, so this point sorts
    ''' before it.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return (-1)

        ' Throws InvalidCastException if obj is not a sectionTYPEQZ.
        Dim otherSecty = DirectCast(obj, sectionTYPEQZ)

        If Me.offsetQZ < otherSecty.offsetQZ Then

            Return (-1)

        ElseIf Me.offsetQZ = otherSecty.offsetQZ Then
            Return (0)
        Else

            Return (1)

        End If
    End Function

    Public Sub setOffsetAndLevel(off As Double, lev As Double)
        offsetQZ = off
        levelQZ = lev
    End Sub
    Public Function offsetlevelcodeString() As String
        Dim rtn As String = ""
        ' G17 writes enough digits for each Double to parse back exactly. Output ends with a
        ' trailing "|".
        rtn = rtn & offsetQZ.ToString("G17") & "|" & levelQZ.ToString("G17") & "|" & desLabelQZ & "|"
        Return rtn
    End Function
    Public Function makeFormString() As String
        Dim rtn As New Text.StringBuilder
        ' Three decimals with at least one integer digit, e.g. 12.5 becomes "12.500" and 0.25
        ' becomes "0.250".
        Dim vDecPlaces As String = "####0.000"


        'Plot The Point

        rtn.Append(Format(offsetQZ, vDecPlaces))
        rtn.Append(" ")
        rtn.Append(Format(levelQZ, vDecPlaces))
        rtn.Append(" ")
        rtn.Append(desLabelQZ)
        rtn.Append(" ")
        rtn.Append(Plot)

        Return rtn.ToString
    End Function
End Structure
