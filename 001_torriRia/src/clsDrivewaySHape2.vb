' Keeps the set of named driveway shapes backed by one text file, loaded in the constructor and
' rewritten in full by saveDriveways. readDriveways rebuilds shapes from Name and Item lines.
' createNewDriveWay returns an existing shape when the name matches without regard to case.
' cloneDriveways copies in shapes that are not already present and saves straight away.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms
Public Class clsDrivewaySHape2

    Private driveways As List(Of clsDriveWaySHape1)
    Private fName As String
    Public Function count() As Integer
        Return driveways.Count
    End Function
    Public Sub New(ByVal filename As String)

        driveways = New List(Of clsDriveWaySHape1)
        fName = filename
        readDriveways()

    End Sub
    ''' <summary>
    ''' opens the file and fills the driveways
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub readDriveways()
        Dim lines() As String
        Dim ln As String
        Dim datastr As String
        Dim currDriveWay As clsDriveWaySHape1 = Nothing
        Dim driveVari As clsDrivewayShape0

        ' A missing file simply leaves the set empty.
        If PBFileExists(fName) = False Then Exit Sub

        lines = File.ReadAllLines(fName)

        For Each ln In lines
            ' Dispatch uses only the first two characters, compared ignoring case under Option
            ' Compare Text; an Item line before any Name line finds currDriveWay as Nothing, and
            ' any other line is skipped.
            datastr = Mid(ln, 1, 2)
            Select Case datastr
                Case "<N"
                    ln = Replace(ln, "<Name>", "")
                    ln = Replace(ln, "</Name>", "")
                    ' Reusing an existing name merges rows, so the Item lines that follow go into
                    ' the shape already loaded.
                    currDriveWay = createNewDriveWay(ln)
                Case "<I"
                    ln = Replace(ln, "<Item>", "")
                    ln = Replace(ln, "</Item>", "")
                    driveVari = New clsDrivewayShape0
                    driveVari.breakString(ln)
                    currDriveWay.driveVary.Add(driveVari)
            End Select

        Next

    End Sub
    Public Sub returnNameList(ByRef list As List(Of String))

        list = New List(Of String)
        For Each find In driveways
            list.Add(find.drivewayName)
        Next

        ' After sorting, a space entry is inserted at index 0, so real names start at index 1.
        list.Sort()
        list.Insert(0, " ")
    End Sub
    Public Sub saveDriveways()
        Dim dataOut As New List(Of String)
        For Each dClass In driveways
            dClass.save(dataOut)
        Next
        File.WriteAllLines(fName, dataOut.ToArray)
    End Sub

    ''' <summary>
    ''' find the driveway in the list of driveways
    ''' </summary>
    ''' <param name="name">Description</param>
    ''' <param name="driveway">Found driveway</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function findDriveway(ByVal name As String, ByRef driveway As clsDriveWaySHape1) As Boolean
        ' Input is trimmed and upper-cased and compared to the upper-cased stored name, so '
        ' drive1' matches 'DRIVE1'.
        name = Trim(name.ToUpper)
        For Each way In driveways
            If way.drivewayName.ToUpper = name Then
                driveway = way
                Return True
            End If
        Next

        driveway = Nothing
        Return False
    End Function

    ''' <summary> creates a new driveway shape</summary>
    ''' <remarks></remarks>
    Public Function createNewDriveWay(ByVal name As String) As clsDriveWaySHape1


        Dim driveClass As clsDriveWaySHape1 = Nothing

        'find out if the driveway shape exists
        If findDriveway(name, driveClass) = True Then Return driveClass

        'does not exist
        driveClass = New clsDriveWaySHape1
        driveClass.drivewayName = Trim(name)

        driveways.Add(driveClass)

        Return driveClass

    End Function
    Public Sub cloneDriveways(ByVal driveway As clsDrivewaySHape2)
        Dim driveClass As clsDriveWaySHape1 = Nothing
        Dim ndriveClass As clsDrivewayShape0 = Nothing
        For Each find In driveway.driveways
            ' Shapes already present keep their rows; new ones get fresh row objects built by a
            ' makeString and breakString round trip.
            If findDriveway(find.drivewayName, driveClass) = False Then
                driveClass = createNewDriveWay(find.drivewayName)
                For Each djf In find.driveVary
                    ndriveClass = New clsDrivewayShape0
                    ndriveClass.breakString(djf.makeString)
                    driveClass.driveVary.Add(ndriveClass)
                Next
            End If
        Next
        saveDriveways()
    End Sub

    ''' <summary>
    ''' Adds names in stored order, without the blank entry.
    ''' </summary>
    Public Sub fillCOmbo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        For Each drv In driveways
            cbo.Items.Add(drv.drivewayName)
        Next
    End Sub

    Public Sub delete(ByVal name As String)

        ' Upper-cased but not trimmed; removes at most one shape and does not save the file.
        name = UCase(name)

        Dim rw As clsDriveWaySHape1 = Nothing

        For Each find In driveways
            If find.drivewayName.ToUpper = name Then
                rw = find
                Exit For
            End If
        Next

        If rw IsNot Nothing Then
            driveways.Remove(rw)
        End If

    End Sub
End Class
