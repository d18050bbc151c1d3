' Holds one multi-line complex batter item. It has a header of depths, a logic code, a goto label,
' a continuation choice and a sign convention, plus a list of rows that each carry twelve width,
' depth, logic, cut-test and fill-test values. makeARDString flattens the item into one
' comma-separated line and breakString parses such a line back, so both must keep the same field
' order: eight header fields (a leading item token, then seven values), then twelve fields per
' row. Rows live in multi from index 1 upward, and multi(0) is an unused slot. makeText and
' translateCombos convert between combo codes 0 to 23 and their display text.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Public Class clsComplexBattersMultiLine
    Public txtStartDepth As Double
    Public txtEndDepth As Double
    Public cboLogic As Integer
    Public txtGOTOLabel As String
    Public optNextCheck As modEnums.ComplexBatContinueEnum
    Public txtIdentifier As String
    Public signConvention As Integer
    ''' <summary>
    ''' Row storage is 1-based, so UBound(multi) is the row count and an array holding only multi(0)
    ''' means no rows.
    ''' </summary>
    Public multi() As multiTYPE_Road

    Private Sub Class_Initialize_Renamed()
        ' Starts with only the unused slot, so a new item writes and prints zero rows.
        ReDim multi(0)
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Writes the header, then each row; useNumber picks ts(9).a instead of ts(9).t as the leading
    ''' token. Every row but the last ends with a comma, and the header always does, so a row-less
    ''' item ends with the comma after signConvention and splits into nine fields.
    ''' </summary>
    Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        If useNumber = True Then
            makeARDString = ts(9).a & "," & txtIdentifier & ","
        Else
            makeARDString = ts(9).t & "," & txtIdentifier & ","
        End If

        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtStartDepth, 10, 3)) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtEndDepth, 10, 3)) & ","
        makeARDString = makeARDString & CStr(cboLogic) & ","
        makeARDString = makeARDString & txtGOTOLabel & ","
        ' Str puts a leading space before non-negative numbers, hence the Trim; CStr above adds
        ' none.
        makeARDString = makeARDString & Trim(Str(optNextCheck)) & ","
        makeARDString = makeARDString & Trim(Str(signConvention)) & ","

        Dim i As Integer

        For i = 1 To UBound(multi)
            With multi(i)
                makeARDString = makeARDString & Trim(myUtility.fPbFormat(multi(i).width, 10, 3)) & ","
                makeARDString = makeARDString & Trim(myUtility.fPbFormat(multi(i).depth, 10, 3)) & ","
                makeARDString = makeARDString & Trim(Str(multi(i).logical)) & ","
                makeARDString = makeARDString & multi(i).logicalItem & ","
                makeARDString = makeARDString & Trim(Str(multi(i).logicalSetting)) & ","
                makeARDString = makeARDString & Trim(Str(multi(i).CutTest)) & ","
                makeARDString = makeARDString & Trim(myUtility.fPbFormat(multi(i).cutValue, 10, 3)) & ","
                makeARDString = makeARDString & Trim(Str(multi(i).TestStatusCUT)) & ","
                makeARDString = makeARDString & Trim(Str(multi(i).FillTest)) & ","
                makeARDString = makeARDString & Trim(myUtility.fPbFormat(multi(i).fillValue, 10, 3)) & ","
                makeARDString = makeARDString & Trim(Str(multi(i).TestStatusFILL)) & ","
                ' The final row's intercept gets no trailing comma, which keeps the field total at
                ' exactly 8 plus 12 per row for breakString.
                If i <> UBound(multi) Then
                    makeARDString = makeARDString & Trim(Str(multi(i).intercept)) & ","
                Else
                    makeARDString = makeARDString & Trim(Str(multi(i).intercept))
                End If
            End With
        Next i
        Return makeARDString
    End Function
    ''' <summary>
    ''' Parses a line in the makeARDString layout; field 0, the item token, is ignored. Under On
    ''' Error Resume Next a missing or unconvertible field only skips its own assignment and leaves
    ''' that member as it was, so short input does not stop the parse.
    ''' </summary>
    Sub breakString(ByRef param As String)

        On Error Resume Next
        Dim tempParam() As String = Split(param, ",")

        txtIdentifier = Trim(tempParam(1))

        txtStartDepth = Val(tempParam(2))
        txtEndDepth = Val(tempParam(3))
        cboLogic = Val(tempParam(4))
        txtGOTOLabel = Trim(tempParam(5))
        optNextCheck = Val(tempParam(6))
        signConvention = Val(tempParam(7))

        Dim j As Integer
        Dim i As Integer = 0

        ' Room for every row the fields can hold; ReDim Preserve below trims to the count actually read.
        ReDim multi(UBound(tempParam) \ 12 + 1)

        ' Rows start at field 8 and take twelve fields each; stopping at UBound - 1 skips the lone
        ' empty field left by a row-less line. Example: two rows give 32 fields and UBound 31, the
        ' array is first sized to upper bound 31 \ 12 + 1 = 3, j runs 8 and 20, and i ends at 2.
        For j = 8 To UBound(tempParam) - 1 Step 12
            i += 1
            With multi(i)
                .width = Val(tempParam(j))
                .depth = Val(tempParam(j + 1))
                .logical = Val(tempParam(j + 2))
                .logicalItem = Trim(tempParam(j + 3))
                .logicalSetting = Val(tempParam(j + 4))
                .CutTest = Val(tempParam(j + 5))
                .cutValue = Val(tempParam(j + 6))
                .TestStatusCUT = Val(tempParam(j + 7))
                .FillTest = Val(tempParam(j + 8))
                .fillValue = Val(tempParam(j + 9))
                .TestStatusFILL = Val(tempParam(j + 10))
                .intercept = Val(tempParam(j + 11))
            End With
        Next j
        ' Trims the spare slots; with no rows i stays 0 and only multi(0) remains.
        ReDim Preserve multi(i)
    End Sub
    ''' <summary>
    ''' Maps a combo code to its display text. Codes 8 and 9 are the literal comparison signs, and 0
    ''' or any code outside 1 to 23 gives an empty string.
    ''' </summary>
    Function makeText(ByRef num As Integer) As String
        Select Case num
            Case 0 : makeText = ""
            Case 1 : makeText = ts(144).t
            Case 2 : makeText = ts(150).t
            Case 3 : makeText = ts(85).t
            Case 4 : makeText = ts(77).t
            Case 5 : makeText = ts(78).t
            Case 6 : makeText = ts(79).t
            Case 7 : makeText = ts(80).t
            Case 8 : makeText = "<"
            Case 9 : makeText = ">"
            Case 10 : makeText = ts(70).t
            Case 11 : makeText = ts(71).t
            Case 12 : makeText = ts(72).t
            Case 13 : makeText = ts(73).t
            Case 14 : makeText = ts(74).t
            Case 15 : makeText = ts(75).t
            Case 16 : makeText = ts(76).t
            Case 17 : makeText = ts(151).t
            Case 18 : makeText = ts(108).t
            Case 19 : makeText = ts(106).t
            Case 20 : makeText = ts(107).t
            Case 21 : makeText = ts(104).t
            Case 22 : makeText = ts(105).t
            Case 23 : makeText = ts(109).t
            Case Else : makeText = ""
        End Select
    End Function

    ''' <summary>
    ''' Inverse of makeText: the trimmed, upper-cased text is matched against each entry's .U form,
    ''' and for codes 4 to 7 and 10 to 16 also against its .a form. It returns the code of the first
    ''' match, or 0 when nothing matches; for example "&lt;" gives 8.
    ''' </summary>
    Function translateCombos(ByRef tempText As String) As Integer
        Dim t As String
        t = UCase(Trim(tempText))

        If t = ts(144).U Then
            translateCombos = 1
        ElseIf t = ts(150).U Then
            translateCombos = 2
        ElseIf t = ts(85).U Then
            translateCombos = 3
        ElseIf t = ts(77).U OrElse t = ts(77).a Then
            translateCombos = 4
        ElseIf t = ts(78).U OrElse t = ts(78).a Then
            translateCombos = 5
        ElseIf t = ts(79).U OrElse t = ts(79).a Then
            translateCombos = 6
        ElseIf t = ts(80).U OrElse t = ts(80).a Then
            translateCombos = 7
        ElseIf t = "<" Then
            translateCombos = 8
        ElseIf t = ">" Then
            translateCombos = 9
        ElseIf t = ts(70).U OrElse t = ts(70).a Then
            translateCombos = 10
        ElseIf t = ts(71).U OrElse t = ts(71).a Then
            translateCombos = 11
        ElseIf t = ts(72).U OrElse t = ts(72).a Then
            translateCombos = 12
        ElseIf t = ts(73).U OrElse t = ts(73).a Then
            translateCombos = 13
        ElseIf t = ts(74).U OrElse t = ts(74).a Then
            translateCombos = 14
        ElseIf t = ts(75).U OrElse t = ts(75).a Then
            translateCombos = 15
        ElseIf t = ts(76).U OrElse t = ts(76).a Then
            translateCombos = 16
        ElseIf t = ts(151).U Then
            translateCombos = 17
        ElseIf t = ts(108).U Then
            translateCombos = 18
        ElseIf t = ts(106).U Then
            translateCombos = 19
        ElseIf t = ts(107).U Then
            translateCombos = 20
        ElseIf t = ts(104).U Then
            translateCombos = 21
        ElseIf t = ts(105).U Then
            translateCombos = 22
        ElseIf t = ts(109).U Then
            translateCombos = 23
        Else
            translateCombos = 0
        End If
    End Function
    ''' <summary>
    ''' Report output for this item is only a blank line, a heading and a not-implemented notice; no
    ''' field values are written.
    ''' </summary>
    Sub printIt(ByRef fnum As List(Of String))
        printLine1(fnum, " ")
        Dim tempStr1 As String = GETTEXT(6866, "ITEM MultiLine")
        printLine1(fnum, tempStr1)
        Dim tempStr2 As String = GETTEXT(6793, "Not yet implemented")
        printLine1(fnum, tempStr2)
    End Sub
End Class
