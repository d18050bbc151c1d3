Option Compare Text

'provides option data for export to SWMM

Public Class clsexporttoswmm
    ''' <summary>
    ''' Export options; the 16 fields must stay in the same order in makestring and breakString.
    ''' </summary>
    Public optionsfile As String 'the name of the generic options data file to be used (two files required- pipes:junctions:groundmodels & rainfall  )
    Public locationName As String   'the name of the network to be exported
    Public outputfolder As String 'where the SWMM file is to be exported to
    Public outputfilenameUNUSED As String 'the filename to be saved
    Public txtdFromTime As Integer 'dFromTime in hours
    Public txtDToTime As Integer 'dToTime in hours
    Public txtsInclude As String 'sInclude (combobox index)
    Public txtsExclude As String 'sExclude (combobox index)
    ''' <summary>
    ''' The chk fields hold "1" when that return period is ticked; any other text counts as
    ''' unticked.
    ''' </summary>
    Public chk025 As String
    Public chk1 As String
    Public chk2 As String
    Public chk5 As String
    Public chk10 As String
    Public chk20 As String
    Public chk50 As String
    Public chk100 As String

    Public Function makestring() As String
        Dim s As New System.Text.StringBuilder

        appendItem(s, optionsfile)
        appendItem(s, locationName)
        appendItem(s, outputfolder)
        appendItem(s, outputfilenameUNUSED)
        appendItem(s, txtdFromTime)
        appendItem(s, txtDToTime)

        appendItem(s, txtsInclude)
        appendItem(s, txtsExclude)

        appendItem(s, chk025)
        appendItem(s, chk1)
        appendItem(s, chk2)
        appendItem(s, chk5)
        appendItem(s, chk10)
        appendItem(s, chk20)
        appendItem(s, chk50)
        appendItem(s, chk100)

        Return s.ToString
    End Function
    ''' <summary>
    ''' A return period not in the list, or one that is unticked, gives False.
    ''' </summary>
    Public Function returnInList(cboReturn As String) As Boolean
        Dim tt As Boolean
        Select Case cboReturn
            Case "0.25" : tt = (chk025 = "1")
            Case "1" : tt = (chk1 = "1")
            Case "2" : tt = (chk2 = "1")
            Case "5" : tt = (chk5 = "1")
            Case "10" : tt = (chk10 = "1")
            Case "20" : tt = (chk20 = "1")
            Case "50" : tt = (chk50 = "1")
            Case "100" : tt = (chk100 = "1")
        End Select
        Return tt
    End Function
    ''' <summary>
    ''' True if at least one return period is ticked.
    ''' </summary>
    Public Function returnChecked() As Boolean
        If chk025 = "1" Then Return True
        If chk1 = "1" Then Return True
        If chk2 = "1" Then Return True
        If chk5 = "1" Then Return True
        If chk10 = "1" Then Return True
        If chk20 = "1" Then Return True
        If chk50 = "1" Then Return True
        If chk100 = "1" Then Return True
        Return False
    End Function
    Public Sub breakString(data As String)
        Dim sList() As String = Split(data, "|")
        optionsfile = sList(0)
        locationName = sList(1)
        outputfolder = sList(2)
        outputfilenameUNUSED = sList(3)
        ' Val gives 0 for non-numeric text; the result is then rounded to an Integer.
        txtdFromTime = Val(sList(4))
        txtDToTime = Val(sList(5))

        txtsInclude = sList(6)
        txtsExclude = sList(7)

        ' The flags are kept as text, so any value other than "1" is stored but treated as
        ' unticked.
        chk025 = sList(8)
        chk1 = sList(9)
        chk2 = sList(10)
        chk5 = sList(11)
        chk10 = sList(12)
        chk20 = sList(13)
        chk50 = sList(14)
        chk100 = sList(15)
    End Sub
End Class
