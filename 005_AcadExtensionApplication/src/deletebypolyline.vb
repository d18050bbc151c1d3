' Lets the user pick a polyline and then either reports how many entities lie inside or cross it,
' or reports that count and erases those entities. Both commands store the pick in the shared
' module field acadpoly through GetEntity. They reject anything that is not a lightweight, 2D or
' 3D polyline, then call getentitiesinbox. That function reads acadpoly rather than its parameter,
' turns the vertices into x,y,z triples and fills a selection set named SSET by crossing polygon.
' The set is rebuilt on every call, so any earlier SSET contents are discarded.
Option Compare Text

Imports System
Imports BricscadApp
Imports BricscadDb
Imports Teigha.Runtime

Module deletebypolyline
    Dim basepnt As Object
    Dim acadpoly As AcadEntity
    Dim testpoly As AcadPolyline

    Dim LASTPOLY As Object ' Variant;
    Dim polycoords As Object
    Dim highlightcolor As Integer
    Dim numdimsS As Integer
    Dim numvertices As Integer

    Sub select_by_poly()
        'The user is asked to select a polyline
        'and the entities inside or crossing it are counted
        'This is to help decide whether these entites want to be deleted

        acadpoly = Nothing
        ' GetEntity fills acadpoly and basepnt by reference; acadpoly is reset first so the
        ' Nothing check below only passes for a fresh pick.
        sub_registry.App.ActiveDocument.Utility.GetEntity(acadpoly, basepnt, "Select Enclosing Polyline : ")

        If acadpoly Is Nothing Then
            Exit Sub
        End If
        ' The empty cases accept the three polyline types and fall through; any other object ends
        ' the command.
        Select Case UCase(acadpoly.ObjectName)
            Case "ACDBPOLYLINE"
            Case "ACDB2DPOLYLINE"
            Case "ACDB3DPOLYLINE"
            Case Else
                MsgBox("Not a Polyline")
                Exit Sub
        End Select
        Dim ss2 As AcadSelectionSet
        ss2 = getentitiesinbox(acadpoly)
        If ss2.Count > 0 Then MsgBox("There are " & ss2.Count & " Entities selected")
        Return

    End Sub

    Public Sub deletebypoly()
        'The user is asked to select a polyline
        'and the entities inside or crossing it are counted and then erased

        acadpoly = Nothing
        sub_registry.App.ActiveDocument.Utility.GetEntity(acadpoly, basepnt, "Select Polyline : ")

        If acadpoly Is Nothing Then
            Exit Sub
        End If
        Select Case UCase(acadpoly.ObjectName)
            Case "ACDBPOLYLINE"
            Case "ACDB2DPOLYLINE"
            Case "ACDB3DPOLYLINE"
            Case Else
                MsgBox("Not a Polyline")
                Exit Sub
        End Select
        Dim ss2 As AcadSelectionSet

        ss2 = getentitiesinbox(acadpoly)
        If ss2.Count > 0 Then
            MsgBox("There are " & ss2.Count & " Entities selected")
            ' Erase removes every entity in the set from the drawing, not only from the set.
            ss2.Erase()
        End If

        Return
    End Sub

    Function getentitiesinbox(ByRef pickedpoly As AcadEntity) As AcadSelectionSet
        Dim ss2 As AcadSelectionSet
        Dim i As Object
        Dim boundbox(0) As Short, boundext(0) As Object
        Dim polycoords2() As Double
        numdimsS = 2
        numvertices = 2

        If UCase(acadpoly.ObjectName) = "ACDBPOLYLINE" Then
            polycoords = CObj(acadpoly).coordinates

            ' Lightweight polyline coordinates are x,y pairs, but SelectByPolygon takes x,y,z
            ' triples, so the array grows by half: 4 vertices give 8 values (UBound 7) and a new
            ' array of 12 (UBound 11).
            ReDim polycoords2((UBound(polycoords, 1) + 1) * 1.5 - 1)

            For i = 0 To UBound(polycoords, 1) Step 2

                ' The pair starting at i lands at i*1.5, so i=2 goes to slots 3 and 4, and each z
                ' slot keeps its default 0.
                polycoords2(i * 1.5) = polycoords(i)
                polycoords2((i * 1.5) + 1) = polycoords(i + 1)

            Next
            Debug.Print(CStr(UBound(polycoords)))
        ElseIf UCase(acadpoly.ObjectName) = "ACDB2DPOLYLINE" Then
            numdimsS = 3
            numvertices = 3
            ' 2D and 3D polylines already report triples, so the values are copied unchanged.
            polycoords = CObj(acadpoly).coordinates
            ReDim polycoords2(UBound(polycoords, 1))

            For i = 0 To UBound(polycoords, 1) Step 1

                polycoords2(i) = polycoords(i)

            Next
            Debug.Print(CStr(UBound(polycoords)))

        ElseIf UCase(acadpoly.ObjectName) = "ACDB3DPOLYLINE" Then
            numdimsS = 3
            numvertices = 3
            polycoords = CObj(acadpoly).coordinates
            ReDim polycoords2(UBound(polycoords, 1))

            For i = 0 To UBound(polycoords, 1) Step 1

                polycoords2(i) = polycoords(i)

            Next
            Debug.Print(CStr(UBound(polycoords)))
        Else

            MsgBox("Not a Polyline")
            Exit Function

        End If

        On Error Resume Next
        ' Item raises an error when no SSET exists, which is ignored and skips the delete; an
        ' existing set is deleted so Add does not fail on a duplicate name.
        ss2 = sub_registry.App.ActiveDocument.SelectionSets.Item("SSET") ' Set the selection set
        If Err.Number = 0 Then
            sub_registry.App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If
        On Error GoTo 0
        ss2 = sub_registry.App.ActiveDocument.SelectionSets.Add("SSET")

        ' A crossing polygon picks entities fully inside the outline as well as those touching it.
        ss2.SelectByPolygon(AcSelect.acSelectionSetCrossingPolygon, polycoords2)

        Return ss2

    End Function

End Module
