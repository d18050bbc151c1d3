''' <summary>
''' contains functions for writing to files of various types
''' </summary>
''' <remarks></remarks>
Public Module modFileWriting


    ''' <summary>
    ''' puts format into file
    ''' </summary>
    ''' <param name="fNum"></param>
    ''' <param name="dvAL"></param>
    ''' <remarks></remarks>
    Public Sub filePutASC(ByVal fNum As Integer, ByRef dvAL As Double)
        ' Writes the value as one text line, the layout fileGetASC reads back with the matching
        ' type.
        PrintLine(fNum, dvAL)
    End Sub
  ''' <summary>
  ''' puts format into file
  ''' </summary>
  ''' <param name="fNum"></param>
  ''' <param name="SvAL"></param>
  ''' <remarks></remarks>
  Public Sub filePutASC(ByVal fNum As Integer, ByRef SvAL As Single)
    PrintLine(fNum, SvAL)
  End Sub
  ''' <summary>
  ''' puts format into file
  ''' </summary>
  ''' <param name="fNum"></param>
  ''' <param name="TsTR"></param>
  ''' <remarks></remarks>
  Public Sub filePutASC(ByVal fNum As Integer, ByRef TsTR As String)
    ' Nothing is written as an empty line; because TsTR is ByRef, the caller's variable also
    ' becomes an empty string.
    If TsTR Is Nothing Then TsTR = ""
    PrintLine(fNum, TsTR)
  End Sub

  Public Sub filePutASC(ByVal fNum As Integer, ByRef AlONG As Long)
    PrintLine(fNum, AlONG)
  End Sub
  Public Sub filePutASC(ByVal fNum As Integer, ByRef aInt As Integer)
    PrintLine(fNum, aInt)
  End Sub
  Public Sub filePutASC(ByVal fNum As Integer, ByRef tstr As stringTYPE)
    ' As in the String overload, a Nothing s is replaced in the caller's value and written as an
    ' empty line.
    If tstr.s Is Nothing Then tstr.s = ""
    PrintLine(fNum, tstr.s)
  End Sub
  Public Sub filePutASC(ByVal fNum As Integer, ByRef Ashort As Short)
    PrintLine(fNum, Ashort)
  End Sub
  Public Sub filePutASC(ByVal fNum As Integer, ByRef aBool As Boolean)
    PrintLine(fNum, aBool)
  End Sub
  Public Sub filePutASC(ByVal fNum As Integer, ByRef aByte As Byte)
    PrintLine(fNum, aByte)
  End Sub
    ''' <summary>
    ''' writes out a section to out file (in pairs with fileGetSection)
    ''' </summary>
    ''' <param name="fNum"></param>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Public Sub filePutSection(ByVal fNum As Integer, ByVal data As sectionTYPEQZ)
        ' Field order must match the indexes fileGetSection reads, 0 for offset through 5 for
        ' colour. stringNumQZ is not written because the reader derives it from the label. A label
        ' or plot value containing a comma splits into extra fields when read back, shifting the
        ' later fields.
        Dim val As String = data.offsetQZ.ToString + zdat.cSep +
                            data.levelQZ.ToString + zdat.cSep +
                            data.desLabelQZ + zdat.cSep +
                            data.stringCurrentModel.ToString + zdat.cSep +
                            data.Plot + zdat.cSep +
                            data.colour.ToString
        filePutASC(fNum, val)
    End Sub
    Public Sub filePutSection(ByVal xsectList As List(Of String), ByVal data As sectionTYPEQZ)
        Dim val As String = data.offsetQZ.ToString + zdat.cSep +
                            data.levelQZ.ToString + zdat.cSep +
                            data.desLabelQZ + zdat.cSep +
                            data.stringCurrentModel.ToString + zdat.cSep +
                            data.Plot + zdat.cSep +
                            data.colour.ToString

        ' The whole record becomes a single list element, one line's worth of text.
        filePutASC(xsectList, val)
    End Sub

