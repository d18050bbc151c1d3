Option Compare Text
''' <summary>
''' A floating breakline between (x1, y1) and (x2, y2), saved as fID|x1|y1|x2|y2|ignore. ignore
''' holds "1" when the line is marked IGNORE.
''' </summary>
Public Class clsSpotHeights01
    Implements IDataStore

    ''' <summary>
    ''' The two endpoints are stored as plain plan coordinates. makeARDString, breakString and
    ''' makeFormString are the members that read or write them.
    ''' </summary>
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    ''' <summary>
    ''' Only the text "1" turns on the IGNORE marker. Any other value leaves the breakline shown
    ''' without it.
    ''' </summary>
    Public ignore As String

    ''' <summary>
    ''' A breakline from (1, 2) to (3, 4) that is marked ignored becomes GradeChFloat|1|2|3|4|1,
    ''' with the constant fID tag in field 0.
    ''' </summary>
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' The field order must match breakString. ignore is written as is and is last, so it must
        ' not contain "|".
        Return fID + "|" + x1.ToString + "|" + y1.ToString + "|" + x2.ToString + "|" + y2.ToString + "|" + ignore


    End Function

    Public Sub breakString(data As String) Implements IDataStore.breakString
        ' Field 0 holds the fID tag and is never read back, so the record's tag is not checked
        ' against GradeChFloat.
        Dim arr() As String = Split(data, "|")
        ' Missing trailing fields keep their current values, and Val turns non-numeric text into
        ' 0.
        On Error Resume Next
        ' For data GradeChFloat|5|7 the array has three elements, so x1 becomes 5 and y1 becomes
        ' 7. Each later index then raises an error that is skipped, so x2, y2 and ignore keep
        ' their earlier values.
        x1 = Val(arr(1))
        y1 = Val(arr(2))
        x2 = Val(arr(3))
        y2 = Val(arr(4))
        ' ignore is copied as raw text, so a saved "1" brings the IGNORE marker back in
        ' makeFormString.
        ignore = arr(5)
    End Sub

    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages

    End Sub

    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse

    End Function

    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange

    End Function

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get

        End Get
    End Property

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            ' Every instance returns the same tag, so it names the record type rather than one
            ' particular breakline.
            Return "GradeChFloat"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        ' Each coordinate goes through myUtility.fPbFormat with the arguments 10 and 3. Trim
        ' strips the surrounding spaces, so the numbers end up joined by single spaces.
        Dim ans As String = "Floating Breakline " + Trim(myUtility.fPbFormat(x1, 10, 3)) + " " + Trim(myUtility.fPbFormat(y1, 10, 3))
        ans = ans + " " + Trim(myUtility.fPbFormat(x2, 10, 3)) + " " + Trim(myUtility.fPbFormat(y2, 10, 3))
        ' Only the exact value "1" adds the IGNORE marker.
        If ignore = "1" Then
            ' Two spaces set the marker apart from the last coordinate.
            ans = ans + "  IGNORE"
        End If
        Return ans
    End Function

    Public Sub readFromForm(form As Form) Implements IDataStore.readFromForm

    End Sub

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

    End Sub

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get

        End Get
    End Property

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function

    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub

    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel

    End Sub

    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel

    End Sub
   
    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString

    End Function

    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed
        
    End Function

    Public function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed
        
    End Function

    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed
        
    End Function

End Class
