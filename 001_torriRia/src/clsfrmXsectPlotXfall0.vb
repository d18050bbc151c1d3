Public Class clsfrmXsectPlotXfall0

    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double

    Public xfall As Double
    Public dist As Double 'distance below rail in mm

    Public codePair As String

    Public pointCount1 As Integer
    Public pointCount2 As Integer
    Public plotFlag1 As String
    Public plotFlag2 As String

    Public surfaceXFAalls As Boolean ' this variable switches off base line Auto generation and initiates base line use if TRUE

    Public slopemethod As Integer
    Public clearY As Double 'Only used to set clear Y positon in AUTO spacing mode
    Public textAngle As Double

    'used for spot level analysis AND cross fall text position
    Public origY1 As Double
    Public origY2 As Double

    Public Sub New()


    End Sub

    ''' <summary>
    ''' Call this before y1 and y2 are moved, so that origY1 and origY2 keep the unadjusted levels.
    ''' </summary>
    Public Sub copyYValuesToOriginal()
        origY1 = y1
        origY2 = y2
    End Sub

End Class
