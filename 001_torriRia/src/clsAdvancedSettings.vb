' Keeps a few program-wide switches and a logical swathe width, saved as one pipe-separated line
' in AdSet.adv. writetodisk and readFromDisk go through makestring and breakString, and
' advancedFileName chooses the path on each call. The query functions turn the "1"/"0" flags into
' Booleans for callers.
Option Compare Text

Public Class clsAdvancedSettings

    Public chkDONOTUpdateKerbsautomatically As String
    Public chkLoadOnlyonARDCommand As String
    Public chkUpdateWhenClosing As String
    Public chkUpdateVerticalIfVGEDIsplayed As String

    Public ignoreKerbSettings As Boolean
    Public txtdLogicalSwatheWidth As Double

    Public Sub New()
        Me.ignoreKerbSettings = False
        Me.chkDONOTUpdateKerbsautomatically = "0"
        Me.chkLoadOnlyonARDCommand = "0"
        ' The two update flags are not set here, so until loaded they are Nothing. makestring
        ' writes Nothing as empty text, and the queries treat it as not "1".
        Me.txtdLogicalSwatheWidth = 100
    End Sub

    Public Function makestring() As String

        ' Fields are written from index 0 with no tag, in the order breakString reads them. G17
        ' keeps enough digits for the width to read back as the same double.
        Dim ans As String = Me.chkDONOTUpdateKerbsautomatically & "|" & _
                                Me.chkLoadOnlyonARDCommand & "|" & _
                                Me.chkUpdateWhenClosing & "|" & _
                                Me.chkUpdateVerticalIfVGEDIsplayed & "|" & _
                                Me.txtdLogicalSwatheWidth.ToString("G17")

        Return ans

    End Function

    Public Sub breakString(ByVal data As String)
        '
        Dim bits() As String = Split(data, "|")
        ' An exception at any field, such as a missing index, jumps to Catch. Fields before it
        ' take the new values, later ones keep their current values, and the width check is also
        ' skipped.
        Try
            Me.chkDONOTUpdateKerbsautomatically = bits(0)
            Me.chkLoadOnlyonARDCommand = bits(1)
            Me.chkUpdateWhenClosing = bits(2)
            Me.chkUpdateVerticalIfVGEDIsplayed = bits(3)
            Me.txtdLogicalSwatheWidth = myUVal(bits(4))
            ' Widths below 1 reset to 100, e.g. 0.5 gives 100.
            If Me.txtdLogicalSwatheWidth < 1 Then Me.txtdLogicalSwatheWidth = 100
        Catch ex As Exception

        End Try

    End Sub

    Public Function advancedFileName() As String

        ' A fixed fallback path is used when filePaths is Nothing or when the data folder does not
        ' exist.
        If zdat.filePaths Is Nothing = True Then Return "c:\abcd\AdSet.adv"

        Dim ans As String = zdat.filePaths.datafolder1(True)

        If My.Computer.FileSystem.DirectoryExists(ans) = True Then
            ' The file name is appended directly to the folder text, with no separator added.
            ans = ans & "AdSet.adv"
            Return ans
        Else
            Return "c:\abcd\AdSet.adv"
        End If

    End Function

    Public Sub writetodisk()

        Dim LinesInFile As New List(Of String)
        LinesInFile.Add(makestring)
        IO.File.WriteAllLines(advancedFileName, LinesInFile.ToArray)

    End Sub

    Public Sub readFromDisk()

        Dim fName As String = advancedFileName()
        If PBFileExists(fName) = True Then

            Dim LinesInFile() As String = IO.File.ReadAllLines(advancedFileName)
            ' Only the first line is read, matching the single line writetodisk writes; an empty
            ' file leaves all settings unchanged.
            If LinesInFile.Length > 0 Then breakString(LinesInFile(0))

        End If

    End Sub

    Public Function kerbsAreOn() As Boolean

        ' ignoreKerbSettings overrides the flag, so kerbs are reported on whenever it is set.
        If Me.ignoreKerbSettings = True Then Return True
        If Me.chkDONOTUpdateKerbsautomatically = "1" Then Return False Else Return True

    End Function

    Public Function onlyLoadOnARDCommand() As Boolean
        If Me.chkLoadOnlyonARDCommand = "1" Then Return True Else Return False

    End Function

    Public Function onlyUpdateWhenClosingVGE(ByVal formIsClosing As Boolean, ByVal vgeIsDisplayed As Boolean) As Boolean

        ' Returns True only when the form is not closing, VGE is displayed and the flag is "1".
        If formIsClosing = True Then Return False
        If vgeIsDisplayed = False Then Return False
        If Me.chkUpdateWhenClosing = "1" Then Return True Else Return False

    End Function

    Public Function onlyUpdateIfVGEDisplayed() As Boolean

        If Me.chkUpdateVerticalIfVGEDIsplayed = "1" Then Return True Else Return False

    End Function

End Class
