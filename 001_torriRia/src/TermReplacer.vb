Imports System.Windows.Forms

Namespace Global.TermReplacer

    ''' <summary>
    ''' Replaces terms in the texts the user sees (form captions, control texts, property names).
    ''' With no terms in TranslationSettings every text stays as it is.
    ''' </summary>
    Public Class TermReplacer
        Public TranslationSettings As New TranslationSettings

        ''' <summary>
        ''' Replaces every term of TranslationSettings.Terms found in text, in place. Terms are
        ''' matched without regard to case.
        ''' </summary>
        Public Sub replace(ByRef text As String)
            If String.IsNullOrEmpty(text) Then Exit Sub
            For Each term As KeyValuePair(Of String, String) In TranslationSettings.Terms
                If term.Key <> "" Then text = Strings.Replace(text, term.Key, term.Value, 1, -1, CompareMethod.Text)
            Next
        End Sub

        ''' <summary>
        ''' Passes the form's caption and the texts of all its controls through replace. With
        ''' resizeFrm, labels whose text changed are sized to their new text.
        ''' </summary>
        Public Sub evaluateForm(ByVal belvetecFrm As Control, Optional ByVal resizeFrm As Boolean = False)
            If belvetecFrm Is Nothing OrElse TranslationSettings.Terms.Count = 0 Then Exit Sub
            Dim t As String = belvetecFrm.Text
            replace(t)
            If t <> belvetecFrm.Text Then
                belvetecFrm.Text = t
                If resizeFrm AndAlso TypeOf belvetecFrm Is Label Then CType(belvetecFrm, Label).AutoSize = True
            End If
            For Each c As Control In belvetecFrm.Controls
                evaluateForm(c, resizeFrm)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The terms to replace (old text to new text) and whether the older message-number
    ''' translation (GETTEXT) is on.
    ''' </summary>
    Public Class TranslationSettings
        Public LegacyTranslationON As Boolean
        Public Terms As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    End Class

End Namespace
