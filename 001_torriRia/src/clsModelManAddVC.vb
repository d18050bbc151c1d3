' Holds a chainage range, a road name, a spacing and an active flag for a command whose line
' starts with a token from ts(42). It converts these to and from zdat.cSep-delimited fields. As an
' ITrimming it reports the id "modelMan03", its road and its flag, but performTrimming changes
' nothing.
Option Compare Text
Imports RoadsDrainsCommunicator

<Serializable()> _
Public Class clsModelManAddVC
    Implements RoadsDrainsCommunicator.ITrimming


    Public txtStartChainage As Double
    Public txtEndChainage As Double
    Public cboRoadName As String
    Public txtVCSpacing As Double
    Public chkActive As String
    Public paramString As String

    Public Sub breakString(ByRef param As String)
        Dim DS() As String
        ' The raw input is kept in paramString exactly as given, before any field is parsed or
        ' normalised.
        paramString = param
        DS = Split(param, zdat.cSep)
        txtStartChainage = Val(DS(1))
        txtEndChainage = Val(DS(2))
        cboRoadName = Trim(DS(3))
        txtVCSpacing = Val(DS(4))
        chkActive = Trim(DS(5))
        If stringIsYes(chkActive) Then chkActive = "1"
        ' A spacing that is zero, negative or non-numeric becomes 1, so "abc" and "-2" both read
        ' back as 1.
        If txtVCSpacing <= 0.0# Then txtVCSpacing = 1
    End Sub

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim tString As String
        If useNumber = True Then
            tString = ts(42).a & zdat.cSep
        Else
            tString = ts(42).t & zdat.cSep
        End If
        tString = tString & Trim(myUtility.fPbFormat(txtStartChainage, 10, 3)) & zdat.cSep
        tString = tString & Trim(myUtility.fPbFormat(txtEndChainage, 10, 3)) & zdat.cSep
        ' The road name is trimmed and passed through noComma before it is written. The line ends
        ' with a separator after the flag.
        tString = tString & noComma(Trim(cboRoadName)) & zdat.cSep
        tString = tString & Trim(myUtility.fPbFormat(txtVCSpacing, 10, 3)) & zdat.cSep
        tString = tString & Trim(chkActive) & zdat.cSep
        Return tString
    End Function

    Public Function active() As String Implements ITrimming.active
        Return chkActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        Return "modelMan03"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        Return cboRoadName
    End Function
    Public Function makeStr1() As String Implements ITrimming.makeStr1
        Return (fidTrim() & makeARDString())
    End Function
    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim b As Boolean = False
        Return makeARDString(b)
    End Function

    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming
        'do nothing
    End Sub
End Class
