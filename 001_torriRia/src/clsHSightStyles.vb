Option Explicit On
Public Class clsHSightStyles
    ''' <summary>
    ''' relates to a single design speed
    ''' </summary>
    Public styleName As String
    ''' <summary>
    ''' minRadius is the value clsHorizontalStandard0.isOK checks designRadius against.
    ''' </summary>
    Public styleSpeed, minRadius, spiralLen, tableChainage, tableEMax As Double
End Class
