' Stores a profile code and a profile name, along with TYPE and GUID, as four ordered fields and
' exposes them as a plot band through IPlotBandLocation. The interface members forward to the
' public makestring, breakstring, fid and formString. The band flags and names are fixed constants
' that do not depend on the stored fields. Serialization is positional: makestring writes formVar
' in order, and breakstring assigns split values back by index.
Option Compare Text
Public Class DATfrmProfileManagerSimple
    Implements IPlotBandLocation

    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    Public cboCode As clsDataStorage
    Public txtsProfileName As clsDataStorage

    Public Function returnGUID() As String Implements IPlotBandLocation.returnGUID
        Return GUID.text
    End Function

    ''' <summary>
    ''' Field order here is the record order: TYPE, GUID, cboCode, txtsProfileName.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", modEnums.controltype.nonformItem)
        dataType.text = Me.fid
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", modEnums.controltype.nonformItem)
        formVar.Add(GUID)
        cboCode = New clsDataStorage("cboCode", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.oneCode5)
        formVar.Add(cboCode)
        txtsProfileName = New clsDataStorage("txtsProfileName", "", modEnums.controltype.textbox)
        formVar.Add(txtsProfileName)
    End Sub

    Public Function makestring() As String
        ' A whitespace-only GUID counts as blank and is replaced on the first write.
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
        ' A two-value record sets only TYPE and GUID; the code and the name keep their previous
        ' text.
        For x As Integer = 0 To formVar.Count - 1
            If x <= UBound(avar) Then
                formVar(x).text = avar(x)
                formVar(x).computeValue(0)
            End If
        Next
    End Sub

    Public Sub compare(lastClass As DATfrmProfileManagerSimple, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        Dim userMessage As clsDataChecker

        For x As Integer = 0 To formVar.Count - 1
            ' Case-insensitive under Option Compare Text after trimming; roadname and drawingName
            ' are only copied into each entry.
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
        Return 3045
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
    ''' The Integer fid is returned as a String through the interface, e.g. "3045".
    ''' </summary>
    Private Function fid1() As String Implements IPlotBandLocation.fid
        Return fid()
    End Function

    Function IPlotBandLocation_formString() As String Implements IPlotBandLocation.formString
        Return formString()
    End Function

    Function formString() As String
        ' The returned text ends with a space.
        Return "Profile Manager 3045 "
    End Function

    Function plotLines() As Boolean Implements IPlotBandLocation.plotLines
        Return False
    End Function

    ''' <summary>
    ''' Reported as a band rather than as lines or multi-line output; profileName is fixed at "MAIN"
    ''' whatever txtsProfileName holds.
    ''' </summary>
    Function plotBand() As Boolean Implements IPlotBandLocation.plotBand
        Return True
    End Function

    Function multiLine() As Boolean Implements IPlotBandLocation.multiLine
        Return False
    End Function

    Function profileName() As String Implements IPlotBandLocation.profileName
        Return "MAIN"
    End Function

    Sub drawBandData(data As clsBandPlotHolder) Implements IPlotBandLocation.drawBandData

    End Sub

    Function returnBandSpec() As clsPlottingDrawHeading Implements IPlotBandLocation.returnBandSpec
        Return Nothing
    End Function
End Class
