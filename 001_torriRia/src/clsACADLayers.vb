' Looks up or creates layers in the active BricsCAD drawing and sets their colour, linetype,
' lineweight and visibility. makeV5Layers and the five-argument createLayer configure only a layer
' they have just added; a layer that already exists is returned or left as it is. The six-argument
' createLayer runs the five-argument one first, then reapplies colour and the thaw, unlock and on
' flags whether the layer is new or not. Colours use an index colour when
' zdat.AutocadIndexColours.findIndex finds one, otherwise true RGB. Option Compare Text makes
' every string = comparison here case-insensitive.
Option Compare Text
Option Explicit On
Imports System.Runtime.InteropServices.Marshal
Imports Bricscad.ApplicationServices
Imports rendaRo
Imports Teigha.Core

Public Class clsACADLayers
    ''' <summary>
    ''' Fifteen entries, indices 0 to 14, which Class_Initialize fills so that each holds its own
    ''' index.
    ''' </summary>
    Dim Land3Color(14) As Integer

    Private Sub Class_Initialize()
        Dim i As Integer

        For i = 0 To 14
            Land3Color(i) = i
        Next i

    End Sub
    Sub New()
        Class_Initialize()
    End Sub

    ''' <summary>
    ''' Returns the named layer, creating it when absent. A blank or all-space name returns the
    ''' document's active layer instead. A name the Layers collection refuses returns Nothing after
    ''' a debug message.
    ''' </summary>
    Function makeV5Layers(ByRef layerName As String, ByRef colour As myColourRec, Optional ByRef lineType As String = "Continuous",
                          Optional ByRef LineWeight As Integer = -1, Optional ByRef plottable As Boolean = True) As BricscadDb.AcadLayer
        Dim thislayer As BricscadDb.AcadLayer
        Dim thislay As BricscadDb.AcadLayer
        Dim acadApp As BricscadApp.AcadApplication
        Dim ACADDOC As BricscadApp.AcadDocument

        acadApp = Application.AcadApplication

        If UCase(layerName) = "SURF-SURFACE1-MINOR" Then
        End If
        ACADDOC = acadDWG()
        If Trim(layerName) = "" Then
            makeV5Layers = ACADDOC.ActiveLayer
            Exit Function
        End If

        Dim thiscolour As BricscadDb.AcadAcCmColor

        Try
            ' Item throws when the layer does not exist, which sends control to the Add branch. An
            ' existing layer reaches the Exit Function below with no settings changed.
            thislayer = ACADDOC.Layers.Item(layerName)
            makeV5Layers = thislayer
        Catch ex As Exception
            Try
                thislayer = ACADDOC.Layers.Add(layerName)
            Catch ex1 As Exception
                Debug.Print("invalid layer name " & layerName)
                Exit Function
            End Try
            GoTo enterTheSettings
        End Try

        Exit Function
enterTheSettings:
        thislay = thislayer
        With thislay
            ' When lineType matches ts(110).u, colour, linetype and lineweight are all skipped,
            ' and only the freeze, lock, on and plot flags are applied.
            If UCase(lineType) = ts(110).u Then
            Else
                Dim j As Integer
                thiscolour = New BricscadDb.AcadAcCmColor
                ' When findIndex succeeds the layer gets index colour j; otherwise the RGB triple
                ' is stored as a true colour.
                If zdat.AutocadIndexColours.findIndex(colour.red, colour.green, colour.blue, j, 1) Then
                    thiscolour.ColorIndex = j
                Else
                    thiscolour.SetRGB(colour.red, colour.green, colour.blue)
                End If
                .TrueColor = thiscolour
                Try
                    If Trim(lineType) = "" Then
                        .Linetype = "Continuous"
                    Else
                        Dim bits() As String
                        ' Only the text before the first '[' is the linetype name, so 'Dashed
                        ' [0.5]' becomes 'Dashed'; a string with no '[' is used whole after
                        ' trimming.
                        bits = Split(lineType, "[")
                        .Linetype = Trim(bits(0))
                    End If

                    ' Shares the Try with the linetype, so a linetype the drawing rejects also
                    ' skips the lineweight; both failures pass silently.
                    .Lineweight = LineWeight
                Catch ex As Exception
                End Try
            End If
            .Freeze = False
            .Lock = False
            .LayerOn = True
            ' Plottable is only ever switched off here; True leaves the layer's own setting.
            If Not plottable Then .Plottable = False
        End With

        makeV5Layers = thislayer
        Exit Function
    End Function

    ''' <summary>
    ''' Creates the layer through the five-argument overload, then looks it up again and forces
    ''' colour and the thaw, unlock and on flags even on a layer that already existed. Linetype,
    ''' lineweight and plottable are not reapplied here.
    ''' </summary>
    Sub createLayer(ByRef layerName As String, ByRef colour As myColourRec, ByRef lineType As String,
                          ByRef LineWeight As Integer, ByVal forceColour As clsDelaunay, Optional ByRef plottable As Boolean = True)
        createLayer(layerName, colour, lineType, LineWeight, plottable)
        Dim thislayer As BricscadDb.AcadLayer
        Dim acadApp As BricscadApp.AcadApplication
        Dim ACADDOC As BricscadApp.AcadDocument

        acadApp = Application.AcadApplication

        ACADDOC = acadDWG()

        If UCase(layerName) = "SURF-SURFACE1-MINOR" Then
        End If

        If Trim(layerName) = "" Then Exit Sub
        ' If the layer still cannot be found, thislayer stays Nothing and the With block below
        ' fails into the empty Catch, so the call ends silently.
        Try
            thislayer = ACADDOC.Layers.Item(layerName)
        Catch ex As Exception
        End Try

        Dim thiscolour As BricscadDb.AcadAcCmColor

        Try
            With thislayer
                If UCase(lineType) = ts(110).u Then
                Else
                    Dim j As Integer
                    thiscolour = New BricscadDb.AcadAcCmColor
                    If zdat.AutocadIndexColours.findIndex(colour.red, colour.green, colour.blue, j, 1) Then
                        thiscolour.ColorIndex = j
                    Else
                        thiscolour.SetRGB(colour.red, colour.green, colour.blue)
                    End If
                    .TrueColor = thiscolour
                End If
                .Freeze = False
                .Lock = False
                .LayerOn = True
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing for a blank name or an existing layer. A new name is first screened by
    ''' invalidCharacterInName and then added, and a refused Add also ends the call without error.
    ''' </summary>
    Sub createLayer(ByRef layerName As String, ByRef colour As myColourRec, ByRef lineType As String,
                          ByRef LineWeight As Integer, Optional ByRef plottable As Boolean = True)
        Dim thislayer As BricscadDb.AcadLayer
        Dim acadApp As BricscadApp.AcadApplication
        Dim ACADDOC As BricscadApp.AcadDocument

        acadApp = Application.AcadApplication

        ACADDOC = acadDWG()
        If Trim(layerName) = "" Then Exit Sub

        If UCase(layerName) = "SURF-SURFACE1-MINOR" Then
        End If
        Try
            thislayer = ACADDOC.Layers.Item(layerName)
        Catch ex As Exception
            If invalidCharacterInName(layerName) Then
                Exit Sub
            End If
            Try
                thislayer = ACADDOC.Layers.Add(layerName)
            Catch ex1 As Exception
                Exit Sub
            End Try
            GoTo enterTheSettings
        End Try
        Exit Sub
