' Keeps the extra-road-sections setting: a combo value, a checkbox flag stored as "1" or "0", and
' a list of road names. makeARDString and breakString convert these to and from one
' zdat.cSep-separated line with the tag "ExtraRoadSections". writeData and readData store that
' line in "<road>-ExtraRoad.xtra" in the data folder. The form methods do nothing.
Option Compare Text
Option Explicit On

Imports System.Windows.Forms
Imports torriRia.modEnums

Public Class clsExtraRoad
    Implements IFormReader

    Public cboExtraRoad As String
    Public chkOnlyUseTheseChainages As String

    Public roadNames As List(Of String)

    ''' <summary>
    ''' Every field is followed by a separator, so the line ends with one. With combo "R1", flag "1"
    ''' and names R1 and R2, the line is ExtraRoadSections, R1, 1, R1, R2 and a final empty field.
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim temp As String = "ExtraRoadSections" & zdat.cSep
        temp = temp & cboExtraRoad & zdat.cSep
        temp = temp & chkOnlyUseTheseChainages & zdat.cSep
        For Each item In roadNames
            temp = temp & item & zdat.cSep
        Next

        Return temp
    End Function
    ''' <summary>
    ''' Appends to roadNames without clearing it. The combo value is added first, then fields 3
    ''' onward. Empty fields and names already in the list are skipped.
    ''' </summary>
    Sub breakString(param As String) Implements IFormReader.breakString
        Dim bits As String()

        bits = Split(param, zdat.cSep)
        ' If field 1 is missing, both values keep their earlier contents. If only field 2 is
        ' missing, the combo is set and the flag is kept.
        Try
            cboExtraRoad = Trim(bits(1))
            chkOnlyUseTheseChainages = Trim(bits(2))
        Catch ex As Exception

        End Try
        Try
            If cboExtraRoad <> "" AndAlso Not roadNames.Contains(cboExtraRoad) Then roadNames.Add(cboExtraRoad)
            ' Names from field 3 on are not trimmed, unlike the combo value. The trailing empty
            ' field from makeARDString is skipped by the blank check.
            For I = 3 To UBound(bits)
                If bits(I) <> "" AndAlso Not roadNames.Contains(bits(I)) Then roadNames.Add(bits(I))
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Turns the checkbox into the "1"/"0" flag format used by chkOnlyUseTheseChainages.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Only "1" checks the box; any other value, including an empty one, clears it.
    ''' </summary>
    Public Sub setCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    Sub writeData(ByRef roadName As String)
        Dim alist As List(Of String) = New List(Of String)


        ' Overwrites any earlier file for the road with the single serialised line.
        Dim filename As String = zdat.filePaths.datafolder & roadName & "-ExtraRoad.xtra"
        Dim txt As String = makeARDString()
        printLine1(alist, txt)
        System.IO.File.WriteAllLines(filename, alist.ToArray)
    End Sub

    Sub readData(ByRef roadName As String)
        Dim filename As String = zdat.filePaths.datafolder & roadName & "-ExtraRoad.xtra"
        ' When no file exists, all fields keep their current values.
        If Not PBFileExists(filename) Then Exit Sub
        Dim FNO As clsMyFileRead = New clsMyFileRead(filename)
        Dim lineofText As String = FNO.lineInput
        breakString(lineofText)
    End Sub

    Public Sub New()
        roadNames = New List(Of String)
    End Sub

    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
    End Sub
    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
    End Sub

End Class
