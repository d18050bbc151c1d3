' Fits a vertical profile to surveyed chainage and level data by letting a caller vary IP heights
' and scoring each trial as a sum of squared level differences. setUpVC loads the starting IPs
' into vc and records a length limit for each interior IP. passInNSData loads the data to match,
' and VCParameters sets the K values and length bounds; all three must run before getError. Each
' getError call pushes new heights into vc, reads the IPs back into tempVC, sizes every interior
' curve from its grade change and pushes those lengths back before scoring. Arrays are used from
' index 1, and index 0 is left empty.
Imports System

Public Class clsOptimiseVC

    Const VCTOL As Double = 0.0013526

    Private vc As clsNewVertical

    Private data() As vcData
    Private startvc() As vcData
    Private tempVC() As vcData

    ''' <summary>
    ''' One IP of the profile. Protect and the two grades come only from values read back from vc,
    ''' and maxLength is set only on interior IPs, by setUpVC.
    ''' </summary>
    Private Structure vcData
        Dim chainage As Double      'chainage
        Dim level As Double         'level
        Dim maxLength As Double     'Maximum length on this IP
        Dim gradeIn As Double       'grade in
        Dim gradeOut As Double      'grade out
        Dim length As Double        'vc length
        Dim protect As Integer
    End Structure

    Private ErrorCounter As Integer
    Private kSag, kCrest, minLength, maxLength As Double
    ''' <summary>
    ''' v1 holds chainages and v2 levels, both from index 1. Each IP is added to vc with zero for
    ''' its third and fourth arguments and VCTOL as the tolerance.
    ''' </summary>
    Public Sub setUpVC(ByRef v1() As Double, ByRef v2() As Double)
        ReDim startvc(UBound(v1))
        ReDim tempVC(UBound(v1))
        For i As Integer = 1 To UBound(v1)
            Dim a As Double
            Dim lowPoint As Boolean
            startvc(i).chainage = v1(i)
            startvc(i).level = v2(i)
            vc.AddIP(v1(i), v2(i), 0, 0, a, VCTOL, lowPoint)
        Next

        Dim a1, a2 As Double
        ' maxLength for an interior IP is the shorter gap to its neighbours: with IPs at 0, 120
        ' and 200, the middle one gets min(120, 80) = 80. The first and last IPs get no limit and
        ' are not copied into tempVC here.
        For i As Integer = 2 To UBound(v1) - 1
            a1 = startvc(i).chainage - startvc(i - 1).chainage
            a2 = startvc(i + 1).chainage - startvc(i).chainage
            Dim l As Double = min(a1, a2)
            startvc(i).maxLength = l
            tempVC(i) = startvc(i)
        Next

    End Sub
    Public Sub passInNSData(ByRef v1() As Double, ByRef v2() As Double)
        ReDim data(UBound(v1))
        For i As Integer = 1 To UBound(v1)
            data(i).chainage = v1(i)
            data(i).level = v2(i)
        Next

    End Sub
    Private Sub Class_Initialize_Renamed()
        vc = New clsNewVertical
        ReDim data(0)
        ErrorCounter = 0

        ReDim startvc(0)
        ReDim tempVC(0)

        displayInitialVC()

    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub VCParameters(ByRef Par1 As Double, ByRef Par2 As Double, ByRef Par3 As Double, ByRef Par4 As Double)
        kSag = Par1
        kCrest = Par2
        minLength = Par3
        maxLength = Par4
    End Sub
    
    Private Sub displayInitialVC()
        For i As Integer = 1 To UBound(data)
        Next
    End Sub
    Private Sub returnIPs(ByRef startvc() As vcData)
        Dim n As Integer = vc.GetNumIps
        For i As Integer = 1 To n
            vc.GetIP(i, startvc(i).chainage, startvc(i).level, startvc(i).length, startvc(i).protect, startvc(i).gradeIn, startvc(i).gradeOut)
        Next
    End Sub
    ''' <summary>
    ''' Reads the chainage, level and length of every IP into v1, v2 and v3, then shifts each level
    ''' by a uniform random amount in [-Par5/2, Par5/2). With Par5 = 0.2 and Rnd() returning 0.9,
    ''' the level rises by 0.08. Randomize reseeds from the system timer on every call.
    ''' </summary>
    Public Sub returnRandomIPs(ByRef v1() As Double, ByRef v2() As Double, ByRef v3() As Double, ByRef Par5 As Double)

        Dim numip As Integer = vc.GetNumIps

        ReDim v1(numip)
        ReDim v2(numip)
        ReDim v3(numip)
        Dim protect As Integer
        Dim level As Double, amount As Double
        Randomize()
        For i As Integer = 1 To numip
            vc.GetIP(i, v1(i), v2(i), v3(i), protect, level, amount)
            v2(i) = Par5 * (Rnd() - 0.5) + v2(i)
        Next
    End Sub
    ''' <summary>
    ''' Sums, over every data point, the square of the data level minus the level returned by
    ''' vc.Getlevel at that chainage. It returns 0 when no data was passed in.
    ''' </summary>
    Private Function computeDifferences() As Double
        computeDifferences = 0
        Dim level, grade, difference As Double
        Dim inputpoint, lowpoint As Integer
        Dim lowPointLevel As Boolean
        For i As Integer = 1 To UBound(data)
            vc.Getlevel(data(i).chainage, level, grade, inputpoint, lowpoint, lowPointLevel)
            difference = data(i).level - level
            computeDifferences = computeDifferences + difference * difference
        Next

    End Function
    ''' <summary>
    ''' x(i) is the trial height for IP i, from index 1. The order matters: heights go in first so
    ''' that the grades read back by returnIPs reflect them, lengths are then derived from those
    ''' grades, and the fit is measured only after the lengths are applied.
    ''' </summary>
    Public Function getError(ByRef x() As Double) As Double

        Dim bSetNow As Boolean
        For i As Integer = 1 To UBound(x)
            vc.ChangeHeight(i, x(i), bSetNow)
        Next
        returnIPs(tempVC)
        computeNewLengths(tempVC)

        Dim tolerance As Double
        ' The end IPs are skipped because computeNewLengths sizes only interior curves.
        For i As Integer = 2 To UBound(x) - 1
            vc.ChangeLength(i, tempVC(i).length, tolerance, bSetNow)
        Next

        getError = computeDifferences()


        ' Counts every evaluation, and returnErrorCounter reports the total since construction.
        ErrorCounter = ErrorCounter + 1
    End Function
    Public Function returnErrorCounter() As Integer
        returnErrorCounter = ErrorCounter
    End Function
    Private Function min(ByRef t1 As Double, ByRef t2 As Double) As Double
        If t1 < t2 Then
            Return t1
        Else
            Return t2
        End If
    End Function
    ''' <summary>
    ''' The parameter named vc shadows the field, so this works only on the array passed in. a is
    ''' the grade change in percent: gradeIn -0.02 and gradeOut 0.01 give a = 3, which is taken as a
    ''' sag, so with kSag = 10 the length is 30 before clamping. A zero or negative a uses kCrest.
    ''' </summary>
    Private Sub computeNewLengths(ByRef vc() As vcData)
        For i As Integer = 2 To UBound(vc) - 1
            Dim a As Double
            Dim length As Double
            a = 100 * (vc(i).gradeOut - vc(i).gradeIn)
            If a > 0 Then
                length = kSag * Math.Abs(a)
            Else
                length = kCrest * Math.Abs(a)
            End If
            ' The clamps run in this order, so an IP's own maxLength wins over minLength when the
            ' gaps to its neighbours are short.
            If length < minLength Then length = minLength
            If length > maxLength Then length = maxLength
            If length > vc(i).maxLength Then length = vc(i).maxLength
            vc(i).length = length
        Next
    End Sub
    ''' <summary>
    ''' Returns the chainage, level and curve length of each IP in tempVC as they stood after the
    ''' latest getError, or after setUpVC if getError has not run.
    ''' </summary>
    Public Sub returnOptimum(ByRef v1() As Double, ByRef v2() As Double, ByRef v3() As Double)
        ReDim v1(UBound(tempVC))
        ReDim v2(UBound(tempVC))
        ReDim v3(UBound(tempVC))
        For i As Integer = 1 To UBound(tempVC)
            v1(i) = tempVC(i).chainage
            v2(i) = tempVC(i).level
            v3(i) = tempVC(i).length
        Next
    End Sub

End Class
