' Fits vertical curves (VC) to a chainage/level profile and then refines the intersection-point
' levels by numerical minimisation. setParameters0 loads the profile, setParameters1 and
' setParameters2 supply the fitting and optimisation settings, and all three must precede
' createLabels. createLabels builds the IP chainages, levels and lengths with clsCreateVC, keeps a
' copy, hands them to clsOptimiseVC and minimises its getError over the levels. formatLabels then
' returns the initial IP arrays and setUpValues the optimised ones, all 1-based.
Imports System.Windows.Forms
Public Class clsFormatter
    ''' <summary>
    ''' Profile chainages and levels copied 1-based from setParameters0; index 0 is unused.
    ''' </summary>
    Private chain() As Double
    Private level() As Double
    Private initialvc As clsCreateVC
    Private vcstuff As clsOptimiseVC
   
    'variables for currents in vertical curvature optimisation
    Private IPChain() As Double
    Private IPLevels() As Double
    Private IPLength() As Double

    ''' <summary>
    ''' Copies of the IP arrays as clsCreateVC produced them, before optimisation, returned by
    ''' formatLabels.
    ''' </summary>
    Private InitipChain() As Double
    Private InitipLevels() As Double
    Private InitipLength() As Double
    Private maxCut As Double
    Private maxFill As Double
    Private Priority As Integer
    Private minVCLen As Double
    Private smoothLen As Double

    Private kSag As Double
    Private kCrest As Double
    Private minLength As Double
    Private maxLength As Double
    Private debugSet As Boolean
    Private ErrorChange As Double
    Private maxIter As Integer
    Private IterAtions As Integer

    ''' <summary>
    ''' x holds the IP levels being optimised; x1 and x2 are trial points of the line search.
    ''' </summary>
    Private x(), x1(), x2(), r() As Double

    Private Const VCTOL As Double = 0.0013526   'allowed interval around V.C.points before layer calcs considered

    ''' <summary>
    ''' Returns at once unless v1 and v2 equal the two fixed values tested.
    ''' </summary>
    Public Sub createLabels(ByRef v1 As Integer, ByRef v2 As Integer)
        If v1 = 46387295 And v2 = 56473920 Then
        Else
            Exit Sub
        End If

        ' Order matters: profile and parameters must be loaded before createVC fills the IP
        ' arrays.
        initialvc.loadData(chain, level)
        initialvc.setParameters(maxCut, maxFill, Priority, minVCLen, smoothLen)
        initialvc.createVC(IPChain, IPLevels, IPLength)
        Dim i As Integer
        ReDim InitipChain(UBound(IPChain))
        ReDim InitipLevels(UBound(IPChain))
        ReDim InitipLength(UBound(IPChain))
        ' Element 0 is allocated but never copied, matching the 1-based arrays used throughout.
        For i = 1 To UBound(IPChain)
            InitipChain(i) = IPChain(i)
            InitipLevels(i) = IPLevels(i)
            InitipLength(i) = IPLength(i)
        Next i
        vcstuff = New clsOptimiseVC
        vcstuff.setUpVC(IPChain, IPLevels)
        vcstuff.VCParameters(kSag, kCrest, minLength, maxLength)
        vcstuff.passInNSData(chain, level)
        ReDim x(UBound(IPLevels))
        For i = 1 To UBound(IPLevels)
            x(i) = IPLevels(i)
        Next i

        ReDim x1(UBound(x))
        ReDim x2(UBound(x))
        fletcherForVC()
        ' The optimiser's result is read back into the IP arrays, which setUpValues then returns.
        vcstuff.returnOptimum(IPChain, IPLevels, IPLength)
    End Sub
    ''' <summary>
    ''' Minimises the optimiser's error over x with a quasi-Newton method: v approximates the
    ''' inverse Hessian, each pass searches along -v·g, and v is refreshed with the
    ''' Davidon-Fletcher-Powell update. It stops when the iteration count passes maxIter or the
    ''' line-search step falls below ErrorChange.
    ''' </summary>
    Private Sub fletcherForVC()
        Dim n As Integer
        n = UBound(x)
        Dim c() As Double, d() As Double, skick As Double, Fx As Double, Fx1 As Double, Fx2 As Double, Lambda As Double, temp As Double, i As Integer, j As Integer, DFLambda As Double
        Dim g() As Double, v(,) As Double, Beta As Double, Alpha As Double, DT() As Double, DG() As Double, VDG() As Double, VttDG As Double
        Dim Repeater As Integer

        ReDim c(n)
        ReDim d(n)
        ReDim g(n)
        ReDim DT(n)
        ReDim DG(n)
        ReDim VDG(n)
        ReDim v(n, n)

        Fx = error_Renamed(x)
L0:
        'do an estimate of the derivatives
        For i = 1 To n
            ' The forward-difference step scales with the value, so a level of 100 gives 0.0001;
            ' near zero a fixed 0.000001 avoids a zero step and a division by zero.
            skick = 0.000001 * x(i)
            If System.Math.Abs(x(i)) < 0.000000000001 Then skick = 0.000001
            temp = x(i)
            x(i) = x(i) + skick

            g(i) = (error_Renamed(x) - Fx) / skick
            x(i) = temp
        Next
        'get the initial inverse matrix for the Hessian
        Repeater = 0
        ' Starting from the identity makes the first direction plain steepest descent; reaching
        ' here also zeroes Repeater.
        For i = 1 To n
            For j = 1 To n
                v(i, j) = 0
            Next j
            v(i, i) = 1
        Next i

L5:
        ' IterAtions is only zeroed in the constructor, so the maxIter limit counts across calls
        ' on one instance.
        IterAtions = IterAtions + 1

        If IterAtions > maxIter Then Exit Sub
        For i = 1 To n
            'get the vector of search directions
            d(i) = 0
            For j = 1 To n
                d(i) = d(i) - v(i, j) * g(j)
            Next j
        Next i
        Lambda = 1
        'line search part of strategy
L1:
        For i = 1 To n
            x1(i) = x(i) + Lambda * d(i)
        Next i

        Fx1 = error_Renamed(x1)
        If Fx1 < Fx Then GoTo L2
        ' Halves the step until it lowers the error: 1, 0.5, 0.25 and so on.
        Lambda = 0.5 * Lambda
        If Lambda < ErrorChange Then Exit Sub
        GoTo L1
L2:
        DFLambda = Lambda
L3:
        ' Doubles past the first improvement while the error keeps falling, so the minimum lies
        ' between 0 and DFLambda, with Lambda the best point tried.
        DFLambda = 2 * DFLambda
        For i = 1 To n
            x2(i) = x(i) + DFLambda * d(i)
        Next i
        Fx2 = error_Renamed(x2)
        If Fx2 > Fx1 Then GoTo L4
        Lambda = DFLambda

        Fx1 = Fx2
        GoTo L3

L4:
        'minimise quadratic curve fitted throught the three points defining the interval of interest
        temp = (Lambda * Lambda - DFLambda * DFLambda) * Fx + DFLambda * DFLambda * Fx1 - Lambda * Lambda * Fx2
        ' Vertex of the parabola through (0, Fx), (Lambda, Fx1) and (DFLambda, Fx2), giving the
        ' step multiplier temp.
        temp = 0.5 * (temp) / ((Lambda - DFLambda) * Fx + DFLambda * Fx1 - Lambda * Fx2)
        'adjust the heights:
        For i = 1 To n
            DT(i) = temp * d(i)
            x(i) = x(i) + DT(i)
        Next i

        Fx = error_Renamed(x)

        If Fx < Fx1 Then
            'do nothing
        Else
            ' If the fitted step is no better, moves on to the best tested point, so the total
            ' step becomes Lambda·d.
            For i = 1 To n
                x(i) = x(i) + (Lambda - temp) * d(i)
                DT(i) = Lambda * d(i)
            Next i
            Fx = error_Renamed(x)
        End If

        Repeater = Repeater + 1
        ' Every fifth update recomputes the gradient and resets v to the identity.
        If Repeater = 5 Then GoTo L0
        'calc the derivatives
        For i = 1 To n
            skick = 0.000001 * x(i)
            If System.Math.Abs(x(i)) < 0.000000000001 Then skick = 0.000001
            temp = x(i)
            x(i) = x(i) + skick

            ' d is reused to hold the new gradient, since the search direction is rebuilt at L5.
            d(i) = (error_Renamed(x) - Fx) / skick
            x(i) = temp
        Next
        'get the difference between the derivatives
        For i = 1 To n
            DG(i) = d(i) - g(i)
            g(i) = d(i)
        Next i

        'calculate v(n).y(n) (= temp)
        temp = 0
        For i = 1 To n
            temp = temp + DG(i) * DT(i)
        Next i

        'get the matrix multiplication
        For i = 1 To n
            VDG(i) = 0
            For j = 1 To n
                VDG(i) = VDG(i) + v(i, j) * DG(j)
            Next j
        Next i
        'calculate  yT(n).V(n).y(n) (=Beta)

        Beta = 0
        For i = 1 To n
            For j = 1 To n
                Beta = Beta + v(i, j) * DG(i) * DG(j)
            Next j
        Next i

        For i = 1 To n
            For j = 1 To n
                ' DFP update: adds DT·DTᵀ/(DG·DT) and subtracts (v·DG)(v·DG)ᵀ/(DGᵀ·v·DG).
                v(i, j) = v(i, j) + DT(i) * DT(j) / temp - VDG(i) * VDG(j) / Beta
            Next

        Next i

        GoTo L5


    End Sub
    Private Function error_Renamed(ByRef x() As Double) As Double
        error_Renamed = vcstuff.getError(x)
    End Function
    Private Sub Class_Initialize_Renamed()
        ' Size-0 arrays let UBound work before setParameters0 is called.
        ReDim chain(0)
        ReDim level(0)

        initialvc = New clsCreateVC
        Me.debugSet = False
        Me.IterAtions = 0
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub setParameters0(ByRef v1() As Double, ByRef v2() As Double)
        'utility initiated
        ReDim chain(UBound(v1))
        ReDim level(UBound(v1))
        Dim i As Integer
        For i = 1 To UBound(v1)
            chain(i) = v1(i)
            level(i) = v2(i)
        Next i
    End Sub
    Public Sub setParameters1(ByRef v1 As Double, ByRef v2 As Double, ByRef v3 As Integer, ByRef v4 As Double, ByRef v5 As Double)
        'initial VC parameters - must be set before createLabels is called
        maxCut = v1
        maxFill = v2
        Priority = v3
        minVCLen = v4
        smoothLen = v5
    End Sub
    Public Sub setParameters2(ByRef v1 As Double, ByRef v2 As Double, ByRef v3 As Double, ByRef v4 As Double, ByRef v5 As Double, ByRef v6 As Integer)
        'VC optimisation parameters
        kSag = v1
        kCrest = v2
        minLength = v3
        maxLength = v4
        ErrorChange = v5
        maxIter = v6
    End Sub
    Public Sub formatLabels(ByRef v1() As Double, ByRef v2() As Double, ByRef v3() As Double)
        'Return the initial data - instantiated at the start of the VC algorithm
        ReDim v1(UBound(InitipChain))
        ReDim v2(UBound(InitipChain))
        ReDim v3(UBound(InitipChain))
        Dim i As Integer
        For i = 1 To UBound(InitipChain)
            v1(i) = InitipChain(i)
            v2(i) = InitipLevels(i)
            v3(i) = InitipLength(i)
        Next i
    End Sub
    Public Sub setUpValues(ByRef v1() As Double, ByRef v2() As Double, ByRef v3() As Double)
        ReDim v1(UBound(IPChain))
        ReDim v2(UBound(IPChain))
        ReDim v3(UBound(IPChain))
        Dim i As Integer
        For i = 1 To UBound(InitipChain)
            v1(i) = IPChain(i)
            v2(i) = IPLevels(i)
            v3(i) = IPLength(i)
        Next i
    End Sub
End Class
