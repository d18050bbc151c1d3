' Keeps the profile scale, start, end, length and debug settings as nine text fields in a fixed
' order and presents them through IPlotBandLocation. makestring writes the fields in formVar order
' after giving the item a GUID if it lacks one, and breakstring reads a pipe-split record back by
' index. compare reports each field whose trimmed text differs from another instance. The band
' properties return constants only: this item reports plot lines rather than a band, under the
' profile name "MAIN".
Option Compare Text
Public Class DATfrmProfileScales
    Implements IPlotBandLocation

    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage

    Public txtYScale As clsDataStorage

    Public txtXScale As clsDataStorage
    Public txtEnd As clsDataStorage
    Public txtStart As clsDataStorage
    Public txtLength As clsDataStorage
    Public txtdDebugSpacing As clsDataStorage

    Public chkDebug As clsDataStorage

    Public Function returnGUID() As String Implements IPlotBandLocation.returnGUID
        Return GUID.text
    End Function

    Function returnBandSpec() As clsPlottingDrawHeading Implements IPlotBandLocation.returnBandSpec
        Return Nothing
    End Function

    ''' <summary>
    ''' Nine fields in record order: TYPE, GUID, txtYScale, txtXScale, txtEnd, txtStart, txtLength,
    ''' txtdDebugSpacing, chkDebug. The Y scale comes before the X scale, so writer and reader must
    ''' both keep that order.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", modEnums.controltype.nonformItem)
        ' fid() (3038) becomes the first field's text.
        dataType.text = Me.fid
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", modEnums.controltype.nonformItem)
        formVar.Add(GUID)
        txtYScale = New clsDataStorage("txtYScale", "", modEnums.controltype.textbox)
        formVar.Add(txtYScale)
        txtXScale = New clsDataStorage("txtXScale", "", modEnums.controltype.textbox)
        formVar.Add(txtXScale)
        txtEnd = New clsDataStorage("txtEnd", "", modEnums.controltype.textbox)
        formVar.Add(txtEnd)
        txtStart = New clsDataStorage("txtStart", "", modEnums.controltype.textbox)
        formVar.Add(txtStart)
        txtLength = New clsDataStorage("txtLength", "", modEnums.controltype.textbox)
        formVar.Add(txtLength)
        txtdDebugSpacing = New clsDataStorage("txtdDebugSpacing", "", controltype.textbox)
        formVar.Add(txtdDebugSpacing)


        chkDebug = New clsDataStorage("chkDebug", "", modEnums.controltype.check)
        formVar.Add(chkDebug)

    End Sub

    Public Function makestring() As String
        ' Writing assigns a new GUID on first use, so returnGUID gives blank until then unless
        ' breakstring loaded one.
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
        ' Values fill fields by index: a record of 5 values sets fields up to and including txtEnd
        ' and leaves txtStart onward untouched, and any value past the ninth is ignored.
        For x As Integer = 0 To formVar.Count - 1
            If x <= UBound(avar) Then
                formVar(x).text = avar(x)
                formVar(x).computeValue(0)
            End If
        Next
    End Sub

    Public Sub compare(lastClass As DATfrmProfileScales, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        Dim userMessage As clsDataChecker

        For x As Integer = 0 To formVar.Count - 1
            ' Only differing fields are listed; after trimming and with Option Compare Text, "
            ' Yes" and "YES" count as equal.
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
        Return 3038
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
    ''' Converts the Integer fid to a String for the interface.
    ''' </summary>
    Private Function fid1() As String Implements IPlotBandLocation.fid
        Return fid()
    End Function

    Function IPlotBandLocation_formString() As String Implements IPlotBandLocation.formString
        Return formString()
    End Function

    Function formString() As String
        Return "Profile Scales 3036"
    End Function

    ''' <summary>
    ''' Reports lines, not a band; like the other flags here, this is a constant.
    ''' </summary>
    Function plotLines() As Boolean Implements IPlotBandLocation.plotLines
        Return True
    End Function

    Function plotBand() As Boolean Implements IPlotBandLocation.plotBand
        Return False
    End Function

    Function multiLine() As Boolean Implements IPlotBandLocation.multiLine
        Return False
    End Function

    Function profileName() As String Implements IPlotBandLocation.profileName
        Return "MAIN"
    End Function

    Sub drawBandData(data As clsBandPlotHolder) Implements IPlotBandLocation.drawBandData

    End Sub

End Class
