' Keeps the list of stored vehicle profiles and saves or loads it as Vehicle.shape.txt in the
' common folder, one profile per line in clsVehicleShape1's text form. Names are the lookup key,
' and Option Compare Text makes name comparisons case-insensitive. findVehicle, delete and
' createNewVehicle all act on this one list.
Option Compare Text

Imports System.Windows.Forms
Imports rallavioAssemblyOne

Public Class clsVehicleShape2
    Public vehicles As List(Of clsVehicleShape1)
#Region "colection"
    Public Sub returnList(ByRef list As List(Of String))
        list = New List(Of String)
        For Each ln In vehicles
            list.Add(ln.vehicleName)
        Next
    End Sub
    ''' <summary>
    ''' Overwrites the file. Each makeString call also replaces "|" in names and rebuilds wheel
    ''' lists.
    ''' </summary>
    Public Sub saveVehicles()
        Dim saveData As List(Of String) = New List(Of String)
        Dim Path As String = pbFixed(zdat.filePaths.commonFolder) & "Vehicle.shape.txt"
        For Each ln In vehicles

            saveData.Add(ln.makeString)
        Next
        System.IO.File.WriteAllLines(Path, saveData.ToArray)
    End Sub
    ''' <summary>
    ''' Leaves the current list untouched when the file is missing. Otherwise it replaces the list,
    ''' skipping blank lines.
    ''' </summary>
    Public Sub readVehicles()
        Dim Path As String = pbFixed(zdat.filePaths.commonFolder) & "Vehicle.shape.txt"

        If PBFileExists(Path) = False Then Exit Sub

        Dim readData() As String = System.IO.File.ReadAllLines(Path)
        vehicles = New List(Of clsVehicleShape1)
        Dim cvs As clsVehicleShape1
        For Each ln In readData
            If Trim(ln) <> "" Then
                cvs = New clsVehicleShape1
                cvs.breakString(ln)
                vehicles.Add(cvs)
            End If
        Next
    End Sub
    Public Sub New()
        vehicles = New List(Of clsVehicleShape1)
    End Sub
    Public Sub fillCombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each vehicle In vehicles
            cbo.Items.Add(vehicle.vehicleName)
        Next
    End Sub
    ''' <summary>
    ''' Removes only the first vehicle whose name matches, and an unknown name does nothing.
    ''' </summary>
    Public Sub delete(name As String)
        Dim vehicle As clsVehicleShape1 = Nothing
        For Each ln In vehicles
            If ln.vehicleName = name Then
                vehicle = ln
                Exit For
            End If
        Next
        If vehicle IsNot Nothing Then
            vehicles.Remove(vehicle)
        End If
    End Sub
    ''' <summary>
    ''' vehicle is left unchanged when no name matches.
    ''' </summary>
    Public Function findVehicle(name As String, ByRef vehicle As clsVehicleShape1) As Boolean
        For Each iv In vehicles
            If iv.vehicleName = name Then
                vehicle = iv
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Adds without checking for an existing name, so lookups by that name return the earlier
    ''' entry.
    ''' </summary>
    Public Function createNewVehicle(name As String) As clsVehicleShape1
        Dim nv As New clsVehicleShape1
        nv.vehicleName = name
        vehicles.Add(nv)

        Return nv

    End Function
#End Region
End Class
