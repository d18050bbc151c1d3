' Pits picked along a polyline, a catchment record, pit records and pipes that join two pits all
' live here. Pits are matched by a text key of their x and y rounded to four decimals.
' fillPointsDictionary and coordKey build that key the same way, so the keys agree. Pit, catchment
' and pipe data become pipe-delimited text, and the save routines wrap that text in tag lines
' appended to an output list. Call checkpickedend after initialPits is filled and before
' startPointKey or endPointKey, because it may reverse the list. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text

Imports Teigha.Geometry

''' <summary>
''' Holds one polyline's pits in order along it, and the point clicked to select that polyline.
''' </summary>
Public Class yclsAlignPoly
    Public layer As String
    Public polylineHandle As String

    ''' <summary>
    ''' WON't be used
    ''' </summary>
    ''' <remarks></remarks>
    Public alignment As clsMyAlignment
    ''' <summary>
    ''' Ordered pits; checkpickedend, startPointKey and endPointKey read its first and last items,
    ''' so it must hold at least one pit when they are called.
    ''' </summary>
    Public initialPits As List(Of yclsDrPitDISCARD)
    ''' <summary>
    ''' clicked this point in database with mouse to find polyline
    ''' </summary>
    ''' <remarks></remarks>
    Public pickedPoint As Point3d
    Public ptsdictionary As Dictionary(Of String, yclsDrPitDISCARD)
    Public loopPoints As List(Of clsXYPolyID)

    ''' <summary>
    ''' ensures pickedPoint is at beginning of list
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub checkpickedend()
        ' Compares straight-line distances from the picked point to the first and last pit.
        ' Example: picked (0,0), first pit (10,0), last pit (1,0) gives 1 < 10, so the list is
        ' reversed in place. An equal distance keeps the current order.
        Dim mindistStart As Double = myUtility.distance(pickedPoint.X, pickedPoint.Y, initialPits(0).position.x, initialPits(0).position.y)
        Dim lastn As Int32 = initialPits.Count - 1
        Dim mindistend As Double = myUtility.distance(pickedPoint.X, pickedPoint.Y, initialPits(lastn).position.x, initialPits(lastn).position.y)
        If mindistend < mindistStart Then
            initialPits.Reverse()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the dictionary each time. When two pits round to the same key, only the first one
    ''' met is kept.
    ''' </summary>
    Public Overloads Sub fillPointsDictionary()
        ptsdictionary = New Dictionary(Of String, yclsDrPitDISCARD)
        Dim key As String
        For Each P In initialPits

            ' The format gives four decimals after rounding, so 12.34567 becomes "12.3457".
            ' Positions that differ only past the fourth decimal therefore share a key.
            key = Format(P.position.x, "############.0000") & "|" & Format(P.position.y, "############.0000")
            If Not ptsdictionary.ContainsKey(key) Then
                ptsdictionary.Add(key, P)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Uses coordKey, which builds the same key format as ptsdictionary, so the result can be
    ''' looked up there.
    ''' </summary>
    Public Function startPointKey() As String
        With initialPits(0)
            Return .coordKey
        End With
    End Function
    Public Function endPointKey() As String
        Dim lastn As Int32 = initialPits.Count - 1
        With initialPits(lastn)
            Return .coordKey
        End With
    End Function
End Class
''' <summary>
''' Collection of picked polylines, starting empty.
''' </summary>
Public Class clsBranches
    Public branches As List(Of yclsAlignPoly)

    Public Sub New()
        branches = New List(Of yclsAlignPoly)
    End Sub
End Class

