' Reads values back one text line at a time, either from a VB file number through LineInput or
' from a clsMyFileRead through its lineInput. There is one fileGetASC overload per target type, so
' the variable passed decides how the line is parsed. Numeric targets are parsed with Val and then
' narrowed on assignment. Every fileGetASC overload swallows exceptions, so a failed read or
' conversion leaves the ByRef target as it was. fileGetSection expects the next line to be a
' comma-separated record in the field order filePutSection writes.
Option Compare Text
Public Module modFileReading

    Public Sub fileGetASC(ByVal fNum As Integer, ByRef dvAL As Double)
        Try
            ' Val parses only the leading numeric part, so "12.5 m" gives 12.5 and an empty line
            ' gives 0; only a failed LineInput, such as reading past the end of the file, reaches
            ' the Catch and leaves dvAL unchanged.
            Dim str As String = LineInput(fNum)
            dvAL = Val(str)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub fileGetASC(ByVal fNum As Integer, ByRef SvAL As Single)
        Try
            Dim str As String = LineInput(fNum)
            SvAL = Val(str)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' supposedly reads a line of data from an ascii file with Ascstr
    ''' </summary>
    ''' <param name="fNum">
    ''' file number to refer to file for reading
    ''' </param>
    ''' <param name="TsTR"></param>
  Public Sub fileGetASC(ByVal fNum As Integer,
                        ByRef TsTR As String)
    Try
      TsTR = LineInput(fNum)
    Catch ex As Exception

    End Try
  End Sub
Public Sub fileGetASC(ByVal fNum As Integer, ByRef AlONG As Long)
    Try
      Dim str As String = LineInput(fNum)
      ' The Double from Val is narrowed to the nearest even whole number, so 2.5 becomes 2 and 3.5
      ' becomes 4; a value outside the Long range overflows into the Catch, and AlONG keeps its
      ' old value.
      AlONG = Val(str)
    Catch ex As Exception

    End Try
  End Sub

  Public Sub fileGetASC(ByVal fNum As Integer, ByRef aInt As Integer)
    Try
      Dim str As String = LineInput(fNum)
      aInt = Val(str)
    Catch ex As Exception

    End Try
  End Sub

  Public Sub fileGetASC(ByVal fNum As Integer, ByRef tstr As stringTYPE)
    Try
      Dim str As String = LineInput(fNum)
      tstr.s = str
    Catch ex As Exception

    End Try
  End Sub
Public Sub fileGetASC(ByVal fNum As Integer, ByRef Ashort As Short)
    Try
      Dim str As String = LineInput(fNum)
      Ashort = Val(str)
    Catch ex As Exception

    End Try
  End Sub

  Public Sub fileGetASC(ByVal fNum As Integer, ByRef aBool As Boolean)
    Try
      ' The line text converts to True or False in any letter case, or from a numeric string where
      ' nonzero is True; any other text throws, and the caught exception leaves aBool unchanged.
      aBool = LineInput(fNum)

    Catch ex As Exception

    End Try
  End Sub
  Public Sub fileGetASC(ByVal fNum As Integer, ByRef aByte As Byte)
    Try
      aByte = LineInput(fNum)
    Catch ex As Exception

    End Try
  End Sub

    Public Sub fileGetSection(ByVal fNum As Integer, ByRef data As sectionTYPEQZ)
        Dim inS As String
        fileGetASC(fNum, inS)
        ' Fields are taken by position: 0 offset, 1 level, 2 label, 3 current model, 4 plot, 5
        ' colour. stringNumQZ is not stored in the line; it is looked up from the label, so it
        ' must come after desLabelQZ.
        Dim strings() As String = Split(inS, ",")
        ' A line with fewer than six parts makes the later indexes throw, and execution resumes at
        ' the next statement; "3,1.5,CL" therefore sets offset, level, label and the looked-up
        ' number, while fields 3 to 5 keep their previous values.
        On Error Resume Next
        data.offsetQZ = Val(strings(0))
        data.levelQZ = Val(strings(1))
        data.desLabelQZ = Trim(strings(2))
        data.stringNumQZ = zdat.templateIDS.IDNumber(data.desLabelQZ)
        data.stringCurrentModel = Val(strings(3))
        data.Plot = Trim(strings(4))
        data.colour = Val(strings(5))
    End Sub
#Region "file op for class"
    ''' <summary>
    ''' These overloads use the same conversions as the file-number overloads above, but the line
    ''' comes from the clsMyFileRead object, and any exception it raises is absorbed the same way.
    ''' </summary>
    Public Sub fileGetASC(ByVal fNum As clsMyFileRead, ByRef dvAL As Double)
        Try
            Dim str As String = fNum.lineInput
            dvAL = Val(str)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub fileGetASC(ByVal fNum As clsMyFileRead, ByRef SvAL As Single)
        Try
            Dim str As String = fNum.lineInput
            SvAL = Val(str)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' supposedly reads a line of data from an ascii file with Ascstr
    ''' </summary>
    ''' <param name="fNum">
    ''' file number to refer to file for reading
    ''' </param>
    ''' <param name="TsTR"></param>
    Public Sub fileGetASC(ByVal fNum As clsMyFileRead,
                          ByRef TsTR As String)
        Try
            TsTR = fNum.lineInput
        Catch ex As Exception

        End Try
    End Sub
    Public Sub fileGetASC(ByVal fNum As clsMyFileRead, ByRef AlONG As Long)
        Try
            Dim str As String = fNum.lineInput
            AlONG = Val(str)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub fileGetASC(ByVal fNum As clsMyFileRead, ByRef aInt As Integer)
        Try
            Dim str As String = fNum.lineInput
            aInt = Val(str)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub fileGetASC(ByVal fNum As clsMyFileRead, ByRef tstr As stringTYPE)
        Try
            Dim str As String = fNum.lineInput
            tstr.s = str
        Catch ex As Exception

        End Try
    End Sub
    Public Sub fileGetASC(ByVal fNum As clsMyFileRead, ByRef Ashort As Short)
        Try
            Dim str As String = fNum.lineInput
            Ashort = Val(str)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub fileGetASC(ByVal fNum As clsMyFileRead, ByRef aBool As Boolean)
        Try
            aBool = fNum.lineInput

        Catch ex As Exception

        End Try
    End Sub
    Public Sub fileGetASC(ByVal fNum As clsMyFileRead, ByRef aByte As Byte)
        Try
            aByte = fNum.lineInput
        Catch ex As Exception

        End Try
    End Sub

    Public Sub fileGetSection(ByVal fNum As clsMyFileRead, ByRef data As sectionTYPEQZ)
        Dim inS As String
        ' The line is read directly, before On Error, so an exception from lineInput reaches the
        ' caller here, whereas the file-number version absorbs it inside fileGetASC.
        inS = fNum.lineInput
        Dim strings() As String = Split(inS, ",")
        On Error Resume Next
        data.offsetQZ = Val(strings(0))
        data.levelQZ = Val(strings(1))
        data.desLabelQZ = Trim(strings(2))
        data.stringNumQZ = zdat.templateIDS.IDNumber(data.desLabelQZ)
        data.stringCurrentModel = Val(strings(3))
        data.Plot = Trim(strings(4))
        data.colour = Val(strings(5))
    End Sub
#End Region
End Module
