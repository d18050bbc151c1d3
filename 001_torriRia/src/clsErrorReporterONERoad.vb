' Holds the messages for one road in a 1-based array capped at 200 entries. For each message type
' it remembers whether a popup has been considered, so each type can pop up at most once per road.
' printErrors turns the stored entries into report lines under a road heading.
Option Explicit On

Imports torriRia.modEnums

Public Class clsErrorReporterONERoad
    ''' <summary>
    ''' Slot 0 is never filled; entries run from 1 to messageCounter.
    ''' </summary>
    Private theMessages() As errorINFOTYPE

    ''' <summary>
    ''' Indexed by errorReportingENUM value, like headings, so both cover enum values 0 to 20 only.
    ''' Only five headings are set, and any other type prints with an empty heading.
    ''' </summary>
    Private logged() As Boolean

    Private aMessage As Boolean

    Private headings() As String
    Private messageCounter As Integer

    Private Structure errorINFOTYPE
        Dim roadName As String
        Dim chainage As Double
        Dim messageNo As errorReportingENUM
        Dim message As String
    End Structure

    Private Sub Class_Initialize_Renamed()
        ReDim theMessages(0)

        ReDim logged(20)

        ReDim headings(20)

        messageCounter = 0

        aMessage = False

        headings(errorReportingENUM.noTINdata) = "No TIN data"
        headings(errorReportingENUM.alignVariation) = "Align Variation"
        headings(errorReportingENUM.profileVariation) = "Profile Variation"
        headings(errorReportingENUM.CardCodeMisMatch) = "Code mismatch"
        headings(errorReportingENUM.Other) = "Other"

    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub


    Sub addError(ByRef roadName As String, ByRef chainage As Double, ByRef messageType As errorReportingENUM, ByRef message As String, ByRef reporting As String)
        aMessage = True

        messageCounter = messageCounter + 1
        ' Once 200 messages exist, each further message overwrites slot 200. The 201st message
        ' therefore replaces the 200th.
        If messageCounter > 200 Then messageCounter = 200

        ' The array grows with 50 slots of headroom. The first message finds an upper bound of 0,
        ' so the array is resized to 0..51.
        If messageCounter > UBound(theMessages) Then
            ReDim Preserve theMessages(messageCounter + 50)
        End If
        With theMessages(messageCounter)
            .roadName = roadName
            .chainage = chainage
            .messageNo = messageType
            .message = message
        End With

        ' The type is marked as logged even when reporting is not "Y", so a type first seen with
        ' popups off never pops up later for this road.
        If logged(messageType) = False Then
            If stringIsYes(reporting) Then
                MsgBox(message, MsgBoxStyle.OkOnly, "Civil Site Design")
                On Error Resume Next
            End If
        End If
        logged(messageType) = True

    End Sub

    ''' <summary>
    ''' Appends a blank line, a "Road" line taken from the first message's road name and another
    ''' blank line. Then it adds one line per message: the heading, the chainage to three decimals,
    ''' and the text.
    ''' </summary>
    Sub printErrors(ByRef fnum As List(Of String))
        If Not aMessage Then Exit Sub
        If messageCounter < 1 Then Exit Sub

        printLine1(fnum, " ")
        printLine1(fnum, "Road  " & theMessages(1).roadName)
        printLine1(fnum, " ")
        Dim x As Integer
        With theMessages
            For x = 1 To messageCounter
                printLine1(fnum, headings(theMessages(x).messageNo) & " " & Trim(myUtility.fPbFormat(theMessages(x).chainage, 10, 3)) & " " & theMessages(x).message)
            Next x
        End With

    End Sub

    ''' <summary>
    ''' Returns the capped count, so it never exceeds 200.
    ''' </summary>
    Function messageCOunt() As Integer
        Return messageCounter
    End Function
End Class