Public Class clsSimpleCatchment
    Public area As Double
    Public polyid As String
    Public cFactor As Double
    Public time As Double

    ''' <summary>
    ''' Writes FID|area|polyid|cFactor|time| with a trailing separator. G17 keeps each double exact
    ''' on reload. The leading "Simple" tag is index 0, which is why breakString starts at index 1.
    ''' </summary>
    Public Function makestring() As String
        Dim myString As New Text.StringBuilder
        myString.Append(FID)
        myString.Append("|")
        myString.Append(area.ToString("G17"))
        myString.Append("|")
        myString.Append(polyid)
        myString.Append("|")
        myString.Append(cFactor.ToString("G17"))
        myString.Append("|")
        myString.Append(time.ToString("G17"))
        myString.Append("|")
        Return myString.ToString
    End Function

    Public Function FID() As String
        Return "Simple"
    End Function

    ''' <summary>
    ''' Reads indices 1 to 4. There is no error handler here, so a string with fewer than five
    ''' fields raises an index exception.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim param() As String = Split(data, "|")
        area = myUVal(param(1))
        polyid = param(2)
        cFactor = myUVal(param(3))
        time = myUVal(param(4))
    End Sub
End Class

''' <summary>
''' holds pit information and reference to outfall polyline for easy ordering when plotting hte drainage
''' </summary>
''' <remarks></remarks>
Public Class yclsDrPitDISCARD
    ''' <summary>
    ''' Pit record. pitNumber is the value pipe save writes to name each end pit.
    ''' </summary>
    Public pitNumber As Int32
    Public pitInitialLabel As String
    Public userLabel As String

    ''' <summary>
    ''' The constructor creates this object, so coordKey and save can read it on a fresh pit.
    ''' </summary>
    Public position As ytestRoutineMod1.clsXYPointPipes
    Public chainage As Double
    Public specialconditions As Object
    Public originalChainage As Double
    ''' <summary>
    ''' list of all polylines which contribute water ending at this pit
    ''' </summary>
    ''' <remarks></remarks>
    Public polyLineID As List(Of String)
    ''' <summary>
    ''' The constructor creates this object, so it is not Nothing after New.
    ''' </summary>
    Public simpleCatchment As clsSimpleCatchment 'when calculating green ampt

    ''' <summary>
    ''' Writes an APIT block holding three tagged sections: basic fields, position and line ids.
    ''' Each value sits on its own line between its open and close tag lines.
    ''' </summary>
    Public Sub save(output As List(Of String))
        output.Add("<APIT>")
        output.Add("<PITBASIC>")
        output.Add(pitBasicString)
        output.Add("</PITBASIC>")

        output.Add("<PITPOSITION>")
        output.Add(position.makestring)
        output.Add("</PITPOSITION>")

        output.Add("<LINEIDS>")
        output.Add(lineids())
        output.Add("</LINEIDS>")

        output.Add("</APIT>")
    End Sub
    ''' <summary>
    ''' Each id is followed by "|", so ids A and B give "A|B|"; an empty list gives an empty string.
    ''' </summary>
    Public Function lineids() As String
        Dim myString As New Text.StringBuilder
        For Each lineid As String In polyLineID
            myString.Append(lineid)
            myString.Append("|")
        Next
        Return myString.ToString

    End Function
    Public Sub consume(ByVal data() As String, ByRef position As Integer)

    End Sub

    ''' <summary>
    ''' Same pattern as fillPointsDictionary, so a pit's key matches its dictionary entry.
    ''' </summary>
    Public Function coordKey() As String
        Dim key As String = Format(position.x, "############.0000") & "|" & Format(position.y, "############.0000")
        Return key
    End Function
    ''' <summary>
    ''' Field order is number, initial label, user label, matching indices 0 to 2 in
    ''' breakBasicString.
    ''' </summary>
    Public Function pitBasicString() As String
        Dim myString As New Text.StringBuilder
        myString.Append(Me.pitNumber)
        myString.Append("|")
        myString.Append(Me.pitInitialLabel)
        myString.Append("|")
        myString.Append(Me.userLabel)
        myString.Append("|")
        Return myString.ToString
    End Function
    ''' <summary>
    ''' Under On Error Resume Next, a missing field skips only its own assignment. Val reads the
    ''' leading number from text, so "12a" gives 12. A blank user label falls back to the initial
    ''' label.
    ''' </summary>
    Public Sub breakBasicString(data As String)
        Dim param() As String = Split(data, "|")
        On Error Resume Next
        Me.pitNumber = Val(param(0))

        Me.pitInitialLabel = param(1)
        Me.userLabel = param(2)
        If Trim(Me.userLabel) = "" Then
            userLabel = pitInitialLabel
        End If
    End Sub
    ''' <summary>
    ''' Creates the id list, position and catchment, so save and coordKey can run on a new pit.
    ''' </summary>
    Public Sub New()
        polyLineID = New List(Of String)
        position = New ytestRoutineMod1.clsXYPointPipes
        simpleCatchment = New clsSimpleCatchment
    End Sub

End Class
''' <summary>
''' A pipe between downstream pit 1 and upstream pit 2, with a set of levels at each end.
''' </summary>
Public Class clsDrPipeDISCARD
    Public ds1Levels As clsPipeLevels 'used to calculate - plot works off us2
    Public us2Levels As clsPipeLevels
    Public pipeType As IPipeType
    Public dsPit1 As yclsDrPitDISCARD
    Public usPit2 As yclsDrPitDISCARD

    ''' <summary>
    ''' Both ends get an invert of 0 for the given pipe type.
    ''' </summary>
    Public Sub New(dPipeType As IPipeType)
        pipeType = dPipeType
        ds1Levels = New clsPipeLevels(dPipeType, leveltokeep.invert, 0)
        us2Levels = New clsPipeLevels(dPipeType, leveltokeep.invert, 0)
    End Sub
    Public Sub New(dPipeType As IPipeType, ds1Invert As Double, us2Invert As Double)
        pipeType = dPipeType
        ds1Levels = New clsPipeLevels(dPipeType, leveltokeep.invert, ds1Invert)
        us2Levels = New clsPipeLevels(dPipeType, leveltokeep.invert, us2Invert)
    End Sub
    ''' <summary>
    ''' The upstream pit comes first in the argument list. This constructor and the parameterless
    ''' one leave pipeType and both level sets as Nothing.
    ''' </summary>
    Public Sub New(_uspit2 As yclsDrPitDISCARD, _dspit1 As yclsDrPitDISCARD)
        dsPit1 = _dspit1
        usPit2 = _uspit2
    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only the two pit numbers are written, as "ds|us|". Both pits must be set, or reading
    ''' pitNumber raises a null reference error.
    ''' </summary>
    Public Sub save(output As List(Of String))
        output.Add("<APIPE>")
        output.Add("<PIPEPITS>")
        Dim myString As New Text.StringBuilder
        myString.Append(dsPit1.pitNumber)
        myString.Append("|")
        myString.Append(usPit2.pitNumber)
        myString.Append("|")
        output.Add(myString.ToString)
        output.Add("</PIPEPITS>")
        output.Add("</APIPE>")
    End Sub

End Class
