' Keeps named cross-section label sets, each with decimal-place settings for distances and falls
' and a list of LabelSpecTYPE entries. The sets are read from xSectLabels.lbl in the common folder
' on first use and written back by writeOutLabels. Callers find a set's 1-based position by name
' and then read or replace it with returnLabels or passInLabels. On reading, Display values pass
' through cboTsDistance.subsText, and on writing through subsNumber. writeOutLabels does nothing
' until a read has happened, so an existing file is never overwritten with an unloaded list.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Imports torriRia.modStandardRoutines
Imports torriRia.stringConstants
Public Class clsXsectLabels
    Private Structure LabelType
        Dim name As String
        Dim decimalsDist As String
        Dim decimalsXFall As String
        Dim entries() As LabelSpecTYPE
    End Structure
    ''' <summary>
    ''' Index 0 is unused, so UBound(labels) is the number of sets.
    ''' </summary>
    Dim labels() As LabelType

    Private dataHasBeenRead As Boolean

    Private Sub Class_Initialize_Renamed()
        ReDim labels(0)
        dataHasBeenRead = False
    End Sub
    Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Slot 0 of the returned array is left empty, matching the 1-based layout of labels.
    ''' </summary>
    Public Sub returnLabelsList(ByRef data() As String)
        If dataHasBeenRead = False Then Call readInLabels()
        ReDim data(UBound(labels))
        Dim i As Integer
        For i = 1 To UBound(labels)
            data(i) = labels(i).name
        Next
    End Sub
    Public Sub combo(ByVal cbo As Windows.Forms.ComboBox)
        Dim names() As String
        returnLabelsList(names)
        cbo.Items.Clear()
        Dim i As Integer
        For i = 1 To UBound(names)
            cbo.Items.Add(names(i))
        Next
        ' A trailing blank item lets the combo box show no label set.
        cbo.Items.add("")
    End Sub


    ''' <summary>
    ''' Matches case-insensitively against the trimmed argument and returns the first match, or 0
    ''' when nothing matches.
    ''' </summary>
    Public Function findLabel(ByRef name As String) As Integer
        Dim i As Integer
        If dataHasBeenRead = False Then Call readInLabels()
        findLabel = 0
        For i = 1 To UBound(labels)
            If UCase(labels(i).name) = UCase(Trim(name)) Then
                findLabel = i
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns False without change if the name exists. A new set gets 3 distance decimals, 2 fall
    ''' decimals and no entries.
    ''' </summary>
    Public Function addNewName(ByRef name As String) As Boolean
        Dim position As Integer
        If dataHasBeenRead = False Then Call readInLabels()

        position = findLabel(name)

        If position > 0 Then
            addNewName = False
            Exit Function
        End If
        position = UBound(labels) + 1
        ReDim Preserve labels(position)
        labels(position).name = Trim(name)
        labels(position).decimalsDist = "3"
        labels(position).decimalsXFall = "2"
        ReDim labels(position).entries(0)
        addNewName = True
    End Function
    ''' <summary>
    ''' Output order: set count, then for each set a combined name line, an entry count and the
    ''' entries. readInLabels splits the name line on "|".
    ''' </summary>
    Public Sub writeOutLabels()
        If dataHasBeenRead = False Then Exit Sub
        Dim filepath As String
        filepath = zdat.filePaths.commonFolder & "xSectLabels.lbl"
        Dim allOut As New List(Of String)

        Dim i As Integer, j As Integer
        Dim name As stringTYPE

        filePutASC(allOut, UBound(labels))
        For i = 1 To UBound(labels)
            Dim sb As New System.Text.StringBuilder

            appendItem(sb, labels(i).name)
            appendItem(sb, labels(i).decimalsDist)
            appendItem(sb, labels(i).decimalsXFall)

            name.S = sb.ToString
            filePutASC(allOut, name)
            filePutASC(allOut, UBound(labels(i).entries))
            For j = 1 To UBound(labels(i).entries)

                Dim labelSpec As LabelSpecTYPE
                labelSpec = labels(i).entries(j)
                ' The converted value goes into a copy, so the stored entry keeps its Display as
                ' converted by subsText.
                labelSpec.Display = cboTsDistance.subsNumber(labelSpec.Display)

                writeLabels(allOut, labelSpec)
            Next
        Next

        System.IO.File.WriteAllLines(filepath, allOut.ToArray)

    End Sub
    ''' <summary>
    ''' The flag is set before the file check, so a missing file still counts as read and leaves the
    ''' list empty.
    ''' </summary>
    Public Sub readInLabels()

        dataHasBeenRead = True


        Dim filepath As String
        filepath = zdat.filePaths.commonFolder & "xSectLabels.lbl"
        If PBFileExists(filepath) = False Then Exit Sub

        Dim myfile As New clsMyFileRead(filepath)
        Dim i As Integer, j As Integer
        Dim name As stringTYPE
        Dim temp As Integer

        fileGetASC(myfile, temp)
        ReDim labels(temp)
        For i = 1 To UBound(labels)
            fileGetASC(myfile, name)

            ' splits the stored name into 3 parts
            ' 1: the display name
            ' 2: the number of decimal placess to use for distance
            ' 3: the number of decimal placess to use for falls

            Dim nameDivider() As String
            nameDivider = Split(name.S, "|")

            labels(i).name = nameDivider(0)
            ' A name line with fewer than three parts throws on the missing index and is caught.
            ' The blank checks below then supply the defaults, because Trim of an unset string
            ' gives "".
            Try
                labels(i).decimalsDist = nameDivider(1)
                labels(i).decimalsXFall = nameDivider(2)
            Catch ex As Exception

            End Try

            If Trim(labels(i).decimalsDist) = "" Then labels(i).decimalsDist = "3"
            If Trim(labels(i).decimalsXFall) = "" Then labels(i).decimalsXFall = "2"

            fileGetASC(myfile, temp)
            ReDim labels(i).entries(temp)
            For j = 1 To UBound(labels(i).entries)
                readLabels(myfile, labels(i).entries(j))

                labels(i).entries(j).Display = cboTsDistance.subsText(labels(i).entries(j).Display)

            Next
        Next
    End Sub
    ''' <summary>
    ''' An out-of-range position returns only slot 0 and leaves the decimal strings unchanged.
    ''' Otherwise the caller gets a copy of the entries.
    ''' </summary>
    Public Sub returnLabels(ByRef position As Integer, ByRef data() As LabelSpecTYPE, ByRef cbodecimalsDist As String, ByRef cboDecimalsfall As String)
        ReDim data(0)
        If position < 1 Or position > UBound(labels) Then Exit Sub
        cbodecimalsDist = labels(position).decimalsDist
        cboDecimalsfall = labels(position).decimalsXFall
        data = VB6.CopyArray(labels(position).entries)
    End Sub
    ''' <summary>
    ''' An out-of-range position is ignored; otherwise the set keeps its own copy of data.
    ''' </summary>
    Public Sub passInLabels(ByRef position As Integer, ByRef data() As LabelSpecTYPE, ByVal decimalsDist As String, ByVal decimalsXFAll As String)
        If position < 1 Or position > UBound(labels) Then Exit Sub
        labels(position).decimalsDist = decimalsDist
        labels(position).decimalsXFall = decimalsXFAll

        labels(position).entries = VB6.CopyArray(data)
    End Sub

    ''' <summary>
    ''' Fields are read in the same order writeLabels writes them, and the two must stay in step.
    ''' </summary>
    Public Sub readLabels(ByVal fNum As clsMyFileRead, ByRef label As LabelSpecTYPE)
        fileGetASC(fNum, label.lineNo)
        fileGetASC(fNum, label.leftCode)
        fileGetASC(fNum, label.rightCode)
        fileGetASC(fNum, label.Display)
        fileGetASC(fNum, label.decimals2)
        fileGetASC(fNum, label.decimals1)

        Select Case label.Display
            Case 211
            Case 212
            Case 213
            Case 230
        End Select
    End Sub
    Public Sub writeLabels(ByVal fNum As List(Of String), ByRef label As LabelSpecTYPE)
        filePutASC(fNum, label.lineNo)
        filePutASC(fNum, label.leftCode)
        filePutASC(fNum, label.rightCode)
        filePutASC(fNum, label.Display)
        filePutASC(fNum, label.decimals2)
        filePutASC(fNum, label.decimals1)
    End Sub

End Class
