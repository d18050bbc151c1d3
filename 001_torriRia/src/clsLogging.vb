' Loads road chainage ranges from an optional text file when constructed and answers whether a
' road, or a chainage on it, falls in a listed range. logginON is set only when the file exists;
' otherwise namelist stays empty and both checks return False. Option Compare Text makes road name
' matches ignore case.
Option Compare Text
Imports System.IO
Public Class clsLogging
    Public namelist As New List(Of clsLogRoadList)
    Public logginON As Boolean
    Public LOGGING As New List(Of String)
    Public Sub New()

        Dim fx As String = "C:\TEMP\csdlOG.TXT"
        If PBFileExists(fx) = True Then
            logginON = True
            Dim logg As String()
            logg = IO.File.ReadAllLines("C:\TEMP\csdlOG.TXT")
            Dim aLine As clsLogRoadList
            Dim names() As String
            For Each Line In logg
                Dim dd As String = Trim(Line)
                If dd <> "" Then
                    If Mid(dd, 1, 1) <> "#" Then
                        names = Split(dd, ",")
                        ' The first comma field, compared as a number, gives the line type: 1
                        ' starts a new range record and 2 flags the record built last, so a type-2
                        ' line must follow a type-1 line. Other types are ignored.
                        Select Case names(0)
                            Case 1
                                aLine = New clsLogRoadList
                                aLine.BREAKsTRING(dd)

                                namelist.Add(aLine)
                            Case 2
                                aLine.LOGrdumcALCS = True
                        End Select
                    End If
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' True at the first record for the road whose start-to-end range holds the chainage, within a
    ''' tolerance of 0.001.
    ''' </summary>
    Public Function checkCDSSetting(roadname As String, chainage As Double) As Boolean
        For Each aLine In namelist
            If aLine.roadname = roadname Then
                If inBetweenWithTolerance(chainage, aLine.startCh, aLine.endCh, 0.001) = True Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' True if any record names the road, whatever its range.
    ''' </summary>
    Public Function checkCDSInfill(roadname As String) As Boolean
        For Each aLine In namelist
            If aLine.roadname = roadname Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
Public Class clsLogRoadList
    Public roadname As String
    Public startCh As Double
    Public endCh As Double
    Public LOGrdumcALCS As Boolean
    ''' <summary>
    ''' Field 0 is the line type; fields 1 to 3 are the road name and the start and end chainage.
    ''' </summary>
    Public Sub BREAKsTRING(DATA As String)
        Dim names As String()
        names = Split(DATA, ",")
        roadname = names(1)
        startCh = myUVal(names(2))
        endCh = myUVal(names(3))

    End Sub
End Class
