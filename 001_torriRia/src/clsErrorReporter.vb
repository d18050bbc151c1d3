' Collects error messages per alignment, keyed by the upper-cased alignment name, with one
' clsErrorReporterONERoad store holding each road's messages. addError finds or creates the road's
' store, uses the default error-reporting setting to decide whether a popup is allowed, and then
' hands the message to that store. printErrorsForReal writes every store's lines to Errors.txt in
' the temp directory, starts a fresh collection and shows the file. deleteRoad drops one road's
' store.
Option Compare Text
Option Explicit On

Imports torriRia.modEnums

Public Class clsErrorReporter
    Private errors As Dictionary(Of String, clsErrorReporterONERoad)

    Private Sub Class_Initialize_Renamed()
        errors = New Dictionary(Of String, clsErrorReporterONERoad)
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub


    Sub printErrors()
        Dim z As clsErrorReporterONERoad
        Dim aok As Boolean = False
        ' Stops at the first road that holds any message; when no road has one, the method returns
        ' at once.
        For Each z In errors.Values
            If z.messageCOunt > 0 Then
                aok = True
                Exit For
            End If
        Next
        If aok = False Then Exit Sub

        Dim VTType As String
        If Not iniHandler.findItem("VersionType", VTType) Then VTType = "1"

        Dim prodname As String

        Select Case VTType
            Case "1"
                prodname = "Civil Site Design"
            Case "2"
                prodname = "Corridor-Ezy"
            Case "3"
                prodname = "Corridor-Ezy Lite"
        End Select

    End Sub

    Sub printErrorsForReal()
        Dim z As clsErrorReporterONERoad
        Dim strlist As List(Of String) = New List(Of String)

        Dim errfile As String = zdat.filePaths.tempDirectory & "Errors.txt"

        For Each z In errors.Values
            z.printErrors(strlist)
        Next
        System.IO.File.WriteAllLines(errfile, strlist.ToArray)
        ' The collection is replaced after writing, so later messages start a new report and each
        ' road's record of which message types have already popped up starts over.
        errors = New Dictionary(Of String, clsErrorReporterONERoad)

        displayFile(errfile, True)
    End Sub
    Sub addError(ByRef alignmentName As String, ByRef mainRoadChainage As Double, ByRef codeMatching As errorReportingENUM, ByRef globalMessage As String)
        Dim z As clsErrorReporterONERoad
        ' Keys are upper-cased because the dictionary's default comparer is case-sensitive; "Main"
        ' and "MAIN" share one store.
        If errors.ContainsKey(UCase(alignmentName)) Then
            z = errors.Item(UCase(alignmentName))
        Else
            z = New clsErrorReporterONERoad
            errors.Add(UCase(alignmentName), z)
        End If

        Dim reporting As String

        ' The NEVER and ALWAYS settings map straight to "N" and "Y". Under ERROR, a popup is
        ' allowed only while no road has logged a message yet, so only the very first error of a
        ' run can pop up.
        Select Case UCase(zdat.myDefaults.mErrorReporting)
            Case ts(100).U 'NEVER
                reporting = "N"
            Case ts(98).U  'ERROR
                Dim aok As Boolean = False
                For Each z In errors.Values
                    If z.messageCOunt > 0 Then
                        aok = True
                        Exit For
                    End If
                Next
                If aok Then
                    reporting = "N"
                Else
                    reporting = "Y"
                End If
            Case ts(99).U   'ALWAYS
                reporting = "Y"
        End Select

        ' The store is fetched again because the ERROR branch reuses z as its loop variable, which
        ' can leave it pointing at another road.
        z = errors.Item(UCase(alignmentName))
        z.addError(alignmentName, mainRoadChainage, codeMatching, globalMessage, reporting)

    End Sub
    ''' <summary>
    ''' Uses the same upper-cased key as addError; a name that isn't present is ignored.
    ''' </summary>
    Sub deleteRoad(ByRef alignmentName As String)
        If errors.ContainsKey(UCase(alignmentName)) Then
            errors.Remove(UCase(alignmentName))
        End If
        Dim z As clsErrorReporterONERoad
    End Sub

End Class
