' Holds a constant-depth item stored in a record with fields 0 to 29: depths, slopes, option
' flags, a GOTO label and up to eight short legs. breakString fills the fields, packing legs with
' a non-zero width into shortLegs from index 1. makeARDString writes them back in the same field
' order, padding unused leg slots, and printIt lists the main values and the legs. The constructor
' sizes shortLegs as an empty list so the writers work before any parse.
Option Compare Text
Public Class clsComplexBatterConstantDepth
    Public txtStartDepth As Double
    Public txtEndDepth As Double
    Public txtSlope As Double
    Public txtDepth As Double
    Public chkAddShort As String
    Public optNextCheck As ComplexBatContinueEnum
    Public signConvention As Integer
    Public txtGOTOLabel As String
    Public txtFinalSlope As Double
    Public chkUsePreviousSlope As String
    Public chkDeleteLegs As String
    Public chkIgnoreSlope As String
    Public txtDMinSlopePercen As Double
    Public shortLegs() As modStructFromRoads.legDefinitionTYPE
    Public Sub breakString(ByRef param As String)
        Dim s() As String
        s = Split(param, zdat.cSep)
        txtStartDepth = Val(s(1))
        txtEndDepth = Val(s(2))
        txtSlope = Val(s(3))
        txtDepth = Val(s(4))
        chkAddShort = Trim(s(5))
        signConvention = Val(s(6))
        optNextCheck = Val(s(7))
        txtGOTOLabel = Trim(s(8))
        Dim ii As Integer
        Dim j As Integer
        j = 0
        ' Room for ten legs, though at most eight are read. Index 0 stays unused, and j counts the
        ' legs kept.
        ReDim shortLegs(10)
        ' From here a missing or bad field skips only its own statement, so a short record leaves
        ' the trailing fields at their previous values instead of stopping the parse.
        On Error Resume Next
        ' ii runs 9, 11, ..., 23, giving eight width/height pairs in fields 9 to 24, and a pair is
        ' kept only if its width is above zero. For example, widths 2.5, 0 and 1.2 keep two legs,
        ' at indices 1 and 2.
        For ii = 9 To 24 Step 2
            If ii <= UBound(s) AndAlso Val(s(ii)) > 0 Then
                j = j + 1
                shortLegs(j).width = Val(s(ii))
                shortLegs(j).height = Val(s(ii + 1))
            End If
        Next ii
        ' Trims the array so that UBound(shortLegs) equals the leg count, which makeARDString and
        ' printIt rely on.
        ReDim Preserve shortLegs(j)
        chkDeleteLegs = Trim(s(25))
        chkUsePreviousSlope = Trim(s(26))
        txtFinalSlope = Val(s(27))
        chkIgnoreSlope = Trim(s(28))
        txtDMinSlopePercen = Val(s(29))
    End Sub
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        If useNumber = True Then
            makeARDString = ts(10).a & zdat.cSep
        Else
            makeARDString = ts(10).t & zdat.cSep
        End If
        makeARDString = makeARDString & Trim$(myUtility.fPbFormat(txtStartDepth, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim$(myUtility.fPbFormat(txtEndDepth, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim$(myUtility.fPbFormat(txtSlope, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim$(myUtility.fPbFormat(txtDepth, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & chkAddShort & zdat.cSep
        makeARDString = makeARDString & Trim$(Str(signConvention)) & zdat.cSep
        makeARDString = makeARDString & Trim$(Str(optNextCheck)) & zdat.cSep
        makeARDString = makeARDString & txtGOTOLabel & zdat.cSep
        ' Always writes eight leg slots in order; slots above UBound(shortLegs) get the literal
        ' text -1,-1 in place of a width and height.
        For ii = 1 To 8
            If ii <= UBound(shortLegs) Then
                makeARDString = makeARDString & Trim$(myUtility.fPbFormat(shortLegs(ii).width, 10, 3)) & zdat.cSep
                makeARDString = makeARDString & Trim$(myUtility.fPbFormat(shortLegs(ii).height, 10, 3)) & zdat.cSep
            Else
                makeARDString = makeARDString & "-1,-1" & zdat.cSep
            End If
        Next ii
        makeARDString = makeARDString & chkDeleteLegs & zdat.cSep
        makeARDString = makeARDString & chkUsePreviousSlope & zdat.cSep
        makeARDString = makeARDString & Trim$(myUtility.fPbFormat(txtFinalSlope, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & chkIgnoreSlope & zdat.cSep
        ' The last field carries no trailing separator.
        makeARDString = makeARDString & Trim$(myUtility.fPbFormat(txtDMinSlopePercen, 10, 3))

    End Function

    Private Sub Class_Initialize_Renamed()
        ' A UBound of 0 means no legs, so the leg loops in makeARDString and printIt do nothing
        ' until breakString runs.
        ReDim shortLegs(0)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub printIt(ByRef fnum As List(Of String))
        Dim aString As String
        printLine1(fnum, Space(1))
        aString = GETTEXT(6844, "ITEM Constant Depth")
        printLine1(fnum, aString)
        aString = GETTEXT(6845, "Start Depth    ")
        printLine1(fnum, aString & myUtility.fPbFormat(txtStartDepth, 10, 3))
        aString = GETTEXT(6846, "End   Depth    ")
        printLine1(fnum, aString & myUtility.fPbFormat(txtEndDepth, 10, 3))
        aString = GETTEXT(6847, "Leg Slope      ")
        printLine1(fnum, aString & myUtility.fPbFormat(txtSlope, 10, 3))
        aString = GETTEXT(6848, "Leg Height     ")
        printLine1(fnum, aString & myUtility.fPbFormat(txtDepth, 10, 3))
        aString = GETTEXT(6849, "Add short legs ")
        printLine1(fnum, aString & chkAddShort)
        aString = GETTEXT(6850, "Continuation Option ")
        print1(fnum, aString)
        printComplexBatContinueEnum(optNextCheck, fnum)
        aString = GETTEXT(6851, "GOTO Label     ")
        printLine1(fnum, aString & txtGOTOLabel & "")
        aString = GETTEXT(6852, "    Width     Height")
        printLine1(fnum, aString)
        For ii = 1 To UBound(shortLegs)
            printLine1(fnum, myUtility.fPbFormat(shortLegs(ii).width, 10, 3) + myUtility.fPbFormat(shortLegs(ii).height, 10, 3))
        Next ii
    End Sub
End Class
