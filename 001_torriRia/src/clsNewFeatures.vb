' Loads feature switches from NewFeatures.txt in the common folder once, in the constructor,
' trimmed and upper-cased. featureToTest then reports whether a name is switched on, skipping
' lines that start with #.
Option Compare Text

Public Class clsNewFeatures
    Public Function FileName() As String
        Return zdat.filePaths.commonFolder & "NewFeatures.txt"
    End Function
    Private newfeaturelist As List(Of String)
    Public Sub New()
        newfeaturelist = New List(Of String)
        If PBFileExists(FileName()) Then
            Dim aa() As String
            Dim i As Integer
            aa = System.IO.File.ReadAllLines(FileName)
            For i = 0 To UBound(aa)
                aa(i) = Trim(UCase(aa(i)))
            Next

            newfeaturelist.AddRange(aa)
        End If
        Dim b As String
        b = ""
        For Each itm In newfeaturelist
            b = b & itm & vbCrLf
        Next
        ' If the file lists SHOW, the whole list pops up, # lines included, because b is built
        ' from every line before any filtering.
        If featureToTest("SHOW") Then
            MsgBox("New features " & b)
        End If
    End Sub
    Public Function featureToTest(ByVal feature As String) As Boolean
        feature = Trim(UCase(feature))
        For Each itm In newfeaturelist
            If Mid(itm, 1, 1) = "#" Then Continue For
            If itm = feature Then
                Return True
            End If
        Next
        Return False
    End Function

End Class
