' Loads a text file of named sections into a dictionary, then hides or disables form controls
' listed under a chosen section. Each section starts with a header line such as "<NAME>" and is
' followed by lines of the form "controlName|flag", where flag "V" hides the control and "E"
' disables it. Blank lines and lines starting with "#" are skipped. setOff applies one section to
' a dictionary of controls keyed by upper-cased name and remembers that section, so
' checkBoxVisible can later report whether a given control was hidden by it.
Option Compare Text
Public Class clsFormOff0

    Public controlName As String
    Public propertyToTrunOff As String

End Class
Public Class clsFormOff1

    Public offlist As New List(Of clsFormOff0)
    Public settingName As String

End Class
Public Class clsFormOff2

    ''' <summary>
    ''' Keyed by upper-cased section name, because dictionary keys are not affected by Option
    ''' Compare Text; stays empty when the file does not exist.
    ''' </summary>
    Public variousSettings As Dictionary(Of String, clsFormOff1)
    Dim currentList As clsFormOff1
    Dim lastSetting As clsFormOff1

    Sub New(ByVal filename As String)
        variousSettings = New Dictionary(Of String, clsFormOff1)


        If Not PBFileExists(filename) Then Exit Sub

        Dim alllines() As String = System.IO.File.ReadAllLines(filename)

        Dim currentLine As String
        Dim strLine As String
        Dim currentOffItem As clsFormOff0
        Dim currentSetting As clsFormOff1

        For Each currentLine In alllines
            strLine = Trim(currentLine)
            If strLine = "" Then Continue For
            If Mid(strLine, 1, 1) = "#" Then Continue For
            ' A header line opens a new section that receives every item line after it; a second
            ' header with the same name makes Add throw.
            If Mid(strLine, 1, 1) = "<" Then
                currentSetting = New clsFormOff1
                currentSetting.settingName = UCase(stripAngles(strLine))
                variousSettings.Add(currentSetting.settingName, currentSetting)
                Continue For
            End If


            ' Only the first two fields are used. For example, "txtDepth|E" gives control TXTDEPTH
            ' with flag "E", while "txtDepth" on its own defaults to "V".
            Dim strArray() As String = Split(strLine, "|")

            currentOffItem = New clsFormOff0

            currentOffItem.controlName = Trim(UCase(strArray(0)))

            currentSetting.offlist.Add(currentOffItem)

            If UBound(strArray) >= 1 Then
                currentOffItem.propertyToTrunOff = strArray(1)
            Else
                currentOffItem.propertyToTrunOff = "V"
            End If
        Next

    End Sub

    Function stripAngles(ByVal astr As String) As String
        astr = Replace(astr, "<", "")
        astr = Replace(astr, ">", "")
        Return astr
    End Function


    ''' <summary>
    ''' The setting name is upper-cased to match the stored keys, and an unknown setting clears
    ''' lastSetting without changing any control. Listed controls that are missing from the
    ''' dictionary are skipped, and flags other than "V" or "E" do nothing.
    ''' </summary>
    Sub setOff(ByVal controls As Dictionary(Of String, System.Windows.Forms.Control), ByVal setting As String)
        Dim currentcontrol As System.Windows.Forms.Control
        setting = UCase(setting)
        If variousSettings.ContainsKey(setting) = False Then
            lastSetting = Nothing
            Exit Sub
        End If
        currentList = variousSettings.Item(setting)
        lastSetting = currentList
        For Each curVar In currentList.offlist
            With curVar

                If controls.ContainsKey(.controlName) Then
                    currentcontrol = controls.Item(.controlName)
                    Select Case .propertyToTrunOff
                        Case "V"
                            currentcontrol.Visible = False
                        Case "E"
                            currentcontrol.Enabled = False
                    End Select
                End If

            End With
        Next
    End Sub

    ''' <summary>
    ''' Returns False only when the last applied section lists the name with flag "V". With no
    ''' section applied, or after an unknown one, every name reports True; Option Compare Text makes
    ''' the name comparison case-insensitive.
    ''' </summary>
    Function checkBoxVisible(ByVal name As String) As Boolean
        If Not lastSetting Is Nothing Then
            name = UCase(name)
            For Each vServer In currentList.offlist
                If vServer.controlName = name Then
                    If vServer.propertyToTrunOff = "V" Then Return False
                End If
            Next
        End If
        Return True
    End Function

End Class
