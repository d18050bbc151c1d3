' Holds a single test setting alongside the TYPE and GUID fields and exposes it through
' IPlotBandLocation. makestring and breakstring round-trip the three fields by position, compare
' lists any field that differs after trimming, and every band property returns a fixed value.
Option Compare Text
Public Class DATfrmProfileSettings
    Implements IPlotBandLocation

    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage

    Public txtTestSetting As clsDataStorage

    Public Function returnGUID() As String Implements IPlotBandLocation.returnGUID
        Return GUID.text
    End Function

    Function returnBandSpec() As clsPlottingDrawHeading Implements IPlotBandLocation.returnBandSpec
        Return Nothing
    End Function

    ''' <summary>
    ''' Record order is TYPE, GUID, txtTestSetting; appending any new fields after these keeps
    ''' stored records readable.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", modEnums.controltype.nonformItem)
        ' fid() (3042) is stored as text in the TYPE field.
        dataType.text = Me.fid
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", modEnums.controltype.nonformItem)
        formVar.Add(GUID)
        txtTestSetting = New clsDataStorage("txtTestSetting", "", modEnums.controltype.textbox)
        formVar.Add(txtTestSetting)
    End Sub

    Public Function makestring() As String
        ' A new GUID is made only when the current one is blank after trimming.
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        'PUT ANY REQUIRED DEFAULTS HERE
        Dim therec As New System.Text.StringBuilder
        For Each avar In formVar
            appendItem(therec, avar.text)
        Next
        Return therec.ToString
    End Function

    Public Sub breakstring(ByVal data As String)
        Dim avar() As String = Split(data, "|")
        breakstring(avar)
    End Sub

    Public Sub breakstring(ByVal avar() As String)
        ' With a one-value record only TYPE is replaced, and GUID and the setting keep their text;
        ' values beyond the third are ignored.
        For x As Integer = 0 To formVar.Count - 1
            If x <= UBound(avar) Then
                formVar(x).text = avar(x)
                formVar(x).computeValue(0)
            End If
        Next
    End Sub

    Public Sub compare(lastClass As DATfrmProfileSettings, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        Dim userMessage As clsDataChecker

        For x As Integer = 0 To formVar.Count - 1
            ' The comparison is trimmed and case-insensitive under Option Compare Text, so "On"
            ' and "ON" match.
            If Trim(formVar(x).text) <> Trim(lastClass.formVar(x).text) Then
                'these variables are different at this index
                userMessage = New clsDataChecker
                userMessage.controlName = formVar(x).controlName
                userMessage.currentValue = formVar(x).text
                userMessage.lastValue = lastClass.formVar(x).text
                userMessage.roadName = roadname
                userMessage.drawingName = drawingName
                userMessage.combo = formVar(x).combo
                changeList.Add(userMessage)
            End If
        Next
    End Sub


    Public Function fid() As Integer
        Return 3042
    End Function
    Function bandLocation() As String Implements IPlotBandLocation.bandLocation
        Return "B"
    End Function

    Private Function makeString1() As String Implements IPlotBandLocation.makeString
        Return makestring()
    End Function

    Private Sub IPlotBandLocation_breakString(data As String) Implements IPlotBandLocation.breakString
        breakstring(data)
    End Sub

    ''' <summary>
    ''' The Integer fid is handed out as a String.
    ''' </summary>
    Private Function fid1() As String Implements IPlotBandLocation.fid
        Return fid()
    End Function

    Function IPlotBandLocation_formString() As String Implements IPlotBandLocation.formString
        Return formString()
    End Function

    Function formString() As String
        Return "Profile Settings 3042"
    End Function

    ''' <summary>
    ''' All three band flags are False, so this item reports neither lines nor a band.
    ''' </summary>
    Function plotLines() As Boolean Implements IPlotBandLocation.plotLines
        Return False
    End Function

    Function plotBand() As Boolean Implements IPlotBandLocation.plotBand
        Return False
    End Function

    Function multiLine() As Boolean Implements IPlotBandLocation.multiLine
        Return False
    End Function

    ''' <summary>
    ''' Returns an empty profile name.
    ''' </summary>
    Function profileName() As String Implements IPlotBandLocation.profileName
        Return ""
    End Function

    Sub drawBandData(data As clsBandPlotHolder) Implements IPlotBandLocation.drawBandData

    End Sub

End Class