#Region "file pus for classes"
    ''' <summary>
    ''' puts format into file
    ''' </summary>
    ''' <param name="fNum"></param>
    ''' <param name="dvAL"></param>
    ''' <remarks></remarks>
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef dvAL As Double)
        ' These overloads only buffer text in aList.data; nothing reaches a file here.
        aList.data.Add(dvAL.ToString)
    End Sub
    ''' <summary>
    ''' puts format into file
    ''' </summary>
    ''' <param name="fNum"></param>
    ''' <param name="SvAL"></param>
    ''' <remarks></remarks>
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef SvAL As Single)
        aList.data.Add(SvAL.ToString)
    End Sub
    ''' <summary>
    ''' puts format into file
    ''' </summary>
    ''' <param name="fNum"></param>
    ''' <param name="TsTR"></param>
    ''' <remarks></remarks>
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef TsTR As String)
        ' As in the file-number overload, a Nothing string is stored as an empty entry; because
        ' TsTR is ByRef, the caller's variable also becomes an empty string.
        If TsTR Is Nothing Then TsTR = ""
        aList.data.Add(TsTR.ToString)
    End Sub
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef AlONG As Long)
        aList.data.Add(AlONG.ToString)
    End Sub
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef aInt As Integer)
        aList.data.Add(aInt.ToString)
    End Sub
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef tstr As stringTYPE)
        ' s is added as it is, so a Nothing value is stored as a Nothing entry.
        aList.data.Add(tstr.s)
    End Sub
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef Ashort As Short)
        aList.data.Add(Ashort.ToString)
    End Sub
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef aBool As Boolean)
        aList.data.Add(aBool.ToString)
    End Sub
    Public Sub filePutASC(ByVal aList As clsMyFileWrite, ByRef aByte As Byte)
        aList.data.Add(aByte.ToString)
    End Sub


#End Region

#Region "fileput for lists"

  ''' <summary>
  ''' puts format into file
  ''' </summary>
  ''' <param name="fNum"></param>
  ''' <param name="dvAL"></param>
  ''' <remarks></remarks>
  Public Sub filePutASC(ByVal fnum As List(Of String), ByRef dvAL As Double)
    ' The number is converted to String implicitly on Add, using the standard Visual Basic
    ' conversion.
    fnum.Add(dvAL)
    End Sub
    ''' <summary>
    ''' puts format into file
    ''' </summary>
    ''' <param name="fNum"></param>
    ''' <param name="SvAL"></param>
    ''' <remarks></remarks>
    Public Sub filePutASC(ByVal fnum As List(Of String), ByRef SvAL As Single)
        fnum.Add(SvAL)
    End Sub
    ''' <summary>
    ''' puts format into file
    ''' </summary>
    ''' <param name="fNum"></param>
    ''' <param name="TsTR"></param>
    ''' <remarks></remarks>
    Public Sub filePutASC(ByVal fnum As List(Of String), ByRef TsTR As String)
        fnum.Add(TsTR)
    End Sub

    Public Sub filePutASC(ByVal fnum As List(Of String), ByRef AlONG As Long)
        fnum.Add(AlONG)
    End Sub
    Public Sub filePutASC(ByVal fnum As List(Of String), ByRef aInt As Integer)
        fnum.Add(aInt)
    End Sub
    Public Sub filePutASC(ByVal fnum As List(Of String), ByRef tstr As stringTYPE)
        fnum.Add(tstr.s)
    End Sub
    Public Sub filePutASC(ByVal fnum As List(Of String), ByRef Ashort As Short)
        fnum.Add(Ashort)
    End Sub
    Public Sub filePutASC(ByVal fnum As List(Of String), ByRef aBool As Boolean)
        ' Converts to "True" or "False", which the Boolean reader accepts.
        fnum.Add(aBool)
    End Sub
    Public Sub filePutASC(ByVal fnum As List(Of String), ByRef aByte As Byte)
        fnum.Add(aByte)
    End Sub
#End Region
End Module
