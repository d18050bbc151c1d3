''' <summary>
''' Pairs a display text with a setting name and a type string.
''' </summary>
Public Class clsTextAndSet
    Public text As String
    Public settingName As String
    Public dType As String

    Public Sub New()

    End Sub

    Public Sub New(ByVal atext As String, ByVal asetting As String, ByVal whatTheType As String)
        text = atext
        settingName = asetting
        dType = whatTheType
    End Sub
    ''' <summary>
    ''' Takes the setting before the text; the Boolean is not read and only gives this overload a
    ''' different signature from the three-argument one.
    ''' </summary>
    Public Sub New(ByVal asetting As String, ByVal atext As String, ByVal whatTheType As String, ByVal swapped As Boolean)
        text = atext
        settingName = asetting
        dType = whatTheType
    End Sub
End Class
