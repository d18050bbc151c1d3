' Keeps one shared, process-wide list of frmXsectChecking forms, one per road name, matched by
' upper-casing both sides. findOrADDCheckingForm either returns the registered form or creates,
' registers and names a new one, and tells the caller through newform which happened.
' ischeckingformdisplayed and roadsectionsdisplayed only search the list. closeAll hides and
' closes every form and then empties the list, so later lookups create fresh forms.
Option Compare Text

Public Class clsCheckSections

    Public Shared checkSectionList As ArrayList = New ArrayList

    Sub New()

    End Sub

    Shared Function Count() As Integer
        Count = checkSectionList.Count
    End Function

    Public Shared Function roadsectionsdisplayed(roadname As String) As Boolean
        For Each frmItem As frmXsectChecking In checkSectionList
            If UCase(frmItem.roadName) = UCase(roadname) Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns the first form whose roadName matches case-insensitively ("Main St" and "MAIN ST"
    ''' share one form) and sets newform False. Otherwise it adds a new form to the list, sets
    ''' newform True and names it after the road.
    ''' </summary>
    Public Shared Function findOrADDCheckingForm(roadname As String, ByRef newform As Boolean) As frmXsectChecking
        For Each frmItem As frmXsectChecking In checkSectionList
            If UCase(frmItem.roadName) = UCase(roadname) Then
                newform = False
                Return frmItem
            End If
        Next
        Dim newSectionCHeck As New frmXsectChecking
        checkSectionList.Add(newSectionCHeck)
        newform = True
        newSectionCHeck.roadName = roadname
        Return newSectionCHeck
    End Function
    Public Shared Function ischeckingformdisplayed(roadname As String) As frmXsectChecking
        For Each frmItem As frmXsectChecking In checkSectionList
            If UCase(frmItem.roadName) = UCase(roadname) Then
                Return frmItem
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The forms are closed in a For Each that leaves the list itself untouched. Only afterwards
    ''' are the entries removed, starting from the end so the remaining indexes stay valid.
    ''' </summary>
    Public Shared Function closeAll()
        For Each frmItem As frmXsectChecking In checkSectionList
            frmItem.Hide()
            frmItem.Close()
        Next
        For i = checkSectionList.Count - 1 To 0 Step -1
            checkSectionList.RemoveAt(i)
        Next
    End Function
    ''' <summary>
    ''' Every registered form is made top-most and moved to the same corner (10,10), so they stack
    ''' over one another.
    ''' </summary>
    Public Shared Function setontop()
        For Each frmItem As frmXsectChecking In checkSectionList
            frmItem.TopMost = True
            frmItem.Left = 10
            frmItem.Top = 10
        Next
    End Function
End Class
