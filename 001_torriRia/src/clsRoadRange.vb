' Keeps a road's plotting chainage range and three option flags stored as "1"/"0" strings, and
' saves them as one separated text line in a per-road "-Range.range" file in the data folder.
' makeARDString and breakString convert that line in each direction, and writeToDisk and
' readRangeFile wrap them with the file access. readCheckBox and SetCheckBox move the flags to and
' from form checkboxes, and the query functions turn the flags into yes/no answers. The two small
' classes at the top pair a road name and number with two chainages, and keep them in a list that
' is created empty on construction.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class clsRoadNameAndChainages0
    Public roadName As String
    Public chain1 As Double
    Public chain2 As Double
    Public roadNumber As Integer
End Class
Public Class clsRoadNameAndChainages1
    Public chRoadNameList As List(Of clsRoadNameAndChainages0)

    Public Sub New()
        chRoadNameList = New List(Of clsRoadNameAndChainages0)
    End Sub
End Class
Public Class clsRoadRange
    'this stores all the chainages and check box values that act as a
    'default value for plotting the sections.
    'and writing the *.ard files
    Public txtDSTartChainage As Double 'form.txtDS1
    Public txtDEndChainage As Double   'form.txtDEnd1
    Public chkUseStringsContinuously As String   'form.chkContinuous
    Public chkExtractSectionsForPlotting As String 'form.chkExtractSections
    Public chkPromptForRangeBeforePlotting As String 'form.chkAskRange
    Public rangesSet As Boolean

    Public makeARDStringsOverRide As Boolean
    Public allSectionsInPlot As Boolean

    Public textBox1 As Double
    Public textBox2 As Double
    Public Function makeARDString() As String

        Dim ansstr As String
        ' The literal "SwatheWidths" tag is field 0, so breakString reads data from index 1; the
        ' trailing separator adds an empty last element when split.
        ansstr = "SwatheWidths" & zdat.cSep
        ' The custom format with an invariant culture always gives three decimals and a dot, and
        ' no leading zero, e.g. 1234.5 -> "1234.500" and 0.5 -> ".500", which Val reads back as
        ' 0.5.
        ansstr = ansstr & Trim(txtDSTartChainage.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        ansstr = ansstr & Trim(txtDEndChainage.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        ansstr = ansstr & chkUseStringsContinuously & zdat.cSep
        ansstr = ansstr & chkExtractSectionsForPlotting & zdat.cSep
        ansstr = ansstr & chkPromptForRangeBeforePlotting & zdat.cSep
        ansstr = ansstr & Trim(textBox1.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        ansstr = ansstr & Trim(textBox2.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        makeARDString = ansstr
    End Function


    Public Sub breakString(ByRef param As String)
        Dim datavalues() As String

        datavalues = Split(param, zdat.cSep)
        ' A line with too few fields raises index errors that are skipped, so those fields keep
        ' their previous values; Val turns non-numeric text into 0.
        On Error Resume Next
        txtDSTartChainage = Val(datavalues(1))
        txtDEndChainage = Val(datavalues(2))
        chkUseStringsContinuously = Trim(datavalues(3))
        chkExtractSectionsForPlotting = Trim(datavalues(4))
        chkPromptForRangeBeforePlotting = Trim(datavalues(5))
        textBox1 = Val(datavalues(6))
        textBox2 = Val(datavalues(7))
    End Sub
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String

        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function

    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)

        ' Under Option Compare Text only "1" checks the box; "0", empty or any other text unchecks
        ' it.
        If value = "1" Then  'need to check if this range is correct for the return value
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Public Sub writeToDisk(ByRef roadName As String)
        Dim D As New List(Of String)
        Dim fn As String
        Dim res As String
        ' Same path that readRangeFile builds, so a written line is read back as the first line.
        fn = zdat.filePaths.datafolder & roadName & "-Range.range"
        res = makeARDString()
        printLine1(D, res)
        File.WriteAllLines(fn, D.ToArray)
    End Sub

    Public Sub readRangeFile(ByRef roadName As String)
        Dim myINputFile As clsMyFileRead
        Dim lineread As String
        Dim fn As String

        fn = zdat.filePaths.datafolder & roadName & "-Range.range"
        ' A missing file leaves every field, including rangesSet, as it was.
        If Not (PBFileExists(fn)) Then
            'this road range file does not exist.
            Exit Sub
        End If
        myINputFile = New clsMyFileRead(fn)

        On Error Resume Next

        lineread = myINputFile.lineInput
        breakString(lineread)
        ' A range counts as set only when the ends differ by more than 0.1, e.g. 100 and 100.05
        ' give False.
        If Math.Abs(txtDSTartChainage - txtDEndChainage) > 0.1 Then
            rangesSet = True
        Else
            rangesSet = False
        End If
    End Sub

    Private Sub Class_Initialize_Renamed()
        rangesSet = False
        chkUseStringsContinuously = "1"
        chkExtractSectionsForPlotting = "1"
        chkPromptForRangeBeforePlotting = "0"
        allSectionsInPlot = False
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' The override forces True whatever the checkbox string holds.
    ''' </summary>
    Public Function useStrings() As Boolean
        If makeARDStringsOverRide Then
            useStrings = True
        Else
            If chkUseStringsContinuously = "1" Then useStrings = True Else useStrings = False
        End If
    End Function
    ''' <summary>
    ''' True only when allSectionsInPlot is set and the extract option is not "1".
    ''' </summary>
    Public Function useExistingSections() As Boolean
        If allSectionsInPlot = False Then
            useExistingSections = False
        Else
            If chkExtractSectionsForPlotting = "1" Then
                useExistingSections = False
            Else
                useExistingSections = True
            End If
        End If
    End Function

    Public Function promptForCHainageRange() As Boolean

        If chkPromptForRangeBeforePlotting = "1" Then
            promptForCHainageRange = True
        Else
            promptForCHainageRange = False
        End If
    End Function

    Public Function inRange(ByRef testChainage As Double) As Boolean
        ' Both ends are inclusive with 0.0005 slack, e.g. start 100 accepts 99.9996 but rejects
        ' 99.999.
        If testChainage + 0.0005 >= txtDSTartChainage And testChainage - 0.0005 <= txtDEndChainage Then
            inRange = True
        Else
            inRange = False
        End If
    End Function

End Class
