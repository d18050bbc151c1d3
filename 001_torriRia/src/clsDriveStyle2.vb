' Keeps the set of named drive styles backed by one text file. The constructor loads the file
' through readDriveways, which rebuilds styles line by line. createNewStyle and findDriveStyle
' keep names unique without regard to case, and saveDriveStyles rewrites the whole file from the
' in-memory list. cloneDriveStyles merges styles from another set and saves at once. Option
' Compare Text makes the = and Select Case comparisons here ignore case.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms
Public Class clsDriveStyle2

    Private driveStyles As List(Of clsDriveStyle1)
    Private fName As String
    Public Function count() As Integer
        Return driveStyles.Count
    End Function
    Public Sub New(ByVal filename As String)

        driveStyles = New List(Of clsDriveStyle1)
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
        Dim currDriveStyle As clsDriveStyle1 = Nothing
        Dim driveVari As clsDriveStyle0

        ' A missing file leaves the set empty instead of failing.
        If PBFileExists(fName) = False Then Exit Sub

        lines = File.ReadAllLines(fName)

        For Each ln In lines
            ' Only the first two characters pick the tag, so a Name line must come before any
            ' MCode or Item line, or currDriveStyle is Nothing; other lines are ignored.
            datastr = Mid(ln, 1, 2)
            Select Case datastr
                Case "<N"
                    ln = Replace(ln, "<Name>", "")
                    ln = Replace(ln, "</Name>", "")
                    ' A repeated name returns the existing style, so its items are appended to it;
                    ' calling readDriveways again likewise adds the rows a second time.
                    currDriveStyle = createNewStyle(ln)
                Case "<M"
                    ln = Replace(ln, "<MCode>", "")
                    ln = Replace(ln, "</MCode>", "")
                    currDriveStyle.matchCode = ln
                Case "<I"
                    ln = Replace(ln, "<Item>", "")
                    ln = Replace(ln, "</Item>", "")
                    driveVari = New clsDriveStyle0
                    driveVari.breakString(ln)
                    currDriveStyle.driveStyles.Add(driveVari)
            End Select

        Next

    End Sub
    Public Sub returnNameList(ByRef list As List(Of String))

        list = New List(Of String)
        For Each find In driveStyles
            list.Add(find.driveStyleName)
        Next

        ' The list is sorted before a single space is put first, so index 0 is the blank entry and
        ' not a style.
        list.Sort()
        list.Insert(0, " ")
    End Sub
    Public Sub saveDriveStyles()
        Dim dataOut As New List(Of String)
        For Each dClass In driveStyles
            dClass.save(dataOut)
        Next
        ' Overwrites the file with every style in list order.
        File.WriteAllLines(fName, dataOut.ToArray)
    End Sub

    ''' <summary>
    ''' find the drive style in the list of drive styles
    ''' </summary>
    ''' <param name="name">Description</param>
    ''' <param name="driveway">Found drive style</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function findDriveStyle(ByVal name As String, ByRef driveway As clsDriveStyle1) As Boolean
        ' Both sides are upper-cased, so 'road a ' finds 'Road A'; the stored name is not trimmed
        ' here, but createNewStyle trims it on creation.
        name = Trim(name.ToUpper)
        For Each style In driveStyles
            If style.driveStyleName.ToUpper = name Then
                driveway = style
                Return True
            End If
        Next

        driveway = Nothing
        Return False
    End Function

    ''' <summary> creates a new drive style</summary>
    ''' <remarks></remarks>
    Public Function createNewStyle(ByVal name As String) As clsDriveStyle1


        Dim driveClass As clsDriveStyle1 = Nothing

        'find out if the drive style exists
        If findDriveStyle(name, driveClass) = True Then Return driveClass

        'does not exist
        driveClass = New clsDriveStyle1
        driveClass.driveStyleName = Trim(name)

        driveStyles.Add(driveClass)

        Return driveClass

    End Function
    Public Sub cloneDriveStyles(ByVal driveStyle As clsDriveStyle2)
        Dim driveClass As clsDriveStyle1 = Nothing
        Dim ndriveClass As clsDriveStyle0 = Nothing
        For Each find In driveStyle.driveStyles
            ' Only names missing here are copied; each row goes through makeString and
            ' breakString, so the new style gets its own row objects.
            If findDriveStyle(find.driveStyleName, driveClass) = False Then
                driveClass = createNewStyle(find.driveStyleName)
                For Each djf In find.driveStyles
                    ndriveClass = New clsDriveStyle0
                    ndriveClass.breakString(djf.makeString)
                    driveClass.driveStyles.Add(ndriveClass)
                Next
            End If
        Next
        saveDriveStyles()
    End Sub

    ''' <summary>
    ''' Items appear in list order, unlike the sorted returnNameList.
    ''' </summary>
    Public Sub fillCOmbo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        For Each sty In driveStyles
            cbo.Items.Add(sty.driveStyleName)
        Next
    End Sub

    Public Sub delete(ByVal name As String)

        ' The name is upper-cased but not trimmed, only the first match is removed, and nothing is
        ' written to the file.
        name = UCase(name)

        Dim rw As clsDriveStyle1 = Nothing

        For Each find In driveStyles
            If find.driveStyleName.ToUpper = name Then
                rw = find
                Exit For
            End If
        Next

        If rw IsNot Nothing Then
            driveStyles.Remove(rw)
        End If

    End Sub
End Class
