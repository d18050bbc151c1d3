' Keeps named lists of choices for combo boxes and grid combo columns, each choice pairing an
' English text with a display text. clsComboDict maps a key string to a clsComboOptions. It
' creates or clears that entry in addStandardItems and copies its display texts into a control in
' fillcombo. clsComboOptions converts between the two texts, so a form shows display text while
' code reads and writes the English one. fillcombos is empty, so the dictionary starts with no
' entries until addStandardItems is called.
Option Compare Text
Imports System.Windows.Forms
Public Class clsComboDict
    ''' <summary>
    ''' Lookups use the dictionary's default comparer, so keys match case-sensitively even though
    ''' Option Compare Text is set for this file.
    ''' </summary>
    Public combos As Dictionary(Of String, clsComboOptions)
    Public Sub New()
        combos = New Dictionary(Of String, clsComboOptions)
        fillcombos()
    End Sub

    Public Sub fillcombos()

    End Sub

    Public Sub addStandardItems(key As String, items As List(Of clsVariableTerms0))
        Dim c As clsComboOptions
        If combos.ContainsKey(key) = False Then
            c = New clsComboOptions
            combos.Add(key, c)
        Else
            c = combos.Item(key)
        End If
        ' Existing items are cleared first, so calling again with the same key replaces the list
        ' rather than extending it.
        c.comboitems.Clear()
        c.additems(items)
    End Sub

    Public Sub addStandardItems(key As String, items As List(Of String))
        Dim c As clsComboOptions
        If combos.ContainsKey(key) = False Then
            c = New clsComboOptions
            combos.Add(key, c)
        Else
            c = combos.Item(key)
        End If
        c.comboitems.Clear()
        For Each s In items
            ' Plain strings use the same text for the English and display sides.
            c.addTRX1(s)
        Next

    End Sub

    ''' <summary>
    ''' The integer is converted to its decimal text for the lookup, so item 5 finds the key "5". An
    ''' unknown key leaves the column untouched.
    ''' </summary>
    Public Sub fillcombo(ByVal combo As DataGridViewComboBoxColumn, item As Integer)
        If Not combos.ContainsKey(item) Then
            Exit Sub
        End If
        Dim c As clsComboOptions
        c = combos.Item(item)
        ' Passing True clears the control's existing items before the display texts are added.
        c.fillcombo(combo, True)

    End Sub

    Public Sub fillcombo(ByVal combo As DataGridViewComboBoxColumn, item As String)
        If Not combos.ContainsKey(item) Then
            Exit Sub
        End If
        Dim c As clsComboOptions
        c = combos.Item(item)
        c.fillcombo(combo, True)

    End Sub

    Public Sub fillcombo(ByVal combo As ComboBox, item As Integer)
        If Not combos.ContainsKey(item) Then
            Exit Sub
        End If
        Dim c As clsComboOptions
        c = combos.Item(item)
        c.fillcombo(combo, True)
    End Sub

    Public Sub fillcombo(ByVal combo As ComboBox, item As String)
        If Not combos.ContainsKey(item) Then
            Exit Sub
        End If
        Dim c As clsComboOptions
        c = combos.Item(item)
        c.fillcombo(combo, True)
    End Sub

    ''' <summary>
    ''' Returns Nothing for an unknown key, whereas fillcombo simply does nothing in that case.
    ''' </summary>
    Public Function findcombo(item As Integer) As clsComboOptions
        If Not combos.ContainsKey(item) Then
            Return Nothing
        End If
        Dim c As clsComboOptions
        c = combos.Item(item)
        Return c
    End Function

    Public Function findcombo(item As String) As clsComboOptions
        If Not combos.ContainsKey(item) Then
            Return Nothing
        End If
        Dim c As clsComboOptions
        c = combos.Item(item)
        Return c
    End Function

End Class

Public Class clsComboOptions
    Public comboitems As List(Of clsVariableTerms0)
    Public controlName As String

    Public Sub New()
        comboitems = New List(Of clsVariableTerms0)
    End Sub

    ''' <summary>
    ''' Each id is looked up in zdat.variableItems.terms. Ids not found there are skipped without
    ''' error, and items already in the list are kept.
    ''' </summary>
    Public Sub additems(listofitems As List(Of Integer))
        Dim a As clsVariableTerms0
        For Each i As Integer In listofitems
            If zdat.variableItems.terms.ContainsKey(i) Then
                a = zdat.variableItems.terms.Item(i)
                comboitems.Add(a)
            End If
        Next
    End Sub

    Public Sub additems(listofitems As List(Of clsVariableTerms0))
        comboitems.AddRange(listofitems)
    End Sub

    ''' <summary>
    ''' Option Compare Text makes this display-text match ignore case. Returns the first matching
    ''' index, or -1 when nothing matches.
    ''' </summary>
    Public Function search(tag As String) As Integer

        For i As Integer = 0 To comboitems.Count - 1
            If comboitems(i).VariableText = tag Then
                Return i
            End If
        Next

        Return -1
    End Function

    Public Sub fillcombo(ByVal combo As DataGridViewComboBoxColumn, clearfirst As Boolean)

        If clearfirst = True Then
            combo.Items.Clear()
        End If

        For Each item In comboitems
            combo.Items.Add(item.VariableText)
        Next
    End Sub

    Public Sub fillcombo(ByVal combo As ComboBox, clearfirst As Boolean)

        If clearfirst = True Then
            combo.Items.Clear()
        End If

        For Each item In comboitems
            combo.Items.Add(item.VariableText)
        Next
    End Sub

    Public Sub fillcombo(ByVal combo As DataGridViewComboBoxCell, clearfirst As Boolean)

        If clearfirst = True Then
            combo.Items.Clear()
        End If

        For Each item In comboitems
            combo.Items.Add(item.VariableText)
        Next
    End Sub


    ''' <summary>
    ''' Matches on the English side, ignoring case and surrounding spaces, then shows the display
    ''' text. With no match, the combo text is left as it was.
    ''' </summary>
    Public Sub writeText(ByVal combo As ComboBox, englishText As String)
        ' write text to combobox, translating from english to the original
        Dim t As String
        For Each item In comboitems
            t = Trim(UCase(item.ARDEnglish))
            If t = Trim(UCase(englishText)) Then
                combo.Text = item.VariableText
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reverse of writeText: maps the shown text back to English. Blank text, or text not in the
    ''' list, gives an empty string.
    ''' </summary>
    Public Function readText(ByVal combo As ComboBox) As String
        Dim t As String = combo.Text
        If Trim(t) = "" Then
            Return ""
        End If
        For Each item In comboitems
            If Trim(UCase(item.VariableText)) = Trim(UCase(t)) Then
                Return item.ARDEnglish
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Same mapping as writeText, but returns the display text instead of setting a control. Blank
    ''' or unknown English gives an empty string.
    ''' </summary>
    Public Function translatedText(english As String) As String
        ' read and write as a function
        If Trim(english) = "" Then
            Return ""
        End If
        For Each item In comboitems
            If Trim(UCase(item.ARDEnglish)) = Trim(UCase(english)) Then
                Return item.VariableText
            End If
        Next
        Return ""
    End Function

    Public Function readText(comboText As String) As String

        Dim t As String = comboText
        If Trim(t) = "" Then
            Return ""
        End If
        For Each item In comboitems
            If Trim(UCase(item.VariableText)) = Trim(UCase(t)) Then
                Return item.ARDEnglish
            End If
        Next
        Return ""
    End Function

    Public Sub addTRX2(english As String, trans As String)
        Dim a As clsVariableTerms0
        a = New clsVariableTerms0(english, trans)
        comboitems.Add(a)
    End Sub

    Public Sub addTRX1(english As String)
        Dim x As String = english
        Dim a As clsVariableTerms0
        a = New clsVariableTerms0(english, x)
        comboitems.Add(a)

    End Sub

    ''' <summary>
    ''' With addBlank the list starts with an empty string, so every later index is one higher than
    ''' that item's index in comboitems.
    ''' </summary>
    Public Function returnDisplayList(addBlank As Boolean) As List(Of String)
        Dim s As New List(Of String)
        If addBlank Then
            s.Add("")
        End If
        For Each it As clsVariableTerms0 In comboitems
            s.Add(it.VariableText)
        Next
        Return s

    End Function

    ''' <summary>
    ''' Matches the English text against the number's decimal text; for example, 7 finds an item
    ''' whose English text is "7".
    ''' </summary>
    Public Function findVarItem(item As Integer) As clsVariableTerms0
        For Each i As clsVariableTerms0 In comboitems
            If i.ARDEnglish = CStr(item) Then
                Return i
            End If
        Next

        Return Nothing
    End Function


End Class
