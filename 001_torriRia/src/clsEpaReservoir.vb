Option Compare Text
Imports System.IO
Imports System.Text

''' <summary>
''' One reservoir: its ID, its head and a head-pattern name, plus an optional pit that breakstring
''' tags as a reservoir junction.
''' </summary>
Public Class clsEPAReservoir0
    Public reservoirID As Integer
    Public Head As Double
    Public txtsHeadPattern As String
    Public pit As clsDrainPits

    Public Sub New()
    End Sub
    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append(2004)
        sb.Append("/*\")

        appendItem(sb, reservoirID)
        ' G17 writes enough digits for the Double to read back as the same value.
        appendItem(sb, Head.ToString("G17"))
        appendItem(sb, txtsHeadPattern)
        Return sb.ToString
    End Function
    Public Sub breakstring(data As String)
        ' The ordinal match strips the prefix only when those exact characters lead the line; a
        ' line without them is parsed from its first field.
        If data.StartsWith("2004/*\", StringComparison.Ordinal) Then data = data.Substring(7)
        Dim ss() As String = Split(data, "|")
        ' Val reads the leading number and gives 0 for text that does not start with one, so a
        ' malformed ID loads as reservoir 0 rather than failing.
        reservoirID = Val(ss(0))
        Head = myUVal(ss(1))
        txtsHeadPattern = ss(2)
        ' pit is marked only when it already refers to an object.
        If pit IsNot Nothing Then pit.jType = epaNetJunctionType.reservoir
    End Sub
End Class
''' <summary>
''' Keeps the reservoirs of one network and persists them to Reservoirs.txt in that network's
''' folder.
''' </summary>
Public Class clsEPAReservoir1
    Public reservoirs As List(Of clsEPAReservoir0)
    Public currentnetwork As clsDrainBranchingNetwork1NOGOOD
    ''' <summary>
    ''' Leaves the list empty and currentnetwork unset; filename, and so write, needs currentnetwork
    ''' assigned first.
    ''' </summary>
    Public Sub New()
        reservoirs = New List(Of clsEPAReservoir0)
    End Sub
    Public Sub New(parentNetwork As clsDrainBranchingNetwork1NOGOOD)
        reservoirs = New List(Of clsEPAReservoir0)
        currentnetwork = parentNetwork
        ' Loading happens here, so the list reflects the file as it stood when the object was
        ' made.
        read()
    End Sub
    ''' <summary>
    ''' Removes only the first reservoir with this ID, and an unknown ID changes nothing. The match
    ''' is found first and removed after the loop, because removing inside For Each would make the
    ''' enumerator throw.
    ''' </summary>
    Public Sub delete(resnum As Integer)
        Dim res As clsEPAReservoir0 = Nothing
        For Each r As clsEPAReservoir0 In reservoirs
            If r.reservoirID = resnum Then
                res = r
                Exit For
            End If
        Next
        If res IsNot Nothing Then
            reservoirs.Remove(res)
        End If
    End Sub
    Private Sub read()
        ' A missing file leaves the list empty.
        If Not PBFileExists(filename) Then Exit Sub
        Dim f() As String = IO.File.ReadAllLines(filename)
        Dim res As clsEPAReservoir0
        For Each fff As String In f
            ' Whitespace-only lines are skipped, so each remaining line becomes exactly one
            ' reservoir and a malformed one throws out of the constructor.
            If Trim(fff) <> "" Then
                res = New clsEPAReservoir0
                res.breakstring(fff)
                reservoirs.Add(res)
            End If
        Next
    End Sub
    Public Sub write()
        Dim output As New List(Of String)
        For Each res As clsEPAReservoir0 In reservoirs
            output.Add(res.makeString)
        Next
        ' WriteAllLines replaces the whole file, so deleted reservoirs vanish from it, and an
        ' empty list leaves an empty file.
        IO.File.WriteAllLines(filename, output.ToArray)
    End Sub
    Public Function filename() As String
        Dim s As String = currentnetwork.networkFolder
        ' The fixed file name is appended to the folder as returned by pbFixed.
        s = pbFixed(s) & "Reservoirs.txt"
        Return s
    End Function
End Class
''' <summary>
''' One tank with elevation, initial, bottom, maximum and minimum levels, diameter and volume-curve
''' name, each double written with G17 for an exact round trip.
''' </summary>
Public Class clsEPATANK0
    Public tankID As Integer
    Public elevation As Double

    Public txtdTankInitial As Double
    Public txtdTankBottom As Double
    Public txtdTankMaximum As Double
    Public txtdTankDiameter As Double
    Public txtdTankMinimum As Double
    Public txtsVolumeCurve As String
    Public pit As clsDrainPits

    Public Sub New()

    End Sub
    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append(2003)
        sb.Append("/*\")
        appendItem(sb, tankID)
        appendItem(sb, elevation.ToString("G17"))
        appendItem(sb, txtdTankInitial.ToString("G17"))
        appendItem(sb, txtdTankBottom.ToString("G17"))
        appendItem(sb, txtdTankMaximum.ToString("G17"))
        appendItem(sb, txtdTankDiameter.ToString("G17"))
        appendItem(sb, txtdTankMinimum.ToString("G17"))
        appendItem(sb, txtsVolumeCurve)

        Return sb.ToString
    End Function
    ''' <summary>
    ''' Eight fields are read by position in the makeString order. A shorter line throws, and pit
    ''' is marked only when it already refers to an object.
    ''' </summary>
    Public Sub breakstring(data As String)
        If data.StartsWith("2003/*\", StringComparison.Ordinal) Then data = data.Substring(7)
        Dim ss() As String = Split(data, "|")
        tankID = Val(ss(0))
        elevation = myUVal(ss(1))
        txtdTankInitial = myUVal(ss(2))
        txtdTankBottom = myUVal(ss(3))
        txtdTankMaximum = myUVal(ss(4))
        txtdTankDiameter = myUVal(ss(5))
        txtdTankMinimum = myUVal(ss(6))
        txtsVolumeCurve = ss(7)
        If pit IsNot Nothing Then pit.jType = epaNetJunctionType.tank
    End Sub
End Class
''' <summary>
''' Tank list against Tanks.txt, with the same constructor loading, first-match delete and
''' whole-file write as the reservoir list.
''' </summary>
Public Class clsEPATANK1
    Public tanks As List(Of clsEPATANK0)
    Public currentnetwork As clsDrainBranchingNetwork1NOGOOD
    Public Sub New()
        tanks = New List(Of clsEPATANK0)
    End Sub
    Public Sub New(parentNetwork As clsDrainBranchingNetwork1NOGOOD)
        tanks = New List(Of clsEPATANK0)
        currentnetwork = parentNetwork
        read()
    End Sub
    ''' <summary>
    ''' Removes the first tank whose ID matches; no match is a no-op.
    ''' </summary>
    Public Sub delete(resnum As Integer)
        Dim res As clsEPATANK0 = Nothing
        For Each r As clsEPATANK0 In tanks
            If r.tankID = resnum Then
                res = r
                Exit For
            End If
        Next
        If res IsNot Nothing Then
            tanks.Remove(res)
        End If
    End Sub
    Private Sub read()
        If Not PBFileExists(filename) Then Exit Sub
        Dim f() As String = IO.File.ReadAllLines(filename)
        Dim res As clsEPATANK0
        For Each fff As String In f
            If Trim(fff) <> "" Then
                res = New clsEPATANK0
                res.breakstring(fff)
                tanks.Add(res)
            End If
        Next
    End Sub
    Public Sub write()
        Dim output As New List(Of String)
        For Each res As clsEPATANK0 In tanks
            output.Add(res.makeString)
        Next
        IO.File.WriteAllLines(filename, output.ToArray)
    End Sub
    Public Function filename() As String
        Dim s As String = currentnetwork.networkFolder
        s = pbFixed(s) & "Tanks.txt"
        Return s
    End Function
End Class
Public Class clsEPANetPipe
    'holds all the information to convert an EPAnet Pipe into PITCD

    Public roughness As Double
    Public flow As Double
    Public velocity As Double
    Public headloss As Double
    Public lossCoeff As Double
    Public TAG As String
    Public status As String
    Public description As String
    Public pipe As clsDrainPipes
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Unlike the other items, the fields start with roughness and carry no ID, so a line only has
    ''' meaning for the pipe object the caller attaches.
    ''' </summary>
    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(2010)
        sb.Append("/*\")
        appendItem(sb, roughness.ToString("G17"))
        appendItem(sb, flow.ToString("G17"))
        appendItem(sb, velocity.ToString("G17"))
        appendItem(sb, headloss.ToString("G17"))
        appendItem(sb, lossCoeff.ToString("G17"))
        appendItem(sb, TAG)
        appendItem(sb, status)
        appendItem(sb, description)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Reads the fields from index 0 with no prefix check, then sets isEPANet and ptype on the
    ''' attached pipe. pipe must refer to an object before this call, and a line with fewer than
    ''' eight fields throws.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim ss() As String = Split(data, "|")
        roughness = myUVal(ss(0))
        flow = myUVal(ss(1))
        velocity = myUVal(ss(2))
        headloss = myUVal(ss(3))
        lossCoeff = myUVal(ss(4))
        TAG = ss(5)
        status = ss(6)
        description = ss(7)
        pipe.isEPANet = "1"
        pipe.ptype = pipesEnumNew.epanetPipe

    End Sub

End Class
''' <summary>
''' One valve attached to a pipe: type, diameter, setting, curve, minor loss coefficient, fixed
''' status, description and tag.
''' </summary>
Public Class clsEPAValve0

    Public cboValveType As String
    Public txtdValveDiameter As Double
    Public txtdValveSetting As Double
    Public cboGPVCurve As String
    Public txtdValueMinorLossCoeff As Double
    Public cboFixedStatus As String
    Public txtSDescription As String
    Public txtsTag As String
    Public pipe As clsDrainPipes
    Public Sub New()
    End Sub
    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append(2008)
        sb.Append("/*\")

        appendItem(sb, cboValveType)
        appendItem(sb, txtdValveDiameter.ToString("G17"))
        appendItem(sb, txtdValveSetting.ToString("G17"))
        appendItem(sb, cboGPVCurve)
        appendItem(sb, txtdValueMinorLossCoeff.ToString("G17"))
        appendItem(sb, cboFixedStatus)
        appendItem(sb, txtSDescription)
        appendItem(sb, txtsTag)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Fields are taken by position from index 0; no prefix is stripped here.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim ss() As String = Split(data, "|")
        ' From here on, errors are skipped. A short line leaves the later fields as they were, and
        ' a Nothing pipe does not stop the method.
        On Error Resume Next
        cboValveType = ss(0)
        txtdValveDiameter = myUVal(ss(1))
        txtdValveSetting = myUVal(ss(2))
        cboGPVCurve = ss(3)
        txtdValueMinorLossCoeff = myUVal(ss(4))
        cboFixedStatus = ss(5)
        txtSDescription = ss(6)
        txtsTag = ss(7)
        pipe.ptype = pipesEnumNew.epaNETValve
    End Sub

End Class
Public Class clsEPAPump0

    Public pumpID As Integer

    Public txtdDesignFlow As Double
    Public txtdDesignHead As Double
    Public txtsPumpCurve As String
    Public txtdPumpPower As Double
    Public txtdPumpSpeed As Double
    Public txtsPumpPattern As String
    Public txtsPumpSTatus As String
    Public txtsPumpTag As String
    Public txtsPumpDesc As String
    Public pipe As clsDrainPipes
    Public Sub New()
    End Sub
    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append(2005)
        sb.Append("/*\")
        appendItem(sb, pumpID)
        appendItem(sb, txtdDesignFlow.ToString("G17"))
        appendItem(sb, txtdDesignHead.ToString("G17"))
        appendItem(sb, txtdPumpPower.ToString("G17"))
        appendItem(sb, txtdPumpSpeed.ToString("G17"))
        appendItem(sb, txtsPumpPattern)
        appendItem(sb, txtsPumpSTatus)
        appendItem(sb, txtsPumpTag)
        appendItem(sb, txtsPumpDesc)
        ' The curve goes last, after the description, rather than in declaration order.
        appendItem(sb, txtsPumpCurve)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Ten fields are read by position: ID, flow, head, power, speed, pattern, status, tag,
    ''' description and curve. This order must match makeString.
    ''' </summary>
    Public Sub breakstring(data As String)
        If data.StartsWith("2005/*\", StringComparison.Ordinal) Then data = data.Substring(7)
        Dim ss() As String = Split(data, "|")
        pumpID = Val(ss(0))
        txtdDesignFlow = myUVal(ss(1))
        txtdDesignHead = myUVal(ss(2))
        txtdPumpPower = myUVal(ss(3))
        txtdPumpSpeed = myUVal(ss(4))
        txtsPumpPattern = ss(5)
        txtsPumpSTatus = ss(6)
        txtsPumpTag = ss(7)
        txtsPumpDesc = ss(8)
        txtsPumpCurve = ss(9)
        ' Unlike the pipe and valve readers, this tags the pipe only when one is attached.
        If pipe IsNot Nothing Then pipe.ptype = pipesEnumNew.epaNETPump
    End Sub
End Class
''' <summary>
''' Pump list against Pumps.txt, loaded in the constructor and written whole, like the reservoir and
''' tank lists.
''' </summary>
Public Class clsEPAPump1
    Public pumps As List(Of clsEPAPump0)
    Public currentnetwork As clsDrainBranchingNetwork1NOGOOD
    Public Sub New()
        pumps = New List(Of clsEPAPump0)
    End Sub
    Public Function isPump(pitNo1 As Integer, pitNo2 As Integer) As Boolean

    End Function
    Public Sub New(parentNetwork As clsDrainBranchingNetwork1NOGOOD)
        pumps = New List(Of clsEPAPump0)
        currentnetwork = parentNetwork
        read()
    End Sub
    ''' <summary>
    ''' Removes the first pump whose ID matches; other pumps with the same ID stay.
    ''' </summary>
    Public Sub delete(resnum As Integer)
        Dim res As clsEPAPump0 = Nothing
        For Each r As clsEPAPump0 In pumps
            If r.pumpID = resnum Then
                res = r
                Exit For
            End If
        Next
        If res IsNot Nothing Then
            pumps.Remove(res)
        End If
    End Sub
    Private Sub read()
        If Not PBFileExists(filename) Then Exit Sub
        Dim f() As String = IO.File.ReadAllLines(filename)
        Dim res As clsEPAPump0
        For Each fff As String In f
            If Trim(fff) <> "" Then
                res = New clsEPAPump0
                res.breakstring(fff)
                pumps.Add(res)
            End If
        Next
    End Sub
    Public Sub write()
        Dim output As New List(Of String)
        For Each res As clsEPAPump0 In pumps
            output.Add(res.makeString)
        Next
        IO.File.WriteAllLines(filename, output.ToArray)
    End Sub
    Public Function filename() As String
        Dim s As String = currentnetwork.networkFolder
        s = pbFixed(s) & "Pumps.txt"
        Return s
    End Function
End Class
