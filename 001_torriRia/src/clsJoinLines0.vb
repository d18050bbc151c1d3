Imports System.Text
Imports System.Globalization

Public Class clsJoinLines0
    Public chainage As Double
    Public radius As Double
    Public section As sectionTYPEQZ
    ''' <summary>
    ''' G17 keeps full double precision. ToString uses the invariant culture, so the decimal separator
    ''' is always a dot.
    ''' </summary>
    Public Function altD3dString() As String
        Dim retVal As New StringBuilder
        retVal.Append("<p>")
        retVal.Append(Me.section.xQZ.ToString("G17", CultureInfo.InvariantCulture))
        retVal.Append(" ")
        retVal.Append(Me.section.yQZ.ToString("G17", CultureInfo.InvariantCulture))
        retVal.Append(" ")
        retVal.Append(Me.section.levelQZ.ToString("G17", CultureInfo.InvariantCulture))
        retVal.Append("</p>")
        Return retVal.ToString
    End Function
End Class
