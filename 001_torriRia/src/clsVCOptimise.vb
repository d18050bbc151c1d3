''' <summary>
''' All work runs in the constructor. It fills indexes 1 to 80 with a sine-shaped profile (chain
''' steps of 5, level 120 plus or minus 30, period 20) and fits it with clsCreateVC using cut and
''' fill limits of 3. It then loads the fitted points into clsVCAnneal1 and scores them against the
''' test data.
''' </summary>
Public Class clsVCOptimise
    Public maxcut As Double = 3
    Public maxfill As Double = 3
    Dim startVC As clsCreateVC
    Public anneal As clsVCAnneal1
    Dim x() As Double, y() As Double
    Public Sub New()
        computeTestData()
        startVC = New clsCreateVC
        startVC.setParameters(maxcut, maxfill, 0, 0.0, 0.0)
        startVC.loadData(x, y)
        Dim xout(), yout(), lout(), objVal As Double
        startVC.createVC(xout, yout, lout)
        anneal = New clsVCAnneal1
        anneal.passInXY(xout, yout)
        objVal = anneal.objective(x, y)


    End Sub
    Public Sub computeTestData()
        Dim n As Integer, st As Double
        ReDim x(81)
        ReDim y(81)
        For n = 1 To 80
            st = (n - 1) * 5
            x(n) = st
            y(n) = 120 + 30 * Math.Sin(st / 20 * 2 * Math.PI)

        Next n

    End Sub
End Class
