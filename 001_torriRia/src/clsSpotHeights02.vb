' Holds a chainage, an offset, two coordinate pairs and an ignore flag, and converts them to and
' from a pipe-delimited string. The first field of that string is fID, and the other seven fields
' follow the order in which the fields are declared. makeFormString gives a one-line text summary
' of the entry.
Option Compare Text
Public Class clsSpotHeights02
    Implements IDataStore

    Public chain1 As Double
    Public offset1 As Double
    Public x2 As Double
    Public y2 As Double
    Public ignore As String
    Public x1 As Double
    Public y1 As Double

    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' The field order here must match the indexes in breakString. There is no trailing pipe,
        ' so Split gives exactly eight elements.
        Return fID + "|" + chain1.ToString + "|" + offset1.ToString + "|" + x2.ToString + "|" + y2.ToString + "|" + ignore + "|" + x1.ToString + "|" + y1.ToString
    End Function

    Public Sub breakString(data As String) Implements IDataStore.breakString
        Dim arr() As String = Split(data, "|")
        ' A string with fewer fields leaves the later members unchanged instead of throwing, and a
        ' non-numeric field reads as 0 through Val.
        On Error Resume Next
        chain1 = Val(arr(1))
        offset1 = Val(arr(2))
        x2 = Val(arr(3))
        y2 = Val(arr(4))
        ' ignore is kept as text, and makeFormString counts it as set only when it is exactly "1".
        ignore = arr(5)
        x1 = Val(arr(6))
        y1 = Val(arr(7))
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
            ' makeARDString writes this as the leading field, and breakString skips it.
            Return "GradeChFixFloat"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        ' Only chain1, x2 and y2 appear in the summary; offset1, x1 and y1 are stored but not
        ' shown.
        Dim ans As String = "Fixed/Float " + Trim(myUtility.fPbFormat(chain1, 10, 3)) + " " + Trim(myUtility.fPbFormat(x2, 10, 3)) + " " + Trim(myUtility.fPbFormat(y2, 10, 3))
        ' Any value other than "1", including Nothing, leaves off the IGNORE marker.
        If ignore = "1" Then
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

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed

    End Function

    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function
End Class
