' Defines one vehicle profile: outline lines in local coordinates, the back and front wheel x
' positions, and a wheel list of two 0.75-high stubs at those positions. rotate and rotateWheels
' place copies into rotatedLines and rotatedWheels. They shift the back wheel to x = 0, pass each
' end through a rotation matrix, then translate. makeString and breakString store the profile as
' one line of text. reverseVehicle, breakString and makeString rebuild wheelList, but New does not
' create it.
Option Compare Text

Imports BricscadDb
Imports rallavioAssemblyOne

Public Class clsVehicleShape1

    Public lines As List(Of clsVehicleShape0)
    Public rotatedLines As List(Of clsVehicleShape0)
    Public rotatedWheels As List(Of clsVehicleShape0)
    Public wheelList As List(Of clsVehicleShape0)

    Public txtbackWheelX, txtfrontWheelX As Double
    Public vehicleName As String = ""
    Public leftChainage, rightCHainage As Double
    Public clashPoints As List(Of clsDriveClash)

#Region "Top Level Multiple vehicles"
    ''' <summary>
    ''' Mirrors the profile about centre, the largest x among both wheels and all line ends, using
    ''' x' = centre - x, so every x ends at or above 0. With the back wheel at 1, the front at 5 and
    ''' lines reaching 8, the wheels map to 7 and 3 and are swapped, so back becomes 3 and front 7.
    ''' Each line's ends are swapped too, so a line with x1 &lt;= x2 keeps that order.
    ''' </summary>
    Public Sub reverseVehicle()
        Dim centre As Double = Math.Max(txtbackWheelX, txtfrontWheelX)
        Dim ln As clsVehicleShape0
        For Each ln In lines
            centre = Math.Max(centre, ln.x1)
            centre = Math.Max(centre, ln.x2)
        Next


        txtbackWheelX = -(txtbackWheelX - centre)
        txtfrontWheelX = -(txtfrontWheelX - centre)
        swapDouble(txtbackWheelX, txtfrontWheelX)
        For Each ln In lines
            ln.x1 = -(ln.x1 - centre)
            ln.x2 = -(ln.x2 - centre)
            swapDouble(ln.x1, ln.x2)
            swapDouble(ln.y1, ln.y2)
        Next
        createWHeelList()
    End Sub

    ''' <summary>
    ''' Copies through the string form and appends to newVehicle.lines without clearing it, and
    ''' builds its wheel list, which rotateWheels needs. Rotated lines and wheels are not copied.
    ''' </summary>
    Public Sub cloneOriginalVehicle(ByVal newVehicle As clsVehicleShape1)
        Dim ln As clsVehicleShape0
        With newVehicle
            .txtbackWheelX = txtbackWheelX
            .txtfrontWheelX = txtfrontWheelX
            .vehicleName = Me.vehicleName
            For Each sln As clsVehicleShape0 In lines
                ln = New clsVehicleShape0
                ln.breakString(sln.makeString)
                .lines.Add(ln)
            Next
            .createWHeelList()
        End With
    End Sub
    ''' <summary>
    ''' Appends copies of the rotated lines and wheels to clashShape without clearing its lists, so
    ''' repeated calls accumulate.
    ''' </summary>
    Public Sub cloneClashedVehicle(ByVal clashShape As clsVehicleShape1)
        Dim ln As clsVehicleShape0
        For Each sln As clsVehicleShape0 In rotatedLines
            ln = New clsVehicleShape0
            sln.deepClone(ln, 0, 0)
            ln.x1 = ln.x1
            ln.x2 = ln.x2
            ln.y1 = ln.y1
            ln.y2 = ln.y2
            clashShape.rotatedLines.Add(ln)
        Next

        For Each sln As clsVehicleShape0 In rotatedWheels
            ln = New clsVehicleShape0
            sln.deepClone(ln, 0, 0)
            ln.x1 = ln.x1
            ln.x2 = ln.x2
            ln.y1 = ln.y1
            ln.y2 = ln.y2
            clashShape.rotatedWheels.Add(ln)
        Next

    End Sub
    ''' <summary>
    ''' The back wheel is the pivot: each line is shifted by -txtbackWheelX before rotation, then
    ''' moved by xmove and ymove. leftChainage and rightCHainage end as the smallest and largest x
    ''' over the rotated ends, and they stay at +1.0E+30 and -1.0E+30 when lines is empty.
    ''' rotatedLines is replaced, not appended to.
    ''' </summary>
    Public Sub rotate(ByVal rotMat As clsMatrixOLD, ByVal xmove As Double, ByVal ymove As Double)
        leftChainage = +1.0E+30
        rightCHainage = -1.0E+30
        rotatedLines = New List(Of clsVehicleShape0)


        Dim ln As clsVehicleShape0
        For Each sln As clsVehicleShape0 In lines
            ln = New clsVehicleShape0
            sln.deepClone(ln, -txtbackWheelX, 0)
            rotMat.multiplyBy(ln.x1, ln.y1)
            rotMat.multiplyBy(ln.x2, ln.y2)
            ln.x1 = ln.x1 + xmove
            ln.x2 = ln.x2 + xmove
            ln.y1 = ln.y1 + ymove
            ln.y2 = ln.y2 + ymove
            rotatedLines.Add(ln)
            leftChainage = Math.Min(leftChainage, ln.x1)
            leftChainage = Math.Min(leftChainage, ln.x2)
            rightCHainage = Math.Max(rightCHainage, ln.x1)
            rightCHainage = Math.Max(rightCHainage, ln.x2)
        Next
    End Sub
    ''' <summary>
    ''' Applies the same transform as rotate to wheelList, placing the back wheel at backWheelCh and
    ''' backWheelLevel. wheelList must already exist, since New does not create it.
    ''' </summary>
    Public Sub rotateWheels(ByVal rotMat As clsMatrixOLD, ByVal backWheelCh As Double, ByVal backWheelLevel As Double)
        rotatedWheels = New List(Of clsVehicleShape0)

        Dim ln As clsVehicleShape0
        For Each sln As clsVehicleShape0 In wheelList
            ln = New clsVehicleShape0
            sln.deepClone(ln, -txtbackWheelX, 0)
            rotMat.multiplyBy(ln.x1, ln.y1)
            rotMat.multiplyBy(ln.x2, ln.y2)
            ln.x1 = ln.x1 + backWheelCh
            ln.x2 = ln.x2 + backWheelCh
            ln.y1 = ln.y1 + backWheelLevel
            ln.y2 = ln.y2 + backWheelLevel
            rotatedWheels.Add(ln)
        Next

    End Sub

    ''' <summary>
    ''' Each wheel is a vertical line from y 0 to 0.75 at its wheel x. The list is rebuilt from
    ''' scratch, so it follows the current wheel positions.
    ''' </summary>
    Public Sub createWHeelList()
        wheelList = New List(Of clsVehicleShape0)
        Dim ln As clsVehicleShape0
        ln = New clsVehicleShape0
        ln.x1 = txtbackWheelX
        ln.y1 = 0
        ln.x2 = txtbackWheelX
        ln.y2 = 0.75
        wheelList.Add(ln)
        ln = New clsVehicleShape0
        ln.x1 = txtfrontWheelX
        ln.y1 = 0
        ln.x2 = txtfrontWheelX
        ln.y2 = 0.75
        wheelList.Add(ln)
    End Sub

    Public Sub New()
        lines = New List(Of clsVehicleShape0)
        rotatedLines = New List(Of clsVehicleShape0)
        rotatedWheels = New List(Of clsVehicleShape0)
    End Sub

    Public Function moveUp(rownum As Integer) As Boolean
        Return swapPositions(rownum, rownum - 1)
    End Function
    Public Function moveDown(rowNum As Integer) As Boolean
        Return swapPositions(rowNum, rowNum + 1)
    End Function
    ''' <summary>
    ''' Both indices must lie within lines, so moveUp on row 0 or moveDown on the last row returns
    ''' False and changes nothing.
    ''' </summary>
    Private Function swapPositions(pos1 As Integer, pos2 As Integer) As Boolean
        If pos1 < 0 Or pos1 > lines.Count - 1 Then Return False
        If pos2 < 0 Or pos2 > lines.Count - 1 Then Return False
        Dim vsh0 As clsVehicleShape0 = lines(pos1)
        lines(pos1) = lines(pos2)
        lines(pos2) = vsh0
        Return True
    End Function
    ''' <summary>
    ''' Returns False and changes nothing for an index outside lines.
    ''' </summary>
    Public Function delete(rowNum As Integer) As Boolean
        If rowNum < 0 Then Return False
        If rowNum > lines.Count - 1 Then Return False
        lines.RemoveAt(rowNum)
        Return True
    End Function

    ''' <summary>
    ''' Produces "back|front|name|", then "\G#@", then each line's text followed by "\#@". Any "|"
    ''' in vehicleName is replaced with "_" on the object itself, because breakString splits the
    ''' header on "|".
    ''' </summary>
    Public Function makeString() As String
        vehicleName = Replace(vehicleName, "|", "_")
        Dim txt As String = txtbackWheelX.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & txtfrontWheelX.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & vehicleName & "|"
        txt = txt & "\G#@"
        For Each ln In lines
            txt = txt & ln.makeString & "\#@"
        Next
        createWHeelList()
        Return txt
    End Function
    ''' <summary>
    ''' Expects the makeString layout and fails if "\G#@" is absent. The trailing "\#@" leaves an
    ''' empty last part, which the blank check skips. lines is replaced, not appended to.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim parts() As String = Split(data, "\G#@")
        Dim dParts() As String = Split(parts(0), "|")
        txtbackWheelX = Val(dParts(0))
        txtfrontWheelX = Val(dParts(1))
        vehicleName = dParts(2)
        lines = New List(Of clsVehicleShape0)
        dParts = Split(parts(1), "\#@")
        Dim cvs As clsVehicleShape0
        For Each part In dParts
            If Trim(part) <> "" Then
                cvs = New clsVehicleShape0
                cvs.breakString(part)
                lines.Add(cvs)
            End If
        Next
        createWHeelList()
    End Sub
#End Region

End Class
