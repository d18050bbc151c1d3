' Reads conditional-template rules from ConditionalTemplate.txt in the data folder, one
' comma-separated rule per line, and defines holders for the results of checking them.
' clsConditionalTemplate1 loads every rule into condList as soon as it is constructed; each rule
' names a cut/fill type, a template, a side, two test values and a test code. The results classes
' pair a side and code with design and existing levels and keep a link to the rule that produced
' them.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Public Class clsConditionalTemplate0
    Public cutFill As String
    Public templateName As String
    Public leftRight As String
    Public testvalue1 As Double
    Public testvalue2 As Double
    Public testcode As String 'cutlevel, filllevel of cutbatter, fillbatter etc, template width
    Public cacheLeftTemplate As clsTemplate
    Public cacheRightTemplate As clsTemplate
    Public templateNo As Integer 'temporary in processing
    Function makestring() As String
        Return cutFill & "," & templateName & "," & leftRight & "," & CStr(testvalue1) & "," & CStr(testvalue2) & "," & testcode
    End Function
    ''' <summary>
    ''' Expects six fields in the order makestring writes them; fewer than six raises, because no
    ''' error handling is set. The side, cut/fill and code fields are upper-cased, and a pair such
    ''' as 5 and 2 is handed to swapDouble so the lower value comes first.
    ''' </summary>
    Sub breakstring(data As String)
        Dim param() As String = Split(data, ",")
        cutFill = UCase(Trim(param(0)))
        templateName = Trim(param(1))
        leftRight = UCase(Trim(param(2)))
        testvalue1 = Val(param(3))
        testvalue2 = Val(param(4))
        If testvalue1 > testvalue2 Then swapDouble(testvalue1, testvalue2)
        testcode = Trim(UCase(param(5)))
    End Sub
End Class
Public Class clsConditionalTemplate1
    Public chainage As Double
    Public condList As List(Of clsConditionalTemplate0)

    Sub New()
        readConditional()
    End Sub
    Function fileName() As String
        Return zdat.filePaths.datafolder & "ConditionalTemplate.txt"
    End Function
    ''' <summary>
    ''' condList is replaced with a new, empty list first, so a missing file leaves it empty rather
    ''' than Nothing. Blank lines and lines starting with # are skipped.
    ''' </summary>
    Sub readConditional()
        'reads from a file
        condList = New List(Of clsConditionalTemplate0)
        If PBFileExists(fileName()) = False Then Exit Sub
        Dim text() As String = System.IO.File.ReadAllLines(fileName())
        Dim val As String
        Dim data As clsConditionalTemplate0
        For Each val In text
            If Trim(val) <> "" Then
                If Mid(val, 1, 1) <> "#" Then
                    data = New clsConditionalTemplate0
                    data.breakstring(val)
                    condList.Add(data)
                End If
            End If
        Next
    End Sub
End Class
Public Class clsConditionalResults0
    Public leftRight As String
    Public codeToCheck As String
    Public designlevel As Double
    Public existinglevel As Double
    Public designoffset As Double
    Public originaldata As clsConditionalTemplate0
    Public selected As String
    Public defaultSelection As Boolean
End Class
Public Class clsConditionalResults1
    Public chainage As Double
    Public leftList As List(Of clsConditionalResults0)
    Public rightList As List(Of clsConditionalResults0)

    ''' <summary>
    ''' Both lists exist from construction, so callers can add to them without checking for Nothing.
    ''' </summary>
    Sub New()
        leftList = New List(Of clsConditionalResults0)
        rightList = New List(Of clsConditionalResults0)
    End Sub
End Class
Public Class clsConditionalResults2
    Public chainage As Double
    Public item As clsConditionalResults0

End Class
