' Loads key=value settings from ardNETInitialise.ini into an in-memory array and writes the whole
' file back whenever an entry changes. The constructor looks in a fixed folder first, then a
' registry value, then autocadIniFilePath. It reads every line after the first and throws if the
' file is missing or unreadable. findItem, amendItem and addAmendItem scan entries from index 1
' and compare identifiers without regard to case. The flag readers treat only the value "1" as
' True.
Option Compare Text

Public Class clsINI

    Dim fileName As String
    Dim iniData() As INIType
    Private Structure INIType
        Dim iniIdentifier As String
        Dim iniData As String
    End Structure
    Dim dataRead As Boolean = True

    Sub New()

        Dim splitLine() As String
        Dim indx As Integer
        Dim lines() As String

        '5-07-2019 code changed to find the ini file picks it up from c:\ardCommonfiles\ardNetInitialise.ini directly
        'Currently, ROADS uses the registry key to  locate the initialisa file.  some machines used the isAutocad() techique 
        '  so the two were looking for the ini file in different places;   Now code('c:\ardCommonfiles) looks for the ini file in the 
        ' common directory to find it and if that fails uses the registry key.
        '
        If PBFileExists("C:\ardCommonFiles\ardNETInitialise.ini") Then
            fileName = "C:\ardCommonFiles"
            ' The fixed folder wins whenever the file exists there, and this message box appears
            ' on every construction that takes this branch.
            MsgBox("Initialised from c:\ardCommonFiles", , "Civil Site Design")

        Else
            Try
                ' A failed registry read is treated like an absent value, so the search falls
                ' through to autocadIniFilePath.
                fileName = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SyroTo\" + Licensing_Info.Software_Name + " " + Licensing_Info.IniFilePath + "\", "IniFilePath", String.Empty)
            Catch ex As Exception
                fileName = ""
            End Try

            If Trim(fileName) = "" Then
                fileName = autocadIniFilePath()
            End If

        End If

        If zdat.logStartUpActions Then logStartUpStuff("fileName from Registry ROADS " + fileName)

        ' Up to here fileName holds a folder; from here on it holds the full file path used by
        ' every later save.
        fileName = pbFixed(fileName) + "ardNETInitialise.ini"
        If PBFileExists(fileName) = False Then
            ReDim iniData(2)
            MsgBox("Error. Software has not been fully installed. Please run a full install (not just an update).  Missing file  " + fileName + "  CSD is unable to continue", , "Civil Site Design")

            Throw New Exception("Error.  " + fileName + " is missing")
        End If
        Try

            lines =
                (System.IO.File.ReadAllLines(fileName))
            ' Slot 0 is never filled because reading starts at the second line, the line SaveINI
            ' writes as the section header.
            ReDim iniData(UBound(lines))

            ' A value that itself contains "=" is kept whole; only the first "=" separates identifier and value.
            For indx = 1 To UBound(lines)
                Dim holdLine As String = lines(indx)

                splitLine = Split(lines(indx), "=", 2)
                ' A line without "=" has no second part, so reading splitLine(1) throws and is
                ' swallowed, leaving that identifier with no value.
                Try
                    iniData(indx).iniIdentifier = splitLine(0)
                    iniData(indx).iniData = splitLine(1)
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
            ReDim iniData(2)
            MsgBox("Fatal Error. Missing file " + fileName + "  CSD is unable to continue", , "Civil Site Design")
            Throw New Exception("Error.  " + fileName + " is missing")
        End Try

    End Sub

    Private Sub readINI()

    End Sub

    Public Function findItem(ByRef ItemName As String, ByRef itemData As String) As Boolean


        Dim indx As Integer

        ' The first matching entry wins; a miss returns False with itemData set to "".
        For indx = 1 To UBound(iniData)
            If UCase(iniData(indx).iniIdentifier) = UCase(ItemName) Then
                itemData = iniData(indx).iniData
                Return True
            End If
        Next

        findItem = False
        itemData = ""

    End Function

    Public Function amendItem(ByRef ItemName As String, ByRef itemData As String) As Boolean


        Dim indx As Integer

        ' Only an existing entry is changed; an unknown name returns False without writing the
        ' file.
        For indx = 1 To UBound(iniData)
            If UCase(iniData(indx).iniIdentifier) = UCase(ItemName) Then
                iniData(indx).iniData = itemData
                SaveINI()
                Return True
            End If
        Next

        amendItem = False

    End Function


    Public Function usehardware() As Boolean

        Dim iniValue As String
        Dim testFor As String = "Accel"
        Dim retVal As Boolean

        findItem(testFor, iniValue)

        ' A missing key leaves iniValue as "" through findItem, so absence means False; any value
        ' other than exactly "1" is False too.
        If iniValue = "1" Then
            usehardware = True
        Else
            usehardware = False
        End If

    End Function


    Public Function useAntialiasing() As Boolean

        Dim iniValue As String
        Dim testFor As String = "Antialiasing"
        Dim retVal As Boolean

        findItem(testFor, iniValue)

        If iniValue = "1" Then
            useAntialiasing = True
        Else
            useAntialiasing = False
        End If

    End Function

    Public Function samplingRate() As Boolean

        Dim iniValue As String
        Dim testFor As String = "SamplingRate"
        Dim retVal As Boolean

        findItem(testFor, iniValue)

        If iniValue = "1" Then
            samplingRate = True
        Else
            samplingRate = False
        End If

    End Function


    Public Function addAmendItem(ByRef ItemName As String, ByRef itemData As String) As iniFunctionReturnCodes

        Dim indx As Integer
        Dim newIndx As Integer

        For indx = 1 To UBound(iniData)
            If UCase(iniData(indx).iniIdentifier) = UCase(ItemName) Then
                iniData(indx).iniData = itemData
                SaveINI()
                Return iniFunctionReturnCodes.addAmendItemAmended
            End If
        Next

        ' An unknown name is appended as a new last entry, and then the file is rewritten.
        addAmendItem = iniFunctionReturnCodes.addAmendKeyAdded
        newIndx = UBound(iniData) + 1
        ReDim Preserve iniData(newIndx)

        iniData(newIndx).iniIdentifier = ItemName
        iniData(newIndx).iniData = itemData
        SaveINI()

    End Function
    Private Sub SaveINI()

        Dim lines As New List(Of String)
        Dim i As Integer

        ' The file is rebuilt from scratch: a header line, then one identifier=value line per
        ' entry from index 1, replacing any earlier contents.
        printLine1(lines, "[Program Settings]")
        For i = 1 To UBound(iniData)
            printLine1(lines, iniData(i).iniIdentifier + "=" + iniData(i).iniData)
        Next

        System.IO.File.WriteAllLines(fileName, lines.ToArray())

    End Sub
    Function licenseModel() As String
        Dim tName As String = "License"
        Dim val As String
        If findItem(tName, val) Then
            Return val
        Else
            ' A fixed default is returned when no License entry exists.
            Return "Reprise"
        End If
    End Function

    Public Sub addLicenseToFile(ByVal licenseType As String)
        Dim addName As String = "License"
        ' Adds or updates the License entry; the return code is not used.
        Dim res As iniFunctionReturnCodes = addAmendItem(addName, licenseType)

    End Sub

    Private Function GETTEXT(ByRef number As Integer, ByRef defText As String) As String

        ' The number is ignored and the default text always comes back.
        GETTEXT = defText

    End Function 'gettext

End Class
