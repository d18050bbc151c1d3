' Holds the settings of one standard-leg complex batter item: depth range, leg type, batter width,
' height and slope, an optional bench, exit and goto labels, surface checks, and subgrade and
' radius values. makeARDString writes them as one comma-separated line after an item token, and
' breakString reads the same positions back, so the field order must stay in step between the two.
' setCheck and readCheck move the integer flags to and from checkboxes. printIt writes a labelled
' report of most fields to a string list.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Public Class clsComplexBattersStandardLeg
    Public startDepth As Double
    Public toDepth As Double
    Public legType As modEnums.ComplexBatWHSEnum
    Public batWidth As Double
    Public batHeight As Double
    Public batSlope As Double
    Public continuation As modEnums.ComplexBatContinueEnum
    Public addBench As Integer
    Public benchHeight As Double
    Public benchWidth As Double
    Public benchEnd As modEnums.ComplexBatBenchENDEnum
    Public benchEndCheck As Integer
    Public benchEndDepth As Double
    Public gotoLabel As String
    Public surfaceInter As Integer
    Public surfaceEndDepthFlag As Integer
    Public surfaceEndDepth As Double
    Public signConvention As Integer
    Public mainLegSubgrade As String
    Public mainLegRadius As Double
    Public benchingSubgrade As String
    Public benchingRadius As Double
    Public txtBenchExitLabel As String
    Public txtExitLabelMain As String
    Public txtSBenchCode As String
    Public txtSStandardCode As String
    Public txtddepthadjustment As Double
    ''' <summary>
    ''' Keeps the last raw line given to breakString, unchanged.
    ''' </summary>
    Public paramList As String
    ''' <summary>
    ''' Writes the token (ts(1).a when useNumbers is set, else ts(1).t) and 27 values, each followed
    ''' by a comma, so the line always ends in a comma. The result is returned through the function
    ''' name, since no Return statement is used.
    ''' </summary>
    Function makeARDString(Optional ByRef useNumbers As Boolean = False) As String
        If useNumbers = True Then
            makeARDString = ts(1).a & ","
        Else
            makeARDString = ts(1).t & ","
        End If

        ' A reversed range is handed to myUtility.Swap before writing; because the fields
        ' themselves are passed, whatever Swap does to them persists on this object and not only
        ' in the text.
        If startDepth > toDepth Then myUtility.Swap(startDepth, toDepth)
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(startDepth, 10, 3)) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(toDepth, 10, 3)) & ","
        makeARDString = makeARDString & Trim(Str(legType)) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(batWidth, 10, 3)) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(batHeight, 10, 3)) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(batSlope, 10, 3)) & ","
        makeARDString = makeARDString & Trim(Str(continuation)) & ","
        makeARDString = makeARDString & Trim(Str(addBench)) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(benchHeight, 10, 3)) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(benchWidth, 10, 3)) & ","
        makeARDString = makeARDString & Trim(Str(benchEnd)) & ","
        makeARDString = makeARDString & Trim(Str(benchEndCheck)) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(benchEndDepth, 10, 3)) & ","
        makeARDString = makeARDString & gotoLabel & ","
        ' Unlike the other depths, surfaceEndDepth goes out through CStr rather than fPbFormat.
        makeARDString = makeARDString & CStr(surfaceInter) & ","
        makeARDString = makeARDString & CStr(surfaceEndDepthFlag) & ","
        makeARDString = makeARDString & CStr(surfaceEndDepth) & ","
        makeARDString = makeARDString & CStr(signConvention) & ","
        makeARDString = makeARDString & Me.mainLegSubgrade & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(mainLegRadius, 10, 3)) & ","
        makeARDString = makeARDString & Me.benchingSubgrade & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(benchingRadius, 10, 3)) & ","
        makeARDString = makeARDString & Me.txtBenchExitLabel & ","
        makeARDString = makeARDString & Me.txtExitLabelMain & ","
        ' The standard code is written before the bench code, and breakString reads them back at
        ' positions 25 and 26 in that same order.
        makeARDString = makeARDString & Me.txtSStandardCode & ","
        makeARDString = makeARDString & Me.txtSBenchCode & ","
        makeARDString = makeARDString & CStr(Me.txtddepthadjustment) & ","
    End Function
    ''' <summary>
    ''' Reads fields 1 to 27 by position and skips field 0, the token. Under On Error Resume Next a
    ''' missing field skips its own assignment and keeps the earlier value, so a short line updates
    ''' only the leading members.
    ''' </summary>
    Sub breakString(ByRef param As String)
        paramList = param
        On Error Resume Next
        Dim tempParam() As String = Split(param, ",")
        startDepth = Val(tempParam(1))
        toDepth = Val(tempParam(2))
        legType = Val(tempParam(3))
        batWidth = Val(tempParam(4))
        batHeight = Val(tempParam(5))
        batSlope = Val(tempParam(6))
        continuation = Val(tempParam(7))
        addBench = Val(tempParam(8))
        benchHeight = Val(tempParam(9))
        benchWidth = Val(tempParam(10))
        benchEnd = Val(tempParam(11))
        benchEndCheck = Val(tempParam(12))
        benchEndDepth = Val(tempParam(13))
        gotoLabel = tempParam(14)
        surfaceInter = Val(tempParam(15))
        surfaceEndDepthFlag = Val(tempParam(16))
        surfaceEndDepth = Val(tempParam(17))
        ' Unlike the Val reads, CShort raises on non-numeric text, so a bad field here leaves
        ' signConvention unchanged, whereas Val would have turned "x" into 0.
        signConvention = CShort(Trim(tempParam(18)))
        mainLegSubgrade = Trim(tempParam(19))
        mainLegRadius = Val(tempParam(20))
        benchingSubgrade = Trim(tempParam(21))
        benchingRadius = Val(tempParam(22))
        txtBenchExitLabel = Trim(tempParam(23))
        txtExitLabelMain = Trim(tempParam(24))
        txtSStandardCode = Trim(tempParam(25))
        txtSBenchCode = Trim(tempParam(26))
        txtddepthadjustment = Val(tempParam(27))
    End Sub
    ''' <summary>
    ''' Any nonzero flag checks the box.
    ''' </summary>
    Sub setCheck(ByRef chk As CheckBox, ByRef value As Integer)
        If value = 0 Then chk.Checked = False Else chk.Checked = True
    End Sub
    ''' <summary>
    ''' Writes back only 0 or 1, so a stored flag of 2 shown through setCheck comes back as 1.
    ''' </summary>
    Sub readCheck(ByRef chk As CheckBox, ByRef value As Integer)
        If chk.Checked = False Then
            value = 0
        Else
            value = 1
        End If
    End Sub
    ''' <summary>
    ''' Writes a heading and labelled values for the depths, batter and bench settings, labels and
    ''' surface checks. The sign convention, subgrade, radius, code and depth-adjustment fields are
    ''' not printed. Yes/no flags go out as a label through print1, then printYesNo.
    ''' </summary>
    Sub printIt(ByRef fnum As List(Of String))
        printLine1(fnum, " ")
        printLine1(fnum, "ITEM " & ts(1).t)
        printLine1(fnum, " ")
        Dim tempStr1 As String = GETTEXT(6867, "Start Depth ")
        Dim tempStr2 As String = "     "
        printLine1(fnum, tempStr1, tempStr2, myUtility.fPbFormat(startDepth, 10, 3))

        Dim tempStr3 As String = GETTEXT(6868, "To Depth    ")
        Dim tempStr4 As String = "     "
        printLine1(fnum, tempStr3, tempStr4, myUtility.fPbFormat(toDepth, 10, 3))
        printComplexBatWHSEnum(legType, fnum)
        Dim tempStr5 As String = GETTEXT(6869, "Batter Width ")
        Dim tempStr6 As String = "     "
        printLine1(fnum, tempStr5, tempStr6, myUtility.fPbFormat(batWidth, 10, 3))
        Dim tempStr7 As String = GETTEXT(6870, "Batter Height ")
        Dim tempStr8 As String = "     "
        printLine1(fnum, tempStr7, tempStr8, myUtility.fPbFormat(batHeight, 10, 3))
        Dim tempStr9 As String = GETTEXT(6871, "Batter Slope ")
        Dim tempStr10 As String = "     "
        printLine1(fnum, tempStr9, tempStr10, myUtility.fPbFormat(batSlope, 10, 3))
        printComplexBatContinueEnum(continuation, fnum)
        Dim tempStr11 As String = GETTEXT(6872, "Add Bench      ")
        print1(fnum, tempStr11)
        printYesNo(addBench, fnum)
        Dim tempStr12 As String = GETTEXT(6873, "Bench Height ")
        Dim tempStr13 As String = "     "
        printLine1(fnum, tempStr12, tempStr13, myUtility.fPbFormat(benchHeight, 10, 3))
        Dim tempStr14 As String = GETTEXT(6874, "Bench Width ")
        Dim tempStr15 As String = "     "
        printLine1(fnum, tempStr14, tempStr15, myUtility.fPbFormat(benchWidth, 10, 3))
        printComplexBatBenchENDEnum(benchEnd, fnum)
        Dim tempStr16 As String = GETTEXT(6875, "Check end depth Bench  ")
        print1(fnum, tempStr16)
        printYesNo(benchEndCheck, fnum)
        Dim tempStr18 As String = GETTEXT(6876, "Bench End Depth ")
        Dim tempStr19 As String = "     "
        printLine1(fnum, tempStr18, tempStr19, myUtility.fPbFormat(benchEndDepth, 10, 3))
        Dim tempStr20 As String = GETTEXT(6877, "Goto Label ")
        Dim tempStr21 As String = "     "
        printLine1(fnum, tempStr20, tempStr21, gotoLabel)
        Dim tempStr22 As String = GETTEXT(6878, "Surface Intercept check ")
        print1(fnum, tempStr22)
        printYesNo(surfaceInter, fnum)
        Dim tempStr23 As String = GETTEXT(6879, "Check leg end depth ")
        print1(fnum, tempStr23)
        printYesNo(surfaceEndDepthFlag, fnum)
        Dim tempStr24 As String = GETTEXT(6880, "End Depth Check ")
        Dim tempStr25 As String = "     "
        printLine1(fnum, tempStr24, tempStr25, myUtility.fPbFormat(surfaceEndDepth, 10, 3))
        Dim tempStr26 As String = GETTEXT(6881, "Bench Exit ")
        Dim tempStr27 As String = "     "
        printLine1(fnum, tempStr26, tempStr27, txtBenchExitLabel)
        Dim tempStr28 As String = GETTEXT(6882, "Main Exit ")
        Dim tempStr29 As String = "     "
        printLine1(fnum, tempStr28, tempStr29, txtExitLabelMain)
    End Sub
End Class
