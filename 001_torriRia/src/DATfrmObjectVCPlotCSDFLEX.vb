' Holds one grid row of the object VC plot item: a fixed, ordered set of storage fields that
' makestring writes and breakstring reads back by position. The parent creates these rows in
' breakGrid, writes them after its own header record and finds them by their txtsDesignString
' text. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text
Public Class DATfrmObjectVCPlotCSDFLEX
    Implements IGetGUID, IFlexWriter

    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage


    Public chkSelect As clsDataStorage
    Public txtsDesignString As clsDataStorage
    Public txtsRoadType As clsDataStorage
    Public cboFlexStartStyle As clsDataStorage
    Public cboFlexEndStyle As clsDataStorage 'ENDING STYLE
    Public cboFlexDetailsStyle As clsDataStorage 'ENDING DETAILS
    Public cboFlexHighLowStyle As clsDataStorage   'IP LABELS
    Public cboFlexTangentStyle As clsDataStorage

    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get
        End Get
        Set(value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Builds a fresh list on each read from the non-null formVar items, so adding to or removing
    ''' from the returned list leaves formVar unchanged; assignments to the property are discarded.
    ''' </summary>
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Dim theList As New List(Of IDataSource)
            For Each item In formVar
                If item IsNot Nothing Then
                    theList.Add(item)
                End If
            Next
            Return theList
        End Get
        Set(value As List(Of IDataSource))

        End Set
    End Property


    ''' <summary>
    ''' The Add order defines a ten-field record layout; new fields belong at the end so old records
    ''' and compare stay aligned.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", modEnums.controltype.nonformItem)
        ' The type field holds fid() (3052), so a row record starts with 3052 while the parent's
        ' header starts with 3053.
        dataType.text = Me.fid
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", modEnums.controltype.nonformItem)
        formVar.Add(GUID)
        chkSelect = New clsDataStorage("chkSelect", "", controltype.flexCheck)
        formVar.Add(chkSelect)
        ' Read by the parent's roadGUIDExists and roadnameexists when looking up a row.
        txtsDesignString = New clsDataStorage("txtsDesignString", "", modEnums.controltype.flexText)
        formVar.Add(txtsDesignString)
        txtsRoadType = New clsDataStorage("txtsRoadType", "", modEnums.controltype.flexText)
        formVar.Add(txtsRoadType)
        cboFlexStartStyle = New clsDataStorage("cboFlexStartStyle", "", modEnums.controltype.flexCombo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboFlexStartStyle)
        cboFlexEndStyle = New clsDataStorage("cboFlexEndStyle", "", modEnums.controltype.flexCombo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboFlexEndStyle)
        'ENDING STYLE
        cboFlexDetailsStyle = New clsDataStorage("cboFlexDetailsStyle", "", modEnums.controltype.flexCombo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboFlexDetailsStyle)
        'ENDING DETAILS
        cboFlexHighLowStyle = New clsDataStorage("cboFlexHighLowStyle", "", modEnums.controltype.flexCombo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboFlexHighLowStyle)
        'IP LABELS
        cboFlexTangentStyle = New clsDataStorage("cboFlexTangentStyle", "", modEnums.controltype.flexCombo, modUtilStandard.comboSpecial.labelStyleVC33)
        formVar.Add(cboFlexTangentStyle)

    End Sub

    Public Function makestring() As String Implements IFlexWriter.makeString
        ' A row gets its GUID lazily here, the first time it is written.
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
        ' Positional copy: a record with 4 values sets TYPE, GUID, chkSelect and txtsDesignString
        ' and leaves the six remaining fields as they were, and values beyond the tenth are
        ' dropped.
        For x As Integer = 0 To formVar.Count - 1
            If x <= UBound(avar) Then
                formVar(x).text = avar(x)
                formVar(x).computeValue(0)
            End If
        Next
    End Sub

    Public Sub compare(lastClass As DATfrmObjectVCPlotCSDFLEX, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        Dim userMessage As clsDataChecker

        For x As Integer = 0 To formVar.Count - 1
            ' Compared after trimming and without regard to case; each difference adds one entry
            ' naming that field's control.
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
        Return 3052
    End Function


    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        ' Blank until makestring or breakstring has supplied a GUID.
        Return GUID.text
    End Function

    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
    End Sub
End Class
