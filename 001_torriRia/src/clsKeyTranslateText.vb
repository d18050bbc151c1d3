Public Class clsKeyTranslateText
    'Class is set up to read key which is the defaultText

    Public Function getKeyText(key As String, defaultText As String) As String
        ' Always returns defaultText; the key is not used.
        Return defaultText
    End Function


End Class
