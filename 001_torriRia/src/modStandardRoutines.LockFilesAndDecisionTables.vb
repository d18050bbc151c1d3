' Maps project data file names to lock file paths kept in a Multi_Lok subfolder, writes files
' while holding such a lock, builds decision-table calculation objects from a text ID, and adds
' small geometry and string helpers. lookupLockFile picks a branch from the upper-cased name and
' hands folder, name and extension to returnlockfile, which adds the Multi_Lok folder and creates
' it. returnSurfaceLockFile does the same below a DTM folder found or added by checkdtm. Option
' Compare Text makes the string = and Select Case comparisons in this module ignore case.
Option Compare Text

Imports System.IO
Imports System.Xml
Imports System.Text
Imports ardAssemblyOne
Imports csdControls
Imports System.Reflection
Imports TockenSearcherCSD
Imports TockenMorphCSD
Imports netDxf
Imports roadDrainsCommunicator
Imports subEyeShotv6
Imports TermReplacer

Partial Public Module modStandardRoutines


    ''' <summary>
    ''' Almost every branch passes the parts from breakFileName straight to returnlockfile, as the
    ''' Else does. Only the mshASC, SDF and mshBKL branches differ: they use the parent folder with
    ''' the fixed name "model" and the extensions surflok, sdflok or brkflok. For example,
    ''' "C:\JOB\MODEL.SDF" locks on model.sdflok under C:\JOB's Multi_Lok folder. Those three tests
    ''' come after the earlier ones, so a name that also contains ".ARD7" or ".BIN" takes the
    ''' default route.
    ''' </summary>
    Public Function lookupLockFile(filename As String, hint As String) As String
        filename = UCase(filename)
        Dim Result As String
        Dim fpath, fname, fext As String
        breakFileName(filename, fpath, fname, fext)
        If InStr(filename, ".ARD7") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, ".BIN") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, "-OVER.ARD") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("-Range.range")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("-subSLope.txt")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase(".review.txt")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase(".subdepth.txt")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("-subgrMinw.txt")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase(".TemplateByManual")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase(".UnstableListByManual")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("SubGrList-")) > 0 And InStr(filename, UCase("subgrFileSel")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("Speed-")) > 0 And InStr(filename, ".TXT") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("model.mshASC")) > 0 Then
            Dim pth As String = My.Computer.FileSystem.GetParentPath(filename)
            Result = returnlockfile(pth, "model", "surflok")

        ElseIf InStr(filename, ".SDF") > 0 Then
            Dim pth As String = My.Computer.FileSystem.GetParentPath(filename)
            Result = returnlockfile(pth, "model", "sdflok")

        ElseIf InStr(filename, UCase(".mshBKL")) > 0 Then
            Dim pth As String = My.Computer.FileSystem.GetParentPath(filename)
            Result = returnlockfile(pth, "model", "brkflok")

        ElseIf InStr(filename, ".PITS") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, ".PIPES") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, ".NETWORKS") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, ".CATCHMENTS") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, ".SPECIFY") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, ".BYP") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, "AL-") > 0 And InStr(filename, ".XML") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, "ALIGNXML.XML") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, "CULDESACS.SAC") > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("knuckles.nuk")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("kerbReturns.ard")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("Roadlist.txt")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("Grading.Grading")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("Alignment.xml")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        ElseIf InStr(filename, UCase("CurrentName.txt")) > 0 Then
            Result = returnlockfile(fpath, fname, fext)
        Else
            Result = returnlockfile(fpath, fname, fext)
        End If
        If Trim(Result) = "" Then
        End If
        Return Result
    End Function

    ''' <summary>
    ''' "G17" keeps up to 17 significant digits, so the text reads back as the same Double; 0.1
    ''' becomes "0.10000000000000001". The decimal separator comes from the current culture.
    ''' </summary>
    Public Function myf(anumber As Double) As String
        Dim astring As String
        astring = anumber.ToString("G17")
        Return astring

    End Function

    Public Function returnlockfile(filepath As String, name As String, extension As String) As String
        filepath = pbFixed(filepath)
        filepath = Replace(filepath, "/", "\")
        ' path is something like model.ARD7 path like c:\model\
        Dim apath As String()
        ' With a trailing backslash the last split element is empty, so index UBound-1 is the last
        ' folder. For example, "C:\JOB\" splits to "C:", "JOB", "" and gives "JOB".
        apath = Split(filepath, "\")
        Dim ubounder As Integer
        ubounder = UBound(apath) - 1
        Dim lastfolder = apath(ubounder)
        ' A path that is already in Multi_Lok is reused rather than nested again. CreateDirectory
        ' does nothing if the folder exists.
        If lastfolder = "Multi_Lok" Then
            My.Computer.FileSystem.CreateDirectory(filepath)
            Return filepath & name & "." & extension
        Else
            filepath = filepath & "Multi_Lok\"
            My.Computer.FileSystem.CreateDirectory(filepath)
            Return filepath & name & "." & extension
        End If
    End Function
    ''' <summary>
    ''' converts apath\model.DTM to Apath\DTM\
    ''' creating DTM folder in the process if required
    ''' </summary>
    ''' <param name="filepath"></param>
    Public Function checkdtm(filepath As String) As String
        ' InStrRev finds the last "\DTM". If more than four characters follow it, the path goes
        ' below DTM, so DTM\ is added again. For example, "C:\JOB\DTM\" has apos 7 and Len 11; 11
        ' is not less than 11, so it is returned as is. "C:\JOB\DTM\SUB\" becomes
        ' "C:\JOB\DTM\SUB\DTM\".
        Dim apos = InStrRev(UCase(filepath), "\DTM")
        If apos = 0 Then
            Return pbFixed(filepath) & "DTM\"
        Else
            If (apos + 4) < Len(filepath) Then
                Return pbFixed(filepath) & "DTM\"
            Else
                Return pbFixed(filepath)
            End If
        End If

    End Function

    Public Sub writewithlock(output As List(Of String), outputFIleName As String, lockpath As String)
        ' Loops with no limit until the lock is taken. Each failed try disposes its helper before
        ' a new one is made. If the write fails, the exception leaves the loop, and Using still
        ' releases the lock.
        While True
            Using sciLok As New clsLockFileHelper(lockpath)
                If sciLok.LockAcquire(16) Then
                    System.IO.File.WriteAllLines(outputFIleName, output)
                    Exit While
                End If
            End Using
        End While
    End Sub




    ''' <summary>
    ''' Same Multi_Lok logic as returnlockfile, but the base folder first goes through checkdtm.
    ''' CreateDirectory also creates a missing DTM folder, so surface locks live in DTM\Multi_Lok\.
    ''' </summary>
    Public Function returnSurfaceLockFile(filepath As String, name As String, extension As String) As String
        filepath = checkdtm(filepath)
        filepath = Replace(filepath, "/", "\")
        Dim apath As String()
        apath = Split(filepath, "\")
        Dim ubounder = UBound(apath) - 1
        Dim lastfolder = apath(ubounder)
        If lastfolder = "Multi_Lok" Then
            My.Computer.FileSystem.CreateDirectory(filepath)
            Return filepath & name & "." & extension
        Else
            filepath = filepath & "Multi_Lok\"
            My.Computer.FileSystem.CreateDirectory(filepath)
            Return filepath & name & "." & extension
        End If
    End Function

    ''' <summary>
    ''' factory for IdecisionCalcs
    ''' case is important the fids are written as RDWidthSlope etc FIDs drive off the first two characters to specifiy the FID
    ''' so RDWidthSlope is the RD WidthSlope calculation
    ''' 
    ''' </summary>
    ''' <param name="FID"></param>
    ''' <returns></returns>
    Public Function decisionTableClassFactory(FID As String) As IDecisionCalcs

        ' Option Compare Text makes these matches ignore case, so "rdwidthslope" also returns
        ' clsDecTableWidthSlope.
        Select Case FID
            Case "RDWidthSlope"
                Return New clsDecTableWidthSlope

            Case "RDLabel"
                Return New clsDecTableLabel

            Case "RDWidthXFall"
                Return New clsDecTableWidthXFall

            Case "RDSUrfaceWidth"
                Return New clsDecTableSurfaceWidth

            Case "RDProfilewidth"
                Return New clsDecTableProfileWidth
            Case "RDComment"
                Return New clsDecTableComment
            Case "RDFinish"
                Return New clsDecTableFinish
            Case "RDMarker"
                Return New clsDecTablemarker
            Case "RDGoTo"
                Return New clsDecTableGoTo

            Case "RDBench"
                Return New clsDecTablebench

            Case "RDUnDoTo"
                Return New clsDecTableUnDoTo
            Case "RDBatter"
                Return New clsDecTablebatter
            Case "RDCheckSUrface"
                Return New clsDecTablecheckSurface
            Case "RDCheckBatter"
                Return New clsDecTablecheckbatter
            Case "RDDefaults"
                Return New clsDecTableDefaults
            Case Else
                ' An unknown ID shows a message and falls through to Nothing, so callers must
                ' check the result before use.
                MsgBox("Item not found " & FID)
        End Select
        Return Nothing
    End Function

    Public Function computeOffset(mainx As Double, mainy As Double, bearingSQ As Double, x5 As Double, y5 As Double) As Double


        Dim atryX, atryY As Double
        ' sPBBandD makes a trial point from the main point, bearingSQ and 0.1.
        modPublics.myUtility.sPBBandD(mainx, mainy, bearingSQ, 0.1, atryX, atryY)

        ' The size of the offset is the distance from the main point to point 5. The sign shows
        ' which of the two points point 5 is nearer to.
        Dim adist2 = modPublics.myUtility.distance(x5, y5, atryX, atryY)
        Dim offset = modPublics.myUtility.distance(mainx, mainy, x5, y5)

        Dim offsetA = Math.Abs(offset)

        ' Positive when point 5 is nearer the trial point than the main point, negative otherwise.
        ' For example, if the trial point is (0.1,0) and main is (0,0), then (5,0) gives adist2
        ' 4.9 and +5, and (-5,0) gives 5.1 and -5. Within 0.1 of the trial point the result is
        ' always positive.
        If adist2 >= 0.1 Then
            If offsetA > adist2 Then
                offset = offsetA
            Else
                offset = -offsetA
            End If
        Else
            offset = offsetA
        End If
        Return offset


    End Function

    Public Sub lastoffsetAndLevel(calcs() As sectionTYPEQZ, leftcount As Integer, rightcount As Integer, side As String, ByRef lastoffset As Double, ByRef lastlevel As Double)
        'get the offset /ofset for the last list olaign section 

        Select Case side
            ' Only "L" (any case) reads the left entry. Every other side value uses rightcount.
            ' The counts are used directly as array indices, so they must be within the bounds of
            ' calcs.
            Case "L"
                lastoffset = calcs(leftcount).offsetQZ
                lastlevel = calcs(leftcount).levelQZ
            Case Else
                lastoffset = calcs(rightcount).offsetQZ
                lastlevel = calcs(rightcount).levelQZ
        End Select

    End Sub

    <System.Runtime.CompilerServices.Extension>
    Public Sub appendItem(sb As StringBuilder, item As String, sep As String)
        sb.Append(item)
        sb.Append(sep)
    End Sub

    <System.Runtime.CompilerServices.Extension>
    Public Sub appendItem(sb As StringBuilder, item As String)
        sb.Append(item)
        sb.Append("|")
    End Sub


    Public Sub setdefaultIfBlank(ByRef valuetocheck As String, defaultvalue As String)

        ' Whitespace-only text counts as blank. Trim turns Nothing into "", so Nothing is also
        ' replaced with the default.
        If Trim(valuetocheck) = "" Then
            valuetocheck = defaultvalue
        End If
        Exit Sub

    End Sub

End Module ' modStandardRoutines
