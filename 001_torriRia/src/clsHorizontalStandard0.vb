' Describes one designed horizontal curve and checks its design radius against the governing
' style's minimum radius.
Option Explicit On
Public Class clsHorizontalStandard0
    ''' <summary>
    ''' Holds the properties of the design of a curve
    ''' </summary>
    Public curveNumber As Integer
    Public ipID As Integer
    Public designRadius, designTransIn, designTransOut As Double
    Public startChainage, endChainage As Double
    Public styles As New List(Of clsHSightStyles)
    Public governingStyle As clsHSightStyles
    ''' <summary>
    ''' Returns False only when governingStyle.minRadius is larger than designRadius (for example
    ''' 300 against 250); equal values pass, and governingStyle must be set first.
    ''' </summary>
    Public Function isOK() As Boolean
        isOK = True
        If Me.governingStyle.minRadius > Me.designRadius Then
            isOK = False

            Exit Function
        End If

    End Function
End Class