enterTheSettings:
        thislayer = ACADDOC.Layers.Item(layerName)
        Dim thiscolour As BricscadDb.AcadAcCmColor
        Try
            With thislayer
                If UCase(lineType) = ts(110).u Then
                Else
                    Dim j As Integer
                    thiscolour = New BricscadDb.AcadAcCmColor
                    If zdat.AutocadIndexColours.findIndex(colour.red, colour.green, colour.blue, j, 1) Then
                        thiscolour.ColorIndex = j
                    Else
                        thiscolour.SetRGB(colour.red, colour.green, colour.blue)
                    End If
                    .TrueColor = thiscolour
                    ' Unlike makeV5Layers, the whole lineType string is the linetype name, with no
                    ' '[' splitting. A rejected linetype is ignored and the lineweight is still
                    ' set.
                    Try
                        If Trim(lineType) = "" Then
                            .Linetype = "Continuous"
                        Else
                            .Linetype = lineType
                        End If
                    Catch ex2 As Exception
                    End Try
                    ' A failure here goes to the outer Catch, which also skips the freeze, lock,
                    ' on and plot settings that follow.
                    .Lineweight = LineWeight
                End If

                .Freeze = False
                .Lock = False
                .LayerOn = True
                If Not plottable Then
                    .Plottable = False
                End If
            End With

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
End Class
