Public Class clsRegression
    Private data As List(of IGetXy)

    Public Sub New(ByVal someData As List(of IGetXy))
        ' set the data to the list passed - the data must be non-nothing else a problem may occur
        data = someData
    End Sub
    Public sumx As Double, sumy As Double, sumXsq As Double, sumYsq As Double, sumXY As Double 'other variables
    Public xAve As Double, yAve As Double, num As Double
    Public aIntercept As Double, bSlope As Double 'output values are these two most important ones
    ''' <summary>
    ''' Least-squares fit of y = a + b*x. For points (0,1), (1,3), (2,5): num=3, sumx=3, sumy=9,
    ''' sumXsq=5, sumXY=13, so b=(39-27)/(15-9)=2 and a=3-2*1=1.
    ''' </summary>
    Public Sub computeRegression(ByRef a As Double, ByRef b As Double)
        ' if less than one point exists then the regression values are left as zero
        ' this routine should not be called if there are less than two points as 
        ' the answers don't make sense

        Dim individualPoint As IGetXy
        Dim tempX As Double, tempY As Double
        sumx = 0
        sumy = 0
        sumXsq = 0
        sumYsq = 0
        sumXY = 0

        num = data.Count
        ' An empty list returns before a and b are written.
        If num = 0 Then
            xAve = 0
            yAve = 0
            Exit Sub
        End If
        For Each individualPoint In data
            tempX = individualPoint.xval
            tempY = individualPoint.yval
            sumx = sumx + tempX
            sumy = sumy + tempY
            sumXsq = sumXsq + tempX * tempX
            sumYsq = sumYsq + tempY * tempY
            sumXY = sumXY + tempX * tempY

        Next
        xAve = sumx / num
        yAve = sumy / num
        ' If every x is the same, the divisor is zero, and Double division gives infinity or NaN
        ' instead of raising an error.
        bSlope = (num * sumXY - sumx * sumy) / (num * sumXsq - sumx * sumx)
        aIntercept = yAve - bSlope * xAve
        ' now return into a and b the regression variables
        a = aIntercept
        b = bSlope


    End Sub


End Class
