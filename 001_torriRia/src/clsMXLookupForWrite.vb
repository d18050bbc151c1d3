' Turns ARD labels into numbered MX string labels, keeping a counter per label in XLate so each
' call for the same label yields the next number. MXLookUP finds the entry, raises its counter and
' has MakeMOSSNumbers write it in base 36.
Option Compare Text
Public Class clsMXLookupForWrite
    Private Const MOSSCount As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Public XLate() As TranslateMXTYPE
    Function MXLookUP(ByRef ARDLAbel As String, ByRef ferror As List(Of String)) As String

        Dim returnVal As String = ARDLAbel
        ' Entry 0 is never searched. A match keeps the first 4 − n characters of the MX string,
        ' zero-padded, then the n-digit counter: MX string AB with counter 40 gives AB14, counter
        ' 1 gives AB01.
        For n As Integer = 1 To UBound(XLate)
            If UCase(ARDLAbel) = XLate(n).ARDLAbel Then
                returnVal = XLate(n).MXString
                Dim counter As Integer = XLate(n).counter + 1
                XLate(n).counter = counter
                Dim MossStringLabel As String
                MakeMOSSNumbers(counter, MossStringLabel)
                returnVal = Trim(returnVal) & "0000"
                Dim l As Integer = Len(MossStringLabel)
                returnVal = Left(returnVal, 4 - l) & MossStringLabel
                Return returnVal
            End If

        Next
        ' An unknown label is added with itself as MX string, so later calls number it; this call
        ' returns its first four characters, zero-padded, and logs the miss to ferror.
        Dim n1 As Integer = UBound(XLate) + 1
        ReDim Preserve XLate(n1)
        XLate(n1).ARDLAbel = returnVal
        XLate(n1).MXString = returnVal
        returnVal = Trim(returnVal) & "0000"
        returnVal = (Left(returnVal, 4))
        printLine1(ferror, " ")
        printLine1(ferror, "No look up for  " & ARDLAbel)
        printLine1(ferror, " ")

        Return returnVal

    End Function

    Sub MakeMOSSNumbers(ByRef number As Integer, ByRef MossStringLabel As String)

        Dim i As Integer = number
        MossStringLabel = ""
        ' Digits are collected least significant first and then reversed: 40 gives 4, then 1, so
        ' 14. Only the last three digits are kept, so a count of 46656 comes out as 000.
        Do
            Dim n As Integer = i Mod 36
            MossStringLabel = MossStringLabel & Mid(MOSSCount, n + 1, 1)
            If i < 36 Then
                MossStringLabel = StrReverse(MossStringLabel)
                If Len(MossStringLabel) > 3 Then MossStringLabel = Right(MossStringLabel, 3)
                Exit Do
            End If
            i = CInt((i - n) / 36)

        Loop

    End Sub

End Class
