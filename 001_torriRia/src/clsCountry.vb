' Keeps the selected country name, checked against a fixed list, with Option Compare Text making
' the comparisons case-insensitive. The constructor takes the name from CurrentCountry.txt in the
' common folder via readCurrentCountry. When country.txt exists there, its first line replaces
' that name; otherwise a blank name becomes AUSTRALIA. setCountry and the country.txt step replace
' a name not in the list with AUSTRALIA after a message, and writeBackCountry saves the current
' name to CurrentCountry.txt.
Option Compare Text
Public Class clsCountry
    Private countryList As String()
    Private country As String
    Private Sub Class_Initialize_Renamed()
        Dim ub As Integer, i, pos As Integer, io1 As String, io2 As String

        Dim data1 As String, split1() As String
        ' Index 0 stays empty; checkCOuntry scans 1 to 11.
        ReDim countryList(11)
        countryList(1) = "AUSTRALIA"
        countryList(2) = "INDIA"
        countryList(3) = "ROMANIA"
        countryList(4) = "NEW ZEALAND"
        countryList(5) = "POLAND"
        countryList(6) = "U.S.A."
        countryList(7) = "RUSSIA"
        countryList(8) = "BULGARIA"
        countryList(9) = "UKRAINE"
        countryList(10) = "MOLDAVIA"
        countryList(11) = "CROATIA"
        Dim dataout(0) As String
        pos = -1
        readCurrentCountry("*#COUNTRY C.L.", dataout, pos, "*#COUNTRY")
        If Trim(dataout(0)) <> "" Then
            split1 = Split(dataout(0), ",")
            country = UCase(Trim(split1(1)))
            If checkCOuntry() = False Then
                io1 = GETTEXT(3344, "Country not in list.")
                io2 = GETTEXT(3345, " Country set to AUSTRALIA")
                MsgBox(io1 & " " & country & " " & io2)
                country = "AUSTRALIA"
            End If
            Exit Sub
        End If


        io1 = pbFixed(zdat.filePaths.commonFolder) & "country.txt"
        If PBFileExists(io1) = True Then
            Dim myfr As clsMyFileRead
            Dim data As String
            myfr = New clsMyFileRead(io1)
            ' A read failure leaves data empty, which the default step then turns into AUSTRALIA.
            On Error Resume Next
            data = ""
            data = myfr.lineInput()
            On Error GoTo 0

            data = Trim(UCase(data))
            country = data
            If data = "" Then GoTo defaultcountry
            If checkCOuntry() = False Then
                io1 = GETTEXT(3344, "Country not in list.")
                io2 = GETTEXT(3345, " Country set to AUSTRALIA")
                MsgBox(io1 & " " & country & " " & io2)
                country = "AUSTRALIA"
            End If
            Exit Sub
        End If
defaultcountry:
        ' Only fills a blank name; a name read from CurrentCountry.txt is kept as read.
        If Trim(country) = "" Then country = "AUSTRALIA"
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub writeBackCountry()
        writeCurrentCountry()
        Dim lookfor1 As String()
        Dim count As Integer

    End Sub

    Public Sub setCountry(ByRef newName As String)
        country = UCase(Trim(newName))
        If checkCOuntry() = False Then
            getMess1 = GETTEXT(3344, "Country not in list.")
            getMess2 = GETTEXT(3345, " Country set to AUSTRALIA")
            MsgBox(getMess1 & " " & country & " " & getMess2)
            country = "AUSTRALIA"
        End If
    End Sub

    Private Function checkCOuntry() As Boolean
        Dim i As Integer
        For i = 1 To UBound(countryList)
            If country = countryList(i) Then
                Return True
            End If
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Replaces the stored name with zdat.myDefaults.mCountryName before returning it.
    ''' </summary>
    Public Function returnCOuntry() As String
        country = zdat.myDefaults.mCountryName
        Return country
    End Function

    ''' <summary>
    ''' None of the four parameters is used. A missing CurrentCountry.txt gives AUSTRALIA; otherwise
    ''' the name is whatever lineInput returns, untrimmed.
    ''' </summary>
    Public Sub readCurrentCountry(ByRef data1 As String, ByRef data() As String, ByRef dataNum As Integer, ByRef data2 As String)
        Dim io1 As String
        Dim myfr As clsMyFileRead
        'have to do this here as called as psuedo static

        io1 = zdat.filePaths.commonFolder & "CurrentCountry.txt"
        If PBFileExists(io1) = False Then
            country = "AUSTRALIA"
            Exit Sub
        End If
        myfr = New clsMyFileRead(io1)
        country = myfr.lineInput()

    End Sub

    ''' <summary>
    ''' Replaces any existing CurrentCountry.txt with the lines printLine1 builds from the current
    ''' name.
    ''' </summary>
    Public Sub writeCurrentCountry()
        Dim io1 As List(Of String) = New List(Of String)
        Dim myfile As String
        myfile = zdat.filePaths.commonFolder & "CurrentCountry.txt"
        printLine1(io1, country)
        System.IO.File.WriteAllLines(myfile, io1.ToArray)
    End Sub
End Class
