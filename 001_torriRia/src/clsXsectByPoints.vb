' Stores the settings for building cross sections from surveyed points, together with the sections
' already held in exist. The settings are written as one delimited record headed
' "XsectFromPoints". The constructor seeds defaults, breakString or readFromFile overwrite them
' from saved data, and writeToFile writes them back through makeARDString. Sections in exist are
' used from index 1 upward and are looked up by chainage through returnChainages and
' returnSections. Two gap-based sorts order point arrays by chainage and section arrays by offset.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Bricscad.ApplicationServices
Imports Bricscad.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.DatabaseServices.TransactionManager
Imports Teigha.Geometry
Imports TEIGHA_TX
Imports TTGeometrySupport.TypeMethods
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class clsXsectByPoints
    Implements IFormReader
    Structure XsectPoints
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim chain As Double
        Dim offset As Double
        Dim code As String
        Dim number As Integer
        Dim LateExclusion As Integer
    End Structure

    Structure GoodChainTYPE
        Dim chain As Double
        Dim Location As Integer
        Dim level As Double
        Dim offset As Double
    End Structure

    Public XsectPts() As XsectPoints
    Public GoodChain() As GoodChainTYPE
    ''' <summary>
    ''' Index 0 is a placeholder, so UBound(exist) equals the number of stored sections; the
    ''' constructor leaves it at 0, meaning none are stored.
    ''' </summary>
    Public exist() As crossSectionType
    Public txtStart As Double
    Public txtEnd As Double
    Public txtRound As Double
    Public txtMaxOffset As Double
    Public txtAngle As Double
    Public txtCLOffsetTol As Double
    Public txtCLDistTol As Double
    Public CboGroupName As String
    Public chkUseGroups As Integer
    Public chkPrintExcluded As Integer
    Public chkPrintIncluded As Integer
    Public chkShowFile As Integer


    Function makeARDString() As String Implements IFormReader.makeARDString
        ' Twelve settings follow the header. Unlike the earlier fields, the last one gets no
        ' trailing separator, and the order matches breakString's positions 1 to 12.
        makeARDString = "XsectFromPoints" & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtStart, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtEnd, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtRound, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtMaxOffset, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtAngle, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtCLOffsetTol, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtCLDistTol, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & CboGroupName & zdat.cSep
        makeARDString = makeARDString & chkUseGroups & zdat.cSep
        makeARDString = makeARDString & Trim(Str(chkPrintExcluded)) & zdat.cSep
        makeARDString = makeARDString & Trim(Str(chkPrintIncluded)) & zdat.cSep
        makeARDString = makeARDString & Trim(Str(chkShowFile))
    End Function
    'sub to break input param into data fields
    Sub breakString(param As String) Implements IFormReader.breakString
        ' Because errors are resumed, a short record leaves the later settings unchanged.
        ' chkUseGroups receives trimmed text that is converted implicitly to Integer, so text that
        ' is not a number keeps the old value.
        On Error Resume Next
        Dim ts() As String = Split(param, zdat.cSep)
        txtStart = Val(ts(1))
        txtEnd = Val(ts(2))
        txtRound = Val(ts(3))
        txtMaxOffset = Val(ts(4))
        txtAngle = Val(ts(5))
        txtCLOffsetTol = Val(ts(6))
        txtCLDistTol = Val(ts(7))
        CboGroupName = Trim(ts(8))
        chkUseGroups = Trim(ts(9))
        chkPrintExcluded = Val(ts(10))
        chkPrintIncluded = Val(ts(11))
        chkShowFile = Val(ts(12))
    End Sub

    Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm

    End Sub

    Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm

    End Sub

    Public Function ByPtinUse() As Boolean
        ' Here any nonzero chkUseGroups counts as on, provided the group name is not blank;
        ' returnSections instead requires the value to be exactly 1.
        If CBool(chkUseGroups) And Trim(CboGroupName) <> "" Then Return True
        Return False
    End Function
    Public Sub readFromFile(ByRef fnum As clsMyFileRead, ByRef VersionNumber As Double)
        ' For version 36 or lower, no line is consumed and the constructor defaults stay in place.
        If VersionNumber > 36 Then
            Dim lstr As String
            getFromfile(fnum, lstr)
            breakString(lstr)
        End If
    End Sub

    Sub returnChainages(ByRef chain() As Double)
        ' chain is sized to match exist so that chain(i) lines up with exist(i). With no stored
        ' sections, it comes back holding only the unused slot 0.
        ReDim chain(UBound(exist))
        If UBound(exist) = 0 Then Exit Sub
        Dim str As String
        For i As Integer = 1 To UBound(exist)
            chain(i) = exist(i).chainage
            str = str & chain(i) & vbCrLf
        Next


    End Sub
    Public Function returnSections(ByRef chainage As Double, ByRef xsect() As sectionTYPEQZ) As Boolean

        returnSections = False

        ' Stored sections are offered only when chkUseGroups is 1 and a group name is set;
        ' otherwise the result is False and xsect is not touched.
        If chkUseGroups <> 1 Or CboGroupName = "" Then Exit Function


        For i As Integer = 1 To UBound(exist)
            ' The first section within 0.001 of the requested chainage wins, and the caller
            ' receives a copy of its xsect array made by VB6.CopyArray.
            If Math.Abs(chainage - exist(i).chainage) < 0.001 Then
                returnSections = True
                xsect = VB6.CopyArray(exist(i).xsect)
                Exit For
            End If
        Next
    End Function
    Private Sub Class_Initialize_Renamed()

        ' These defaults apply until breakString or readFromFile supply saved values.
        txtAngle = 5
        txtCLDistTol = 1
        txtCLOffsetTol = 1
        txtEnd = 10000
        txtStart = 0
        txtMaxOffset = 20
        txtRound = 0.5
        chkPrintExcluded = 1
        chkPrintIncluded = 1
        chkShowFile = 1
        ReDim exist(0)

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Sub writeToFile(ByRef fnum As List(Of String))
        Dim lstr As String = makeARDString()
        putToFile(fnum, lstr)
    End Sub

    Sub XsectByPoints(ByRef alignmentName As String, suppressAllOutput As Boolean)
        Dim point1(2) As Double
        Dim point2(2) As Double
        If Trim(CboGroupName) = "" Then Exit Sub


        If chkUseGroups <> 1 Then
        End If

        Dim im As Integer
        Dim maindoc As BricscadApp.IAcadApplication

    End Sub
    ''' <summary>
    ''' Sorts elements 1 to UBound by ascending chain and leaves element 0 alone. For each gap,
    ''' starting at half the element count and halving down to 1, it repeats passes that swap items
    ''' a gap apart until a pass makes no swap. For chains 30, 10, 40, 20, the gap-2 pass changes
    ''' nothing; the gap-1 passes then give 10, 30, 20, 40, then 10, 20, 30, 40, and a final pass
    ''' with no swap ends the sort.
    ''' </summary>
    Private Sub XsectPtsSort(ByRef SortArray() As XsectPoints)

        Dim gap, size, i As Integer
        Dim Temp As XsectPoints
        Dim switch As Integer

        Dim BOT As Integer = 1                   'BOT stores bottom element number of SortArray
        Dim TOP As Integer = UBound(SortArray)            ' TOP stores top element number

        gap = ((TOP - BOT) + 1) \ 2                 'Start gap with value halfway between top and bottom

        Do While gap > 0
            size = TOP - gap
            Do
                switch = 0                          'if switch remains 0, the array is fully sorted
                For i = BOT To size
                    If SortArray(i).chain > SortArray(i + gap).chain Then
                        Temp = SortArray(i)
                        SortArray(i) = SortArray(i + gap)
                        SortArray(i + gap) = Temp
                        switch = i
                    End If
                Next
                ' switch holds the index of the last swap, which is at least BOT, so it is nonzero
                ' exactly when a pass moved something. The next pass stops short of that index,
                ' and equal chains never swap because the test is strictly greater.
                size = switch - gap
            Loop While switch                      'if switch=0, exit the loop

            gap = gap \ 2                           'integer divide gap in two, start again
        Loop

    End Sub
    ''' <summary>
    ''' Uses the same gap sort as XsectPtsSort to order elements 1 to UBound by ascending OffsetQZ.
    ''' With one element or none, the starting gap is 0 and the array is left as it is.
    ''' </summary>
    Sub XsectLRSort(ByRef SortArray() As sectionTYPEQZ)

        Dim gap, size, i As Integer
        Dim Temp As sectionTYPEQZ
        Dim switch As Integer

        Dim BOT As Integer = 1                   'BOT stores bottom element number of SortArray
        Dim TOP As Integer = UBound(SortArray)            ' TOP stores top element number

        gap = ((TOP - BOT) + 1) \ 2                 'Start gap with value halfway between top and bottom

        Do While gap > 0
            size = TOP - gap
            Do
                switch = 0                          'if switch remains 0, the array is fully sorted

                For i = BOT To size
                    If SortArray(i).OffsetQZ > SortArray(i + gap).OffsetQZ Then
                        Temp = SortArray(i)
                        SortArray(i) = SortArray(i + gap)
                        SortArray(i + gap) = Temp
                        switch = i
                    End If
                Next
                size = switch - gap
            Loop While switch                      'if switch=0, exit the loop

            gap = gap \ 2                           'integer divide gap in two, start again
        Loop
    End Sub

End Class
